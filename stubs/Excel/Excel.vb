' Stand-in for Microsoft Excel (not rebuilt): only what WD2CAD calls, late bound, from the
' Reference Manager's Excel button (GenDataGrid.SendToExcel): Workbooks.Add, ActiveSheet,
' Cells(row, col).Value and Visible. Made visible it shows a plain window with the cells.

Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace Excel

    ' ====================================================================
    ' Application: CreateObject("Excel.Application") gives a new one
    ' ====================================================================
    <ProgId("Excel.Application"), ComVisible(True)>
    Public Class Application

        Private _Vis As Boolean = False
        Private _WinFrm As Form = Nothing
        Private _WinGrd As DataGridView = Nothing

        Public ReadOnly Property Workbooks As Workbooks = New Workbooks(Me)

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return Workbooks.ActWbk
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                If ActiveWorkbook Is Nothing Then Return Nothing
                Return ActiveWorkbook.ActiveSheet
            End Get
        End Property

        Public ReadOnly Property Caption As String
            Get
                If ActiveWorkbook Is Nothing Then Return "Excel"
                Return ActiveWorkbook.Name & " - Excel"
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return _Vis
            End Get
            Set(value As Boolean)
                _Vis = value
                If _Vis Then
                    WinShow()
                ElseIf _WinFrm IsNot Nothing Then
                    _WinFrm.Hide()
                End If
            End Set
        End Property

#Region " Window "

        ' A plain non-modal window: the active sheet's used cells in a grid.
        Private Sub WinShow()
            If _WinFrm Is Nothing OrElse _WinFrm.IsDisposed Then
                _WinFrm = New Form With {.Name = "XlsWin", .Width = 640, .Height = 400}
                _WinGrd = New DataGridView With {.Name = "XlsGrd", .Dock = DockStyle.Fill, .ReadOnly = True,
                    .AllowUserToAddRows = False, .AllowUserToDeleteRows = False}
                _WinFrm.Controls.Add(_WinGrd)
            End If
            WinFill()
            _WinFrm.Show()
            _WinFrm.Activate()
        End Sub

        ' Refills the window from the active sheet; called again when a cell changes.
        Friend Sub WinFill()
            If _WinFrm Is Nothing OrElse _WinFrm.IsDisposed Then Return
            _WinFrm.Text = Caption
            _WinGrd.Rows.Clear()
            _WinGrd.Columns.Clear()
            Dim ActSht As Worksheet = ActiveSheet
            If ActSht Is Nothing Then Return
            Dim RowMax As Integer = 0
            Dim ColMax As Integer = 0
            For Each CelKey As Long In ActSht.CelDic.Keys
                RowMax = Math.Max(RowMax, CInt(CelKey >> 32))
                ColMax = Math.Max(ColMax, CInt(CelKey And &HFFFFFFFFL))
            Next
            For C As Integer = 1 To ColMax
                _WinGrd.Columns.Add("C" & C, ColName(C))
            Next
            For R As Integer = 1 To RowMax
                Dim RowVal(ColMax - 1) As Object
                For C As Integer = 1 To ColMax
                    RowVal(C - 1) = ActSht.CelGet(R, C)
                Next
                Dim RowNdx As Integer = _WinGrd.Rows.Add(RowVal)
                _WinGrd.Rows(RowNdx).HeaderCell.Value = R.ToString
            Next
        End Sub

        ' 1 -> "A", 27 -> "AA"
        Private Shared Function ColName(ColNum As Integer) As String
            Dim ColStr As String = ""
            Do While ColNum > 0
                ColNum -= 1
                ColStr = ChrW(65 + ColNum Mod 26) & ColStr
                ColNum \= 26
            Loop
            Return ColStr
        End Function

#End Region

    End Class

    ' ====================================================================
    ' Workbooks / Workbook
    ' ====================================================================
    Public Class Workbooks

        Private ReadOnly _XlsApp As Application
        Private ReadOnly _WbkLst As New List(Of Workbook)
        Friend ActWbk As Workbook = Nothing

        Friend Sub New(XlsApp As Application)
            _XlsApp = XlsApp
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _WbkLst.Count
            End Get
        End Property

        ' A new workbook with one empty sheet, made active.
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            ' Template is ignored, and the book always gets a single sheet, Sheet1, where Excel
            ' builds the new workbook from the template given.
            Dim NewWbk As New Workbook(_XlsApp, "Book" & (_WbkLst.Count + 1))
            _WbkLst.Add(NewWbk)
            ActWbk = NewWbk
            _XlsApp.WinFill()
            Return NewWbk
        End Function

    End Class

    Public Class Workbook

        Public ReadOnly Property Name As String
        Public ReadOnly Property ActiveSheet As Worksheet

        Friend Sub New(XlsApp As Application, WbkNam As String)
            Name = WbkNam
            ActiveSheet = New Worksheet(XlsApp, "Sheet1")
        End Sub

    End Class

    ' ====================================================================
    ' Worksheet: cells kept by (row, column)
    ' ====================================================================
    Public Class Worksheet

        Friend ReadOnly XlsApp As Application
        Friend ReadOnly CelDic As New Dictionary(Of Long, Object)

        Public Property Name As String

        Friend Sub New(App As Application, ShtNam As String)
            XlsApp = App
            Name = ShtNam
        End Sub

        ' Cells(row, col) goes through the range's default member Item.
        Public ReadOnly Property Cells As Range
            Get
                ' Cells stands for cell A1 alone here, so Cells.Value reads or writes only that
                ' cell; in Excel it covers every cell of the sheet.
                Return New Range(Me, 1, 1)
            End Get
        End Property

        Friend Function CelGet(RowNum As Integer, ColNum As Integer) As Object
            Dim CelVal As Object = Nothing
            CelDic.TryGetValue(CelKey(RowNum, ColNum), CelVal)
            Return CelVal
        End Function

        Friend Sub CelSet(RowNum As Integer, ColNum As Integer, CelVal As Object)
            CelDic(CelKey(RowNum, ColNum)) = CelVal
            XlsApp.WinFill()
        End Sub

        Private Shared Function CelKey(RowNum As Integer, ColNum As Integer) As Long
            Return (CLng(RowNum) << 32) Or CLng(ColNum)
        End Function

    End Class

    ' ====================================================================
    ' Range: a cell from its top left corner; Item(row, col) is relative to it
    ' ====================================================================
    <System.Reflection.DefaultMember("Item")>
    Public Class Range

        Private ReadOnly _WrkSht As Worksheet

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer

        Friend Sub New(WrkSht As Worksheet, RowNum As Integer, ColNum As Integer)
            _WrkSht = WrkSht
            Row = RowNum
            Column = ColNum
        End Sub

        Public ReadOnly Property Item(RowNum As Object, ColNum As Object) As Range
            Get
                ' Both indices go through CInt, so a column letter such as "A" throws here, though
                ' Excel accepts it; a row or column below 1 is also taken, where Excel raises an
                ' error.
                Return New Range(_WrkSht, Row + CInt(RowNum) - 1, Column + CInt(ColNum) - 1)
            End Get
        End Property

        ''' <summary>
        ''' A value is kept and returned exactly as set, so an Integer comes back as an Integer,
        ''' whereas Excel holds numbers as Double.
        ''' </summary>
        Public Property Value As Object
            Get
                Return _WrkSht.CelGet(Row, Column)
            End Get
            Set(value As Object)
                _WrkSht.CelSet(Row, Column, value)
            End Set
        End Property

    End Class

End Namespace
