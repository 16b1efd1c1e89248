' Lists every block reference in the active drawing that carries DSTP_WD2CAD xdata and shows
' details for the one the user picks. On load, LinkGridFill puts each block's name in LnkGrd and
' stores its ObjectId in the row's Tag. Entering a row reads that block's xdata through
' PriSupport.LinkDataEval and fills DatGrd with link, file and insertion data. Delete, launch,
' zoom and update all read the ObjectId back from the current row's Tag. The toolbar buttons
' export DatGrd. IsInit stops row events from acting until loading is done.
Imports System.IO

Imports Autodesk.AutoCAD.ApplicationServices.Core
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.EditorInput

Public Class PriManager
    ''' <summary>
    ''' Stays True until MainForm_Load finishes, so the RowEnter events raised while LinkGridFill
    ''' adds rows are ignored.
    ''' </summary>
    Private IsInit As Boolean = True
    Private Sub LnkGrd_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles LnkGrd.RowEnter
        If Not IsInit Then
            ' Clearing the details and disabling every action first means that a block whose xdata
            ' can't be read leaves an empty grid and no usable buttons.
            DatGrd.Rows.Clear()

            OptDel.Enabled = False
            OptRun.Enabled = False
            OptUpd.Enabled = False
            OptZom.Enabled = False

            Dim ObjId As ObjectId = CType(LnkGrd.Rows(e.RowIndex).Tag, ObjectId)
            ' These eight-slot arrays go to XdataGet with the app name, and XdaVal is then handed
            ' to LinkDataEval. XdataGet's True result gates everything that is shown.
            Dim XdaCod As Short() = New System.Int16() {0, 0, 0, 0, 0, 0, 0, 0}
            Dim XdaVal As Object() = {Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}

            Using Trn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                Dim DatBlk As BlockReference = CType(ObjId.GetObject(OpenMode.ForRead), BlockReference)
                If SupExtEntity.XdataGet(DatBlk, "DSTP_WD2CAD", XdaCod, XdaVal) Then
                    Dim LnkDat As AppSupport.LinkDataType = PriSupport.LinkDataEval(XdaVal)

                    DatGrd.Rows.Add("Link Name:", LnkDat.LnkNam)
                    DatGrd.Rows.Add("Stored File:", LnkDat.FilLnk)
                    DatGrd.Rows.Add("Absolute Path:", Path.GetDirectoryName(LnkDat.FilAct))
                    DatGrd.Rows.Add("File Name:", Path.GetFileName(LnkDat.FilAct))
                    DatGrd.Rows.Add("Style:", LnkDat.StyNam)
                    DatGrd.Rows.Add("Scale:", LnkDat.SclFac)

                    ' For names with this prefix, the text after the first underscore is read as a
                    ' timestamp. Characters 0–3 are the year, 4–5 the month, 6–7 the day, 8–9 the
                    ' hour, 10–11 the minute and 12–13 the second. That part must have at least 14
                    ' digits, or Substring/CInt throws.
                    If LnkDat.LnkNam.StartsWith("WD2CAD_") Then
                        Dim NamPrt() As String = LnkDat.LnkNam.Split("_")
                        Dim dYr As Integer = CInt(NamPrt(1).Substring(0, 4))
                        Dim dMo As Integer = CInt(NamPrt(1).Substring(4, 2))
                        Dim dDa As Integer = CInt(NamPrt(1).Substring(6, 2))
                        Dim dHr As Integer = CInt(NamPrt(1).Substring(8, 2))
                        Dim dMi As Integer = CInt(NamPrt(1).Substring(10, 2))
                        Dim dSe As Integer = CInt(NamPrt(1).Substring(12, 2))
                        Dim CrtDat As DateTime = New DateTime(dYr, dMo, dDa, dHr, dMi, dSe)
                        DatGrd.Rows.Add("Created:", CrtDat.ToString)
                    End If

                    DatGrd.Rows.Add("Updated:", LnkDat.OrgDat)

                    ' The file date and the age difference are added only when the linked file is
                    ' on disk. CDate needs OrgDat to be text that converts to a date.
                    If File.Exists(LnkDat.FilAct) Then
                        Dim dDate As DateTime = File.GetLastWriteTime(LnkDat.FilAct)
                        DatGrd.Rows.Add("File Date:", dDate)
                        DatGrd.Rows.Add("Difference:", GenDateTime.DateDiffWords(CDate(LnkDat.OrgDat), dDate, False))
                    Else
                        DatGrd.Rows.Add("Current:", "File Not Found!")
                    End If

                    ' Insertion properties come from the block reference itself, not from the
                    ' xdata. Coordinates and scales are shown to two decimals, and rotation is
                    ' converted from radians to degrees.
                    DatGrd.Rows.Add("InsLayer:", DatBlk.Layer)
                    DatGrd.Rows.Add("InsColor:", DatBlk.Color.ToString)
                    DatGrd.Rows.Add("InsPntX:", DatBlk.Position.X.ToString("0.00"))
                    DatGrd.Rows.Add("InsPntY:", DatBlk.Position.Y.ToString("0.00"))
                    DatGrd.Rows.Add("InsPntZ:", DatBlk.Position.Z.ToString("0.00"))
                    DatGrd.Rows.Add("InsScaleX:", DatBlk.ScaleFactors.X.ToString("0.00"))
                    DatGrd.Rows.Add("InsScaleY:", DatBlk.ScaleFactors.Y.ToString("0.00"))
                    DatGrd.Rows.Add("InsScaleZ:", DatBlk.ScaleFactors.Z.ToString("0.00"))
                    DatGrd.Rows.Add("InsRotation:", GenDouble.ToDegrees(DatBlk.Rotation).ToString("0.00"))
                    DatGrd.Rows.Add("Handle:", DatBlk.Handle.Value.ToString)

                    OptDel.Enabled = True
                    OptRun.Enabled = True
                    OptUpd.Enabled = True
                    OptZom.Enabled = True
                End If

                ' Committing a read-only transaction ends it normally rather than letting Dispose
                ' abort it.
                Trn.Commit()
            End Using
        End If
    End Sub

    Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Matches the form's colours to the editor when it uses a dark theme.
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, False)

        Text = "Word2CAD " + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString + " Reference Manager"

        LinkGridFill()
        ' KeyPreview lets MainForm_KeyDown see Escape even when a grid has focus.
        KeyPreview = True

        IsInit = False
    End Sub

    Private Sub MainForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

    End Sub

    Private Sub MainForm_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Visible Then
            Dim inBound As Boolean = False
            For Each Scrn As Screen In Screen.AllScreens
                ' The form keeps its position only if its whole rectangle fits inside one screen's
                ' working area. A window straddling two monitors, or left on a display that is
                ' gone, is re-centred on its parent.
                If Scrn.WorkingArea.Contains(New Rectangle(Me.Left, Me.Top, Me.Width, Me.Height)) Then
                    inBound = True
                    Exit For
                End If
            Next

            If Not inBound Then CenterToParent()
        End If
    End Sub

    Private Sub OptDelete_Click(sender As Object, e As EventArgs) Handles OptDel.Click
        If MsgBox("Are you sure you want to delete this?", MsgBoxStyle.YesNo, Text) = MsgBoxResult.Yes Then
            ' The row index is taken from CurrentCell, so a cell must be selected. The Tag is the
            ' ObjectId stored by LinkGridFill.
            Dim ObjId As ObjectId = CType(LnkGrd.Rows(LnkGrd.CurrentCell.RowIndex).Tag, ObjectId)

            Using Trn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                Dim DatBlk As BlockReference = CType(ObjId.GetObject(OpenMode.ForWrite), BlockReference)
                DatBlk.Erase()
                Trn.Commit()
            End Using

            SupExtEditor.ActEdt.UpdateScreen()
            ' The row is removed only after the erase commits, so the list matches the drawing.
            LnkGrd.Rows.RemoveAt(LnkGrd.CurrentCell.RowIndex)
        End If

        ' The count label is refreshed even when the user answers No.
        LnkFrm.Text = "Drawing Links (" + LnkGrd.RowCount.ToString + ")"
    End Sub

    Private Sub OptLaunch_Click(sender As Object, e As EventArgs) Handles OptRun.Click
        Dim ObjId As ObjectId = CType(LnkGrd.Rows(LnkGrd.CurrentCell.RowIndex).Tag, ObjectId)

        Using Trn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            Dim DatBlk As BlockReference = CType(ObjId.GetObject(OpenMode.ForRead), BlockReference)

            ' Only blocks whose name starts with WD2CAD, in any case, open their document. Others
            ' pass straight to the commit.
            If DatBlk.Name.ToUpper.StartsWith("WD2CAD") Then
                Dim XdaCod As Short() = Nothing
                Dim XdaVal As Object() = Nothing

                If SupExtEntity.XdataGet(DatBlk, "DSTP_WD2CAD", XdaCod, XdaVal) Then
                    Dim LnkDat As AppSupport.LinkDataType = PriSupport.LinkDataEval(XdaVal)

                    ' Opens the linked file's actual path in Word through the COM driver.
                    ' WordOpened is set False before the Using block disposes the driver.
                    Using WrdDrv As New WordComDriver(True)
                        WrdDrv.ShowOpen(LnkDat.FilAct)
                        WrdDrv.WordOpened = False
                    End Using
                End If
            End If

            Trn.Commit()
        End Using
    End Sub

    Private Sub OptZoom_Click(sender As Object, e As EventArgs) Handles OptZom.Click
        Dim ObjId As ObjectId = CType(LnkGrd.Rows(LnkGrd.CurrentCell.RowIndex).Tag, ObjectId)

        Using Trn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            Dim DatBlk As BlockReference = CType(ObjId.GetObject(OpenMode.ForRead), BlockReference)

            ' Zooms the editor to the block's geometric extents, passing 0.05 to ZoomWindow.
            SupExtEditor.ZoomWindow(SupExtEditor.ActEdt, DatBlk.GeometricExtents.MinPoint, DatBlk.GeometricExtents.MaxPoint, 0.05F)

            Trn.Commit()
        End Using
    End Sub

    Private Sub OptUpdate_Click(sender As Object, e As EventArgs) Handles OptUpd.Click
        Dim ObjId As ObjectId = CType(LnkGrd.Rows(LnkGrd.CurrentCell.RowIndex).Tag, ObjectId)

        ' The shared list is reset to hold just this ObjectId, so UpdateCollection works on the
        ' selected link alone.
        PriSupport.AppPrcLst.Clear()
        PriSupport.AppPrcLst.Add(ObjId)
        PriSupport.UpdateCollection()
    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, "Manager.htm")
    End Sub

    ''' <summary>
    ''' Rebuilds LnkGrd from scratch. The ObjectId kept in each row's Tag is the only link between a
    ''' grid row and its drawing entity.
    ''' </summary>
    Private Sub LinkGridFill()
        LnkGrd.Rows.Clear()

        ' Selects INSERT entities that carry xdata under DSTP_WD2CAD, across the whole
        ' drawing.
        Dim FltVal(1) As TypedValue
        ' The filter matches only INSERT entities whose xdata is registered under DSTP_WD2CAD,
        ' across the whole drawing.
        FltVal.SetValue(New TypedValue(DxfCode.Start, "INSERT"), 0)
        FltVal.SetValue(New TypedValue(DxfCode.ExtendedDataRegAppName, "DSTP_WD2CAD"), 1)

        Dim SelFilter As SelectionFilter = New SelectionFilter(FltVal)
        Dim SelRslt As PromptSelectionResult = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument.Editor.SelectAll(SelFilter)

        ' When nothing matches, the status isn't OK, so the grid stays empty and the label shows
        ' 0.
        If SelRslt.Status = PromptStatus.OK Then
            Dim LnkLst As List(Of ObjectId) = New List(Of ObjectId)(SelRslt.Value.GetObjectIds)

            Using Trn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
                For Each ObjId As ObjectId In LnkLst
                    Dim DatBlk As BlockReference = CType(ObjId.GetObject(OpenMode.ForRead), BlockReference)
                    Dim lRow As Integer = LnkGrd.Rows.Add(DatBlk.Name)

                    LnkGrd.Rows(lRow).Tag = ObjId
                Next
                Trn.Commit()
            End Using
        End If

        ' Sorting by block name moves the Tags with their rows, so later lookups by row still find
        ' the right entity.
        LnkGrd.Sort(LnkGrd.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        LnkFrm.Text = "Drawing Links (" + LnkGrd.RowCount.ToString + ")"
        ' With no current cell, no row starts selected, so DatGrd stays empty until the user picks
        ' a link.
        LnkGrd.CurrentCell = Nothing
    End Sub

    ''' <summary>
    ''' Every toolbar export acts on DatGrd, the selected link's details, not on the list of links.
    ''' </summary>
    Private Sub TbrCpy_Click(sender As Object, e As EventArgs) Handles TbrCpy.Click
        GenDataGrid.SendToClipboard(DatGrd)
    End Sub

    Private Sub TbrSav_Click(sender As Object, e As EventArgs) Handles TbrSav.Click
        GenDataGrid.SendToFile(DatGrd)
    End Sub

    Private Sub TbrPrt_Click(sender As Object, e As EventArgs) Handles TbrPrt.Click
        GenDataGrid.SendToBrowser(DatGrd, "")
    End Sub

    Private Sub TbrTbl_Click(sender As Object, e As EventArgs) Handles TbrTbl.Click
        SupExtDataGrid.SendToTable(DatGrd)
    End Sub

    Private Sub TbrExl_Click(sender As Object, e As EventArgs) Handles TbrExl.Click
        GenDataGrid.SendToExcel(DatGrd, False)
    End Sub

    Private Sub TbrWrd_Click(sender As Object, e As EventArgs) Handles TbrWrd.Click
        GenDataGrid.SendToWord(DatGrd, False)
    End Sub
End Class
