' A Windows form for viewing, editing, saving and deleting WSS style files, each a flat set of
' key/value settings for sizes, scales, fonts, layer and column wrapping. On load it lists every
' WSS style found and fills the override font list from the drawing's text styles. Selecting a
' style reads its file into the controls through SetControls, and saving writes them back through
' GetControls, so both must use the same keys. IsInit is set True only while a save changes the
' list text, so that the handler does not reload the file over the controls.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput

Public Class PriStyleMan

    Private Sub ImgPik_Click(sender As Object, e As EventArgs) Handles ImgPik.Click
        ' The form is hidden so the user can pick two points in the drawing, and it is shown again
        ' whatever the prompt result. Zero and negative distances are refused, and a cancelled
        ' prompt leaves the text unchanged.
        SupExtEditor.FormHide(SupExtEditor.ActEdt, Me, False)
        Dim PMD As New PromptDistanceOptions(vbCrLf & "DS> Image Indent:")
        PMD.AllowZero = False : PMD.AllowNegative = False
        Dim PDD As PromptDoubleResult = SupExtEditor.ActEdt.GetDistance(PMD)
        If PDD.Status = PromptStatus.OK Then
            ImgInd.Text = PDD.Value.ToString("0.0000")
        End If
        SupExtEditor.FormShow(SupExtEditor.ActEdt, Me, False)
    End Sub
    Private Sub LaySel_Click(sender As Object, e As EventArgs) Handles LaySel.Click
        ' The transaction only reads the layer table and is committed unchanged.
        Using TA As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            Dim LayList As New List(Of String)
            LayList.AddRange(SupExtDatabase.LayerList(SupExtDatabase.ActDbs, False).ToArray)
            If LayList.Count > 0 Then
                Dim LayName As String = GenSelectMod.SelectItem("Select Layer", LayList, False)
                ' An empty result from the selector leaves the current layer in place.
                If LayName.Length > 0 Then InsLay.Text = LayName
            End If
            TA.Commit()
        End Using
    End Sub
    Private Sub MainForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Close()
    End Sub
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, False)
        Me.Text = "Word2CAD " & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & " Style Manager"
        Dim StyFil As List(Of String) = AppSupport.FindStylesAll("WSS")
        For Each ItmStr As String In StyFil
            StyLst.Items.Add(System.IO.Path.GetFileNameWithoutExtension(ItmStr))
        Next
        ' IsInit is still False here, so setting the index fires StyLst_SelectedIndexChanged and
        ' loads the first style into the controls.
        StyLst.SelectedIndex = 0
        Dim StyList As New List(Of String)
        Using TA As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            StyList.AddRange(SupExtDatabase.StyleList(SupExtDatabase.ActDbs, False).ToArray)
            StyList.Sort()
            ' The blank entry is added after sorting so it stays last and offers a way to choose
            ' no override font.
            StyList.Add("")
            OvrFnt.Items.AddRange(StyList.ToArray)
            TA.Commit()
        End Using
        ' KeyPreview lets MainForm_KeyDown see Escape even when a child control has focus.
        Me.KeyPreview = True
        IsInit = False
    End Sub
    Private Sub MainForm_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            Dim IsCnt As Boolean = False
            For Each SingleScreen As Windows.Forms.Screen In Windows.Forms.Screen.AllScreens
                ' The whole form rectangle must fit inside one screen's working area. A form lying
                ' across two monitors, or left on a monitor that is no longer attached, is centred
                ' on its parent.
                If SingleScreen.WorkingArea.Contains(New Drawing.Rectangle(Me.Left, Me.Top, Me.Width, Me.Height)) Then
                    IsCnt = True : Exit For
                End If
            Next
            If Not IsCnt Then Me.CenterToParent()
        End If
    End Sub
    Private Sub OvrFnt_SelectedIndexChanged(sender As Object, e As EventArgs) Handles OvrFnt.SelectedIndexChanged
        If Not IsInit Then
            ' Choosing any font that GenStrings.IsValid accepts ticks StrCod. Clearing the font
            ' does not untick it.
            If GenStrings.IsValid(OvrFnt.Text) Then StrCod.Checked = True
        End If
    End Sub
    Private Sub OvrSiz_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OvrSiz.Validating
        ' Accepts a fraction typed as a size. For example, "3/16" becomes 3 / 16 = 0.1875 and is
        ' shown as "0.187500". Val reads only the leading number of each part.
        If OvrSiz.Text.Length > 0 AndAlso OvrSiz.Text.Contains("/") Then
            Dim arrStr() As String = Split(OvrSiz.Text, "/")
            Dim valNum As Double = Val(arrStr(0)) / Val(arrStr(1))
            OvrSiz.Text = Format(valNum, "0.000000")
        End If
    End Sub
    Private Sub PagPik_Click(sender As Object, e As EventArgs) Handles PagPik.Click
        SupExtEditor.FormHide(SupExtEditor.ActEdt, Me, False)
        Dim PMD As New PromptDistanceOptions(vbCrLf & "DS> Page Width:")
        PMD.AllowZero = False : PMD.AllowNegative = False
        Dim PDD As PromptDoubleResult = SupExtEditor.ActEdt.GetDistance(PMD)
        If PDD.Status = PromptStatus.OK Then
            PagWid.Text = PDD.Value.ToString("0.0000")
        End If
        SupExtEditor.FormShow(SupExtEditor.ActEdt, Me, False)
    End Sub
    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, "StyleMan.htm")
    End Sub
    Private Sub StyKillExt_Click(sender As Object, e As EventArgs) Handles StyKillExt.Click
        ' The comparison ignores case, so "!Defaults" is protected too.
        If LCase(StyLst.Text) <> "!defaults" Then
            Dim StyPth As String = My.Application.Info.DirectoryPath & "\Data\" & StyLst.Text & ".WSS"
            ' Only a file in the application's Data folder is deleted. A style found elsewhere is
            ' left alone.
            If IO.File.Exists(StyPth) Then
                IO.File.Delete(StyPth)
                StyLst.Items.Remove(StyLst.SelectedItem)
                ' Once the entry is removed the list has no selection, so the controls are emptied
                ' rather than left showing the deleted style.
                ClearControls()
            End If
        Else
            MsgBox("Cannot Delete Default Style", MsgBoxStyle.Exclamation, Me.Text)
        End If
    End Sub
    Private Sub StySaveExt_Click(sender As Object, e As EventArgs) Handles StySaveExt.Click
        ' Cancelling or entering only spaces gives an empty name, and nothing is saved.
        Dim strName As String = InputBox("Enter the name to use for the external style file.  Do not include an extension, the application will append its own.", "Save Style", StyLst.Text).Trim
        If strName <> "" Then
            Dim doSav As Boolean = True
            Dim StyFil As String = My.Application.Info.DirectoryPath & "\Data\" & strName & ".WSS"
            If IO.File.Exists(StyFil) Then
                ' A writable file of the same name is overwritten without asking. Only a read-only
                ' file stops the save.
                If CBool(GetAttr(StyFil) And Microsoft.VisualBasic.FileAttribute.ReadOnly) Then
                    MsgBox("Selected file exists and is read-only! ", MsgBoxStyle.Exclamation, Me.Text)
                    doSav = False
                End If
            End If
            If doSav Then
                Dim StyDic As Dictionary(Of String, String) = GetControls()
                If AppSupport.SettingsWrite(StyFil, StyDic) = True Then
                    If Not StyLst.Items.Contains(strName) Then StyLst.Items.Add(strName)
                    ' IsInit stops StyLst_SelectedIndexChanged from reloading the file just
                    ' written over the current controls.
                    IsInit = True : StyLst.Text = strName : IsInit = False
                End If
            End If
        End If
    End Sub
    Private Sub StyLst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles StyLst.SelectedIndexChanged
        If Not IsInit Then
            ' FindStyleByName may return a file outside the Data folder. The check below then
            ' disables Save and Delete, so that such styles are only read.
            Dim RedDic As Dictionary(Of String, String) = AppSupport.SettingsRead(AppSupport.FindStyleByName(StyLst.Text, "WSS"))
            SetControls(RedDic)
            If IO.File.Exists(My.Application.Info.DirectoryPath & "\Data\" & StyLst.Text & ".WSS") Then
                StySaveExt.Enabled = True : StyKillExt.Enabled = True
            Else
                StySaveExt.Enabled = False : StyKillExt.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enabled boxes take the list's background and disabled ones the form's, so both follow the
    ''' dark theme set in MainForm_Load.
    ''' </summary>
    Private Sub WrpCol_CheckedChanged(sender As Object, e As EventArgs) Handles WrpCol.CheckedChanged
        If WrpCol.Checked = False Then
            WrapDistLbl.Enabled = False
            WrpHgt.Enabled = False : WrpHgt.BackColor = Me.BackColor
            WrpHgtPik.Enabled = False
            WrapGapLbl.Enabled = False
            WrpGap.Enabled = False : WrpGap.BackColor = Me.BackColor
            WrpGapPik.Enabled = False
        Else
            WrapDistLbl.Enabled = True
            WrpHgt.Enabled = True : WrpHgt.BackColor = StyLst.BackColor
            WrpHgtPik.Enabled = True
            WrapGapLbl.Enabled = True
            WrpGap.Enabled = True : WrpGap.BackColor = StyLst.BackColor
            WrpGapPik.Enabled = True
        End If
    End Sub
    Private Sub WrpGap_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WrpGap.Validating
        If WrpGap.Text.Length > 0 AndAlso WrpGap.Text.Contains("/") Then
            ' Same fraction conversion as OvrSiz but with four decimals. For example, "1/4"
            ' becomes 0.25 and is shown as "0.2500".
            Dim DimVal As New List(Of String)(WrpGap.Text.Split("/"))
            Dim DblVal As Double = GenStrings.ToDouble(DimVal(0)) / GenStrings.ToDouble(DimVal(1))
            WrpGap.Text = DblVal.ToString("0.0000")
        End If
    End Sub
    Private Sub WrpGapPik_Click(sender As Object, e As EventArgs) Handles WrpGapPik.Click
        SupExtEditor.FormHide(SupExtEditor.ActEdt, Me, False)
        Dim PMD As New PromptDistanceOptions(vbCrLf & "DS> Wrap Gap Distance:")
        PMD.AllowZero = False : PMD.AllowNegative = False
        Dim PDD As PromptDoubleResult = SupExtEditor.ActEdt.GetDistance(PMD)
        If PDD.Status = PromptStatus.OK Then
            WrpGap.Text = PDD.Value.ToString("0.0000")
        End If
        SupExtEditor.FormShow(SupExtEditor.ActEdt, Me, False)
    End Sub
    Private Sub WrpHgt_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WrpHgt.Validating
        If WrpHgt.Text.Length > 0 AndAlso WrpHgt.Text.Contains("/") Then
            Dim DimVal As New List(Of String)(WrpHgt.Text.Split("/"))
            Dim DblVal As Double = GenStrings.ToDouble(DimVal(0)) / GenStrings.ToDouble(DimVal(1))
            WrpHgt.Text = DblVal.ToString("0.0000")
        End If
    End Sub
    Private Sub WrpHgtPik_Click(sender As Object, e As EventArgs) Handles WrpHgtPik.Click
        SupExtEditor.FormHide(SupExtEditor.ActEdt, Me, False)
        Dim PMD As New PromptDistanceOptions(vbCrLf & "DS> Wrap Column Height:")
        PMD.AllowZero = False : PMD.AllowNegative = False
        Dim PDD As PromptDoubleResult = SupExtEditor.ActEdt.GetDistance(PMD)
        If PDD.Status = PromptStatus.OK Then
            WrpHgt.Text = PDD.Value.ToString("0.0000")
        End If
        SupExtEditor.FormShow(SupExtEditor.ActEdt, Me, False)
    End Sub
    ''' <summary>
    ''' Suppresses the selection handlers while code, not the user, changes a selection.
    ''' </summary>
    Dim IsInit As Boolean = False
    ''' <summary>
    ''' Leaves the form blank after a delete. Unticking WrpCol also disables the wrap fields through
    ''' WrpCol_CheckedChanged.
    ''' </summary>
    Private Sub ClearControls()
        OvrSiz.Text = "" : PagWid.Text = "" : LinSpc.Text = "" : TabScl.Text = ""
        ColScl.Text = "" : WrdFnt.Text = "" : ImgInd.Text = "" : ImgScl.Text = ""
        InsLay.Text = "" : OvrFnt.Text = "" : StrCod.Checked = False
        WrpCol.Checked = False : WrpHgt.Text = "" : WrpGap.Text = ""
    End Sub
    Private Function GetControls() As Dictionary(Of String, String)
        ' Keys are the control names. Check boxes are stored as "True" or "False" through
        ' Boolean.ToString.
        Dim CurDic As New Dictionary(Of String, String)
        CurDic.Add("OvrSiz", OvrSiz.Text) : CurDic.Add("PagWid", PagWid.Text) : CurDic.Add("LinSpc", LinSpc.Text) : CurDic.Add("TabScl", TabScl.Text)
        CurDic.Add("ImgInd", ImgInd.Text) : CurDic.Add("ImgScl", ImgScl.Text) : CurDic.Add("ColScl", ColScl.Text)
        CurDic.Add("WrdFnt", WrdFnt.Text) : CurDic.Add("InsLay", InsLay.Text)
        CurDic.Add("OvrFnt", OvrFnt.Text) : CurDic.Add("StrCod", StrCod.Checked.ToString)
        CurDic.Add("WrpCol", WrpCol.Checked.ToString) : CurDic.Add("WrpHgt", WrpHgt.Text)
        CurDic.Add("WrpGap", WrpGap.Text)
        Return CurDic
    End Function
    ''' <summary>
    ''' Each of the fourteen keys is read by indexer, so a style dictionary missing any of them
    ''' raises KeyNotFoundException.
    ''' </summary>
    Private Sub SetControls(SetDic As Dictionary(Of String, String))
        OvrSiz.Text = SetDic("OvrSiz") : PagWid.Text = SetDic("PagWid") : LinSpc.Text = SetDic("LinSpc") : TabScl.Text = SetDic("TabScl")
        ImgInd.Text = SetDic("ImgInd") : ImgScl.Text = SetDic("ImgScl") : ColScl.Text = SetDic("ColScl")
        WrdFnt.Text = SetDic("WrdFnt") : InsLay.Text = SetDic("InsLay")
        ' StrCod is set after OvrFnt, so the saved flag wins over the one
        ' OvrFnt_SelectedIndexChanged may have just ticked.
        OvrFnt.Text = SetDic("OvrFnt") : StrCod.Checked = GenStrings.ToBoolean(SetDic("StrCod"))
        ' Setting WrpCol fires WrpCol_CheckedChanged, which enables or disables the wrap height
        ' and gap fields to match.
        WrpCol.Checked = GenStrings.ToBoolean(SetDic("WrpCol")) : WrpHgt.Text = SetDic("WrpHgt") : WrpGap.Text = SetDic("WrpGap")
    End Sub
End Class
