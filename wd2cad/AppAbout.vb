' An About dialog that fills its labels from the running assembly's metadata and shows or toggles
' license activation through one SupExtRegister instance. On load it initializes that object,
' applies dark styling when DarkTheme(ActEdt()) is true, and prefills the serial, user and email
' boxes from stored values. The button click either validates the entered fields and activates, or
' deactivates when the license is already valid, then refreshes the caption and status.
Imports System.Reflection
Public NotInheritable Class AppAbout
    ''' <summary>
    ''' Shared by both handlers; its IsValid result decides the button caption and which branch a
    ''' click takes.
    ''' </summary>
    Private regObject As New SupExtRegister

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        regObject.InitWD2CADProductInfo()
        regObject.Init()

        Dim AppNam As String
        If DarkTheme(ActEdt()) Then
            SetDark(Me, AppUseBlu)
        End If

        If IsValid(My.Application.Info.Title) Then
            AppNam = My.Application.Info.ProductName
        Else
            AppNam = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        Me.Text = String.Format("About {0}", AppNam)
        Me.PrdNam.Text = My.Application.Info.ProductName
        Me.AsmNam.Text = My.Application.Info.AssemblyName.ToUpper() + ".dll"
        Me.PrdVer.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        Me.CpyNot.Text = My.Application.Info.Copyright
        Me.ComNam.Text = My.Application.Info.CompanyName
        ' The path joins DirectoryPath with the label text built above, so an assembly named
        ' "wd2cad" is looked up as "WD2CAD.dll".
        Me.FilDat.Text = CStr(System.IO.File.GetLastWriteTime(My.Application.Info.DirectoryPath + "\" + Me.AsmNam.Text))
        Me.AppSta.Text = regObject.Status()

        AppSerial.Text = regObject.SerialNumber
        UserName.Text = regObject.UserName
        Email.Text = (regObject.Email)

        If regObject.IsValid() = True Then
            ActivateButton.Text = "Deactivate"
        Else
            ActivateButton.Text = "Activate"
        End If

    End Sub

    Private Sub ActivateButton_Click_1(sender As Object, e As EventArgs) Handles ActivateButton.Click
        If regObject.IsValid() = False Then
            ' The typed values are copied into the register object before validation, so they stay
            ' assigned even when a check below rejects them.
            regObject.SerialNumber = AppSerial.Text
            regObject.UserName = UserName.Text
            regObject.Email = Email.Text

            If Len(regObject.UserName) = 0 Then
                MessageBox.Show("Empty User Name")
                Exit Sub
            End If
            ' Any one failure rejects the address; "a@b" is refused for lacking a dot, while
            ' "a.b@c" passes because only presence is tested, not order.
            If (Len(regObject.Email)) = 0 Or InStr(regObject.Email, ".") = 0 Or InStr(regObject.Email, "@") = 0 Then
                MessageBox.Show("Incorrect Email Address")
                Exit Sub
            End If

            If regObject.IsWD2CAD() = False Then
                MessageBox.Show("Invalid Serial Number")
                Exit Sub
            End If
            If regObject.Activate() = True Then
                MessageBox.Show("Activation completed")
            Else
                MessageBox.Show("Activation failed!")
            End If
        Else
            If regObject.Deactivate() = True Then
                MessageBox.Show("Deactivation completed")
            Else
                MessageBox.Show("Deactivation failed!")
            End If
        End If

        ' The caption is re-read from IsValid after either branch, so a failed activation or
        ' deactivation leaves it unchanged.
        If regObject.IsValid() = True Then
            ActivateButton.Text = "Deactivate"
        Else
            ActivateButton.Text = "Activate"
        End If

        AppSta.Text = regObject.Status()
    End Sub

    Private Sub ModLic_Click(sender As Object, e As EventArgs)
    End Sub

End Class
