Option Explicit On

Public Module GenSelectMod

    ' A small modal list: the chosen item, "" when cancelled. SrtLst shows the items sorted.
    Public Function SelectItem(TitStr As String, ItmLst As List(Of String), SrtLst As Boolean) As String
        ' The Using block disposes the form and its controls, so the selection must be read inside
        ' it, before End Using.
        Using SelFrm As New Form
            SelFrm.Name = "SelFrm"
            SelFrm.Text = TitStr
            SelFrm.FormBorderStyle = FormBorderStyle.FixedDialog
            SelFrm.StartPosition = FormStartPosition.CenterParent
            SelFrm.MinimizeBox = False
            SelFrm.MaximizeBox = False
            SelFrm.ShowInTaskbar = False
            SelFrm.ClientSize = New Size(260, 300)

            ' Sorted is set before the items are added, so AddRange inserts them already in order.
            Dim SelLst As New ListBox With {.Name = "SelLst", .Location = New Point(8, 8), .Size = New Size(244, 250),
                .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom,
                .IntegralHeight = False, .Sorted = SrtLst}
            SelLst.Items.AddRange(ItmLst.ToArray)
            ' Preselecting the first item lets a bare OK or Enter return it; an empty list has
            ' nothing selected.
            If SelLst.Items.Count > 0 Then SelLst.SelectedIndex = 0

            Dim BtnOk As New Button With {.Name = "BtnOk", .Text = "OK", .DialogResult = DialogResult.OK,
                .Location = New Point(96, 266), .Size = New Size(75, 26)}
            Dim BtnCan As New Button With {.Name = "BtnCan", .Text = "Cancel", .DialogResult = DialogResult.Cancel,
                .Location = New Point(177, 266), .Size = New Size(75, 26)}

            ' A double click chooses the item.
            AddHandler SelLst.DoubleClick, Sub(sender As Object, e As EventArgs)
                                               ' Setting DialogResult on a modal form closes it,
                                               ' the same as pressing OK.
                                               If SelLst.SelectedIndex >= 0 Then SelFrm.DialogResult = DialogResult.OK
                                           End Sub

            SelFrm.Controls.AddRange(New Control() {SelLst, BtnOk, BtnCan})
            ' Enter presses OK and Escape presses Cancel.
            SelFrm.AcceptButton = BtnOk
            SelFrm.CancelButton = BtnCan

            ' The SelectedItem check stops an OK on an empty list from returning anything.
            If SelFrm.ShowDialog() = DialogResult.OK AndAlso SelLst.SelectedItem IsNot Nothing Then
                Return SelLst.SelectedItem.ToString
            End If
        End Using
        ' This is reached on Cancel, on the close box, and on OK with nothing selected.
        Return ""
    End Function

End Module
