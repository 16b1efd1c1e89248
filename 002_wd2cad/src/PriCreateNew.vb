' Places the current Word selection into the drawing as a block insert that links back to the
' document. When the dialog is shown it activates a running Word instance, and DisplayStatus then
' reports the paragraph count and document path. Accept_Click creates a uniquely named block and
' has the Word driver copy the selection into it. It then inserts the block at the entered point
' and scale and tags the insert with xdata naming the link file, bookmark, time value, style and
' scale. UseRel is shared by DisplayStatus and Accept_Click, and the dialog options are restored
' from the registry on Load and saved again on closing.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports System.IO

Public Class PriCreateNew

    Private ActIni As Boolean = False
    ''' <summary>
    ''' Stays True until MainForm_Load has finished filling the controls from the style list and
    ''' registry.
    ''' </summary>
    Private IsInit As Boolean = True
    ''' <summary>
    ''' Whether the link path is stored relative to the drawing. Load switches it on only for a
    ''' titled drawing with RelPth checked, and DisplayStatus or Accept_Click turn it off once a
    ''' relative name cannot be formed.
    ''' </summary>
    Private UseRel As Boolean = False

    ''' <summary>
    ''' Block creation, insert and xdata all run in one transaction that is committed on both
    ''' branches. On failure the newly added block definition is erased inside it, so no empty block
    ''' is left in the drawing.
    ''' </summary>
    Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click

        Dim LcTxt As String = ""
        Dim LcPth As String = ""
        Dim ErsTme As String = ""
        Dim CngId As ObjectId = ObjectId.Null

        ' Insert Word document into block.
        Using LcTrn As Transaction = ActDbs.TransactionManager.StartTransaction
            ' Obtain User Entered Style Settings
            StySet = AppSupport.SettingsRead(AppSupport.FindStyleByName(StyLst.Text, "WSS"))

            ' Obtain Extent Information
            Dim LcScl As Double = ToDouble(SclFac.Text)

            ' Generate Name
            Dim ObjNam As String = "WD2CAD_" & GenDateTime.DateTimeKey(Nothing)

            ' Create New Block
            Dim BlkIdn As ObjectId = SupExtDatabase.BlockAdd(ActDbs, ObjNam)

            ' A new driver is opened here, so Word's state is checked again at the moment of
            ' acceptance rather than trusted from DisplayStatus.
            Using WordApp As New WordComDriver(False)
                If WordApp.Connected Then
                    If WordApp.CheckSelection Then
                        Cursor = Cursors.WaitCursor
                        LcPth = WordApp.FileName
                        ' The bookmark takes the same generated name that is written to xdata slot
                        ' 3, so the Word bookmark and the insert share one key.
                        WordApp.BookmarkName = ObjNam
                        If WordApp.SelectionToBlock(BlkIdn) Then
                            ' The document is saved only after the selection was read into the
                            ' block, and only when the option is ticked.
                            If SavFil.Checked Then WordApp.SaveFile()
                        Else
                            LcTxt = "The Word selection could not be read into the block."
                        End If
                        Cursor = Cursors.Default
                    Else
                        LcTxt = "Microsoft Word does not appear to be ready."
                    End If
                    ' The time value is read even when the selection check failed, but it reaches
                    ' the xdata only on the success path.
                    ErsTme = WordApp.GetDateTime(LcPth)
                Else
                    EchoString(ActEdt, WordApp.LastError, True)
                    LcTxt = WordApp.LastError
                End If

            End Using

            ' LcTxt is filled when Word could not be reached, had no selection or the selection could
            ' not be read. Every other outcome goes on to the insert.
            If IsInvalid(LcTxt) Then
                ' Setup Insertion
                Dim CngBlk As BlockTableRecord = BlkIdn.GetObject(OpenMode.ForRead)
                ' X and Y come from the text boxes, which are typed in or filled by InsPik_Click,
                ' and Z is always zero.
                Dim LcPnt As Point3d = New Point3d(ToDouble(HorPos.Text), ToDouble(VerPos.Text), 0.0)

                ' Create Insertion
                Dim ObjBrf As BlockReference = AddInsert(ActSpc, CngBlk, LcPnt, LcScl, 0, Nothing)
                ObjBrf.SetDatabaseDefaults()
                ObjBrf.Color = ActDbs.Cecolor
                ' The style's InsLay layer is applied only when the style defines that key.
                ' Otherwise the insert keeps the defaults set just above.
                If HasValidKey(StySet, "InsLay") Then ObjBrf.LayerId = LayerAdd(ActDbs, StySet("InsLay"), -1)

                ' Setup Xdata to create link.
                Dim LnkFil As String = LcPth
                ' When the relative name comes back empty, the full path is kept and relative mode
                ' stays off for the rest of the dialog's life.
                If UseRel AndAlso Titled(ActEdt) Then
                    ' Obtain relative path if possible
                    Dim RelNam As String = GenSystem.GetRelativePath(FullName(ActEdt), LcPth)
                    If RelNam.Length > 0 Then
                        LnkFil = RelNam
                    Else
                        UseRel = False
                    End If
                End If
                If GenSystem.IsRelativeName(LnkFil) Then GenSystem.GetRelativeRev(FullName(ActEdt), LnkFil)
                ' ReDim(6) gives seven slots, indexes 0 to 6. Group code 1001 carries the
                ' application name, and the six 1000 codes are strings that must keep this order
                ' for whatever reads the link back.
                Dim XdtTyp As Short() : ReDim XdtTyp(6)
                Dim XdtVal As String() : ReDim XdtVal(6)
                XdtTyp(0) = 1001 : XdtVal(0) = "DSTP_WD2CAD"
                XdtTyp(1) = 1000 : XdtVal(1) = "2.0"
                XdtTyp(2) = 1000 : XdtVal(2) = LnkFil
                XdtTyp(3) = 1000 : XdtVal(3) = ObjNam
                XdtTyp(4) = 1000 : XdtVal(4) = ErsTme
                XdtTyp(5) = 1000 : XdtVal(5) = StyLst.Text
                ' Six decimals are fixed, so a scale of 1.5 is stored as "1.500000".
                XdtTyp(6) = 1000 : XdtVal(6) = Format(LcScl, "0.000000")

                ' Set Xdata
                SupExtEntity.XdataSet(ObjBrf, XdtTyp, XdtVal)

                ' Save Change Position
                CngId = ObjBrf.ObjectId

                ' Notify User
                If ObjBrf.ObjectId.IsValid Then
                    EchoString(ActEdt, "DS> A new link named " & ObjNam & " was created.", True)
                    EchoString(ActEdt, "DS> The linked document should be saved before closing !!!", True)
                End If
            Else
                ' The empty block definition is not left behind.
                BlkIdn.GetObject(OpenMode.ForWrite).Erase()
                ' The message appears after the erase and before the commit, so the erase is
                ' already part of the committed transaction.
                MsgBox(LcTxt, MsgBoxStyle.Exclamation, "WD2CAD Error")
            End If

            LcTrn.Commit()
        End Using

        ' Perform Zoom
        If CngId.IsValid AndAlso ZomAre.Checked Then
            ' Apply "best fit" zoom
            Using ObjTrn As Transaction = ActDbs.TransactionManager.StartTransaction
                ' A second transaction is needed because the first one has already been committed
                ' and disposed. The insert is reopened from the id saved earlier, and that id
                ' stays Null if the insert was never made.
                Dim LnkBrf As BlockReference = CngId.GetObject(OpenMode.ForRead)
                ' The zoom window is the insert's geometric extents, which cover the text copied
                ' into the block.
                ZoomWindow(ActEdt, LnkBrf.GeometricExtents.MinPoint, LnkBrf.GeometricExtents.MaxPoint, 0.05F)
                ObjTrn.Commit()
            End Using
        End If

        ' Close Form
        If ClsDia.Checked Then Me.Close()
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub ConChk_Click(sender As Object, e As EventArgs) Handles ConChk.Click
        ' Restart Connection
        DisplayStatus()
    End Sub

    Private Sub InsPik_Click(sender As Object, e As EventArgs) Handles InsPik.Click
        ' The dialog is hidden so the user can pick in the drawing. It is shown again whatever the
        ' prompt result, so a cancelled pick leaves the form usable.
        FormHide(ActEdt, Me, False)

        ' Issue prompt and get response
        Dim PntOpt As New PromptPointOptions(vbCrLf & "DS> Pick Insertion Point (Upper Left Corner):")
        Dim PntRes As PromptPointResult = ActEdt.GetPoint(PntOpt)

        ' Set Insertion Point
        If PntRes.Status = PromptStatus.OK Then
            ' Only X and Y are kept, formatted to four decimals, for example 12.3 becomes
            ' "12.3000". The picked Z is dropped, since Accept_Click uses zero.
            HorPos.Text = Format(PntRes.Value.X, "0.0000")
            VerPos.Text = Format(PntRes.Value.Y, "0.0000")
        End If

        FormShow(ActEdt, Me, False)
    End Sub

    ''' <summary>
    ''' These five values are the ones MainForm_Load reads back, under the same WD2CAD and Create
    ''' keys.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        GenRegistry.RegPutValue("WD2CAD", "Create", "ClsDia", ClsDia.Checked)
        GenRegistry.RegPutValue("WD2CAD", "Create", "RelPth", RelPth.Checked)
        GenRegistry.RegPutValue("WD2CAD", "Create", "SavFil", SavFil.Checked)
        GenRegistry.RegPutValue("WD2CAD", "Create", "LstSty", StyLst.Text)
        GenRegistry.RegPutValue("WD2CAD", "Create", "ZomAre", ZomAre.Checked)
    End Sub

    Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Close the form on Escape
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The dark theme is applied only when the editor itself reports a dark theme.
        If DarkTheme(ActEdt) Then GenForms.SetDark(Me, False)

        ' Set title
        Me.Text = "Word2CAD " & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & " Create New"

        ' Set Defaults
        Dim LstStl As List(Of String) = AppSupport.FindStylesAll("WSS")
        ' Styles are listed by bare file name. Accept_Click and StyLst_SelectedIndexChanged look
        ' the style up again by this name.
        For Each SlnFil As String In LstStl
            StyLst.Items.Add(Path.GetFileNameWithoutExtension(SlnFil))
        Next

        Dim StlDef As String = GenRegistry.RegGetValue("WD2CAD", "Create", "LstSty", "")
        ' A remembered style is used only if it is still listed. Otherwise the first style is
        ' taken, and with no styles the box stays empty.
        If StlDef <> "" AndAlso StyLst.Items.Contains(StlDef) Then
            StyLst.Text = StlDef
        ElseIf StyLst.Text = "" AndAlso StyLst.Items.Count > 0 Then
            StyLst.Text = StyLst.Items.Item(0)
        End If
        ClsDia.Checked = GenRegistry.RegGetValue("WD2CAD", "Create", "ClsDia", False)
        ZomAre.Checked = GenRegistry.RegGetValue("WD2CAD", "Create", "ZomAre", True)
        RelPth.Checked = GenRegistry.RegGetValue("WD2CAD", "Create", "RelPth", False)
        SavFil.Checked = GenRegistry.RegGetValue("WD2CAD", "Create", "SavFil", False)

        ' Relative paths need a saved drawing to be relative to. For an untitled drawing the
        ' option is therefore forced off and its checkbox disabled.
        If Titled(ActEdt) Then
            UseRel = RelPth.Checked
        Else
            UseRel = False
            RelPth.Enabled = False
        End If

        ' Enable Keypreview for Form
        Me.KeyPreview = True
        IsInit = False
    End Sub

    Private Sub MainForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Establish connection to Word.
        Dim oApp As Object = Nothing
        Try
            ' GetObject with no path attaches to a running Word instance. If none is running, the
            ' error is swallowed, nothing is activated, and DisplayStatus then reports the
            ' problem.
            oApp = GetObject(, "Word.Application")
        Catch
            oApp = Nothing
        End Try

        If oApp IsNot Nothing Then
            oApp.Activate
        End If

        ' Update Dialog
        DisplayStatus
    End Sub

    Private Sub MainForm_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Ensure Form in main window
        If Me.Visible Then
            Dim WldVld As Boolean = False
            For Each wrkScr As Screen In Screen.AllScreens
                ' The position counts as valid only if the whole form rectangle fits inside a
                ' single screen's working area. A form straddling two monitors, or left on a
                ' screen no longer attached, is re-centred.
                If wrkScr.WorkingArea.Contains(New System.Drawing.Rectangle(Me.Left, Me.Top, Me.Width, Me.Height)) Then
                    WldVld = True
                    Exit For
                End If
            Next
            If Not WldVld Then Me.CenterToParent()
        End If
    End Sub

    Private Sub StyLst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles StyLst.SelectedIndexChanged
        Dim LcDic As Dictionary(Of String, String) = AppSupport.SettingsRead(AppSupport.FindStyleByName(StyLst.Text, "WSS"))
        ' PntScale wins over PntScl when a style has both. If a style has neither, SclFac keeps
        ' its current text.
        If LcDic.ContainsKey("PntScale") Then
            SclFac.Text = LcDic("PntScale")
        ElseIf LcDic.ContainsKey("PntScl") Then
            SclFac.Text = LcDic("PntScl")
        End If

    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        ShowHelp(ActEdt, "PlaceNew.htm")
    End Sub

    ' Check for connection to Word.
    Private Sub DisplayStatus()
        ' The connection is only used for reporting here. ConRng and ConFil are filled, UseRel may
        ' be cleared, and the driver is disposed when the block ends.
        Using WordApp As New WordComDriver(False)
            If WordApp.Connected Then
                If WordApp.CheckSelection Then
                    ConRng.Text = "(" & CStr(WordApp.Paragraphs) & ") Paragraphs"
                    ' Any case that cannot produce a relative name, including an untitled drawing
                    ' or relative mode being off, shows the full path and clears UseRel.
                    If UseRel AndAlso Titled(ActEdt) Then
                        ' Obtain relative path if possible
                        Dim RelNam As String = GenSystem.GetRelativePath(FullName(ActEdt), WordApp.FileName)
                        If IsValid(RelNam) Then
                            ConFil.Text = RelNam
                        Else
                            ConFil.Text = WordApp.FileName
                            UseRel = False
                        End If
                    Else
                        ConFil.Text = WordApp.FileName
                        UseRel = False
                    End If
                Else
                    ' A connected Word with no usable selection only gets this message; the status
                    ' boxes keep their previous text.
                    MsgBox("Microsoft Word does not appear to be ready." & vbCrLf & _
                           "Launch Word and open a document file.  Then" & vbCrLf & _
                           "return to CAD and choose the 'Check' button" & vbCrLf & _
                           "in the upper left corner of the dialog.", MsgBoxStyle.Exclamation, "WD2CAD Message")
                End If
            Else
                EchoString(ActEdt, WordApp.LastError, True)
                MsgBox("Microsoft Word does not appear to be running." & vbCrLf & _
                       "Launch Word and open a document file.  Then" & vbCrLf & _
                       "return to CAD and choose the 'Check' button" & vbCrLf & _
                       "in the upper left corner of the dialog.", MsgBoxStyle.Exclamation, "WD2CAD Message")
                ' Leaving here still disposes the driver, because the enclosing Using block runs
                ' its cleanup on exit.
                Exit Sub
            End If
        End Using
    End Sub

End Class
