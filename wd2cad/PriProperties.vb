' A dialog that edits the link settings of one block reference. On load it reads the "DSTP_WD2CAD"
' xdata from the single ObjectId in AppPrcLst and fills the file, link name, style and scale
' fields. On Accept it sets the reference's scale and writes a rebuilt xdata record in one
' transaction. AppPrcLst is shared state: loading expects exactly one entry, a successful Accept
' leaves only the edited reference in it, and Cancel or a missing file empties it. The path radio
' buttons switch the file text between relative and absolute form, measured against the active
' drawing's full name.
Option Explicit On
Option Infer Off

Imports System.Windows.Forms

Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput

Public Class PriProperties

   Private IsInit As Boolean = True
   ''' <summary>
   ''' Holds the link data parsed at load; the path radio handlers update its FilAct and FilLnk.
   ''' </summary>
   Private PrcLnk As LinkDataType = Nothing
   ' The reference being edited, kept from load, since a failed Accept empties AppPrcLst.
   Private PrcIdt As ObjectId = ObjectId.Null

   Private Sub Accept_Click(sender As Object, e As EventArgs) Handles Accept.Click

      Dim RefNam As String = PrcFil.Text

      ' A relative entry is resolved against the drawing's full name only for the existence check
      ' and write time; LnkDat(2) still stores the text as entered.
      If IsRelativeName(PrcFil.Text) Then
         RefNam = GetRelativeRev(FullName(ActEdt()), PrcFil.Text)
      End If

      If IO.File.Exists(RefNam) Then

         Dim SclFac As Double = ToDouble(Me.SclFac.Text)

         ' Loads the settings of the chosen style into StySet before the record that names that
         ' style is written.
         StySet = SettingsRead(FindStyleByName(StyLst.Text, "WSS"))

         Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction

            ' Uses the id kept at load rather than AppPrcLst, which an earlier failed Accept may
            ' have emptied.
            Dim LnkRef As BlockReference = DirectCast(PrcIdt.GetObject(OpenMode.ForWrite), BlockReference)
            LnkRef.ScaleFactors = New Scale3d(SclFac, SclFac, SclFac)

            Dim LnkCod(0 To 6) As Short
            Dim LnkDat(0 To 6) As String

            ' Record layout is the application name, then strings: format "2.0", link file, link
            ' name, file write time, style and scale text.
            LnkCod(0) = GroupCode.ApplicationName : LnkDat(0) = "DSTP_WD2CAD"
            LnkCod(1) = GroupCode.ExtendedDataAsciiString : LnkDat(1) = "2.0"
            LnkCod(2) = GroupCode.ExtendedDataAsciiString : LnkDat(2) = PrcFil.Text
            LnkCod(3) = GroupCode.ExtendedDataAsciiString : LnkDat(3) = PrcAra.Text
            ' The write time comes from the resolved path RefNam, not from the entered text.
            LnkCod(4) = GroupCode.ExtendedDataAsciiString : LnkDat(4) = IO.File.GetLastWriteTime(RefNam).ToString
            LnkCod(5) = GroupCode.ExtendedDataAsciiString : LnkDat(5) = StyLst.Text
            LnkCod(6) = GroupCode.ExtendedDataAsciiString : LnkDat(6) = Me.SclFac.Text

            XdataSet(LnkRef, LnkCod, LnkDat)

            ' Leaves the edited reference as the only entry, for code that reads the list after
            ' the dialog closes.
            AppPrcLst.Clear()
            AppPrcLst.Add(LnkRef.ObjectId)

            ActTrn.Commit()

         End Using

         Me.Close()

      Else

         MsgBox("Designated File Does Not Exist! ", MsgBoxStyle.Exclamation, "WD2CAD Error")
         ' The dialog stays open so the path can be corrected, but the list is already empty.
         AppPrcLst.Clear()
      End If

   End Sub

   Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click

      AppPrcLst.Clear()
      Me.Close()

   End Sub

   Private Sub MainForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

      If e.KeyCode = Keys.Escape Then Me.Close()

   End Sub

   Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

      If DarkTheme(ActEdt) Then SetDark(Me, False)
      Me.Text = "Word2CAD " + My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString + " Existing Properties"

      ' With zero or several entries the fields stay empty and no xdata is read.
      If AppPrcLst.Count = 1 Then
         Dim LnkCod(0 To 7) As Short : Dim LnkVal(0 To 7) As Object

         ' The style names are filled first so the Contains check below can match the stored
         ' style.
         For Each StyFil As String In FindStylesAll("WSS") : StyLst.Items.Add(IO.Path.GetFileNameWithoutExtension(StyFil)) : Next

         Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction

            Dim ActIdt As ObjectId = AppPrcLst.Item(0)
            PrcIdt = ActIdt
            Dim LnkRef As BlockReference = DirectCast(ActIdt.GetObject(OpenMode.ForRead), BlockReference)

            If XdataGet(LnkRef, "DSTP_WD2CAD", LnkCod, LnkVal) Then
               Me.PrcLnk = LinkDataEval(LnkVal)

               Me.PrcFil.Text = Me.PrcLnk.FilAct
               If PrcFil.Text.ToLower.StartsWith("file:\\") Then Me.PrcFil.Text = Me.PrcFil.Text.Substring(5)
               Me.PrcAra.Text = Me.PrcLnk.LnkNam

               ' An unknown style name leaves the list's current selection unchanged.
               If StyLst.Items.Contains(Me.PrcLnk.StyNam) Then Me.StyLst.Text = Me.PrcLnk.StyNam
               Me.SclFac.Text = Me.PrcLnk.SclFac

               ' Checking a radio button runs its CheckedChanged handler. The text already has the
               ' matching form, so that handler converts nothing.
               If IsRelativeName(PrcFil.Text) Then
                  PthRel.Checked = True
               Else
                  PthAbs.Checked = True
               End If
               Me.Cancel.Focus()
            Else
               MsgBox("Selected object does not appear to be an WD2CAD object. ", MsgBoxStyle.Exclamation, "WD2CAD Error")
               ' Closes during Load when the reference has no record for this application.
               Me.Close()
            End If

            ActTrn.Commit()
         End Using

      End If

      Me.KeyPreview = True
      IsInit = False
   End Sub

   Private Sub MainForm_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

      If Me.Visible Then
         Dim OnScreen As Boolean = False
         ' If the form's rectangle is not fully inside the working area of any screen, it is
         ' centred on its parent.
         Dim ChkRec As New Drawing.Rectangle(Me.Left, Me.Top, Me.Width, Me.Height)

         For Each TstScr As Screen In Screen.AllScreens
            If TstScr.WorkingArea.Contains(ChkRec) Then
               OnScreen = True
               Exit For
            End If
         Next

         If Not OnScreen Then Me.CenterToParent()
      End If

   End Sub

   Private Sub PthAbs_CheckedChanged(sender As Object, e As EventArgs) Handles PthAbs.CheckedChanged

      If PthAbs.Checked Then

         ' Conversion runs only when Titled(ActEdt) is true; otherwise the option changes but the
         ' text does not.
         If Titled(ActEdt) Then
            If IsRelativeName(Me.PrcFil.Text) Then
               ' The relative text is resolved to an absolute path, and FilAct and FilLnk both
               ' hold that absolute path.
               PrcLnk.FilAct = GetRelativeRev(FullName(ActEdt), Me.PrcFil.Text)
               PrcLnk.FilLnk = PrcLnk.FilAct
               Me.PrcFil.Text = PrcLnk.FilLnk
            End If
         End If

      End If
   End Sub

   Private Sub PthRel_CheckedChanged(sender As Object, e As EventArgs) Handles PthRel.CheckedChanged

      If PthRel.Checked Then

         If Titled(ActEdt) Then
            If Not IsRelativeName(Me.PrcFil.Text) Then
               PrcLnk.FilAct = Me.PrcFil.Text
               ' FilAct keeps the absolute path, while FilLnk and the field show the path relative
               ' to the drawing.
               PrcLnk.FilLnk = GetRelativePath(FullName(ActEdt), Me.PrcFil.Text)
               Me.PrcFil.Text = PrcLnk.FilLnk
            End If
         End If

      End If
   End Sub

   Private Sub PrcSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrcSel.Click

      Using FilSel As New OpenFileDialog()

         FilSel.Filter = "Word Document (*.doc*)|*.doc*"
         ' The starting folder is taken from the current text, so relative text gives a relative
         ' folder.
         FilSel.InitialDirectory = IO.Path.GetDirectoryName(Me.PrcFil.Text)
         FilSel.RestoreDirectory = True

         If FilSel.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Me.PrcFil.Text = FilSel.FileName
            ' The dialog returns a full path, so the absolute option is checked. Its handler then
            ' finds non-relative text and changes nothing.
            Me.PthAbs.Checked = True
         End If

      End Using

   End Sub

   Private Sub ShoHlp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShoHlp.Click

      ShowHelp(ActEdt, "ExistProp.htm")

   End Sub

End Class
