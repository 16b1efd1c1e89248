' Collects drawing paths into a source list from a file picker, a folder scan or a saved text
' list, and can save that list back out. A search then reads each listed drawing without opening
' it in the editor and looks for references to blocks named WD2CAD_ whose extended data records a
' source document and a date. A drawing is listed as a result when that document's file time is
' newer than the stored date. Checked results are then opened and closed with save through one
' automation instance. PrcAct ties the Start/Stop button to the scan loop, and DoEvents runs
' between files so that a Stop click can take effect.
Imports System.IO

Imports Autodesk.AutoCAD.DatabaseServices

Public Class PriDwgUpdate
    ''' <summary>
    ''' True while a search runs. DoProcess checks it before each file, so a Stop click that resets
    ''' it ends the scan at the next file.
    ''' </summary>
    Private PrcAct As Boolean

    ''' <summary>
    ''' Only the source list is emptied. Results from an earlier search stay.
    ''' </summary>
    Private Sub AddClr_Click(sender As Object, e As EventArgs) Handles AddClr.Click

        SrcLst.Items.Clear()

    End Sub

    Private Sub AddFil_Click(sender As Object, e As EventArgs) Handles AddFil.Click

        ' Contains compares exact strings, so the same file written with different letter case is
        ' added twice.
        Using FilBro As New OpenFileDialog
            Dim SelFil As String

            FilBro.Filter = "CAD Drawing Files (*.dwg)|*.dwg"
            FilBro.Title = "Select Drawing Files"
            FilBro.Multiselect = True

            If FilBro.ShowDialog() = DialogResult.OK Then
                For Each SelFil In FilBro.FileNames
                    If SrcLst.Items.Contains(SelFil) = False Then
                        SrcLst.Items.Add(SelFil)
                    End If
                Next
            End If
        End Using

    End Sub

    Private Sub AddFol_Click(sender As Object, e As EventArgs) Handles AddFol.Click

        Dim FilLst() As String
        Dim FolBrw As New FolderBrowserDialog
        Dim SrcDir As String
        Dim DwgFil As String

        FolBrw.Description = "Select Folder to Scan"
        FolBrw.ShowNewFolderButton = False

        If FolBrw.ShowDialog() = DialogResult.OK Then
            SrcDir = FolBrw.SelectedPath
            If IncSub.Checked = False Then
                FilLst = Directory.GetFiles(SrcDir, "*.dwg", SearchOption.TopDirectoryOnly)
            Else
                FilLst = Directory.GetFiles(SrcDir, "*.dwg", SearchOption.AllDirectories)
            End If
            For Each DwgFil In FilLst
                If SrcLst.Items.Contains(DwgFil) = False Then
                    SrcLst.Items.Add(DwgFil)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Reads one path per line. A line with no backslash is a bare name in the list's own folder:
    ''' "a.dwg" in C:\Jobs\list.txt becomes C:\Jobs\a.dwg.
    ''' </summary>
    Private Sub AddLst_Click(sender As Object, e As EventArgs) Handles AddLst.Click

        Dim FilNam As String
        Dim OpnBro As New OpenFileDialog

        OpnBro.Title = "Select Data Source"
        OpnBro.Filter = "File Name List (*.txt)|*.txt|All files (*.*)|*.*"
        OpnBro.RestoreDirectory = True

        If OpnBro.ShowDialog() = DialogResult.OK Then
            Try
                Using FilRea As New StreamReader(OpnBro.FileName)
                    Do
                        FilNam = FilRea.ReadLine
                        ' At end of file ReadLine gives Nothing, which VB treats as equal to "".
                        ' The last pass therefore adds nothing, and the loop condition then ends
                        ' the loop.
                        If FilNam <> "" Then
                            If InStr(FilNam, "\") = 0 Then
                                FilNam = Path.GetDirectoryName(OpnBro.FileName) & "\" & FilNam
                            End If
                            If SrcLst.Items.Contains(FilNam) = False Then
                                SrcLst.Items.Add(FilNam)
                            End If
                        End If
                    Loop While FilNam IsNot Nothing
                    FilRea.Close()
                End Using
            Catch
                ' Paths added before a read failure stay in the list.
                MsgBox("Error Reading File!", vbExclamation)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Writes each source entry on its own line, in list order, which is the format AddLst reads
    ''' back.
    ''' </summary>
    Private Sub AddSav_Click(sender As Object, e As EventArgs) Handles AddSav.Click

        Dim IdxCnt As Int16
        Dim SavBro As New SaveFileDialog

        SavBro.Title = "Create Data File"
        SavBro.Filter = "File Name List (*.txt)|*.txt|All files (*.*)|*.*"
        SavBro.RestoreDirectory = True

        If SavBro.ShowDialog() = DialogResult.OK Then
            Try
                Using FilWrt As New StreamWriter(SavBro.FileName)
                    For IdxCnt = 0 To SrcLst.Items.Count - 1
                        FilWrt.WriteLine(SrcLst.Items(IdxCnt))
                    Next
                    FilWrt.Close()
                End Using
            Catch
                MsgBox("Error Creating File!", vbExclamation)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Fills ResLst with the source drawings whose WD2CAD_ block data points at a source document
    ''' changed since the stored date. Runs inside StaStp_Click with PrcAct already True.
    ''' </summary>
    Private Sub DoProcess()

        Dim ActPrc As Short
        Dim CurFil As String
        Dim DwgFil As String


        ' With an empty source list nothing happens, and the progress bar keeps its old value.
        If SrcLst.Items.Count > 0 Then

            Cursor = Cursors.WaitCursor

            ProBar.Value = 0
            ProLbl.Text = "0%"

            DoEvents()

            ActPrc = 0

            ' A copy is scanned, so Clear or Add clicks handled during the scan leave it whole.
            Dim SrcArr() As String = SrcLst.Items.Cast(Of String).ToArray
            For Each CurFil In SrcArr

                DwgFil = CurFil

                ' Reset for each file, so one drawing's result never carries into the next.
                Dim NewDwgVer As Boolean = False

                ' Once Stop has cleared the flag, Exit For skips every remaining file. The bar is
                ' still set to 100 after the loop.
                If PrcAct = True Then
                    PrcFrm.Text = "Processing [" & Path.GetFileName(CurFil) & "]"
                    ' Only process drawing files of a previous version then the one being used
                    If DwgVersInt(CurFil) <= DwgVersMax() Then
                        ' A drawing that cannot be read, or a stored date that does not parse, is
                        ' reported and the scan goes on.
                        Try
                            ' Read the drawing file into memory
                            Using CurDwg As New Database(False, True)
                                ' The transaction is used only for read-only GetObject calls. It
                                ' is disposed without a commit, so the drawing file is never
                                ' changed here.
                                Using NewTrn As Transaction = CurDwg.TransactionManager.StartTransaction
                                    ' The file is loaded with FileShare.ReadWrite into a database
                                    ' that belongs to no editor document. A drawing already open
                                    ' elsewhere can therefore still be read.
                                    CurDwg.ReadDwgFile(CurFil, FileShare.ReadWrite, False, Nothing)
                                    Using BlkTbl As BlockTable = CurDwg.BlockTableId.GetObject(OpenMode.ForRead)
                                        ' Only layout records (model and paper space) are
                                        ' searched. The Exit For at the match leaves only the
                                        ' entity loop, so this check stops the outer walk too.
                                        For Each BlkTblId In BlkTbl
                                            If NewDwgVer = True Then Exit For
                                            Dim BlkTblRec As BlockTableRecord = NewTrn.GetObject(BlkTblId, OpenMode.ForRead)
                                            If BlkTblRec.IsLayout = True Then
                                                For Each BlkTblRecId In BlkTblRec
                                                    Dim BlkTblRecObj As Entity = NewTrn.GetObject(BlkTblRecId, OpenMode.ForRead)
                                                    'Check block reference.
                                                    If TypeOf BlkTblRecObj Is BlockReference Then
                                                        Dim BlkRef As BlockReference = BlkTblRecObj
                                                        ' Matching is on the block definition's name, which
                                                        ' is case-sensitive, not on the reference's own
                                                        ' data.
                                                        If CType(NewTrn.GetObject(BlkRef.BlockTableRecord, OpenMode.ForRead), BlockTableRecord).Name.StartsWith("WD2CAD_") Then
                                                            Using CurRes As ResultBuffer = BlkTblRecObj.XData
                                                                If CurRes IsNot Nothing Then
                                                                    ' Every XData value is kept as a string in stored
                                                                    ' order. Item 0 is the registered application name,
                                                                    ' and item 1 names the record's layout.
                                                                    Dim XdaLst As New List(Of String)
                                                                    For Each CurTyp As Object In CurRes
                                                                        Dim TypVal As TypedValue = CType(CurTyp, TypedValue)
                                                                        XdaLst.Add(TypVal.Value.ToString)
                                                                    Next
                                                                    Dim SrcDoc As String = ""
                                                                    Dim CurDat As Date
                                                                    ' In layout "1.0" the date is item 3; in "2.0" it is
                                                                    ' item 4. With any other name or layout SrcDoc stays
                                                                    ' empty, no file exists for it, and the reference is
                                                                    ' ignored.
                                                                    Select Case XdaLst.Item(0)
                                                                        Case "DSTP_WD2CAD"
                                                                            Select Case XdaLst.Item(1)
                                                                                Case "1.0"
                                                                                    SrcDoc = XdaLst.Item(2)
                                                                                    ' The date string is parsed with the current
                                                                                    ' culture. A value that does not parse throws, and
                                                                                    ' the Catch below reports it.
                                                                                    CurDat = CType(XdaLst.Item(3), Date)
                                                                                Case "2.0"
                                                                                    SrcDoc = XdaLst.Item(2)
                                                                                    CurDat = CType(XdaLst.Item(4), Date)
                                                                            End Select
                                                                    End Select
                                                                    If File.Exists(SrcDoc) Then
                                                                        Dim SrcDat As Date = FileDateTime(SrcDoc)
                                                                        ' "n" counts minute boundaries crossed. Stored
                                                                        ' 10:00:30 with a file time of 10:01:10 gives 1 and
                                                                        ' flags the drawing. Stored 10:00:10 with 10:00:50
                                                                        ' gives 0 and does not.
                                                                        If DateDiff("n", CurDat, SrcDat) > 0 Then
                                                                            NewDwgVer = True
                                                                            Exit For
                                                                        End If
                                                                    End If
                                                                End If
                                                            End Using
                                                        End If
                                                    End If
                                                Next
                                            End If
                                        Next
                                    End Using
                                End Using
                            End Using
                        Catch ex As Exception
                            ' The whole drawing is reported once, and the scan moves on to the
                            ' next file.
                            EchoString(ActEdt, "[" & Path.GetFileName(DwgFil) & "] Error Reading Drawing!", True)
                        End Try
                    Else
                        EchoString(ActEdt, "[" & Path.GetFileName(DwgFil) & "] Incompatible Drawing!", True)
                    End If

                    If NewDwgVer = True Then
                        ' Results are added already checked, so UpdRes updates them unless the
                        ' user unchecks them.
                        ResLst.Items.Add(DwgFil)
                        ResLst.SetItemChecked(ResLst.Items.Count - 1, True)
                    End If
                Else
                    Exit For
                End If
                ActPrc = ActPrc + 1

                ' Three of eight files gives 37.5, which CType rounds to 38. The last file always
                ' gives 100.
                Dim ActPct As Short = CType((ActPrc / SrcArr.Length) * 100, Int16)

                ProBar.Value = ActPct
                ProLbl.Text = ActPct.ToString & "%"

                ' Lets the form repaint and handle a Stop click before the next file is read.
                DoEvents()

            Next

            ProBar.Value = 100
            ProLbl.Text = "100%"

            Cursor = Cursors.Default

            DoEvents()

        End If

    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click

        ShowHelp(ActEdt, "DwgUpdate.htm")

    End Sub

    ''' <summary>
    ''' The title carries only the major and minor parts of the assembly version.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Check for dark theme
        If DarkTheme(ActEdt) = True Then SetDark(Me, False)

        ' Update form to display current version
        Me.Text = "Word2CAD " & My.Application.Info.Version.Major.ToString &
                "." & My.Application.Info.Version.Minor.ToString &
                " Drawing Update"

    End Sub

    ''' <summary>
    ''' The whole form rectangle must fit inside one screen's working area. A form straddling two
    ''' monitors also counts as off-screen and is re-centered.
    ''' </summary>
    Private Sub MainForm_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged

        ' If form is not displayed on any screen then reset displayed location
        If Me.Visible = True Then
            Dim OnScrInt As Boolean = False
            For Each scrVal As Screen In Screen.AllScreens
                If scrVal.WorkingArea.Contains(New System.Drawing.Rectangle(Me.Left, Me.Top, Me.Width, Me.Height)) = True Then
                    OnScrInt = True
                    Exit For
                End If
            Next
            If OnScrInt = False Then
                Me.CenterToParent()
            End If
        End If

    End Sub

    ''' <summary>
    ''' A click during a search reaches this handler through DoEvents and takes the Else branch,
    ''' which only clears the flag. The running DoProcess sees that before its next file, and the
    ''' first call then resets the labels again.
    ''' </summary>
    Private Sub StaStp_Click(sender As Object, e As EventArgs) Handles StaStp.Click

        ' Start a new process based on the current active process
        If PrcAct = False Then
            ' Results are cleared only when a new search starts.
            ResLst.Items.Clear()
            StaStp.Text = "Stop Search"
            PrcAct = True
            DoProcess()
            StaStp.Text = "Start Search"
            PrcFrm.Text = "Processing"
            PrcAct = False
        Else
            StaStp.Text = "Start Search"
            PrcFrm.Text = "Processing"
            PrcAct = False
        End If

    End Sub

    ''' <summary>
    ''' Copies every result, checked or not, one per line with no trailing line break.
    ''' </summary>
    Private Sub CpyClp_Click(sender As Object, e As EventArgs) Handles CpyClp.Click

        Dim ClpTxt As String
        Dim ResStr As String

        ' Copy text to clipboard
        If ResLst.Items.Count > 0 Then
            ClpTxt = ""
            For Each ResStr In ResLst.Items
                ClpTxt = ClpTxt & IIf(ClpTxt.Length > 0, vbCrLf, "")
                ClpTxt = ClpTxt & ResStr
            Next
            Clipboard.SetText(ClpTxt)
        End If

    End Sub

    ''' <summary>
    ''' Opens each checked result in one hidden automation instance, then quits that instance after
    ''' the last file.
    ''' </summary>
    Private Sub UpdRes_Click(sender As Object, e As EventArgs) Handles UpdRes.Click

        Dim CurFil As String
        Dim ComApp As Object

        If ResLst.CheckedItems.Count > 0 Then

            Cursor = Cursors.WaitCursor

            ProBar.Value = 0
            ProLbl.Text = "0%"

            DoEvents()

            ' The ProgID comes from ComAppString, so the product started depends on ActEdt.
            ComApp = CreateObject(ComAppString(ActEdt))

            ComApp.Visible = False

            For scnVal As Integer = 0 To ResLst.Items.Count - 1
                If ResLst.GetItemChecked(scnVal) = True Then
                    CurFil = CStr(ResLst.Items(scnVal))

                    PrcFrm.Text = "Processing [" & CurFil & "]"

                    ' Opening through automation and closing with True saves the drawing. The save
                    ' is what writes the refreshed content back to the file. A drawing that cannot
                    ' be opened or saved is reported and the others go on.
                    Try
                        Dim NewDoc As Object = ComApp.Documents.Open(CurFil)
                        NewDoc.Close(True)
                    Catch ex As Exception
                        EchoString(ActEdt, "[" & Path.GetFileName(CurFil) & "] Update Failed!", True)
                    End Try
                End If
                ' Progress counts every result row, checked or not. Row 2 of 4 shows 50% even if
                ' only row 4 is checked.
                Dim ActPrc As Int16 = CType(((scnVal + 1) / ResLst.Items.Count) * 100, Int16)
                ProBar.Value = ActPrc
                ProLbl.Text = ActPrc.ToString & "%"
            Next

            ' Runs after every drawing has been tried, because each open or save failure is caught
            ' inside the loop.
            ComApp.Quit()
            ComApp = Nothing

            Cursor = Cursors.Default

            DoEvents()

        End If

    End Sub

End Class
