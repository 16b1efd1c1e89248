' Drives Word through late-bound COM from an AutoCAD add-in. The class holds one Word application
' object, taken from a running instance or started hidden by the constructor, and its methods act
' on that instance's active document or selection. Most methods push host data into Word as
' tables, pictures and bookmarks, or open, show and save documents. SelectionToBlock works the
' other way: it exports the Word selection as RTF, splits it into one RTF string per line, and
' rebuilds it in a block as MText, Table and raster image entities stacked down the page. Dispose
' undoes what the driver changed: it collapses a selection it moved, quits Word only if the
' constructor started it, and releases the COM object.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Public Class WordComDriver : Implements IDisposable
    ''' <summary>
    ''' Holds the exception text when the constructor could not get a Word instance; empty
    ''' otherwise.
    ''' </summary>
    Private _LstErr As String = ""
    ''' <summary>
    ''' Set once SelectionToBlock has selected Word cells itself, so Dispose knows to collapse the
    ''' user's selection.
    ''' </summary>
    Private _SelMod As Boolean = False
    Private _WrdApp As Object = Nothing
    Private _WrdVis As Boolean = False
    ''' <summary>
    ''' True only when this driver started Word itself, which tells Dispose to quit that instance.
    ''' </summary>
    Private _WrdOpn As Boolean = False
    Private _AppPid As Int32 = 0
    Private _Disposed As Boolean = False
    ''' <summary>
    ''' Brings the Word window to the front by matching its caption. Does nothing when no instance
    ''' is connected.
    ''' </summary>
    Public Sub Activate()
        If _WrdApp Is Nothing Then Return
        AppActivate(_WrdApp.Caption())
    End Sub
    ''' <summary>
    ''' Builds a bordered Word table at the selection with the same row and column count as the
    ''' grid. The grid's cell values are copied as text, and any failure is echoed to the editor
    ''' instead of being raised.
    ''' </summary>
    Public Sub AddGrid(WrkGrd As DataGridView)
        Try
            Dim SelRng As Object = _WrdApp.Selection.Range
            Dim NewTbl As Object = _WrdApp.ActiveDocument.Tables.Add(SelRng, WrkGrd.RowCount, WrkGrd.ColumnCount, , 1)
            NewTbl.Borders.InsideLineStyle = 1
            NewTbl.Borders.OutsideLineStyle = 1
            For R As Int32 = 0 To WrkGrd.RowCount - 1 Step 1
                For C As Int32 = 0 To WrkGrd.ColumnCount - 1 Step 1
                    ' Word cells are 1-based, while the grid indexer takes column first and then
                    ' row. Grid cell (C=0, R=2) therefore lands in Word cell (3, 1).
                    NewTbl.Cell(R + 1, C + 1).Range.Text = WrkGrd(C, R).Value.ToString
                Next
            Next
            NewTbl.Columns.AutoFit()
        Catch ex As Exception
            EchoString(ActEdt, ex.ToString, True)
        End Try
    End Sub
    ''' <summary>
    ''' Inserts a picture file at the selection and multiplies its inserted size by the two scale
    ''' factors. For example, a 200 pt wide picture with HorScl 0.5 ends up 100 pt wide.
    ''' </summary>
    Public Sub AddMetafile(FilNam As String, VerScl As Double, HorScl As Double, RotAng As Double)
        Dim SelRng As Object = _WrdApp.Selection.Range
        ' Screen updating is turned off for the insert and resize and switched back on at the end.
        _WrdApp.ScreenUpdating = False
        If RotAng = 0 Then
            Dim NewMet As Object = _WrdApp.ActiveDocument.InlineShapes.AddPicture(FilNam, False, True, SelRng)
            ' The alt text records the drawing's prefix and full name, so the picture can be
            ' traced back to its source drawing.
            NewMet.AlternativeText = Prefix(ActEdt) + "\" + FullName(ActEdt)
            NewMet.Width *= HorScl
            NewMet.Height *= VerScl
        Else
            ' Rotated pictures are inserted as a floating shape so Rotation can be set, then
            ' converted inline. Scaling is applied to the inline shape the conversion returns, as
            ' the floating one is gone.
            Dim NewShp As Object = _WrdApp.ActiveDocument.Shapes.AddPicture(FilNam, False, True, , , , , SelRng)
            With NewShp
                .AlternativeText = Prefix(ActEdt) + "\" + FullName(ActEdt)
                .Rotation = RotAng
                Dim NewMet As Object = .ConvertToInlineShape()
                NewMet.Width *= HorScl
                NewMet.Height *= VerScl
            End With
        End If
        _WrdApp.ScreenUpdating = True
    End Sub
    ''' <summary>
    ''' Builds a bordered Word table with one extra top row that holds the bold column names. A
    ''' DataTable with 3 rows and 2 columns gives a 4 by 2 Word table.
    ''' </summary>
    Public Sub AddTable(WrkTbl As System.Data.DataTable)
        Try
            Dim SelRng As Object = _WrdApp.Selection.Range
            Dim NewTbl As Object = _WrdApp.ActiveDocument.Tables.Add(SelRng, WrkTbl.Rows.Count + 1, WrkTbl.Columns.Count, , 1)
            NewTbl.Borders.InsideLineStyle = 1
            NewTbl.Borders.OutsideLineStyle = 1
            For C As Int32 = 0 To WrkTbl.Columns.Count - 1 Step 1
                NewTbl.Cell(1, C + 1).Range.Text = WrkTbl.Columns(C).ColumnName.ToString
                NewTbl.Cell(1, C + 1).Range.Font.Bold = True
            Next
            For R As Int32 = 0 To WrkTbl.Rows.Count - 1 Step 1
                For C As Int32 = 0 To WrkTbl.Columns.Count - 1 Step 1
                    ' Data rows start at Word row 2 because row 1 holds the headers.
                    NewTbl.Cell(R + 2, C + 1).Range.Text = WrkTbl.Rows(R).Item(C).ToString
                Next
            Next
            NewTbl.Columns.AutoFit()
        Catch ex As Exception
            EchoString(ActEdt, ex.ToString, True)
        End Try
    End Sub
    ''' <summary>
    ''' Adds a bookmark with the given name over the current selection. Any Word error, such as an
    ''' invalid name, is swallowed.
    ''' </summary>
    Public WriteOnly Property BookmarkName As String
        Set(value As String)
            Try
                _WrdApp.ActiveDocument.Bookmarks.Add(value, _WrdApp.Selection)
            Catch ex As Exception
            End Try
        End Set
    End Property
    ''' <summary>
    ''' Returns False when there is no selection, otherwise True when it spans at least one
    ''' paragraph. When the selection covers exactly one paragraph, the whole document is selected
    ''' instead. For example, a caret inside a single paragraph becomes a whole-document selection
    ''' and the function returns True.
    ''' </summary>
    Public Function CheckSelection() As Boolean
        CheckSelection = False
        If _WrdApp.Selection Is Nothing Then Return CheckSelection
        Dim ParCnt As Int32 = _WrdApp.Selection.Paragraphs.Count
        If ParCnt = 1 Then _WrdApp.ActiveDocument.Select()
        Return ParCnt > 0
    End Function
    ''' <summary>
    ''' Prefers the on-disk last write time of the named file. When that file does not exist, it
    ''' falls back to the active document's "Last Save Time" property. Any error leaves the result
    ''' as an empty string.
    ''' </summary>
    Public Function GetDateTime(FileNm As String) As String
        GetDateTime = ""
        Try
            If IO.File.Exists(FileNm) Then
                GetDateTime = IO.File.GetLastWriteTime(FileNm).ToString
            Else
                GetDateTime = _WrdApp.ActiveDocument.BuiltinDocumentProperties("Last Save Time").Value
            End If
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Reports whether the constructor obtained a Word instance; most other members assume one
    ''' exists.
    ''' </summary>
    Public Function Connected() As Boolean
        Return Not (_WrdApp Is Nothing)
    End Function
    ''' <summary>
    ''' Rebuilds the Word selection inside the given block, whose previous contents are emptied
    ''' first. It returns False if the style settings are empty or the table style dictionary cannot
    ''' be opened. It returns True once at least one line was read from the exported RTF. TxtPos is
    ''' a downward y cursor starting at 0, and TxtPosX is the x offset of the current column.
    ''' </summary>
    Public Function SelectionToBlock(BlkOid As ObjectId) As Boolean
        Dim TxtPosX As Double = 0
        Dim TxtPos As Double = 0
        Dim Result As Boolean = False
        If PriSupport.StySet.Count <= 0 Then Return Result
        Dim TxtHgt As Single = PriSupport.StySet("OvrSiz").ToSingle
        Dim PagWid As Single = PriSupport.StySet("PagWid").ToSingle
        Dim LinSpc As Single = PriSupport.StySet("LinSpc").ToSingle
        Dim TabScl As Single = PriSupport.StySet("TabScl").ToSingle
        Dim ImgInd As Single = PriSupport.StySet("ImgInd").ToSingle
        Dim ImgScl As Single = PriSupport.StySet("ImgScl").ToSingle
        Dim WrpCol As Boolean = PriSupport.StySet("WrpCol").ToBoolean
        Dim WrpHgt As Single = PriSupport.StySet("WrpHgt").ToSingle
        Dim WrpGap As Single = PriSupport.StySet("WrpGap").ToSingle
        Dim TxtFnt As String = PriSupport.StySet("OvrFnt")
        Dim StrCod As Boolean = PriSupport.StySet("StrCod").ToBoolean
        Dim ColScl As Single = PriSupport.StySet("ColScl").ToSingle
        Dim WrdFnt As Single = PriSupport.StySet("WrdFnt").ToSingle
        ' OutScl converts Word points into drawing units. For example, OvrSiz 2.5 with WrdFnt 10
        ' gives 0.25, so a 100 pt Word column becomes 25 units before ColScl is applied.
        Dim OutScl As Single = TxtHgt / WrdFnt
        Dim IniInd As Single = 0
        '' need table style
        Dim TblOid As ObjectId = ObjectId.Null
        Dim TblDic As DBDictionary = Nothing
        Try
            TblDic = ActDbs.TableStyleDictionaryId.GetObject(OpenMode.ForWrite)
        Catch ex As Exception
            Return False
        End Try
        ' A shared "Word2CAD" table style, with title and header rows suppressed and margins of
        ' half the text height, is created on first use and reused after that.
        If Not TblDic.Contains("Word2CAD") Then
            Dim TblRcd As New TableStyle
            With TblRcd
                .IsTitleSuppressed = True
                .IsHeaderSuppressed = True
                .SetTextHeight(TxtHgt, RowType.DataRow)
                .HorizontalCellMargin = TxtHgt * 0.5
                .VerticalCellMargin = TxtHgt * 0.5
                TblDic.SetAt("Word2CAD", TblRcd)
                ActTrn.AddNewlyCreatedDBObject(TblRcd, True)
            End With
        End If
        TblOid = TblDic("Word2CAD")
        '' need text style ID
        Dim StyOid As ObjectId = ObjectId.Null
        Dim StyRcd As TextStyleTableRecord = Nothing
        StyleDictionary(ActDbs, False)
        ' With a named text style that is loaded, its fixed height, if set, replaces the
        ' configured height. With a name that is not loaded, an echo is shown and TxtFnt is
        ' cleared, so the cells later fall back to inline font codes.
        If IsValid(TxtFnt) Then
            If StyleList(ActDbs, False).Contains(TxtFnt) Then
                StyOid = ActDbs.TextStyleTableId
                StyOid = DirectCast(StyOid.GetObject(OpenMode.ForRead), TextStyleTable).Item(TxtFnt)
                StyRcd = StyOid.GetObject(OpenMode.ForRead)
                If StyRcd.TextSize > 0 Then TxtHgt = StyRcd.TextSize
                StyOid = StyRcd.ObjectId
            Else
                EchoString(ActEdt, "DS> Designated Text Style Not Loaded !!!", True)
                TxtFnt = ""
            End If
        End If
        Dim TxtFil As String = IO.Path.GetTempPath & "Word2CAD.rtf"
        Dim WrkLst As New List(Of String)
        ' Any leftover temp RTF is removed before export, so the File.Exists check below only sees
        ' this call's output.
        IO.File.Delete(TxtFil)
        ' Newer Word versions export the selected range straight to the temp RTF. Older versions
        ' copy the range into a hidden new document and save that document to the same path
        ' instead.
        If _WrdApp.Version >= 12 Then
            _WrdApp.Selection.Range.ExportFragment(TxtFil, 6)
        Else
            _WrdApp.Selection.Range.Copy()
            Dim NewDoc As Object = _WrdApp.Documents.Add(, , , False)
            NewDoc.Content.Paste()
            NewDoc.SaveAs(TxtFil, 6)
            NewDoc.Characters(1).Copy()
            NewDoc.Close(False, False)
            NewDoc = Nothing
        End If
        ' The RTF reader is chosen by a registry default, which falls back to RichTextBox. An
        ' unknown value reads nothing and leaves WrkLst empty.
        Dim ReadDrv As String = RegGetValue("WD2CAD", "Defaults", "RtfDrv", "RichTextBox")
        If IO.File.Exists(TxtFil) Then
            If ReadDrv = "RichTextBox" Then
                Using RchTxt As New System.Windows.Forms.RichTextBox
                    RchTxt.LoadFile(TxtFil)
                    ' When the Word selection is all caps, the box text is upper-cased before it
                    ' is split into lines, a letter at a time so its formatting stays.
                    If _WrdApp.Selection.Range.Font.AllCaps = True Then
                        For I As Int32 = 0 To RchTxt.TextLength - 1 Step 1
                            RchTxt.Select(I, 1)
                            If RchTxt.SelectedText <> RchTxt.SelectedText.ToUpper Then RchTxt.SelectedText = RchTxt.SelectedText.ToUpper
                        Next
                    End If
                    ' Each non-empty text line is selected and taken as its own RTF fragment, and
                    ' empty lines become a bare "\par" marker. Ln0 advances by the line length
                    ' plus one for the line break. For lines "ab", "", "cde", the selections start
                    ' at 0 and 4, with "\par" added in between.
                    If RchTxt.TextLength > 0 Then
                        Dim Ln0 As Int32 = 0
                        For L As Int32 = 0 To RchTxt.Lines.Length - 1 Step 1
                            Dim LinLen As Int32 = RchTxt.Lines(L).Length
                            If LinLen > 0 Then
                                RchTxt.Select(Ln0, LinLen)
                                WrkLst.Add(RchTxt.SelectedRtf.Replace("Normal;", ""))
                            Else
                                WrkLst.Add("\par")
                            End If
                            Ln0 += LinLen + 1
                        Next
                    End If
                End Using
            ElseIf ReadDrv = "RichTextExt" Then
                Using RchTxt As New RichEditEx
                    RchTxt.LoadFile(TxtFil)
                    If _WrdApp.Selection.Range.Font.AllCaps = True Then
                        For I As Int32 = 0 To RchTxt.TextLength - 1 Step 1
                            RchTxt.Select(I, 1)
                            If RchTxt.SelectedText <> RchTxt.SelectedText.ToUpper Then RchTxt.SelectedText = RchTxt.SelectedText.ToUpper
                        Next
                    End If
                    If RchTxt.TextLength > 0 Then
                        Dim Ln0 As Int32 = 0
                        For L As Int32 = 0 To RchTxt.Lines.Length - 1 Step 1
                            Dim LinLen As Int32 = RchTxt.Lines(L).Length
                            If LinLen > 0 Then
                                RchTxt.Select(Ln0, LinLen)
                                WrkLst.Add(RchTxt.SelectedRtf.Replace("Normal;", ""))
                            Else
                                WrkLst.Add("\par")
                            End If
                            Ln0 += LinLen + 1
                        Next
                    End If
                End Using
            End If
        End If
        ' The temp RTF is kept only while a debugger is attached.
        If Not System.Diagnostics.Debugger.IsAttached() Then IO.File.Delete(TxtFil)
        If WrkLst.Count > 0 Then
            Dim BlkRcd As BlockTableRecord = BlkOid.GetObject(OpenMode.ForWrite)
            EmptyContents(BlkRcd, Nothing)
            Dim ItmNdx As Int32 = 0
            Dim TblNdx As Int32 = 0
            ' The selection's own tables, taken before cells are selected below.
            Dim SelTbl As Object = _WrdApp.Selection.Range.Tables
            Do While ItmNdx < WrkLst.Count
                Dim ItmStr As String = WrkLst(ItmNdx)
                ' Consecutive lines containing "\cell" form one Word table. TblRws stores each
                ' line's cell count, which stands for that row's cell count. If the run reaches
                ' the end of the list, SrcEnd stays -1, no table is built, and the loop ends.
                If ItmStr.Contains("\cell") Then
                    Dim SrcNdx As Int32 = ItmNdx
                    Dim SrcEnd As Int32 = -1
                    Dim TblRws As New List(Of Int32)
                    For P As Int32 = SrcNdx To WrkLst.Count - 1 Step 1
                        If WrkLst(P).Contains("\cell") Then
                            TblRws.Add(WordOccurs(WrkLst(P), "\cell"))
                        Else
                            SrcEnd = P - 1
                            Exit For
                        End If
                    Next
                    If SrcEnd > -1 Then
                        TxtPos -= LinSpc
                        ' TblNdx counts table runs from 1 and picks the selection's table at that
                        ' position, so the nth run maps to the selection's nth table.
                        TblNdx += 1
                        Dim CurTbl As Object = SelTbl(TblNdx)
                        Dim RowCnt As Int32 = CurTbl.Rows.Count
                        Dim ColCnt As Int32 = CurTbl.Columns.Count
                        Dim ColWdt As New List(Of Double)
                        AddValues(ColWdt, ColCnt, 0)
                        Dim IniDim As Single = IniInd
                        ' Only an indent below 9999999 is taken from the table's rows. Otherwise
                        ' the indent of the previous table, or 0 for the first one, is used.
                        If CurTbl.Rows.LeftIndent < 9999999 Then
                            IniDim = CurTbl.Rows.LeftIndent * OutScl
                            IniInd = IniDim
                        End If
                        ' Column widths come only from rows that have a cell in every column, so
                        ' rows with merged cells cannot widen a column. Each column keeps the
                        ' widest such cell.
                        For R As Int32 = 0 To CurTbl.Rows.Count - 1 Step 1
                            If TblRws(R) = ColCnt Then
                                For C As Int32 = 0 To CurTbl.Columns.Count - 1 Step 1
                                    Try
                                        Dim CelWdt As Single = CurTbl.Cell(R + 1, C + 1).Width
                                        ColWdt(C) = Math.Max(ColWdt(C), CelWdt)
                                    Catch ex As Exception
                                    End Try
                                Next
                            End If
                        Next
                        Using NewTbl As New Table
                            NewTbl.Position = New Point3d(TxtPosX + IniDim, TxtPos, 0)
                            NewTbl.SetDatabaseDefaults()
                            NewTbl.ColorIndex = 0
                            NewTbl.TableStyle = TblOid
                            NewTbl.SetSize(RowCnt, ColCnt)
                            Try
                                ' Both first rows are set to the data cell style, so no title or
                                ' header formatting is applied. If the table has fewer rows, the
                                ' error is ignored.
                                NewTbl.Cells(0, -1).Style = "_DATA"
                                NewTbl.Cells(1, -1).Style = "_DATA"
                            Catch ex As Exception
                            End Try
                            For R As Int32 = 0 To RowCnt - 1 Step 1
                                ' A row with a single cell, such as a caption spanning the table,
                                ' is merged across all columns.
                                If TblRws(R) = 1 Then
                                    Dim NewRng As CellRange = CellRange.Create(NewTbl, R, 0, R, ColCnt - 1)
                                    NewTbl.MergeCells(NewRng)
                                End If
                            Next
                            For C As Int32 = 0 To ColCnt - 1 Step 1
                                NewTbl.Columns(C).Width = ColWdt(C) * ColScl * OutScl
                            Next
                            For R As Int32 = 1 To RowCnt Step 1
                                Dim Clx As Int32 = 0
                                For C As Int32 = 1 To ColCnt Step 1
                                    Dim Clz As Int32 = C
                                    Try
                                        Dim WrdCel As Object = CurTbl.Cell(R, C)
                                        Dim CTxt As String = WrdCel.Range.Text
                                        ' A Word cell's text ends with a two-character end-of-cell
                                        ' mark, which is cut off here. Internal carriage returns
                                        ' become MText paragraph breaks.
                                        CTxt = CTxt.Substring(0, CTxt.Length - 2)
                                        CTxt = CTxt.Replace(vbCr, "\P")
                                        If IsValid(CTxt) Then
                                            ' For a table with merged or split cells, the cell is
                                            ' selected so Word can report the rows it spans. Clx
                                            ' is the first column not yet covered by an earlier
                                            ' merged cell in this row.
                                            If CurTbl.UniForm = False Then
                                                WrdCel.Select()
                                                DoEvents()
                                                Dim CelRow0 As Int32 = _WrdApp.Selection.Information(13)
                                                Dim CelRow1 As Int32 = _WrdApp.Selection.Information(14)
                                                Dim CelCol0 As Int32 = Math.Max(C, Clx)
                                                Dim CelCol1 As Int32 = Math.Max(C, Clx)
                                                ' The text goes to the first free column.
                                                Clz = CelCol0
                                                Dim CelWdt As Single = WrdCel.Width
                                                ' A cell wider than its start column consumes column
                                                ' widths until the remainder is about zero, which
                                                ' sets the end column. If the remainder goes
                                                ' negative, the start moves right by one. With
                                                ' widths 50, 50, 50 and a 100-wide cell at column 1,
                                                ' the remainder reaches 0 at column 2. Columns 1 to
                                                ' 2 are merged and Clx becomes 3.
                                                If CelWdt > ColWdt(CelCol0 - 1) Then
                                                    For X As Int32 = CelCol0 To ColCnt Step 1
                                                        CelWdt -= ColWdt(X - 1)
                                                        If FuzzEqual(CelWdt, 0, 0.01) Then
                                                            CelCol1 = X
                                                            Clz = CelCol0
                                                            Exit For
                                                        ElseIf CelWdt < 0 Then
                                                            CelCol1 = X
                                                            CelCol0 += 1
                                                            Clz = CelCol0
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                                If CelRow1 > CelRow0 OrElse CelCol1 > CelCol0 Then
                                                    If CelRow1 <> CelRow0 OrElse CelCol1 <> CelCol0 Then
                                                        Dim NewRng As CellRange = CellRange.Create(NewTbl, CelRow0 - 1, CelCol0 - 1, CelRow1 - 1, CelCol1 - 1)
                                                        NewTbl.MergeCells(NewRng)
                                                    End If
                                                End If
                                                Clx = CelCol1 + 1
                                                _SelMod = True
                                            End If
                                            ' Without a usable text style, the cell text gets an
                                            ' inline MText font code built from Word's font name
                                            ' and its bold and italic flags, for example
                                            ' "\fArial|b1|i0;".
                                            If IsInvalid(TxtFnt) Then
                                                Dim CelFnt As Object = WrdCel.Range.Font
                                                Dim FntStr As String = "\f" & CelFnt.Name & "|b" & IIf(CelFnt.Bold, 1, 0) & "|i" & IIf(CelFnt.Italic, 1, 0) & ";"
                                                NewTbl.Cells(R - 1, Clz - 1).TextString = FntStr + CTxt
                                            Else
                                                NewTbl.Cells(R - 1, Clz - 1).TextString = CTxt
                                            End If
                                            Dim Algnmt As Int32 = CurTbl.Cell(R, C).Range.ParagraphFormat.Alignment
                                            Dim VrtAln As Int32 = CurTbl.Cell(R, C).VerticalAlignment
                                            ' Word's horizontal alignment 0, 1 and 2 maps to left,
                                            ' center and right. Vertical alignment 0 or 2 maps to
                                            ' top, 1 to middle and 3 to bottom. Any other value
                                            ' leaves the cell's alignment as it was.
                                            Select Case Algnmt
                                                Case 0
                                                    Select Case VrtAln
                                                        Case 0, 2
                                                            NewTbl.Cells(R - 1, Clz - 1).Alignment = CellAlignment.TopLeft
                                                        Case 1
                                                            NewTbl.Cells(R - 1, Clz - 1).Alignment = CellAlignment.MiddleLeft
                                                        Case 3
                                                            NewTbl.Cells(R - 1, Clz - 1).Alignment = CellAlignment.BottomLeft
                                                    End Select
                                                Case 1
                                                    Select Case VrtAln
                                                        Case 0, 2
                                                            NewTbl.Cells(R - 1, Clz - 1).Alignment = CellAlignment.TopCenter
                                                        Case 1
                                                            NewTbl.Cells(R - 1, Clz - 1).Alignment = CellAlignment.MiddleCenter
                                                        Case 3
                                                            NewTbl.Cells(R - 1, Clz - 1).Alignment = CellAlignment.BottomCenter
                                                    End Select
                                                Case 2
                                                    Select Case VrtAln
                                                        Case 0, 2
                                                            NewTbl.Cells(R - 1, Clz - 1).Alignment = CellAlignment.TopRight
                                                        Case 1
                                                            NewTbl.Cells(R - 1, Clz - 1).Alignment = CellAlignment.MiddleRight
                                                        Case 3
                                                            NewTbl.Cells(R - 1, Clz - 1).Alignment = CellAlignment.BottomRight
                                                    End Select
                                            End Select
                                        End If
                                    Catch ex As Exception
                                    End Try
                                Next
                            Next
                            ' GenerateLayout runs before the table is measured, so that Height
                            ' reflects the filled cells when it is used for wrapping and the
                            ' cursor.
                            NewTbl.GenerateLayout()
                            BlkRcd.AppendEntity(NewTbl)
                            ActTrn.AddNewlyCreatedDBObject(NewTbl, True)
                            ' When the item would run past WrpHgt, it moves one column right by
                            ' PagWid + WrpGap and back up to y 0. For example, with TxtPos -250, a
                            ' height of 30 and WrpHgt 270, the total of 280 exceeds the limit. The
                            ' table is shifted by (PagWid + WrpGap, 250) and the cursor restarts
                            ' at the top of the new column.
                            If WrpCol AndAlso Math.Abs(TxtPos) + NewTbl.Height > WrpHgt Then
                                Dim DspMat As Matrix3d = Matrix3d.Displacement(New Vector3d(PagWid + WrpGap, -TxtPos, 0))
                                NewTbl.TransformBy(NewTbl.Ecs.PostMultiplyBy(DspMat))
                                TxtPosX += PagWid + WrpGap
                                TxtPos = 0
                            End If
                            TxtPos -= NewTbl.Height
                            TxtPos -= LinSpc * 0.5
                        End Using
                    End If
                    ItmNdx = If(SrcEnd > -1, SrcEnd + 1, WrkLst.Count)
                ElseIf ItmStr.Contains("\pict") Then
                    ' A picture line is turned into an image by loading its RTF into a hidden box
                    ' and copying it. The enhanced metafile is then read back from the clipboard,
                    ' which is cleared before and after.
                    Clipboard.Clear()
                    Dim WrkImg As System.Drawing.Image
                    Using RchTxt As New System.Windows.Forms.RichTextBox
                        RchTxt.Rtf = ItmStr
                        RchTxt.Refresh()
                        RchTxt.SelectAll()
                        RchTxt.Copy()
                    End Using
                    ' The message queue is pumped twice after the copy and before the clipboard is
                    ' read.
                    DoEvents()
                    DoEvents()
                    WrkImg = ClipboardMetafileHelper.GetEnhMetafileFromClipboard(IntPtr.Zero)
                    If WrkImg IsNot Nothing Then
                        TxtPos -= LinSpc * 0.75
                        ' The PNG is written to the drawing's folder under a date-time key name
                        ' and attached as a raster image at the image indent. Its upper-left
                        ' corner is placed at the cursor.
                        Dim DwgDir As String = DwgPath(ActEdt)
                        Dim DatTim As String = DateTimeKey(Nothing)
                        Dim ImgFil As String = String.Concat(DwgDir, DatTim, ".png")
                        Dim ImgPnt As New Point3d(TxtPosX + ImgInd, TxtPos, 0)
                        WrkImg.Save(ImgFil, FormatByExt("PNG"))
                        WrkImg.Dispose()
                        Dim NewDef As RasterImageDef = ImageLoad(ActDbs, ImgFil, "")
                        Dim NewImg As RasterImage = BlkRcd.AddImage(NewDef, ImgPnt, ImgScl)
                        NewImg.PositionUpperLeft()
                        If WrpCol AndAlso Math.Abs(TxtPos) + NewImg.Height > WrpHgt Then
                            Dim DspMat As Matrix3d = Matrix3d.Displacement(New Vector3d(PagWid + WrpGap, -TxtPos, 0))
                            NewImg.TransformBy(NewImg.Ecs.PostMultiplyBy(DspMat))
                            TxtPosX += PagWid + WrpGap
                            TxtPos = 0
                        End If
                        ' The cursor moves to the image's lowest point, because its height in
                        ' drawing units comes from the image scale and not from text metrics.
                        TxtPos = NewImg.GeometricExtents.MinPoint.Y
                        TxtPos -= LinSpc * 0.75
                    End If
                    Clipboard.Clear()
                    ItmNdx += 1
                Else
                    Using NewTxt As New MText
                        NewTxt.SetDatabaseDefaults()
                        NewTxt.TextHeight = TxtHgt
                        NewTxt.Width = PagWid
                        NewTxt.LayerId = ActDbs.LayerZero
                        NewTxt.Location = New Point3d(TxtPosX, TxtPos, 0)
                        ' A bare "\par" marker, or RTF that trims to nothing, leaves the contents
                        ' empty. That skips the entity and only moves the cursor down by twice the
                        ' line spacing.
                        If ItmStr <> "\par" Then
                            NewTxt.SetContentsRtf(ItmStr)
                            NewTxt.Contents = NewTxt.Contents.Trim
                            If NewTxt.Contents.Length > 0 Then
                                ' Enclosing braces are stripped. ",sm1.0" is inserted before the
                                ' first semicolon of the leading code, and every "\H...;" height
                                ' override is removed so the MText's own TextHeight applies.
                                If NewTxt.Contents.StartsWith("{") AndAlso NewTxt.Contents.EndsWith("}") Then
                                    NewTxt.Contents = NewTxt.Contents.Substring(1, NewTxt.Contents.Length - 2)
                                End If
                                Dim SpcPos As Int32 = NewTxt.Contents.IndexOf(";")
                                NewTxt.Contents = NewTxt.Contents.Substring(0, SpcPos) + ",sm1.0" + NewTxt.Contents.Substring(SpcPos)
                                NewTxt.Contents = Remove(NewTxt.Contents, "\H", ";", False)
                            End If
                        End If
                        If NewTxt.Contents.Length > 0 Then
                            ' StrCod replaces the formatted contents with the plain text, dropping
                            ' all inline codes. Otherwise a valid text style takes over the font
                            ' once the first inline "\f...;" code is removed.
                            If StrCod Then
                                NewTxt.Contents = NewTxt.Text
                            ElseIf StyOid.IsValid Then
                                Dim StyRpl As String = String.Concat("\f", NewTxt.Contents.Extract("\f", ";"), ";")
                                NewTxt.Contents = NewTxt.Contents.Replace(StyRpl, "")
                                NewTxt.TextStyleId = StyOid
                                If StyRcd.TextSize > 0 AndAlso TxtHgt = 0 Then NewTxt.TextHeight = StyRcd.TextSize
                            End If
                            ' The first entry of the RTF color table is turned into the nearest
                            ' AutoCAD color index and set as the entity's color. For example,
                            ' "{\colortbl ;\red255\green0\blue0;}" yields "red255\green0\blue0",
                            ' which splits into 255, 0 and 0. The inline "\C" color codes are then
                            ' dropped so the entity color is not overridden.
                            If ItmStr.Contains("colortbl") Then
                                Dim ColNdx0 As Int32 = ItmStr.IndexOf("{\colortbl")
                                Dim ColNdx1 As Int32 = ItmStr.IndexOf("}", ColNdx0 + 10)
                                If ColNdx0 > 0 AndAlso ColNdx1 > 0 Then
                                    Dim WrkCtl As String = ItmStr.Substring(ColNdx0, ColNdx1 - ColNdx0 + 1)
                                    ColNdx0 = WrkCtl.IndexOf(";")
                                    ColNdx1 = WrkCtl.IndexOf(";", ColNdx0 + 1)
                                    Dim ColTbl As String = WrkCtl.Substring(ColNdx0 + 2, ColNdx1 - ColNdx0 - 2)
                                    Dim ColLst As New List(Of String)(ColTbl.Split(New Char() {"\"c}))
                                    Dim ColRed As Byte = Remove(ColLst(0), "red", "", False)
                                    Dim ColGrn As Byte = Remove(ColLst(1), "green", "", False)
                                    Dim ColBlu As Byte = Remove(ColLst(2), "blue", "", False)
                                    Dim ColIdx As Short = EntityColor.LookUpAci(ColRed, ColGrn, ColBlu)
                                    NewTxt.Color = Autodesk.AutoCAD.Colors.Color.FromColorIndex(ColorMethod.ByAci, ColIdx)
                                    '''  clear out since should use set color at this point
                                    If NewTxt.Contents.Contains("\C0;") Then
                                        NewTxt.Contents = NewTxt.Contents.Replace("\C0;", "")
                                    Else
                                        NewTxt.Contents = Remove(NewTxt.Contents, "\C", ";", False)
                                    End If
                                End If
                            End If
                            ' A TabScl other than 1 rescales the leading paragraph code. In "\pi-"
                            ' or "\pxi-" codes, the first value and the l and t entries, but not
                            ' tr, are multiplied. With TabScl 2, "\pxi-3,l3;" becomes
                            ' "\pxi-6.0,l6.0;".
                            If TabScl <> 1 Then
                                Dim TabStr As String = NewTxt.Contents
                                If TabStr.StartsWith("\pi-") Or TabStr.StartsWith("\pxi-") Then
                                    Dim PrgPos As Int32 = InStr(TabStr, ";")
                                    If PrgPos > 0 Then
                                        Dim Prgrph As String = ""
                                        If TabStr.StartsWith("\pi-") Then
                                            Prgrph = Mid(TabStr, 4, PrgPos - 4)
                                        ElseIf TabStr.StartsWith("\pxi-") Then
                                            Prgrph = Mid(TabStr, 5, PrgPos - 5)
                                        End If
                                        Dim ParPrt As String() = Prgrph.Split(","c)
                                        Dim PrgMod As String
                                        For I As Int32 = 0 To ParPrt.Length - 1 Step 1
                                            If I = 0 Then
                                                ParPrt(I) = Format(CDbl(ParPrt(I)) * TabScl, "0.0")
                                            ElseIf (ParPrt(I).StartsWith("l") Or ParPrt(I).StartsWith("t")) AndAlso Not ParPrt(I).StartsWith("tr") Then
                                                Dim LftPrt As String = Right(ParPrt(I), Len(ParPrt(I)) - 1)
                                                If IsNumeric(LftPrt) Then
                                                    LftPrt = Format(CDbl(LftPrt) * TabScl, "0.0")
                                                    ParPrt(I) = Mid(ParPrt(I), 1, 1) + LftPrt
                                                End If
                                            End If
                                        Next
                                        PrgMod = Join(ParPrt, ",")
                                        TabStr = Replace(TabStr, Prgrph, PrgMod, 1, 1)
                                    End If
                                ElseIf TabStr.StartsWith("\pl") Then
                                    Dim PrgPos As Int32 = InStr(TabStr, ";")
                                    If PrgPos > 0 Then
                                        Dim LrgPrt As String = ""
                                        ' The "\pl" form is cut from the character after "\p" up
                                        ' to the semicolon. The first numeric entry is scaled by
                                        ' TabScl and later ones by TabScl times 1.2, while "sm"
                                        ' entries are kept as they are. With TabScl 2, "\pl2,t4;"
                                        ' becomes "\pl4.00000,t9.60000;".
                                        Dim OldPrt As String = TabStr.Substring(2, PrgPos - 3)
                                        Dim ParPrt As New List(Of String)(OldPrt.Split(","c))
                                        For I As Int32 = 0 To ParPrt.Count - 1 Step 1
                                            Dim BasStr As String = ParPrt(I)
                                            Dim OfsStr As String = BasStr.Substring(1)
                                            If Not BasStr.StartsWith("sm") AndAlso IsNumeric(OfsStr) Then
                                                If I = 0 Then
                                                    OfsStr = Format(CDbl(OfsStr) * TabScl, "0.00000")
                                                Else
                                                    OfsStr = Format(CDbl(OfsStr) * TabScl * 1.2, "0.00000")
                                                End If
                                            End If
                                            LrgPrt &= IIf(LrgPrt.Length > 0, ",", "")
                                            LrgPrt += BasStr.Substring(0, 1) + OfsStr
                                        Next
                                        TabStr = Replace(TabStr, OldPrt, LrgPrt, 1, 1)
                                    End If
                                End If
                                NewTxt.Contents = TabStr
                            End If
                            BlkRcd.AppendEntity(NewTxt)
                            ActTrn.AddNewlyCreatedDBObject(NewTxt, True)
                            ' The same column wrap used for tables applies here, measured with the
                            ' MText's actual rendered height.
                            If WrpCol AndAlso Math.Abs(TxtPos) + NewTxt.ActualHeight > WrpHgt Then
                                Dim DspMat As Matrix3d = Matrix3d.Displacement(New Vector3d(PagWid + WrpGap, -TxtPos, 0))
                                NewTxt.TransformBy(NewTxt.Ecs.PostMultiplyBy(DspMat))
                                TxtPosX += PagWid + WrpGap
                                TxtPos = 0
                            End If
                            TxtPos -= NewTxt.ActualHeight
                            TxtPos -= LinSpc * 0.5
                        Else
                            TxtPos -= LinSpc * 2
                        End If
                    End Using
                    ItmNdx += 1
                End If
            Loop
            Result = True
        End If
        SelectionToBlock = Result
    End Function
    ''' <summary>
    ''' Reports whether the connected Word window is visible.
    ''' </summary>
    Public ReadOnly Property Visible As Boolean
        Get
            Return _WrdApp.Visible
        End Get
    End Property
    ''' <summary>
    ''' Returns the full path of the active document.
    ''' </summary>
    Public Function FileName() As String
        Return _WrdApp.ActiveDocument.FullName
    End Function
    Public ReadOnly Property LastError As String
        Get
            Return _LstErr
        End Get
    End Property
    ''' <summary>
    ''' Attaches to a running Word instance first. Only if that fails and AllNew is set, it starts a
    ''' hidden instance with one new document and marks it as owned. If no instance results, the
    ''' attach error is kept in LastError.
    ''' </summary>
    Public Sub New(Optional AllNew As Boolean = False)
        Try
            _WrdApp = GetActiveObject("Word.Application")
            _WrdOpn = False
            _LstErr = ""
        Catch ex As Exception
            If AllNew Then
                _WrdApp = CreateNewObject("Word.Application")
                _WrdApp.Documents.Add
                _WrdApp.Visible = False
                _WrdOpn = True
                _LstErr = ""
            End If
            If _WrdApp Is Nothing Then
                _LstErr = ex.ToString
            End If
        End Try
    End Sub
    Public Function Paragraphs() As Int32
        Return _WrdApp.Selection.Paragraphs.Count
    End Function
    Public Sub SaveFile()
        ' Alerts are turned off during the save so Word shows no prompt, and turned back on
        ' afterwards.
        _WrdApp.DisplayAlerts = False
        _WrdApp.ActiveDocument.Save()
        _WrdApp.DisplayAlerts = True
    End Sub
    Public Sub SaveFileAs(FilNam As String)
        _WrdApp.DisplayAlerts = False
        _WrdApp.ActiveDocument.SaveAs(FilNam)
        _WrdApp.DisplayAlerts = True
    End Sub
    ''' <summary>
    ''' An http(s) name is handled by a separate, visible Word instance. That instance activates an
    ''' open document whose full name matches, ignoring case, or otherwise tries to open the name.
    ''' Open failures are swallowed and ShowOpen still returns True. Other names use the driver's
    ''' own instance, and any exception there gives False.
    ''' </summary>
    Public Function ShowOpen(FilNam As String) As Boolean
        Dim DoMod As Boolean
        ShowOpen = True
        Try
            If FilNam.StartsWith("http", StringComparison.OrdinalIgnoreCase) Then
                Dim WrdAct As Object = Nothing
                Try
                    WrdAct = GetActiveObject("Word.Application")
                    WrdAct.Visible = True
                Catch ex As Exception
                    WrdAct = CreateObject("Word.Application")
                    WrdAct.Visible = True
                End Try
                If WrdAct Is Nothing Then Return False
                Dim DocFnd As Boolean = False
                For Each aDoc As Object In WrdAct.Documents
                    If StrComp(aDoc.FullName, FilNam, CompareMethod.Text) = 0 Then
                        DocFnd = True
                        aDoc.Activate()
                    End If
                Next
                If Not DocFnd Then
                    Try
                        Dim MngDoc As Object = WrdAct.Documents.Open(FilNam)
                        MngDoc.Activate()
                    Catch ex As Exception
                    End Try
                End If
            Else
                Dim WrkCnt As Object = _WrdApp.Documents
                ' Word's Documents collection is 1-based. Names are compared in upper case so
                ' paths differing only in case match.
                For D As Int64 = 1 To WrkCnt.Count Step 1
                    If CStr(WrkCnt(D).FullName).ToUpper = FilNam.ToUpper Then
                        _WrdApp.Documents(D).Activate()
                        DoMod = True
                        Exit For
                    End If
                Next
                If Not DoMod Then
                    ' A file locked by another process is opened read-only, so the open can still
                    ' go ahead.
                    If Not FileInUse(FilNam) Then
                        _WrdApp.Documents.Open(FilNam)
                    Else
                        _WrdApp.Documents.Open(FilNam, , True)
                    End If
                End If
            End If
        Catch ex As Exception
            ShowOpen = False
        End Try
    End Function
    ''' <summary>
    ''' Selects the named bookmark in the active document. If the lookup or selection fails, a
    ''' not-found message is echoed and False is returned.
    ''' </summary>
    Public Function ShowRange(RngNam As String) As Boolean
        ShowRange = False
        Try    '' no error -- IF missing BookMark -- but InvalidRequest error -- if the .doc is not in !!! so invalid
            _WrdApp.ActiveDocument.Bookmarks(RngNam).Select()
            ShowRange = True
        Catch ex As Exception
            EchoString(ActEdt, "DS> Bookmark (" + RngNam + ") Not Found !!!", True)
        End Try
    End Function
    ''' <summary>
    ''' Lets callers change whether Dispose will quit Word, for example to leave an instance started
    ''' by the driver running.
    ''' </summary>
    Public Property WordOpened As Boolean
        Get
            Return _WrdOpn
        End Get
        Set(ByVal value As Boolean)
            _WrdOpn = value
        End Set
    End Property
    ''' <summary>
    ''' Runs once. It collapses a selection that SelectionToBlock moved, quits Word without prompts
    ''' only if it is owned, then releases and clears the COM reference. The order matters, because
    ''' both the collapse and the quit need the live object.
    ''' </summary>
    Protected Overridable Sub Dispose(Disposing As Boolean)
        If _Disposed Then Return
        If Disposing Then
            If _SelMod Then _WrdApp.Selection.Collapse(Direction:=1)
            If _WrdOpn Then
                _WrdApp.DisplayAlerts = False
                _WrdApp.Quit
            End If
            If _WrdApp IsNot Nothing Then ReleaseObject(_WrdApp)
            _WrdApp = Nothing
        End If
        _Disposed = True
    End Sub
    ''' <summary>
    ''' Standard dispose entry; the finalizer is suppressed because cleanup has already run.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
