Partial Public Class AppDefaults

  ''' <summary>
  ''' Value names must match those read back in MainForm_Load.
  ''' </summary>
  Private Sub Accept_Click(sender As System.Object, e As System.EventArgs) Handles Accept.Click
    GenRegistry.RegPutValue("WD2CAD", ObjKey, "UpdOpn", UpdOpn.Checked)
    GenRegistry.RegPutValue("WD2CAD", ObjKey, "DelTim", DelTim.Text)
    GenRegistry.RegPutValue("WD2CAD", ObjKey, "RtfDrv", RtfCls.Text)

    Me.Close
  End Sub

  Private Sub MainForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    If DarkTheme(ActEdt) Then SetDark(Me, False)

    Me.Text = "Word2CAD " & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & " Application Defaults"
    ' Fallbacks when nothing is stored: update on open, zero delay, and the RichTextBox reader.
    UpdOpn.Checked = CBool(GenRegistry.RegGetValue("WD2CAD", ObjKey, "UpdOpn", True))
    DelTim.Text = CStr(GenRegistry.RegGetValue("WD2CAD", ObjKey, "DelTim", "0"))
    RtfCls.Text = CStr(GenRegistry.RegGetValue("WD2CAD", ObjKey, "RtfDrv", "RichTextBox"))
  End Sub

  Private Sub MainForm_VisibleChanged(sender As System.Object, e As System.EventArgs) Handles MyBase.VisibleChanged
    If Me.Visible Then
      Dim insc = False
      For Each scr As Screen In Screen.AllScreens
        ' The dialog counts as on screen only if a single screen's working area holds all of it; a
        ' dialog straddling screens or off every screen is recentred.
        If scr.WorkingArea.Contains(New Drawing.Rectangle(Me.Left, Me.Top, Me.Width, Me.Height)) Then insc = True : Exit For
      Next

      If Not insc Then Me.CenterToParent
    End If
  End Sub

  Private Sub ShoHlp_Click(sender As System.Object, e As System.EventArgs) Handles ShoHlp.Click
    ShowHelp(ActEdt, "Defaults.htm")
  End Sub

  Private ObjKey As String = "Defaults"
End Class
