Option Explicit On

Public Module GenDouble

    ''' <summary>
    ''' Converts radians to degrees; for example, Math.PI / 2 gives 90.
    ''' </summary>
    Public Function ToDegrees(RadVal As Double) As Double
        Return RadVal * 180.0 / Math.PI
    End Function

    ' Equal within the tolerance.
    Public Function FuzzEqual(ValOne As Double, ValTwo As Double, TolVal As Double) As Boolean
        ' The bound is inclusive, so 1.0 and 1.5 with tolerance 0.5 count as equal.
        Return Math.Abs(ValOne - ValTwo) <= TolVal
    End Function

    ' Appends ValCnt copies of DblVal.
    Public Sub AddValues(DblLst As List(Of Double), ValCnt As Integer, DblVal As Double)
        ' A ValCnt of zero or less adds nothing.
        For I As Integer = 1 To ValCnt
            DblLst.Add(DblVal)
        Next
    End Sub

End Module
