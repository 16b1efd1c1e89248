' Stand-in for AutoCAD (not rebuilt): only what WD2CAD calls.
' Autodesk.AutoCAD.DatabaseServices: table, table style and raster image entities.

Imports System.Globalization
Imports Autodesk.AutoCAD.Geometry
Imports AcEx = Autodesk.AutoCAD.Runtime.Exception
Imports Autodesk.AutoCAD.Runtime

Namespace Autodesk.AutoCAD.DatabaseServices

#Region "TableStyle"
    Public Class TableStyle
        Inherits DBObject
        Public Property IsTitleSuppressed As Boolean
        Public Property IsHeaderSuppressed As Boolean
        Public Property HorizontalCellMargin As Double = 0.06
        Public Property VerticalCellMargin As Double = 0.06
        Friend TxtHgt As Double = 0.18

        ''' <summary>
        ''' The rowTypes argument is ignored, so one text height serves title, header and data rows
        ''' alike in this stub, unlike AutoCAD, which sets it only for the row types named.
        ''' </summary>
        Public Sub SetTextHeight(height As Double, rowTypes As RowType)
            TxtHgt = height
        End Sub

        Friend Overrides Sub SaveTo(F As Filer)
            MyBase.SaveTo(F)
            F.Put("style", String.Join("|", IsTitleSuppressed, IsHeaderSuppressed, Filer.NumStr(HorizontalCellMargin), Filer.NumStr(VerticalCellMargin), Filer.NumStr(TxtHgt)))
        End Sub
        Friend Overrides Sub LoadFrom(key As String, value As String)
            If key = "style" Then
                Dim P As String() = value.Split("|"c)
                IsTitleSuppressed = CBool(P(0)) : IsHeaderSuppressed = CBool(P(1))
                HorizontalCellMargin = Filer.Num(P(2)) : VerticalCellMargin = Filer.Num(P(3)) : TxtHgt = Filer.Num(P(4))
            Else
                MyBase.LoadFrom(key, value)
            End If
        End Sub
    End Class
#End Region

#Region "Table"
    ' Position is the top left corner; rows go down. Row heights follow the cells' text.
    Public Class Table
        Inherits BlockReference

        Public Property TableStyle As ObjectId
        Friend RowCnt As Integer, ColCnt As Integer
        Friend ColWdt As New List(Of Double)
        Friend CelDat As New Dictionary(Of String, Cell)
        Friend Merges As New List(Of Integer())

        Public Sub New()
        End Sub

        Friend Overrides ReadOnly Property DxfName As String
            Get
                Return "ACAD_TABLE"
            End Get
        End Property

        Public Sub SetSize(rows As Integer, cols As Integer)
            RowCnt = rows
            ColCnt = cols
            Do While ColWdt.Count < cols : ColWdt.Add(2.5) : Loop
            If ColWdt.Count > cols Then ColWdt.RemoveRange(cols, ColWdt.Count - cols)
        End Sub

        Public ReadOnly Property Cells As CellRange
            Get
                Return CellRange.Create(Me, 0, 0, RowCnt - 1, ColCnt - 1)
            End Get
        End Property
        Public ReadOnly Property Columns As ColumnsCollection
            Get
                Return New ColumnsCollection(Me)
            End Get
        End Property

        Friend Function GetCell(row As Integer, col As Integer) As Cell
            If row < 0 OrElse row >= RowCnt OrElse col < -1 OrElse col >= ColCnt Then Throw New AcEx(ErrorStatus.InvalidInput)
            Dim Key As String = row & "," & col
            If Not CelDat.ContainsKey(Key) Then CelDat(Key) = New Cell(row, col)
            Return CelDat(Key)
        End Function

        Public Sub MergeCells(range As CellRange)
            Merges.Add({range.TopRow, range.LeftColumn, range.BottomRow, range.RightColumn})
        End Sub

        ''' <summary>
        ''' This does nothing in the stub, unlike AutoCAD, where it recalculates the table's layout.
        ''' Here RowHeights works the row heights out again each time Height or GeometricExtents is
        ''' read.
        ''' </summary>
        Public Sub GenerateLayout()
        End Sub

        Private Function Style() As TableStyle
            If TableStyle.IsValid Then Return CType(TableStyle.GetObject(OpenMode.ForRead), TableStyle)
            Return New TableStyle
        End Function

        ' Each row: its tallest cell's text (wrapped to the cell's width, spanning merged
        ' columns) plus the vertical margins above and below.
        Friend Function RowHeights() As List(Of Double)
            Dim Sty As TableStyle = Style()
            Dim Hgt As New List(Of Double)
            For R As Integer = 0 To RowCnt - 1
                Dim RowH As Double = Sty.TxtHgt
                For C As Integer = 0 To ColCnt - 1
                    Dim Key As String = R & "," & C
                    If Not CelDat.ContainsKey(Key) OrElse CelDat(Key).TextString = "" Then Continue For
                    Dim Wdt As Double = ColWdt(C)
                    Dim Row As Integer = R, Col As Integer = C
                    Dim Mrg = Merges.FirstOrDefault(Function(m) m(0) = Row AndAlso m(1) = Col)
                    If Mrg IsNot Nothing Then Wdt = ColWdt.Skip(Mrg(1)).Take(Mrg(3) - Mrg(1) + 1).Sum
                    Dim Lns As Integer = MText.LineCount(MText.PlainText(CelDat(Key).TextString), Sty.TxtHgt, Wdt - 2 * Sty.HorizontalCellMargin)
                    RowH = Math.Max(RowH, Sty.TxtHgt + (Lns - 1) * Sty.TxtHgt * 1.667)
                Next
                Hgt.Add(RowH + 2 * Sty.VerticalCellMargin)
            Next
            Return Hgt
        End Function

        Public ReadOnly Property Height As Double
            Get
                Return RowHeights.Sum * ScaleFactors.Y
            End Get
        End Property
        Friend ReadOnly Property Width As Double
            Get
                Return ColWdt.Sum * ScaleFactors.X
            End Get
        End Property

        Public Overrides ReadOnly Property GeometricExtents As Extents3d
            Get
                Return New Extents3d(New Point3d(Position.X, Position.Y - Height, Position.Z), New Point3d(Position.X + Width, Position.Y, Position.Z))
            End Get
        End Property

        Friend Overrides Sub SaveTo(F As Filer)
            MyBase.SaveTo(F)
            F.Put("tstyle", TableStyle.Hnd)
            F.Put("size", RowCnt & "|" & ColCnt)
            F.Put("colw", String.Join("|", ColWdt.Select(Function(w) Filer.NumStr(w))))
            For Each C In CelDat.Values
                F.Put("cell", C.Row & "|" & C.Col & "|" & CInt(C.Alignment) & "|" & C.Style & "|" & C.TextString)
            Next
            For Each M In Merges : F.Put("merge", String.Join("|", M)) : Next
        End Sub
        Friend Overrides Sub LoadFrom(key As String, value As String)
            Select Case key
                Case "tstyle" : If value <> "0" Then TableStyle = New ObjectId(Db, CLng(value))
                Case "size"
                    Dim P As String() = value.Split("|"c)
                    RowCnt = CInt(P(0)) : ColCnt = CInt(P(1))
                Case "colw" : If value <> "" Then ColWdt = value.Split("|"c).Select(Function(s) Filer.Num(s)).ToList
                Case "cell"
                    Dim P As String() = value.Split(New Char() {"|"c}, 5)
                    Dim C As New Cell(CInt(P(0)), CInt(P(1))) With {.Alignment = CType(CInt(P(2)), CellAlignment), .Style = P(3), .TextString = P(4)}
                    CelDat(C.Row & "," & C.Col) = C
                Case "merge" : Merges.Add(value.Split("|"c).Select(Function(s) CInt(s)).ToArray)
                Case Else : MyBase.LoadFrom(key, value)
            End Select
        End Sub
    End Class

    ' One cell (column -1: the whole row).
    Public Class Cell
        Friend ReadOnly Row As Integer, Col As Integer
        Public Property TextString As String = ""
        Public Property Style As String = ""
        Public Property Alignment As CellAlignment = CellAlignment.TopLeft
        Friend Sub New(row As Integer, col As Integer)
            Me.Row = row
            Me.Col = col
        End Sub
    End Class

    Public Class CellRange
        Private Tbl As Table
        Friend TopRow As Integer, LeftColumn As Integer, BottomRow As Integer, RightColumn As Integer
        Private Sub New()
        End Sub
        Public Shared Function Create(table As Table, topRow As Integer, leftColumn As Integer, bottomRow As Integer, rightColumn As Integer) As CellRange
            Return New CellRange With {.Tbl = table, .TopRow = topRow, .LeftColumn = leftColumn, .BottomRow = bottomRow, .RightColumn = rightColumn}
        End Function
        Default Public ReadOnly Property Item(row As Integer, column As Integer) As Cell
            Get
                Return Tbl.GetCell(row, column)
            End Get
        End Property
    End Class

    Public Class ColumnsCollection
        Private Tbl As Table
        Friend Sub New(tbl As Table)
            Me.Tbl = tbl
        End Sub
        Default Public ReadOnly Property Item(index As Integer) As Column
            Get
                Return New Column(Tbl, index)
            End Get
        End Property
    End Class

    Public Class Column
        Private Tbl As Table, Idx As Integer
        Friend Sub New(tbl As Table, idx As Integer)
            Me.Tbl = tbl
            Me.Idx = idx
        End Sub
        Public Property Width As Double
            Get
                Return Tbl.ColWdt(Idx)
            End Get
            Set(value As Double)
                Tbl.ColWdt(Idx) = value
            End Set
        End Property
    End Class
#End Region

#Region "Raster images"
    Public Class RasterImageDef
        Inherits DBObject
        Public Property SourceFileName As String = ""
        Public ReadOnly Property Size As Vector2d
            Get
                Return ImgSiz
            End Get
        End Property
        Private ImgSiz As Vector2d

        ' Reads the picture's size in pixels.
        Public Sub Load()
            Using Img As System.Drawing.Image = System.Drawing.Image.FromFile(SourceFileName)
                ImgSiz = New Vector2d(Img.Width, Img.Height)
            End Using
        End Sub

        Public Shared Function GetImageDictionary(db As Database) As ObjectId
            Dim Nod = CType(db.NamedObjectsDictionaryId.GetObject(OpenMode.ForRead), DBDictionary)
            Return If(Nod.Contains("ACAD_IMAGE_DICT"), Nod("ACAD_IMAGE_DICT"), ObjectId.Null)
        End Function
        Public Shared Function CreateImageDictionary(db As Database) As ObjectId
            Dim Nod = CType(db.NamedObjectsDictionaryId.GetObject(OpenMode.ForWrite), DBDictionary)
            Return Nod.SetAt("ACAD_IMAGE_DICT", New DBDictionary)
        End Function

        Friend Overrides Sub SaveTo(F As Filer)
            MyBase.SaveTo(F)
            F.Put("size", Filer.NumStr(ImgSiz.X) & "|" & Filer.NumStr(ImgSiz.Y))
            F.Put("file", SourceFileName)
        End Sub
        Friend Overrides Sub LoadFrom(key As String, value As String)
            Select Case key
                Case "file" : SourceFileName = value
                Case "size"
                    Dim P As String() = value.Split("|"c)
                    ImgSiz = New Vector2d(Filer.Num(P(0)), Filer.Num(P(1)))
                Case Else : MyBase.LoadFrom(key, value)
            End Select
        End Sub
    End Class

    ' The picture's corner and edges are Orientation's origin and axes.
    Public Class RasterImage
        Inherits Entity
        Public Property ImageDefId As ObjectId
        Public Property Orientation As New CoordinateSystem3d(Point3d.Origin, New Vector3d(1, 0, 0), New Vector3d(0, 1, 0))

        Friend Overrides ReadOnly Property DxfName As String
            Get
                Return "IMAGE"
            End Get
        End Property
        Public ReadOnly Property Height As Double
            Get
                Return Orientation.Yaxis.Length
            End Get
        End Property
        Public Sub AssociateRasterDef(imageDef As RasterImageDef)
            ImageDefId = imageDef.ObjectId
        End Sub

        Public Overrides ReadOnly Property GeometricExtents As Extents3d
            Get
                Dim O As Point3d = Orientation.Origin
                Return Extents3d.Around({O, O + Orientation.Xaxis, O + Orientation.Yaxis, O + Orientation.Xaxis + Orientation.Yaxis})
            End Get
        End Property
        Public Overrides Sub TransformBy(transform As Matrix3d)
            Orientation = New CoordinateSystem3d(Orientation.Origin.TransformBy(transform), Orientation.Xaxis.TransformBy(transform), Orientation.Yaxis.TransformBy(transform))
        End Sub

        Friend Overrides Sub SaveTo(F As Filer)
            MyBase.SaveTo(F)
            F.Put("def", ImageDefId.Hnd)
            Dim O As Point3d = Orientation.Origin
            F.Put("orient", Filer.PntStr(O) & "|" & Filer.PntStr(O + Orientation.Xaxis) & "|" & Filer.PntStr(O + Orientation.Yaxis))
        End Sub
        Friend Overrides Sub LoadFrom(key As String, value As String)
            Select Case key
                Case "def" : If value <> "0" Then ImageDefId = New ObjectId(Db, CLng(value))
                Case "orient"
                    Dim P = value.Split("|"c).Select(Function(s) Filer.StrPnt(s)).ToArray
                    Orientation = New CoordinateSystem3d(P(0), P(1) - P(0), P(2) - P(0))
                Case Else : MyBase.LoadFrom(key, value)
            End Select
        End Sub
    End Class
#End Region

End Namespace
