' Stand-in for Microsoft Word (not rebuilt): only what WD2CAD calls, late-bound.
' Pictures of a placeable metafile (.wmf), kept in the document model (not written to the file).

Imports System.IO
Imports System.Runtime.InteropServices

Namespace Word

    Public Class InlineShapes

        Private ReadOnly Doc As Document

        Friend Sub New(OwnDoc As Document)
            Doc = OwnDoc
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Doc.InlLst.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As InlineShape
            Get
                Return Doc.InlLst(CInt(Index) - 1)
            End Get
        End Property

        Public Function AddPicture(FileName As String, Optional LinkToFile As Object = False,
                                   Optional SaveWithDocument As Object = True, Optional Range As Object = Nothing) As InlineShape
            ' LinkToFile, SaveWithDocument and Range are ignored here, and only placeable
            ' metafiles load, while Word places the picture at Range and accepts any picture
            ' format it can import.
            Dim NewShp As New InlineShape With {.FilNam = FileName}
            WmfSize(FileName, NewShp.Width, NewShp.Height)
            Doc.InlLst.Add(NewShp)
            Return NewShp
        End Function

        ' Width and height in points from the placeable header: bounding box / units per inch.
        Friend Shared Sub WmfSize(FilNam As String, ByRef WmfWid As Single, ByRef WmfHgt As Single)
            Dim WmfByt As Byte() = File.ReadAllBytes(FilNam)
            If WmfByt.Length < 22 OrElse BitConverter.ToUInt32(WmfByt, 0) <> &H9AC6CDD7UI Then
                Throw New COMException("The file " & FilNam & " is not a placeable metafile.")
            End If
            Dim WmfInc As Single = BitConverter.ToUInt16(WmfByt, 14)
            WmfWid = Math.Abs(BitConverter.ToInt16(WmfByt, 10) - BitConverter.ToInt16(WmfByt, 6)) / WmfInc * 72
            WmfHgt = Math.Abs(BitConverter.ToInt16(WmfByt, 12) - BitConverter.ToInt16(WmfByt, 8)) / WmfInc * 72
        End Sub

    End Class

    Public Class InlineShape
        Friend FilNam As String
        Public Property AlternativeText As String = ""
        Public Property Width As Single
        Public Property Height As Single
    End Class

    Public Class Shapes

        Private ReadOnly Doc As Document

        Friend Sub New(OwnDoc As Document)
            Doc = OwnDoc
        End Sub

        Public Function AddPicture(FileName As String, Optional LinkToFile As Object = False, Optional SaveWithDocument As Object = True,
                                   Optional Left As Object = Nothing, Optional Top As Object = Nothing,
                                   Optional Width As Object = Nothing, Optional Height As Object = Nothing,
                                   Optional Anchor As Object = Nothing) As Shape
            ' Left, Top, Width, Height and Anchor are ignored here, so the size comes from the
            ' file alone, where Word positions and sizes the shape from them.
            Dim NewShp As New Shape With {.Doc = Doc, .FilNam = FileName}
            InlineShapes.WmfSize(FileName, NewShp.ShpWid, NewShp.ShpHgt)
            Doc.ShpLst.Add(NewShp)
            Return NewShp
        End Function

    End Class

    ' A floating picture. Once converted it is deleted, as in Word: its size is gone with it.
    Public Class Shape

        Friend Doc As Document
        Friend FilNam As String
        Friend ShpWid As Single
        Friend ShpHgt As Single
        Public Property AlternativeText As String = ""
        Public Property Rotation As Single

        Public Property Width As Single
            Get
                Return Size(ShpWid)
            End Get
            Set(value As Single)
                ShpWid = Size(value)
            End Set
        End Property

        Public Property Height As Single
            Get
                Return Size(ShpHgt)
            End Get
            Set(value As Single)
                ShpHgt = Size(value)
            End Set
        End Property

        Private Function Size(value As Single) As Single
            If Doc Is Nothing Then Throw New COMException("The object has been deleted.")
            Return value
        End Function

        Public Function ConvertToInlineShape() As InlineShape
            Dim InlShp As New InlineShape With {.FilNam = FilNam, .AlternativeText = AlternativeText, .Width = ShpWid, .Height = ShpHgt}
            Doc.ShpLst.Remove(Me)
            Doc.InlLst.Add(InlShp)
            Doc = Nothing
            Return InlShp
        End Function

    End Class

End Namespace
