''' <summary>
''' Holds three settings, where TarSeg is copied from SegDis or, with no argument, set to -1.
''' </summary>
Public Class PointParms
    Public Property BalPts As Boolean = False
    Public Property IncVtx As Boolean = True
    Public Property TarSeg As Double
    Sub New(ByVal SegDis As Double)
        TarSeg = SegDis
    End Sub
    Sub New()
        TarSeg = -1
    End Sub
End Class
