' Lets the user pick a rectangular block of TEXT or MTEXT in the active drawing and places it in
' Word as a metafile. Accept prompts for the selection, passes the object ids to ExportWMF to
' write a temporary WMF file, then hands that file to WordComDriver along with the form's vertical
' and horizontal scale and rotation values. The file is deleted and the form closes afterwards,
' whether or not Word connected. On load the form applies the dark theme and a versioned title,
' and it recentres itself whenever it would appear off-screen.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports System.IO

Public Class SecWmfExport
    Private Sub Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accept.Click
        Dim FltVal As New List(Of TypedValue)
        ' The entity type filter's comma-separated list accepts either TEXT or MTEXT.
        FltVal.Add(New TypedValue(DxfCode.Start, "TEXT,MTEXT"))
        EchoString(ActEdt, "DS> Select a Rectangular Array of Text/Mtext ...", True)
        Dim SelFlt = New SelectionFilter(FltVal.ToArray)
        Dim SelRes = ActEdt.GetSelection(SelFlt)
        ' A cancelled or failed selection closes the dialog without creating any file.
        If SelRes.Status <> PromptStatus.OK Then Me.Close() : Exit Sub
        ' The same fixed file name is used on every run, so each export overwrites the previous
        ' one.
        Dim MetFln = Path.GetTempPath() + "\tempfile.wmf"
        Using HndTrs = ActDbs.TransactionManager.StartTransaction
            If ExportWMF(New List(Of ObjectId)(SelRes.Value.GetObjectIds), MetFln, True) Then
                Using DrvWrd As New WordComDriver(False)
                    If DrvWrd.Connected Then
                        DrvWrd.AddMetafile(MetFln, VerScl.Text, HorScl.Text, RotAng.Value)
                    Else
                        EchoString(ActEdt, DrvWrd.LastError, True)
                        MsgBox("Word Does Not Appear Ready", MsgBoxStyle.Exclamation, "WD2CAD Error")
                    End If
                End Using
            End If
            ' The transaction is committed whether or not the export succeeded.
            HndTrs.Commit()
        End Using
        ' This runs after the Word driver has been disposed, so Word has finished with the file
        ' before it is deleted.
        File.Delete(MetFln)
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub MainForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If DarkTheme(ActEdt) Then SetDark(Me, False)
        Me.Text = "Word2CAD " + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString + " Export Drawing"
        ' With KeyPreview on, the form receives Escape even when a child control has focus.
        Me.KeyPreview = True
    End Sub

    Private Sub MainForm_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then
            Dim Ctr As Boolean = False
            For Each Scr As Screen In Screen.AllScreens
                ' The whole window must fit inside a single screen's working area, so a window
                ' that spans two monitors is still recentred.
                If Scr.WorkingArea.Contains(New Rectangle(Me.Left, Me.Top, Me.Width, Me.Height)) Then Ctr = True : Exit For
            Next
            If Not Ctr Then Me.CenterToParent()
        End If
    End Sub

    Private Sub HelpShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpShow.Click
        ShowHelp(ActEdt, "DwgExport.htm")
    End Sub
End Class
