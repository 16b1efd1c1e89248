''' <summary>
''' A settings form that reads three application defaults from the registry when it loads, lets the
''' user edit them, and on Accept writes them back and closes. Whenever it is shown, it recenters on
''' its parent if it does not lie wholly inside a screen.
''' </summary>
Public Class AppDefaults
    ''' <summary>
    ''' Registry key shared by every read and write here, so loading and saving always target the
    ''' same place.
    ''' </summary>
    Dim ObjKey As String = "Defaults"
    '
    ' Handler for Accept button click event
    '
    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        GenRegistry.RegPutValue("WD2CAD", ObjKey, "UpdOpn", UpdOpn.Checked)
        GenRegistry.RegPutValue("WD2CAD", ObjKey, "DelTim", DelTim.Text)
        ' The RtfCls box is stored under the value name "RtfDrv", which must match the name read
        ' in the load handler.
        GenRegistry.RegPutValue("WD2CAD", ObjKey, "RtfDrv", RtfCls.Text)
        Me.Close()
    End Sub

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If SupExtEditor.DarkTheme(SupExtEditor.ActEdt) Then GenForms.SetDark(Me, False)
        Me.Text = "Word2CAD " &
                My.Application.Info.Version.Major.ToString & "." &
                My.Application.Info.Version.Minor.ToString &
                " Application Defaults"
        UpdOpn.Checked = CBool(GenRegistry.RegGetValue("WD2CAD", ObjKey, "UpdOpn", True))
        DelTim.Text = CStr(GenRegistry.RegGetValue("WD2CAD", ObjKey, "DelTim", "0"))
        RtfCls.Text = CStr(GenRegistry.RegGetValue("WD2CAD", ObjKey, "RtfDrv", "RichTextBox"))
    End Sub

    Private Sub MainForm_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            Dim isVisible As Boolean = False
            For Each scr As Screen In Screen.AllScreens
                ' The whole form must fit inside one screen's working area, so a form straddling
                ' two monitors counts as not visible and is centered.
                If scr.WorkingArea.Contains(New Rectangle(Me.Left, Me.Top, Me.Width, Me.Height)) Then
                    isVisible = True
                    Exit For
                End If
            Next
            If Not isVisible Then
                Me.CenterToParent()
            End If
        End If
    End Sub

    Private Sub ShoHlp_Click(sender As Object, e As EventArgs) Handles ShoHlp.Click
        SupExtEditor.ShowHelp(SupExtEditor.ActEdt, "Defaults.htm")
    End Sub

End Class
