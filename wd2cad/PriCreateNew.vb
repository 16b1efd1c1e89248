' A dialog that links the current Word selection to a new AutoCAD block. On Accept it adds an
' empty block definition with a time-keyed name and has the Word driver copy the selection into
' that block under a bookmark of the same name. It then inserts a reference at the entered point
' and tags it with extended data: the document path, block name, file time stamp, style and scale.
' The UseRel field is shared by Load, DisplayStatus and Accept, and any of them can turn relative
' paths off. Dialog options are written to the registry on close and read back on load.
Imports System.IO
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry

Public Class PriCreateNew

    Dim ActIni As Boolean = False
    ''' <summary>
    ''' Starts True and is cleared only as the last step of MainForm_Load.
    ''' </summary>
    Dim IsInit As Boolean = True
    ''' <summary>
    ''' Set from RelPth on load, and only when the drawing is titled. It is reset to False whenever
    ''' a relative path cannot be formed, and nothing here sets it back to True until the form loads
    ''' again.
    ''' </summary>
    Dim UseRel As Boolean = False

    ''' <summary>
    ''' Everything up to the link's extended data runs in one transaction. The zoom runs in a second
    ''' transaction only after the first has committed, because it needs the finished reference.
    ''' </summary>
    Private Sub Accept_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles Accept.Click

        'this returns the feedback string indicating the failure mode    
        Dim ErrMsg As String = ""
        ' RefDoc and RefDat stay empty when Word cannot be reached. They are used only when ErrMsg
        ' is still empty.
        Dim RefDoc As String = ""
        Dim RefDat As String = ""

        ' Stays Null unless a reference is inserted, so the zoom step after the transaction is
        ' skipped on any failure.
        Dim NewLnk As ObjectId = ObjectId.Null

        ' This transaction is committed on both the success and error paths; on the error path the
        ' block definition added by BlockAdd is erased first.
        Using TRN As Transaction = ActDbs.TransactionManager.StartTransaction()

            '  Get Selections from Dialog
            PriSupport.StySet = SettingsRead(FindStyleByName(StyLst.Text, "WSS"))

            ' Parsed once here, then used both as the insert scale and, as a formatted string, as
            ' the last extended data field.
            Dim SclAct As Double = ToDouble(SclFac.Text)

            'set up the block name
            Dim BlkNam As String = "WD2CAD_" & DateTimeKey(Nothing)

            'create and add the empty link
            Dim LnkBlk As ObjectId = BlockAdd(ActDbs, BlkNam)

            'start an instance for word
            Using WRD As New WordComDriver(False)

                'ensure connection to word with a selection
                If WRD.Connected Then
                    ' The file name and the copy are attempted only when Word reports a usable
                    ' selection.
                    If WRD.CheckSelection() Then
                        Cursor = Cursors.WaitCursor
                        RefDoc = WRD.FileName()
                        ' The bookmark gets the block's name so the Word range and the drawing
                        ' block share one key, which is also stored in the extended data.
                        WRD.BookmarkName = BlkNam
                        If WRD.SelectionToBlock(LnkBlk) Then
                            ' The document is saved only after the selection was copied into the
                            ' block.
                            If SavFil.Checked Then
                                WRD.SaveFile()
                            End If
                        Else
                            ErrMsg = "The Word selection could not be read into the block."
                        End If
                        ' The cursor is restored whether or not the copy succeeded.
                        Cursor = Cursors.Default
                    Else
                        ErrMsg = "Microsoft Word does not appear to be ready."
                    End If
                    ' On the failure branch this stamp is read but thrown away, because ErrMsg is
                    ' already set.
                    RefDat = WRD.GetDateTime(RefDoc)
                Else
                    EchoString(ActEdt, WRD.LastError, True)
                    ErrMsg = WRD.LastError
                End If

            End Using

            'send the error back to edit
            If ErrMsg.IsInvalid Then

                '  Place the link block

                'create an instance of the block
                Dim LnkRec As BlockTableRecord = LnkBlk.GetObject(OpenMode.ForRead)
                ' X and Y come from the text boxes, which InsPik can fill. Z is always 0.
                Dim InsPnt As New Point3d(ToDouble(HorPos.Text), ToDouble(VerPos.Text), 0.0)
                Dim LnkRef As BlockReference = AddInsert(ActSpc, _
                                                         LnkRec, _
                                                         InsPnt, _
                                                         SclAct, 0.0, Nothing)

                'set the link attributes
                LnkRef.SetDatabaseDefaults()
                ' Applied after SetDatabaseDefaults so the current entity color replaces the
                ' default one.
                LnkRef.Color = ActDbs.Cecolor

                'set the insert layer
                If PriSupport.StySet.HasValidKey("InsLay") Then
                    ' Used only when the style defines InsLay. Otherwise the layer chosen by
                    ' SetDatabaseDefaults stays in place.
                    LnkRef.LayerId = LayerAdd(ActDbs, PriSupport.StySet("InsLay"), -1)
                End If

                'adjust relative paths
                Dim UseDoc As String = RefDoc
                ' A relative path needs the drawing's full name, so an untitled drawing keeps the
                ' absolute Word path. An empty result from GetRelativePath also falls back to the
                ' absolute path and turns UseRel off.
                If UseRel Then
                    If Titled(ActEdt) Then
                        Dim UseNam As String = GetRelativePath(FullName(ActEdt), RefDoc)
                        If UseNam.Length > 0 Then
                            UseDoc = UseNam
                        Else
                            UseRel = False
                        End If
                    End If
                End If
                If IsRelativeName(UseDoc) Then
                    GetRelativeRev(FullName(ActEdt), UseDoc)
                End If

                'assign the link information
                Dim LnkCod() As Short = New Short(6) {}
                Dim LnkDat() As String = New String(6) {}

                ' The order of these entries is the record layout: version, document path, block
                ' and bookmark name, time stamp, style name, scale.
                LnkCod(0) = GroupCode.ApplicationName
                LnkDat(0) = "DSTP_WD2CAD"
                LnkCod(1) = GroupCode.ExtendedDataAsciiString
                LnkDat(1) = "2.0"
                LnkCod(2) = GroupCode.ExtendedDataAsciiString
                LnkDat(2) = UseDoc
                LnkCod(3) = GroupCode.ExtendedDataAsciiString
                LnkDat(3) = BlkNam
                LnkCod(4) = GroupCode.ExtendedDataAsciiString
                LnkDat(4) = RefDat
                LnkCod(5) = GroupCode.ExtendedDataAsciiString
                LnkDat(5) = StyLst.Text
                LnkCod(6) = GroupCode.ExtendedDataAsciiString
                ' Six fixed decimals, so a scale of 2.5 is stored as "2.500000".
                LnkDat(6) = Format(SclAct, "0.000000")

                'set the extended data
                XdataSet(LnkRef, LnkCod, LnkDat)
                NewLnk = LnkRef.ObjectId
                ' The creation messages are echoed only when the inserted reference has a valid
                ' id.
                If LnkRef.ObjectId.IsValid Then
                    EchoString(ActEdt, "DS> A new link named " & BlkNam & " was created.", True)
                    EchoString(ActEdt, "DS> The linked document should be saved before closing !!!", True)
                End If

            Else  'error display

                ' The empty block made by BlockAdd is erased so a failed attempt leaves no unused
                ' definition. The commit that follows is what applies the erase.
                LnkBlk.GetObject(OpenMode.ForWrite).Erase()
                MsgBox(ErrMsg, MsgBoxStyle.Exclamation, "WD2CAD Error")

            End If
            TRN.Commit()

        End Using

        '  Perform the Zoom Outside the Transaction
        If NewLnk.IsValid Then

            'perform the zoom
            If ZomAre.Checked Then
                ' A new read-only transaction is needed here because the first one has already
                ' been committed and disposed.
                Using TRN As Transaction = ActDbs.TransactionManager.StartTransaction()
                    Dim LnkRef As BlockReference = NewLnk.GetObject(OpenMode.ForRead)
                    ' The window is the reference's geometric extents, with 0.05F passed as
                    ' ZoomWindow's last argument.
                    ZoomWindow(ActEdt, LnkRef.GeometricExtents.MinPoint, _
                                       LnkRef.GeometricExtents.MaxPoint, _
                                       0.05F)
                    TRN.Commit()
                End Using
            End If

        End If

        'close dialog
        If ClsDia.Checked Then
            ' Unless ClsDia is checked, the dialog stays open so more links can be created.
            Close()
        End If

    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles Cancel.Click

        Close()

    End Sub

    Private Sub ConChk_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles ConChk.Click

        DisplayStatus()

    End Sub

    Private Sub InsPik_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InsPik.Click

        ' The form is hidden while the user picks in the drawing. It is shown again whether the
        ' prompt succeeds or is cancelled.
        FormHide(ActEdt, Me, False)

        Dim Pik As New PromptPointOptions(vbCrLf & "DS> Pick Insertion Point (Upper Left Corner):")
        Dim Ans As PromptPointResult = ActEdt.GetPoint(Pik)

        If Ans.Status = PromptStatus.OK Then

            'return value
            HorPos.Text = Format(Ans.Value.X, "0.0000")
            VerPos.Text = Format(Ans.Value.Y, "0.0000")

        End If
        FormShow(ActEdt, Me, False)
    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                     Handles MyBase.FormClosing

        'save the dialog settings
        RegPutValue("WD2CAD", "Create", "ClsDia", ClsDia.Checked)
        ' This stores the checkbox state, not UseRel, so a relative-path fallback does not change
        ' the saved preference.
        RegPutValue("WD2CAD", "Create", "RelPth", RelPth.Checked)
        RegPutValue("WD2CAD", "Create", "SavFil", SavFil.Checked)
        RegPutValue("WD2CAD", "Create", "LstSty", StyLst.Text)
        RegPutValue("WD2CAD", "Create", "ZomAre", ZomAre.Checked)

    End Sub

    Private Sub MainForm_KeyDown(ByVal sender As System.Object, _
                                 ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        'terminate application
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If

    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles MyBase.Load

        'apply dark theme
        If DarkTheme(ActEdt) Then
            SetDark(Me, False)
        End If

        '  Dress the Window Caption
        Me.Text = "Word2CAD " + My.Application.Info.Version.Major.ToString() + _
                  "." + My.Application.Info.Version.Minor.ToString() + " Create New"

        'assign the list box
        Dim StyLis As List(Of String) = FindStylesAll("WSS")
        ' Only the bare file names are listed. FindStyleByName maps the chosen name back to a
        ' style file on Accept and on selection change.
        For Each F As String In StyLis
            StyLst.Items.Add(Path.GetFileNameWithoutExtension(F))
        Next

        'attempt to restore old list box selection
        Dim LstStr As String = RegGetValue("WD2CAD", "Create", "LstSty", "")
        ' The saved style is restored only if it is still in the list. Otherwise the first style
        ' is chosen, when there is one.
        If LstStr <> "" AndAlso StyLst.Items.Contains(LstStr) Then
            StyLst.Text = LstStr
        ElseIf StyLst.Text = "" AndAlso StyLst.Items.Count > 0 Then
            StyLst.Text = StyLst.Items(0)
        End If

        'assign the checkboxes
        ClsDia.Checked = RegGetValue("WD2CAD", "Create", "ClsDia", False)
        ' These are the defaults on first run: close the dialog = False, zoom = True, relative
        ' paths = False, save Word file = False.
        ZomAre.Checked = RegGetValue("WD2CAD", "Create", "ZomAre", True)
        RelPth.Checked = RegGetValue("WD2CAD", "Create", "RelPth", False)
        SavFil.Checked = RegGetValue("WD2CAD", "Create", "SavFil", False)

        '  Disable Controls in Paper Space
        If Titled(ActEdt) Then
            ' Relative paths are only possible against a titled drawing, so the option is disabled
            ' for an untitled one.
            UseRel = RelPth.Checked
        Else
            UseRel = False
            RelPth.Enabled = False
        End If

        ' KeyPreview lets the form receive Escape before any focused control does.
        Me.KeyPreview = True
        Me.IsInit = False

    End Sub

    Private Sub MainForm_Shown(ByVal sender As Object, _
                               ByVal e As System.EventArgs) Handles Me.Shown

        'word application object
        Dim AplWrd As Object = Nothing

        'locate any live instance
        Try
            ' GetObject with no path returns a running Word instance and throws if there is none,
            ' so the Catch maps that to Nothing.
            AplWrd = GetObject(, "Word.Application")
        Catch
            AplWrd = Nothing
        End Try

        'activate the instance if any
        If AplWrd IsNot Nothing Then
            AplWrd.Activate()
        End If

        ' The status is read only after any running Word instance has been brought forward.
        DisplayStatus()

    End Sub

    Private Sub MainForm_VisibleChanged(sender As Object, e As System.EventArgs) Handles Me.VisibleChanged

        If Me.Visible Then

            ' The form counts as visible only if its whole rectangle fits inside one screen's
            ' working area. A form that lies partly off screen, for example after a monitor
            ' change, is re-centred on its parent.
            Dim Vis As Boolean = False
            For Each Scr In Screen.AllScreens
                Dim FrmRct As New Drawing.Rectangle(Me.Left, Me.Top, Me.Width, Me.Height)
                If Scr.WorkingArea.Contains(FrmRct) Then
                    Vis = True
                    Exit For
                End If
            Next
            If Not Vis Then

                'force the window to the center of the parent
                CenterToParent()
                Return

            End If

        End If

    End Sub

    Private Sub StyLst_SelectedIndexChanged(ByVal sender As Object, _
                                            ByVal e As System.EventArgs) Handles StyLst.SelectedIndexChanged

        'get the dictionary
        Dim StySet As Dictionary(Of String, String) = SettingsRead(FindStyleByName(StyLst.Text, "WSS"))
        ' PntScale wins over PntScl. If the style has neither key, SclFac keeps its current text.
        If StySet.ContainsKey("PntScale") Then
            SclFac.Text = StySet("PntScale")
        ElseIf StySet.ContainsKey("PntScl") Then
            SclFac.Text = StySet("PntScl")
        End If

    End Sub

    Private Sub ShoHlp_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles ShoHlp.Click

        ShowHelp(ActEdt, "PlaceNew.htm")

    End Sub

    ''' <summary>
    ''' Runs the same Word checks as Accept and fills the paragraph count and file name labels. Like
    ''' Accept, it turns UseRel off when a relative name cannot be formed.
    ''' </summary>
    Private Sub DisplayStatus()

        'start an instance for word
        Using WRD As New WordComDriver(False)

            'ensure connection to word with a selection
            If WRD.Connected Then
                If WRD.CheckSelection() Then
                    ConRng.Text = "(" & CStr(WRD.Paragraphs) & ") Paragraphs"
                    ' When relative paths are off or the drawing is untitled, the absolute name is
                    ' shown and UseRel is cleared, so Accept will also store the absolute path.
                    If UseRel AndAlso Titled(ActEdt) Then
                        Dim UseNam As String = GetRelativePath(FullName(ActEdt), WRD.FileName)
                        If UseNam.IsValid Then
                            ConFil.Text = UseNam
                        Else
                            ConFil.Text = WRD.FileName()
                            UseRel = False
                        End If
                    Else
                        ConFil.Text = WRD.FileName()
                        UseRel = False
                    End If
                Else
                    MsgBox("Microsoft Word does not appear to be ready." + vbCrLf + _
                           "Launch Word and open a document file.  Then" + vbCrLf + _
                           "return to CAD and choose the 'Check' button" + vbCrLf + _
                           "in the upper left corner of the dialog.", _
                           MsgBoxStyle.Exclamation, _
                           "WD2CAD Message")
                End If
            Else
                EchoString(ActEdt, WRD.LastError, True)
                MsgBox("Microsoft Word does not appear to be running." + vbCrLf + _
                       "Launch Word and open a document file.  Then" + vbCrLf + _
                       "return to CAD and choose the 'Check' button" + vbCrLf + _
                       "in the upper left corner of the dialog.", _
                       MsgBoxStyle.Exclamation, _
                       "WD2CAD Message")
            End If

        End Using

    End Sub
End Class
