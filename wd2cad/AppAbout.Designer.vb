<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AppAbout
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AppAbout))
        Me.FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Me.PrdNam = New System.Windows.Forms.Label()
        Me.AsmNam = New System.Windows.Forms.Label()
        Me.PrdVer = New System.Windows.Forms.Label()
        Me.FilDat = New System.Windows.Forms.Label()
        Me.CpyNot = New System.Windows.Forms.Label()
        Me.LogPic = New System.Windows.Forms.PictureBox()
        Me.ComNam = New System.Windows.Forms.Label()
        Me.UserNameLab = New System.Windows.Forms.Label()
        Me.UserName = New System.Windows.Forms.TextBox()
        Me.EmailLab = New System.Windows.Forms.Label()
        Me.Email = New System.Windows.Forms.TextBox()
        Me.AppSerialLab = New System.Windows.Forms.Label()
        Me.AppSerial = New System.Windows.Forms.TextBox()
        Me.ActivateButton = New System.Windows.Forms.Button()
        Me.AppSta = New System.Windows.Forms.Label()
        Me.FrmLyo.SuspendLayout()
        CType(Me.LogPic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FrmLyo
        '
        Me.FrmLyo.AutoSize = True
        Me.FrmLyo.ColumnCount = 3
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.FrmLyo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Controls.Add(Me.PrdNam, 2, 0)
        Me.FrmLyo.Controls.Add(Me.AsmNam, 2, 1)
        Me.FrmLyo.Controls.Add(Me.PrdVer, 2, 2)
        Me.FrmLyo.Controls.Add(Me.FilDat, 2, 3)
        Me.FrmLyo.Controls.Add(Me.CpyNot, 2, 4)
        Me.FrmLyo.Controls.Add(Me.LogPic, 0, 0)
        Me.FrmLyo.Controls.Add(Me.ComNam, 2, 5)
        Me.FrmLyo.Controls.Add(Me.UserNameLab, 1, 6)
        Me.FrmLyo.Controls.Add(Me.UserName, 2, 6)
        Me.FrmLyo.Controls.Add(Me.EmailLab, 1, 7)
        Me.FrmLyo.Controls.Add(Me.Email, 2, 7)
        Me.FrmLyo.Controls.Add(Me.AppSerialLab, 1, 8)
        Me.FrmLyo.Controls.Add(Me.AppSerial, 2, 8)
        Me.FrmLyo.Controls.Add(Me.ActivateButton, 2, 9)
        Me.FrmLyo.Controls.Add(Me.AppSta, 2, 10)
        Me.FrmLyo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrmLyo.Location = New System.Drawing.Point(9, 9)
        Me.FrmLyo.Name = "FrmLyo"
        Me.FrmLyo.RowCount = 8
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.FrmLyo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.FrmLyo.Size = New System.Drawing.Size(837, 422)
        Me.FrmLyo.TabIndex = 2
        '
        'PrdNam
        '
        Me.PrdNam.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PrdNam.AutoSize = True
        Me.PrdNam.Location = New System.Drawing.Point(310, 3)
        Me.PrdNam.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.PrdNam.Name = "PrdNam"
        Me.PrdNam.Size = New System.Drawing.Size(136, 25)
        Me.PrdNam.TabIndex = 0
        Me.PrdNam.Text = "Product Name"
        Me.PrdNam.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AsmNam
        '
        Me.AsmNam.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.AsmNam.AutoSize = True
        Me.AsmNam.Location = New System.Drawing.Point(310, 34)
        Me.AsmNam.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.AsmNam.Name = "AsmNam"
        Me.AsmNam.Size = New System.Drawing.Size(98, 25)
        Me.AsmNam.TabIndex = 2
        Me.AsmNam.Text = "Assembly"
        Me.AsmNam.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PrdVer
        '
        Me.PrdVer.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PrdVer.AutoSize = True
        Me.PrdVer.Location = New System.Drawing.Point(310, 65)
        Me.PrdVer.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.PrdVer.Name = "PrdVer"
        Me.PrdVer.Size = New System.Drawing.Size(79, 25)
        Me.PrdVer.TabIndex = 0
        Me.PrdVer.Text = "Version"
        Me.PrdVer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FilDat
        '
        Me.FilDat.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.FilDat.AutoSize = True
        Me.FilDat.Location = New System.Drawing.Point(310, 96)
        Me.FilDat.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.FilDat.Name = "FilDat"
        Me.FilDat.Size = New System.Drawing.Size(79, 25)
        Me.FilDat.TabIndex = 3
        Me.FilDat.Text = "Version"
        Me.FilDat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CpyNot
        '
        Me.CpyNot.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CpyNot.AutoSize = True
        Me.CpyNot.Location = New System.Drawing.Point(310, 127)
        Me.CpyNot.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.CpyNot.Name = "CpyNot"
        Me.CpyNot.Size = New System.Drawing.Size(96, 25)
        Me.CpyNot.TabIndex = 0
        Me.CpyNot.Text = "Copyright"
        Me.CpyNot.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LogPic
        '
        Me.LogPic.BackColor = System.Drawing.Color.White
        Me.LogPic.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LogPic.Dock = System.Windows.Forms.DockStyle.Top
        Me.LogPic.Image = CType(resources.GetObject("LogPic.Image"), System.Drawing.Image)
        Me.LogPic.Location = New System.Drawing.Point(3, 3)
        Me.LogPic.Name = "LogPic"
        Me.FrmLyo.SetRowSpan(Me.LogPic, 6)
        Me.LogPic.Size = New System.Drawing.Size(127, 109)
        Me.LogPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.LogPic.TabIndex = 0
        Me.LogPic.TabStop = False
        '
        'ComNam
        '
        Me.ComNam.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ComNam.AutoSize = True
        Me.ComNam.Location = New System.Drawing.Point(310, 158)
        Me.ComNam.Margin = New System.Windows.Forms.Padding(6, 3, 3, 3)
        Me.ComNam.Name = "ComNam"
        Me.ComNam.Size = New System.Drawing.Size(154, 25)
        Me.ComNam.TabIndex = 0
        Me.ComNam.Text = "Company Name"
        Me.ComNam.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UserNameLab
        '
        Me.UserNameLab.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.UserNameLab.AutoSize = True
        Me.UserNameLab.Location = New System.Drawing.Point(184, 192)
        Me.UserNameLab.Margin = New System.Windows.Forms.Padding(4)
        Me.UserNameLab.Name = "UserNameLab"
        Me.UserNameLab.Size = New System.Drawing.Size(116, 25)
        Me.UserNameLab.TabIndex = 22
        Me.UserNameLab.Text = "User Name:"
        '
        'UserName
        '
        Me.UserName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.UserName.Location = New System.Drawing.Point(308, 190)
        Me.UserName.Margin = New System.Windows.Forms.Padding(4)
        Me.UserName.Name = "UserName"
        Me.UserName.Size = New System.Drawing.Size(501, 29)
        Me.UserName.TabIndex = 24
        '
        'EmailLab
        '
        Me.EmailLab.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.EmailLab.AutoSize = True
        Me.EmailLab.Location = New System.Drawing.Point(234, 229)
        Me.EmailLab.Margin = New System.Windows.Forms.Padding(4)
        Me.EmailLab.Name = "EmailLab"
        Me.EmailLab.Size = New System.Drawing.Size(66, 25)
        Me.EmailLab.TabIndex = 23
        Me.EmailLab.Text = "Email:"
        '
        'Email
        '
        Me.Email.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Email.Location = New System.Drawing.Point(308, 227)
        Me.Email.Margin = New System.Windows.Forms.Padding(4)
        Me.Email.Name = "Email"
        Me.Email.Size = New System.Drawing.Size(501, 29)
        Me.Email.TabIndex = 25
        '
        'AppSerialLab
        '
        Me.AppSerialLab.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.AppSerialLab.AutoSize = True
        Me.AppSerialLab.Location = New System.Drawing.Point(137, 266)
        Me.AppSerialLab.Margin = New System.Windows.Forms.Padding(4)
        Me.AppSerialLab.Name = "AppSerialLab"
        Me.AppSerialLab.Size = New System.Drawing.Size(163, 25)
        Me.AppSerialLab.TabIndex = 19
        Me.AppSerialLab.Text = "Application Serial"
        '
        'AppSerial
        '
        Me.AppSerial.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.AppSerial.Location = New System.Drawing.Point(308, 264)
        Me.AppSerial.Margin = New System.Windows.Forms.Padding(4)
        Me.AppSerial.Name = "AppSerial"
        Me.AppSerial.Size = New System.Drawing.Size(501, 29)
        Me.AppSerial.TabIndex = 18
        '
        'ActivateButton
        '
        Me.ActivateButton.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ActivateButton.Location = New System.Drawing.Point(310, 303)
        Me.ActivateButton.Margin = New System.Windows.Forms.Padding(6)
        Me.ActivateButton.Name = "ActivateButton"
        Me.ActivateButton.Size = New System.Drawing.Size(385, 42)
        Me.ActivateButton.TabIndex = 21
        Me.ActivateButton.Text = "Activate"
        Me.ActivateButton.UseVisualStyleBackColor = True
        '
        'AppSta
        '
        Me.AppSta.AutoSize = True
        Me.AppSta.Location = New System.Drawing.Point(315, 357)
        Me.AppSta.Margin = New System.Windows.Forms.Padding(11, 6, 6, 6)
        Me.AppSta.Name = "AppSta"
        Me.AppSta.Size = New System.Drawing.Size(0, 25)
        Me.AppSta.TabIndex = 26
        '
        'AppAbout
        '
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(855, 440)
        Me.Controls.Add(Me.FrmLyo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AppAbout"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About"
        Me.FrmLyo.ResumeLayout(False)
        Me.FrmLyo.PerformLayout()
        CType(Me.LogPic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FrmLyo As TableLayoutPanel
    Friend WithEvents CpyNot As Label
    Friend WithEvents PrdVer As Label
    Friend WithEvents PrdNam As Label
    Friend WithEvents LogPic As PictureBox
    Friend WithEvents AsmNam As Label
    Friend WithEvents ComNam As Label
    Friend WithEvents FilDat As Label
    Friend WithEvents AppSerial As TextBox
    Friend WithEvents AppSerialLab As Label
    Friend WithEvents AppSta As Label
    Friend WithEvents ActivateButton As Button
    Friend WithEvents UserNameLab As Label
    Friend WithEvents EmailLab As Label
    Friend WithEvents UserName As TextBox
    Friend WithEvents Email As TextBox
End Class
