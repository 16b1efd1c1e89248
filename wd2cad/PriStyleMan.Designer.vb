<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PriStyleMan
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
        Label28 = New System.Windows.Forms.Label()
        InsLay = New System.Windows.Forms.TextBox()
        StyFrm = New System.Windows.Forms.GroupBox()
        StyLyo = New System.Windows.Forms.TableLayoutPanel()
        StyLst = New System.Windows.Forms.ListBox()
        StySaveExt = New System.Windows.Forms.Button()
        ShoHlp = New System.Windows.Forms.Button()
        StyKillExt = New System.Windows.Forms.Button()
        LaySel = New System.Windows.Forms.Button()
        ColFrm = New System.Windows.Forms.GroupBox()
        ColLyo = New System.Windows.Forms.TableLayoutPanel()
        WrpGapPik = New System.Windows.Forms.Button()
        WrpCol = New System.Windows.Forms.CheckBox()
        WrpHgtPik = New System.Windows.Forms.Button()
        WrpGap = New System.Windows.Forms.TextBox()
        WrapDistLbl = New System.Windows.Forms.Label()
        WrpHgt = New System.Windows.Forms.TextBox()
        WrapGapLbl = New System.Windows.Forms.Label()
        PrmFrm = New System.Windows.Forms.GroupBox()
        PrmLyo = New System.Windows.Forms.TableLayoutPanel()
        Label7 = New System.Windows.Forms.Label()
        ImgPik = New System.Windows.Forms.Button()
        ImgInd = New System.Windows.Forms.TextBox()
        Label3 = New System.Windows.Forms.Label()
        Label2 = New System.Windows.Forms.Label()
        PagPik = New System.Windows.Forms.Button()
        TabScl = New System.Windows.Forms.TextBox()
        LinSpc = New System.Windows.Forms.TextBox()
        OvrSiz = New System.Windows.Forms.TextBox()
        PagWid = New System.Windows.Forms.TextBox()
        Label4 = New System.Windows.Forms.Label()
        Label1 = New System.Windows.Forms.Label()
        Label5 = New System.Windows.Forms.Label()
        Label6 = New System.Windows.Forms.Label()
        ColScl = New System.Windows.Forms.TextBox()
        WrdFnt = New System.Windows.Forms.TextBox()
        Label8 = New System.Windows.Forms.Label()
        ImgScl = New System.Windows.Forms.TextBox()
        Label17 = New System.Windows.Forms.Label()
        OvrFnt = New System.Windows.Forms.ComboBox()
        OvrFrm = New System.Windows.Forms.GroupBox()
        OvrLyo = New System.Windows.Forms.TableLayoutPanel()
        FrmLyo = New System.Windows.Forms.TableLayoutPanel()
        StrCod = New System.Windows.Forms.CheckBox()
        StyFrm.SuspendLayout()
        StyLyo.SuspendLayout()
        ColFrm.SuspendLayout()
        ColLyo.SuspendLayout()
        PrmFrm.SuspendLayout()
        PrmLyo.SuspendLayout()
        OvrFrm.SuspendLayout()
        OvrLyo.SuspendLayout()
        FrmLyo.SuspendLayout()
        SuspendLayout()
        ' 
        ' Label28
        ' 
        Label28.Anchor = AnchorStyles.Right
        Label28.AutoSize = True
        Label28.BackColor = SystemColors.Control
        Label28.Cursor = Cursors.Default
        Label28.Font = New Font("Microsoft Sans Serif", 8.25F)
        Label28.ForeColor = SystemColors.ControlText
        Label28.Location = New Point(3, 8)
        Label28.Margin = New Padding(3, 0, 0, 0)
        Label28.Name = "Label28"
        Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label28.Size = New Size(36, 13)
        Label28.TabIndex = 0
        Label28.Text = "Layer:"
        Label28.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' InsLay
        ' 
        InsLay.AcceptsReturn = True
        InsLay.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        InsLay.BackColor = SystemColors.Window
        InsLay.Cursor = Cursors.IBeam
        InsLay.Font = New Font("Microsoft Sans Serif", 8.25F)
        InsLay.ForeColor = SystemColors.WindowText
        InsLay.Location = New Point(42, 4)
        InsLay.Margin = New Padding(3, 2, 3, 2)
        InsLay.MaxLength = 0
        InsLay.Name = "InsLay"
        InsLay.RightToLeft = System.Windows.Forms.RightToLeft.No
        InsLay.Size = New Size(126, 20)
        InsLay.TabIndex = 0
        ' 
        ' StyFrm
        ' 
        StyFrm.AutoSize = True
        StyFrm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        StyFrm.BackColor = SystemColors.Control
        StyFrm.Controls.Add(StyLyo)
        StyFrm.Dock = DockStyle.Fill
        StyFrm.Font = New Font("Microsoft Sans Serif", 8.25F)
        StyFrm.ForeColor = SystemColors.ControlText
        StyFrm.Location = New Point(3, 3)
        StyFrm.Name = "StyFrm"
        StyFrm.Padding = New Padding(6)
        StyFrm.RightToLeft = System.Windows.Forms.RightToLeft.No
        FrmLyo.SetRowSpan(StyFrm, 4)
        StyFrm.Size = New Size(133, 334)
        StyFrm.TabIndex = 0
        StyFrm.TabStop = False
        StyFrm.Text = "Styles"
        ' 
        ' StyLyo
        ' 
        StyLyo.AutoSize = True
        StyLyo.ColumnCount = 3
        StyLyo.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 33.3333321F))
        StyLyo.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 33.3333321F))
        StyLyo.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 33.3333321F))
        StyLyo.Controls.Add(StyLst, 0, 0)
        StyLyo.Controls.Add(StySaveExt, 0, 1)
        StyLyo.Controls.Add(ShoHlp, 2, 1)
        StyLyo.Controls.Add(StyKillExt, 1, 1)
        StyLyo.Dock = DockStyle.Fill
        StyLyo.Location = New Point(6, 19)
        StyLyo.Name = "StyLyo"
        StyLyo.RowCount = 2
        StyLyo.RowStyles.Add(New RowStyle(SizeType.Percent, 100F))
        StyLyo.RowStyles.Add(New RowStyle())
        StyLyo.Size = New Size(121, 309)
        StyLyo.TabIndex = 5
        ' 
        ' StyLst
        ' 
        StyLst.BackColor = SystemColors.Window
        StyLyo.SetColumnSpan(StyLst, 3)
        StyLst.Cursor = Cursors.Default
        StyLst.Dock = DockStyle.Fill
        StyLst.Font = New Font("Microsoft Sans Serif", 8.25F)
        StyLst.ForeColor = SystemColors.WindowText
        StyLst.Location = New Point(3, 3)
        StyLst.Name = "StyLst"
        StyLst.RightToLeft = System.Windows.Forms.RightToLeft.No
        StyLst.Size = New Size(115, 274)
        StyLst.Sorted = True
        StyLst.TabIndex = 0
        StyLst.Tag = ""
        ' 
        ' StySaveExt
        ' 
        StySaveExt.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        StySaveExt.AutoSize = True
        StySaveExt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        StySaveExt.BackColor = SystemColors.Control
        StySaveExt.Cursor = Cursors.Default
        StySaveExt.Font = New Font("Microsoft Sans Serif", 8.25F)
        StySaveExt.ForeColor = SystemColors.ControlText
        StySaveExt.Location = New Point(3, 283)
        StySaveExt.Name = "StySaveExt"
        StySaveExt.RightToLeft = System.Windows.Forms.RightToLeft.No
        StySaveExt.Size = New Size(34, 23)
        StySaveExt.TabIndex = 1
        StySaveExt.Text = "Save ..."
        StySaveExt.UseVisualStyleBackColor = True
        ' 
        ' ShoHlp
        ' 
        ShoHlp.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        ShoHlp.AutoSize = True
        ShoHlp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        ShoHlp.BackColor = SystemColors.Control
        ShoHlp.Cursor = Cursors.Default
        ShoHlp.Font = New Font("Microsoft Sans Serif", 8.25F)
        ShoHlp.ForeColor = SystemColors.ControlText
        ShoHlp.Location = New Point(83, 283)
        ShoHlp.Name = "ShoHlp"
        ShoHlp.RightToLeft = System.Windows.Forms.RightToLeft.No
        ShoHlp.Size = New Size(35, 23)
        ShoHlp.TabIndex = 3
        ShoHlp.Text = "Help"
        ShoHlp.UseVisualStyleBackColor = True
        ' 
        ' StyKillExt
        ' 
        StyKillExt.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        StyKillExt.AutoSize = True
        StyKillExt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        StyKillExt.BackColor = SystemColors.Control
        StyKillExt.Cursor = Cursors.Default
        StyKillExt.Font = New Font("Microsoft Sans Serif", 8.25F)
        StyKillExt.ForeColor = SystemColors.ControlText
        StyKillExt.Location = New Point(43, 283)
        StyKillExt.Name = "StyKillExt"
        StyKillExt.RightToLeft = System.Windows.Forms.RightToLeft.No
        StyKillExt.Size = New Size(34, 23)
        StyKillExt.TabIndex = 2
        StyKillExt.Text = "Delete"
        StyKillExt.UseVisualStyleBackColor = True
        ' 
        ' LaySel
        ' 
        LaySel.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        LaySel.AutoSize = True
        LaySel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        LaySel.BackColor = SystemColors.Control
        LaySel.Cursor = Cursors.Default
        LaySel.Font = New Font("Microsoft Sans Serif", 8.25F)
        LaySel.ForeColor = SystemColors.ControlText
        LaySel.Location = New Point(174, 3)
        LaySel.Name = "LaySel"
        LaySel.RightToLeft = System.Windows.Forms.RightToLeft.No
        LaySel.Size = New Size(26, 23)
        LaySel.TabIndex = 99
        LaySel.TabStop = False
        LaySel.Text = "..."
        LaySel.UseVisualStyleBackColor = True
        ' 
        ' ColFrm
        ' 
        ColFrm.AutoSize = True
        ColFrm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        ColFrm.BackColor = SystemColors.Control
        ColFrm.Controls.Add(ColLyo)
        ColFrm.Dock = DockStyle.Fill
        ColFrm.Font = New Font("Microsoft Sans Serif", 8.25F)
        ColFrm.ForeColor = SystemColors.ControlText
        ColFrm.Location = New Point(142, 344)
        ColFrm.Name = "ColFrm"
        ColFrm.Padding = New Padding(6)
        ColFrm.RightToLeft = System.Windows.Forms.RightToLeft.No
        ColFrm.Size = New Size(215, 106)
        ColFrm.TabIndex = 3
        ColFrm.TabStop = False
        ColFrm.Text = "Column Wrapping"
        ' 
        ' ColLyo
        ' 
        ColLyo.AutoSize = True
        ColLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        ColLyo.ColumnCount = 3
        ColLyo.ColumnStyles.Add(New ColumnStyle())
        ColLyo.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100F))
        ColLyo.ColumnStyles.Add(New ColumnStyle())
        ColLyo.Controls.Add(WrpGapPik, 2, 2)
        ColLyo.Controls.Add(WrpCol, 0, 0)
        ColLyo.Controls.Add(WrpHgtPik, 2, 1)
        ColLyo.Controls.Add(WrpGap, 1, 2)
        ColLyo.Controls.Add(WrapDistLbl, 0, 1)
        ColLyo.Controls.Add(WrpHgt, 1, 1)
        ColLyo.Controls.Add(WrapGapLbl, 0, 2)
        ColLyo.Dock = DockStyle.Fill
        ColLyo.Location = New Point(6, 19)
        ColLyo.Name = "ColLyo"
        ColLyo.RowCount = 3
        ColLyo.RowStyles.Add(New RowStyle())
        ColLyo.RowStyles.Add(New RowStyle())
        ColLyo.RowStyles.Add(New RowStyle())
        ColLyo.Size = New Size(203, 81)
        ColLyo.TabIndex = 7
        ' 
        ' WrpGapPik
        ' 
        WrpGapPik.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        WrpGapPik.AutoSize = True
        WrpGapPik.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        WrpGapPik.BackColor = SystemColors.Control
        WrpGapPik.Cursor = Cursors.Default
        WrpGapPik.Font = New Font("Microsoft Sans Serif", 8.25F)
        WrpGapPik.ForeColor = SystemColors.ControlText
        WrpGapPik.Location = New Point(153, 55)
        WrpGapPik.Name = "WrpGapPik"
        WrpGapPik.RightToLeft = System.Windows.Forms.RightToLeft.No
        WrpGapPik.Size = New Size(47, 23)
        WrpGapPik.TabIndex = 99
        WrpGapPik.TabStop = False
        WrpGapPik.Text = "Pick <"
        WrpGapPik.UseVisualStyleBackColor = True
        ' 
        ' WrpCol
        ' 
        WrpCol.Anchor = AnchorStyles.Left
        WrpCol.AutoSize = True
        WrpCol.BackColor = SystemColors.Control
        ColLyo.SetColumnSpan(WrpCol, 2)
        WrpCol.Cursor = Cursors.Default
        WrpCol.Font = New Font("Microsoft Sans Serif", 8.25F)
        WrpCol.ForeColor = SystemColors.ControlText
        WrpCol.Location = New Point(3, 3)
        WrpCol.Name = "WrpCol"
        WrpCol.RightToLeft = System.Windows.Forms.RightToLeft.No
        WrpCol.Size = New Size(65, 17)
        WrpCol.TabIndex = 0
        WrpCol.Text = "Enabled"
        WrpCol.UseVisualStyleBackColor = True
        ' 
        ' WrpHgtPik
        ' 
        WrpHgtPik.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        WrpHgtPik.AutoSize = True
        WrpHgtPik.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        WrpHgtPik.BackColor = SystemColors.Control
        WrpHgtPik.Cursor = Cursors.Default
        WrpHgtPik.Font = New Font("Microsoft Sans Serif", 8.25F)
        WrpHgtPik.ForeColor = SystemColors.ControlText
        WrpHgtPik.Location = New Point(153, 26)
        WrpHgtPik.Name = "WrpHgtPik"
        WrpHgtPik.RightToLeft = System.Windows.Forms.RightToLeft.No
        WrpHgtPik.Size = New Size(47, 23)
        WrpHgtPik.TabIndex = 99
        WrpHgtPik.TabStop = False
        WrpHgtPik.Text = "Pick <"
        WrpHgtPik.UseVisualStyleBackColor = True
        ' 
        ' WrpGap
        ' 
        WrpGap.AcceptsReturn = True
        WrpGap.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        WrpGap.BackColor = SystemColors.Window
        WrpGap.Cursor = Cursors.IBeam
        WrpGap.Font = New Font("Microsoft Sans Serif", 8.25F)
        WrpGap.ForeColor = SystemColors.WindowText
        WrpGap.Location = New Point(47, 56)
        WrpGap.Margin = New Padding(3, 2, 3, 2)
        WrpGap.MaxLength = 0
        WrpGap.Name = "WrpGap"
        WrpGap.RightToLeft = System.Windows.Forms.RightToLeft.No
        WrpGap.Size = New Size(100, 20)
        WrpGap.TabIndex = 2
        WrpGap.TextAlign = HorizontalAlignment.Right
        ' 
        ' WrapDistLbl
        ' 
        WrapDistLbl.Anchor = AnchorStyles.Right
        WrapDistLbl.AutoSize = True
        WrapDistLbl.BackColor = SystemColors.Control
        WrapDistLbl.Cursor = Cursors.Default
        WrapDistLbl.Font = New Font("Microsoft Sans Serif", 8.25F)
        WrapDistLbl.ForeColor = SystemColors.ControlText
        WrapDistLbl.Location = New Point(3, 31)
        WrapDistLbl.Margin = New Padding(3, 0, 0, 0)
        WrapDistLbl.Name = "WrapDistLbl"
        WrapDistLbl.RightToLeft = System.Windows.Forms.RightToLeft.No
        WrapDistLbl.Size = New Size(41, 13)
        WrapDistLbl.TabIndex = 103
        WrapDistLbl.Text = "Height:"
        WrapDistLbl.TextAlign = ContentAlignment.TopRight
        ' 
        ' WrpHgt
        ' 
        WrpHgt.AcceptsReturn = True
        WrpHgt.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        WrpHgt.BackColor = SystemColors.Window
        WrpHgt.Cursor = Cursors.IBeam
        WrpHgt.Font = New Font("Microsoft Sans Serif", 8.25F)
        WrpHgt.ForeColor = SystemColors.WindowText
        WrpHgt.Location = New Point(47, 27)
        WrpHgt.Margin = New Padding(3, 2, 3, 2)
        WrpHgt.MaxLength = 0
        WrpHgt.Name = "WrpHgt"
        WrpHgt.RightToLeft = System.Windows.Forms.RightToLeft.No
        WrpHgt.Size = New Size(100, 20)
        WrpHgt.TabIndex = 1
        WrpHgt.TextAlign = HorizontalAlignment.Right
        ' 
        ' WrapGapLbl
        ' 
        WrapGapLbl.Anchor = AnchorStyles.Right
        WrapGapLbl.AutoSize = True
        WrapGapLbl.BackColor = SystemColors.Control
        WrapGapLbl.Cursor = Cursors.Default
        WrapGapLbl.Font = New Font("Microsoft Sans Serif", 8.25F)
        WrapGapLbl.ForeColor = SystemColors.ControlText
        WrapGapLbl.Location = New Point(14, 60)
        WrapGapLbl.Margin = New Padding(3, 0, 0, 0)
        WrapGapLbl.Name = "WrapGapLbl"
        WrapGapLbl.RightToLeft = System.Windows.Forms.RightToLeft.No
        WrapGapLbl.Size = New Size(30, 13)
        WrapGapLbl.TabIndex = 104
        WrapGapLbl.Text = "Gap:"
        WrapGapLbl.TextAlign = ContentAlignment.TopRight
        ' 
        ' PrmFrm
        ' 
        PrmFrm.AutoSize = True
        PrmFrm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        PrmFrm.BackColor = SystemColors.Control
        PrmFrm.Controls.Add(PrmLyo)
        PrmFrm.Dock = DockStyle.Fill
        PrmFrm.Font = New Font("Microsoft Sans Serif", 8.25F)
        PrmFrm.ForeColor = SystemColors.ControlText
        PrmFrm.Location = New Point(142, 3)
        PrmFrm.Name = "PrmFrm"
        PrmFrm.Padding = New Padding(6)
        PrmFrm.RightToLeft = System.Windows.Forms.RightToLeft.No
        PrmFrm.Size = New Size(215, 227)
        PrmFrm.TabIndex = 1
        PrmFrm.TabStop = False
        PrmFrm.Text = "Parameters"
        ' 
        ' PrmLyo
        ' 
        PrmLyo.AutoSize = True
        PrmLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        PrmLyo.ColumnCount = 3
        PrmLyo.ColumnStyles.Add(New ColumnStyle())
        PrmLyo.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100F))
        PrmLyo.ColumnStyles.Add(New ColumnStyle())
        PrmLyo.Controls.Add(Label7, 0, 7)
        PrmLyo.Controls.Add(ImgPik, 2, 4)
        PrmLyo.Controls.Add(ImgInd, 1, 4)
        PrmLyo.Controls.Add(Label3, 0, 4)
        PrmLyo.Controls.Add(Label2, 0, 6)
        PrmLyo.Controls.Add(PagPik, 2, 1)
        PrmLyo.Controls.Add(TabScl, 1, 3)
        PrmLyo.Controls.Add(LinSpc, 1, 2)
        PrmLyo.Controls.Add(OvrSiz, 1, 0)
        PrmLyo.Controls.Add(PagWid, 1, 1)
        PrmLyo.Controls.Add(Label4, 0, 0)
        PrmLyo.Controls.Add(Label1, 0, 1)
        PrmLyo.Controls.Add(Label5, 0, 2)
        PrmLyo.Controls.Add(Label6, 0, 3)
        PrmLyo.Controls.Add(ColScl, 1, 6)
        PrmLyo.Controls.Add(WrdFnt, 1, 7)
        PrmLyo.Controls.Add(Label8, 0, 5)
        PrmLyo.Controls.Add(ImgScl, 1, 5)
        PrmLyo.Dock = DockStyle.Fill
        PrmLyo.Location = New Point(6, 19)
        PrmLyo.Name = "PrmLyo"
        PrmLyo.RowCount = 8
        PrmLyo.RowStyles.Add(New RowStyle())
        PrmLyo.RowStyles.Add(New RowStyle())
        PrmLyo.RowStyles.Add(New RowStyle())
        PrmLyo.RowStyles.Add(New RowStyle())
        PrmLyo.RowStyles.Add(New RowStyle())
        PrmLyo.RowStyles.Add(New RowStyle())
        PrmLyo.RowStyles.Add(New RowStyle())
        PrmLyo.RowStyles.Add(New RowStyle())
        PrmLyo.Size = New Size(203, 202)
        PrmLyo.TabIndex = 5
        ' 
        ' Label7
        ' 
        Label7.Anchor = AnchorStyles.Right
        Label7.AutoSize = True
        Label7.BackColor = SystemColors.Control
        Label7.Cursor = Cursors.Default
        Label7.Font = New Font("Microsoft Sans Serif", 8.25F)
        Label7.ForeColor = SystemColors.ControlText
        Label7.Location = New Point(13, 183)
        Label7.Margin = New Padding(3, 0, 0, 0)
        Label7.Name = "Label7"
        Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label7.Size = New Size(65, 13)
        Label7.TabIndex = 104
        Label7.Text = "Word Fonts:"
        Label7.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' ImgPik
        ' 
        ImgPik.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        ImgPik.AutoSize = True
        ImgPik.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        ImgPik.BackColor = SystemColors.Control
        ImgPik.Cursor = Cursors.Default
        ImgPik.Font = New Font("Microsoft Sans Serif", 8.25F)
        ImgPik.ForeColor = SystemColors.ControlText
        ImgPik.Location = New Point(177, 104)
        ImgPik.Name = "ImgPik"
        ImgPik.RightToLeft = System.Windows.Forms.RightToLeft.No
        ImgPik.Size = New Size(23, 23)
        ImgPik.TabIndex = 99
        ImgPik.TabStop = False
        ImgPik.Text = "<"
        ImgPik.UseVisualStyleBackColor = True
        ' 
        ' ImgInd
        ' 
        ImgInd.AcceptsReturn = True
        ImgInd.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        ImgInd.BackColor = SystemColors.Window
        ImgInd.Cursor = Cursors.IBeam
        ImgInd.Font = New Font("Microsoft Sans Serif", 8.25F)
        ImgInd.ForeColor = SystemColors.WindowText
        ImgInd.Location = New Point(81, 105)
        ImgInd.Margin = New Padding(3, 2, 3, 2)
        ImgInd.MaxLength = 0
        ImgInd.Name = "ImgInd"
        ImgInd.RightToLeft = System.Windows.Forms.RightToLeft.No
        ImgInd.Size = New Size(90, 20)
        ImgInd.TabIndex = 4
        ImgInd.Text = "0.0"
        ImgInd.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label3
        ' 
        Label3.Anchor = AnchorStyles.Right
        Label3.AutoSize = True
        Label3.BackColor = SystemColors.Control
        Label3.Cursor = Cursors.Default
        Label3.Font = New Font("Microsoft Sans Serif", 8.25F)
        Label3.ForeColor = SystemColors.ControlText
        Label3.Location = New Point(6, 109)
        Label3.Margin = New Padding(3, 0, 0, 0)
        Label3.Name = "Label3"
        Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label3.Size = New Size(72, 13)
        Label3.TabIndex = 103
        Label3.Text = "Image Indent:"
        Label3.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' Label2
        ' 
        Label2.Anchor = AnchorStyles.Right
        Label2.AutoSize = True
        Label2.BackColor = SystemColors.Control
        Label2.Cursor = Cursors.Default
        Label2.Font = New Font("Microsoft Sans Serif", 8.25F)
        Label2.ForeColor = SystemColors.ControlText
        Label2.Location = New Point(3, 159)
        Label2.Margin = New Padding(3, 0, 0, 0)
        Label2.Name = "Label2"
        Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label2.Size = New Size(75, 13)
        Label2.TabIndex = 100
        Label2.Text = "Column Scale:"
        Label2.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' PagPik
        ' 
        PagPik.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        PagPik.AutoSize = True
        PagPik.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        PagPik.BackColor = SystemColors.Control
        PagPik.Cursor = Cursors.Default
        PagPik.Font = New Font("Microsoft Sans Serif", 8.25F)
        PagPik.ForeColor = SystemColors.ControlText
        PagPik.Location = New Point(177, 27)
        PagPik.Name = "PagPik"
        PagPik.RightToLeft = System.Windows.Forms.RightToLeft.No
        PagPik.Size = New Size(23, 23)
        PagPik.TabIndex = 99
        PagPik.TabStop = False
        PagPik.Text = "<"
        PagPik.UseVisualStyleBackColor = True
        ' 
        ' TabScl
        ' 
        TabScl.AcceptsReturn = True
        TabScl.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        TabScl.BackColor = SystemColors.Window
        TabScl.Cursor = Cursors.IBeam
        TabScl.Font = New Font("Microsoft Sans Serif", 8.25F)
        TabScl.ForeColor = SystemColors.WindowText
        TabScl.Location = New Point(81, 79)
        TabScl.Margin = New Padding(3, 2, 3, 2)
        TabScl.MaxLength = 0
        TabScl.Name = "TabScl"
        TabScl.RightToLeft = System.Windows.Forms.RightToLeft.No
        TabScl.Size = New Size(90, 20)
        TabScl.TabIndex = 3
        TabScl.Text = "1.5"
        TabScl.TextAlign = HorizontalAlignment.Right
        ' 
        ' LinSpc
        ' 
        LinSpc.AcceptsReturn = True
        LinSpc.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        LinSpc.BackColor = SystemColors.Window
        LinSpc.Cursor = Cursors.IBeam
        LinSpc.Font = New Font("Microsoft Sans Serif", 8.25F)
        LinSpc.ForeColor = SystemColors.WindowText
        LinSpc.Location = New Point(81, 55)
        LinSpc.Margin = New Padding(3, 2, 3, 2)
        LinSpc.MaxLength = 0
        LinSpc.Name = "LinSpc"
        LinSpc.RightToLeft = System.Windows.Forms.RightToLeft.No
        LinSpc.Size = New Size(90, 20)
        LinSpc.TabIndex = 2
        LinSpc.Text = "4.75"
        LinSpc.TextAlign = HorizontalAlignment.Right
        ' 
        ' OvrSiz
        ' 
        OvrSiz.AcceptsReturn = True
        OvrSiz.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        OvrSiz.BackColor = SystemColors.Window
        OvrSiz.Cursor = Cursors.IBeam
        OvrSiz.Font = New Font("Microsoft Sans Serif", 8.25F)
        OvrSiz.ForeColor = SystemColors.WindowText
        OvrSiz.Location = New Point(81, 2)
        OvrSiz.Margin = New Padding(3, 2, 3, 2)
        OvrSiz.MaxLength = 0
        OvrSiz.Name = "OvrSiz"
        OvrSiz.RightToLeft = System.Windows.Forms.RightToLeft.No
        OvrSiz.Size = New Size(90, 20)
        OvrSiz.TabIndex = 0
        OvrSiz.Text = "8.0"
        OvrSiz.TextAlign = HorizontalAlignment.Right
        ' 
        ' PagWid
        ' 
        PagWid.AcceptsReturn = True
        PagWid.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        PagWid.BackColor = SystemColors.Window
        PagWid.Cursor = Cursors.IBeam
        PagWid.Font = New Font("Microsoft Sans Serif", 8.25F)
        PagWid.ForeColor = SystemColors.WindowText
        PagWid.Location = New Point(81, 28)
        PagWid.Margin = New Padding(3, 2, 3, 2)
        PagWid.MaxLength = 0
        PagWid.Name = "PagWid"
        PagWid.RightToLeft = System.Windows.Forms.RightToLeft.No
        PagWid.Size = New Size(90, 20)
        PagWid.TabIndex = 1
        PagWid.Text = "500.0"
        PagWid.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label4
        ' 
        Label4.Anchor = AnchorStyles.Right
        Label4.AutoSize = True
        Label4.BackColor = SystemColors.Control
        Label4.Cursor = Cursors.Default
        Label4.Font = New Font("Microsoft Sans Serif", 8.25F)
        Label4.ForeColor = SystemColors.ControlText
        Label4.Location = New Point(24, 5)
        Label4.Margin = New Padding(3, 0, 0, 0)
        Label4.Name = "Label4"
        Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label4.Size = New Size(54, 13)
        Label4.TabIndex = 25
        Label4.Text = "Text Size:"
        Label4.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' Label1
        ' 
        Label1.Anchor = AnchorStyles.Right
        Label1.AutoSize = True
        Label1.BackColor = SystemColors.Control
        Label1.Cursor = Cursors.Default
        Label1.Font = New Font("Microsoft Sans Serif", 8.25F)
        Label1.ForeColor = SystemColors.ControlText
        Label1.Location = New Point(12, 32)
        Label1.Margin = New Padding(3, 0, 0, 0)
        Label1.Name = "Label1"
        Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label1.Size = New Size(66, 13)
        Label1.TabIndex = 34
        Label1.Text = "Page Width:"
        Label1.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' Label5
        ' 
        Label5.Anchor = AnchorStyles.Right
        Label5.AutoSize = True
        Label5.BackColor = SystemColors.Control
        Label5.Cursor = Cursors.Default
        Label5.Font = New Font("Microsoft Sans Serif", 8.25F)
        Label5.ForeColor = SystemColors.ControlText
        Label5.Location = New Point(6, 58)
        Label5.Margin = New Padding(3, 0, 0, 0)
        Label5.Name = "Label5"
        Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label5.Size = New Size(72, 13)
        Label5.TabIndex = 37
        Label5.Text = "Line Spacing:"
        Label5.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' Label6
        ' 
        Label6.Anchor = AnchorStyles.Right
        Label6.AutoSize = True
        Label6.BackColor = SystemColors.Control
        Label6.Cursor = Cursors.Default
        Label6.Font = New Font("Microsoft Sans Serif", 8.25F)
        Label6.ForeColor = SystemColors.ControlText
        Label6.Location = New Point(19, 82)
        Label6.Margin = New Padding(3, 0, 0, 0)
        Label6.Name = "Label6"
        Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label6.Size = New Size(59, 13)
        Label6.TabIndex = 39
        Label6.Text = "Tab Scale:"
        Label6.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' ColScl
        ' 
        ColScl.AcceptsReturn = True
        ColScl.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        ColScl.BackColor = SystemColors.Window
        ColScl.Cursor = Cursors.IBeam
        ColScl.Font = New Font("Microsoft Sans Serif", 8.25F)
        ColScl.ForeColor = SystemColors.WindowText
        ColScl.Location = New Point(81, 156)
        ColScl.Margin = New Padding(3, 2, 3, 2)
        ColScl.MaxLength = 0
        ColScl.Name = "ColScl"
        ColScl.RightToLeft = System.Windows.Forms.RightToLeft.No
        ColScl.Size = New Size(90, 20)
        ColScl.TabIndex = 6
        ColScl.Text = "0.0"
        ColScl.TextAlign = HorizontalAlignment.Right
        ' 
        ' WrdFnt
        ' 
        WrdFnt.AcceptsReturn = True
        WrdFnt.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        WrdFnt.BackColor = SystemColors.Window
        WrdFnt.Cursor = Cursors.IBeam
        WrdFnt.Font = New Font("Microsoft Sans Serif", 8.25F)
        WrdFnt.ForeColor = SystemColors.WindowText
        WrdFnt.Location = New Point(81, 180)
        WrdFnt.Margin = New Padding(3, 2, 3, 2)
        WrdFnt.MaxLength = 0
        WrdFnt.Name = "WrdFnt"
        WrdFnt.RightToLeft = System.Windows.Forms.RightToLeft.No
        WrdFnt.Size = New Size(90, 20)
        WrdFnt.TabIndex = 7
        WrdFnt.Text = "0.0"
        WrdFnt.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label8
        ' 
        Label8.Anchor = AnchorStyles.Right
        Label8.AutoSize = True
        Label8.BackColor = SystemColors.Control
        Label8.Cursor = Cursors.Default
        Label8.Font = New Font("Microsoft Sans Serif", 8.25F)
        Label8.ForeColor = SystemColors.ControlText
        Label8.Location = New Point(9, 135)
        Label8.Margin = New Padding(3, 0, 0, 0)
        Label8.Name = "Label8"
        Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label8.Size = New Size(69, 13)
        Label8.TabIndex = 106
        Label8.Text = "Image Scale:"
        Label8.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' ImgScl
        ' 
        ImgScl.AcceptsReturn = True
        ImgScl.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        ImgScl.BackColor = SystemColors.Window
        ImgScl.Cursor = Cursors.IBeam
        ImgScl.Font = New Font("Microsoft Sans Serif", 8.25F)
        ImgScl.ForeColor = SystemColors.WindowText
        ImgScl.Location = New Point(81, 132)
        ImgScl.Margin = New Padding(3, 2, 3, 2)
        ImgScl.MaxLength = 0
        ImgScl.Name = "ImgScl"
        ImgScl.RightToLeft = System.Windows.Forms.RightToLeft.No
        ImgScl.Size = New Size(90, 20)
        ImgScl.TabIndex = 5
        ImgScl.Text = "0.0"
        ImgScl.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label17
        ' 
        Label17.Anchor = AnchorStyles.Right
        Label17.AutoSize = True
        Label17.BackColor = SystemColors.Control
        Label17.Cursor = Cursors.Default
        Label17.Font = New Font("Microsoft Sans Serif", 8.25F)
        Label17.ForeColor = SystemColors.ControlText
        Label17.Location = New Point(6, 35)
        Label17.Margin = New Padding(3, 0, 0, 0)
        Label17.Name = "Label17"
        Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label17.Size = New Size(33, 13)
        Label17.TabIndex = 22
        Label17.Text = "Style:"
        Label17.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' OvrFnt
        ' 
        OvrFnt.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        OvrFnt.BackColor = SystemColors.Window
        OvrFnt.Cursor = Cursors.Default
        OvrFnt.Font = New Font("Microsoft Sans Serif", 8.25F)
        OvrFnt.ForeColor = SystemColors.WindowText
        OvrFnt.Location = New Point(42, 31)
        OvrFnt.Margin = New Padding(3, 2, 3, 2)
        OvrFnt.Name = "OvrFnt"
        OvrFnt.RightToLeft = System.Windows.Forms.RightToLeft.No
        OvrFnt.Size = New Size(126, 21)
        OvrFnt.TabIndex = 1
        ' 
        ' OvrFrm
        ' 
        OvrFrm.AutoSize = True
        OvrFrm.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        OvrFrm.BackColor = SystemColors.Control
        OvrFrm.Controls.Add(OvrLyo)
        OvrFrm.Dock = DockStyle.Fill
        OvrFrm.Font = New Font("Microsoft Sans Serif", 8.25F)
        OvrFrm.ForeColor = SystemColors.ControlText
        OvrFrm.Location = New Point(142, 236)
        OvrFrm.Name = "OvrFrm"
        OvrFrm.Padding = New Padding(6)
        OvrFrm.RightToLeft = System.Windows.Forms.RightToLeft.No
        OvrFrm.Size = New Size(215, 102)
        OvrFrm.TabIndex = 2
        OvrFrm.TabStop = False
        OvrFrm.Text = "Overrides"
        ' 
        ' OvrLyo
        ' 
        OvrLyo.AutoSize = True
        OvrLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        OvrLyo.ColumnCount = 3
        OvrLyo.ColumnStyles.Add(New ColumnStyle())
        OvrLyo.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100F))
        OvrLyo.ColumnStyles.Add(New ColumnStyle())
        OvrLyo.Controls.Add(LaySel, 2, 0)
        OvrLyo.Controls.Add(OvrFnt, 1, 1)
        OvrLyo.Controls.Add(Label28, 0, 0)
        OvrLyo.Controls.Add(InsLay, 1, 0)
        OvrLyo.Controls.Add(Label17, 0, 1)
        OvrLyo.Controls.Add(StrCod, 1, 2)
        OvrLyo.Dock = DockStyle.Fill
        OvrLyo.Location = New Point(6, 19)
        OvrLyo.Name = "OvrLyo"
        OvrLyo.RowCount = 3
        OvrLyo.RowStyles.Add(New RowStyle())
        OvrLyo.RowStyles.Add(New RowStyle())
        OvrLyo.RowStyles.Add(New RowStyle())
        OvrLyo.Size = New Size(203, 77)
        OvrLyo.TabIndex = 6
        ' 
        ' FrmLyo
        ' 
        FrmLyo.AutoSize = True
        FrmLyo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        FrmLyo.ColumnCount = 2
        FrmLyo.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100F))
        FrmLyo.ColumnStyles.Add(New ColumnStyle())
        FrmLyo.Controls.Add(StyFrm, 0, 0)
        FrmLyo.Controls.Add(ColFrm, 1, 2)
        FrmLyo.Controls.Add(PrmFrm, 1, 0)
        FrmLyo.Controls.Add(OvrFrm, 1, 1)
        FrmLyo.Dock = DockStyle.Fill
        FrmLyo.Location = New Point(3, 3)
        FrmLyo.Name = "FrmLyo"
        FrmLyo.RowCount = 4
        FrmLyo.RowStyles.Add(New RowStyle())
        FrmLyo.RowStyles.Add(New RowStyle())
        FrmLyo.RowStyles.Add(New RowStyle())
        FrmLyo.RowStyles.Add(New RowStyle(SizeType.Percent, 100F))
        FrmLyo.Size = New Size(360, 340)
        FrmLyo.TabIndex = 4
        ' 
        ' StrCod
        ' 
        StrCod.Anchor = AnchorStyles.Left
        StrCod.AutoSize = True
        StrCod.BackColor = SystemColors.Control
        OvrLyo.SetColumnSpan(StrCod, 2)
        StrCod.Cursor = Cursors.Default
        StrCod.Font = New Font("Microsoft Sans Serif", 8.25F)
        StrCod.ForeColor = SystemColors.ControlText
        StrCod.Location = New Point(42, 57)
        StrCod.Name = "StrCod"
        StrCod.RightToLeft = System.Windows.Forms.RightToLeft.No
        StrCod.Size = New Size(94, 17)
        StrCod.TabIndex = 100
        StrCod.Text = "Strip All Codes"
        StrCod.UseVisualStyleBackColor = True
        ' 
        ' PriStyleMan
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        AutoSize = True
        AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        ClientSize = New Size(366, 346)
        Controls.Add(FrmLyo)
        Font = New Font("Microsoft Sans Serif", 8.25F)
        MaximizeBox = False
        MinimizeBox = False
        Name = "PriStyleMan"
        Padding = New Padding(3)
        ShowIcon = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Document Style Manager"
        StyFrm.ResumeLayout(False)
        StyFrm.PerformLayout()
        StyLyo.ResumeLayout(False)
        StyLyo.PerformLayout()
        ColFrm.ResumeLayout(False)
        ColFrm.PerformLayout()
        ColLyo.ResumeLayout(False)
        ColLyo.PerformLayout()
        PrmFrm.ResumeLayout(False)
        PrmFrm.PerformLayout()
        PrmLyo.ResumeLayout(False)
        PrmLyo.PerformLayout()
        OvrFrm.ResumeLayout(False)
        OvrFrm.PerformLayout()
        OvrLyo.ResumeLayout(False)
        OvrLyo.PerformLayout()
        FrmLyo.ResumeLayout(False)
        FrmLyo.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Public WithEvents Label28 As Label
    Public WithEvents InsLay As TextBox
    Public WithEvents StyFrm As GroupBox
    Public WithEvents StyLst As ListBox
    Public WithEvents StySaveExt As Button
    Public WithEvents StyKillExt As Button
    Public WithEvents ShoHlp As Button
    Public WithEvents LaySel As Button
    Public WithEvents ColFrm As GroupBox
    Public WithEvents PrmFrm As GroupBox
    Public WithEvents Label17 As Label
    Public WithEvents OvrFnt As ComboBox
    Public WithEvents OvrSiz As TextBox
    Public WithEvents Label4 As Label
    Public WithEvents OvrFrm As GroupBox
    Public WithEvents PagWid As TextBox
    Public WithEvents PagPik As Button
    Public WithEvents Label1 As Label
    Public WithEvents LinSpc As TextBox
    Public WithEvents Label5 As Label
    Public WithEvents TabScl As TextBox
    Public WithEvents Label6 As Label
    Friend WithEvents StyLyo As TableLayoutPanel
    Public WithEvents WrpGapPik As Button
    Public WithEvents WrpCol As CheckBox
    Public WithEvents WrpGap As TextBox
    Public WithEvents WrpHgt As TextBox
    Public WithEvents WrpHgtPik As Button
    Public WithEvents WrapGapLbl As Label
    Public WithEvents WrapDistLbl As Label
    Friend WithEvents FrmLyo As TableLayoutPanel
    Friend WithEvents PrmLyo As TableLayoutPanel
    Friend WithEvents OvrLyo As TableLayoutPanel
    Friend WithEvents ColLyo As TableLayoutPanel
    Public WithEvents Label2 As Label
    Public WithEvents ColScl As TextBox
    Public WithEvents ImgPik As Button
    Public WithEvents ImgInd As TextBox
    Public WithEvents Label3 As Label
    Public WithEvents Label7 As Label
    Public WithEvents WrdFnt As TextBox
    Public WithEvents Label8 As Label
    Public WithEvents ImgScl As TextBox
    Public WithEvents StrCod As CheckBox
End Class
