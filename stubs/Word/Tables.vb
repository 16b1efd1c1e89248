' Stand-in for Microsoft Word (not rebuilt): only what WD2CAD calls, late-bound.
' Tables: read (rows, columns, cells, widths, indent) and added (borders, cell text, autofit).

Imports System.Runtime.InteropServices
Imports W = DocumentFormat.OpenXml.Wordprocessing

Namespace Word

    Public Class Tables

        Private ReadOnly Doc As Document
        Private ReadOnly RngPar As List(Of W.Paragraph)

        ' RngLst: a range's paragraphs, whose tables these are; Nothing for the whole document.
        Friend Sub New(OwnDoc As Document, Optional RngLst As List(Of W.Paragraph) = Nothing)
            Doc = OwnDoc
            RngPar = RngLst
        End Sub

        ' 1-based, the top-level tables (of the range: those holding one of its paragraphs).
        Default Public ReadOnly Property Item(Index As Object) As Table
            Get
                Dim TblLst = Doc.Body.Elements(Of W.Table)().Where(Function(T) RngPar Is Nothing OrElse RngPar.Any(Function(P) P.Ancestors(Of W.Table)().Contains(T)))
                ' An index past the last table throws ArgumentOutOfRangeException from ElementAt
                ' here, where Word raises a COMException.
                Return New Table(Doc, TblLst.ElementAt(CInt(Index) - 1))
            End Get
        End Property

        ' The new table goes before the range's first paragraph; cells are empty, columns share
        ' 6.5 inches. AutoFitBehavior 1 fits the columns to their contents.
        Public Function Add(Range As Range, NumRows As Integer, NumColumns As Integer,
                            Optional DefaultTableBehavior As Object = Nothing, Optional AutoFitBehavior As Object = Nothing) As Table
            Dim ColWid As String = CStr(9360 \ NumColumns)
            ' DefaultTableBehavior is never read, and AutoFitBehavior values other than 1 leave
            ' the fixed widths; in Word, 2 fits the table to the window.
            Dim NewTbl As New W.Table(New W.TableProperties(New W.TableWidth With {.Width = "0", .Type = W.TableWidthUnitValues.Auto}))
            Dim TblGrd As New W.TableGrid
            For C As Integer = 1 To NumColumns
                TblGrd.AppendChild(New W.GridColumn With {.Width = ColWid})
            Next
            NewTbl.AppendChild(TblGrd)
            For R As Integer = 1 To NumRows
                Dim NewRow As New W.TableRow
                For C As Integer = 1 To NumColumns
                    NewRow.AppendChild(New W.TableCell(New W.TableCellProperties(New W.TableCellWidth With {.Width = ColWid, .Type = W.TableWidthUnitValues.Dxa}), New W.Paragraph))
                Next
                NewTbl.AppendChild(NewRow)
            Next
            Range.ParLst.First.InsertBeforeSelf(NewTbl)
            Dim AddTbl As New Table(Doc, NewTbl)
            If AutoFitBehavior IsNot Nothing AndAlso CInt(AutoFitBehavior) = 1 Then AddTbl.Columns.AutoFit()
            If Doc Is Application.ActDoc Then Application.WinUpd()
            Return AddTbl
        End Function

    End Class

    Public Class Table

        Friend ReadOnly Doc As Document
        Friend ReadOnly Tbl As W.Table

        Friend Sub New(OwnDoc As Document, OneTbl As W.Table)
            Doc = OwnDoc
            Tbl = OneTbl
        End Sub

        Public ReadOnly Property Rows As Rows
            Get
                Return New Rows(Me)
            End Get
        End Property

        Public ReadOnly Property Columns As Columns
            Get
                Return New Columns(Me)
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(Me)
            End Get
        End Property

        ' The Column-th cell of row Row (1-based; a merged cell counts once).
        Public Function Cell(Row As Integer, Column As Integer) As Cell
            ' A row number out of range throws ArgumentOutOfRangeException from ElementAt, unlike
            ' the COMException that Word and the column check below raise.
            Dim CelLst = Tbl.Elements(Of W.TableRow)().ElementAt(Row - 1).Elements(Of W.TableCell)().ToList
            If Column < 1 OrElse Column > CelLst.Count Then Throw New COMException("The requested member of the collection does not exist.")
            Return New Cell(Me, CelLst(Column - 1))
        End Function

        ' True when every row has one cell per column and none is merged.
        Public ReadOnly Property Uniform As Boolean
            Get
                Dim ColCnt As Integer = Columns.Count
                For Each TblRow In Tbl.Elements(Of W.TableRow)()
                    If TblRow.Elements(Of W.TableCell)().Count <> ColCnt Then Return False
                    If TblRow.Descendants(Of W.VerticalMerge)().Any Then Return False
                Next
                Return True
            End Get
        End Property

        ' Left indent in points (tblInd), 0 when none.
        Friend Shared Function TblIndent(OneTbl As W.Table) As Single
            Dim TblInd As W.TableIndentation = OneTbl.GetFirstChild(Of W.TableProperties)()?.TableIndentation
            If TblInd?.Width Is Nothing Then Return 0
            Return TblInd.Width.Value / 20.0F
        End Function

    End Class

    Public Class Rows

        Private ReadOnly OwnTbl As Table

        Friend Sub New(RowTbl As Table)
            OwnTbl = RowTbl
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return OwnTbl.Tbl.Elements(Of W.TableRow)().Count
            End Get
        End Property

        ' Points; 9999999 (undefined) when a row sets an indent of its own that differs.
        Public ReadOnly Property LeftIndent As Single
            Get
                Dim TblInd As Single = Table.TblIndent(OwnTbl.Tbl)
                For Each TblRow In OwnTbl.Tbl.Elements(Of W.TableRow)()
                    Dim RowInd As W.TableIndentation = TblRow.TablePropertyExceptions?.TableIndentation
                    If RowInd?.Width IsNot Nothing AndAlso RowInd.Width.Value / 20.0F <> TblInd Then Return 9999999
                Next
                Return TblInd
            End Get
        End Property

    End Class

    Public Class Columns

        Private ReadOnly OwnTbl As Table

        Friend Sub New(ColTbl As Table)
            OwnTbl = ColTbl
        End Sub

        ' The grid's columns, else the widest row's cells.
        Public ReadOnly Property Count As Integer
            Get
                Dim GrdCnt As Integer = OwnTbl.Tbl.Descendants(Of W.GridColumn)().Count
                If GrdCnt > 0 Then Return GrdCnt
                Return OwnTbl.Tbl.Elements(Of W.TableRow)().Max(Function(R) R.Elements(Of W.TableCell)().Count)
            End Get
        End Property

        ' Fit to contents: cell widths become automatic (Word lays them out on opening).
        Public Sub AutoFit()
            For Each CelWid In OwnTbl.Tbl.Descendants(Of W.TableCellWidth)()
                CelWid.Width = "0"
                CelWid.Type = W.TableWidthUnitValues.Auto
            Next
        End Sub

    End Class

    ' Line styles: 0 none, 1 single.
    Public Class Borders

        Private ReadOnly OwnTbl As Table

        Friend Sub New(BrdTbl As Table)
            OwnTbl = BrdTbl
        End Sub

        Public Property InsideLineStyle As Integer
            Get
                ' The presence of the element alone reads as 1 (the top border for
                ' OutsideLineStyle), whatever its style, even nil; Word reports the actual
                ' WdLineStyle.
                Return If(BrdGet()?.InsideHorizontalBorder IsNot Nothing, 1, 0)
            End Get
            Set(value As Integer)
                BrdSet(OutsideLineStyle, value)
            End Set
        End Property

        Public Property OutsideLineStyle As Integer
            Get
                Return If(BrdGet()?.TopBorder IsNot Nothing, 1, 0)
            End Get
            Set(value As Integer)
                BrdSet(value, InsideLineStyle)
            End Set
        End Property

        Private Function BrdGet() As W.TableBorders
            Return OwnTbl.Tbl.GetFirstChild(Of W.TableProperties)()?.TableBorders
        End Function

        Private Sub BrdSet(OutSty As Integer, InsSty As Integer)
            Dim NewBrd As New W.TableBorders
            ' Any nonzero style draws a single line here; Word draws the WdLineStyle asked for,
            ' such as 7 for double.
            If OutSty <> 0 Then
                NewBrd.TopBorder = New W.TopBorder With {.Val = W.BorderValues.Single, .Size = 4}
                NewBrd.LeftBorder = New W.LeftBorder With {.Val = W.BorderValues.Single, .Size = 4}
                NewBrd.BottomBorder = New W.BottomBorder With {.Val = W.BorderValues.Single, .Size = 4}
                NewBrd.RightBorder = New W.RightBorder With {.Val = W.BorderValues.Single, .Size = 4}
            End If
            If InsSty <> 0 Then
                NewBrd.InsideHorizontalBorder = New W.InsideHorizontalBorder With {.Val = W.BorderValues.Single, .Size = 4}
                NewBrd.InsideVerticalBorder = New W.InsideVerticalBorder With {.Val = W.BorderValues.Single, .Size = 4}
            End If
            OwnTbl.Tbl.GetFirstChild(Of W.TableProperties)().TableBorders = NewBrd
        End Sub

    End Class

    Public Class Cell

        Private ReadOnly OwnTbl As Table
        Private ReadOnly Cel As W.TableCell

        Friend Sub New(CelTbl As Table, OneCel As W.TableCell)
            OwnTbl = CelTbl
            Cel = OneCel
        End Sub

        ' Points.
        Public ReadOnly Property Width As Single
            Get
                Return CelWidth(Cel)
            End Get
        End Property

        Public ReadOnly Property Range As Range
            Get
                Return New Range(OwnTbl.Doc, Cel.Elements(Of W.Paragraph)().ToList, False, True)
            End Get
        End Property

        ' 0 top, 1 centre, 3 bottom.
        Public ReadOnly Property VerticalAlignment As Integer
            Get
                Dim CelAln = Cel.TableCellProperties?.TableCellVerticalAlignment?.Val
                If CelAln Is Nothing Then Return 0
                If CelAln.Value = W.TableVerticalAlignmentValues.Center Then Return 1
                If CelAln.Value = W.TableVerticalAlignmentValues.Bottom Then Return 3
                Return 0
            End Get
        End Property

        Public Sub [Select]()
            Dim CelPar = Cel.Elements(Of W.Paragraph)()
            OwnTbl.Doc.SelSet(CelPar.First, CelPar.Last, False)
        End Sub

        ' tcW in twips, else the grid columns the cell spans.
        Friend Shared Function CelWidth(OneCel As W.TableCell) As Single
            Dim CelWid As W.TableCellWidth = OneCel.TableCellProperties?.TableCellWidth
            If CelWid IsNot Nothing AndAlso CelWid.Type?.Value = W.TableWidthUnitValues.Dxa Then Return CSng(CelWid.Width.Value) / 20.0F
            Dim CelRow As W.TableRow = OneCel.Parent
            Dim GrdLst = CelRow.Parent.Descendants(Of W.GridColumn)().ToList
            Dim GrdNdx As Integer = 0
            For Each RowCel In CelRow.Elements(Of W.TableCell)()
                Dim CelSpn As Integer = If(RowCel.TableCellProperties?.GridSpan?.Val?.Value, 1)
                If RowCel Is OneCel Then
                    Return GrdLst.Skip(GrdNdx).Take(CelSpn).Sum(Function(G) CSng(G.Width.Value)) / 20.0F
                End If
                GrdNdx += CelSpn
            Next
            Return 0
        End Function

    End Class

End Namespace
