Option Explicit On

Imports System.Drawing.Imaging

Public Module GenForms

    ' Dark theme colours: window, fields (text, lists, grids) and text. UseBlu: the blue-grey
    ' accent of the newer CAD dark theme.
    Private ReadOnly DrkBak As Color = Color.FromArgb(45, 45, 48)
    Private ReadOnly DrkFld As Color = Color.FromArgb(62, 62, 66)
    Private ReadOnly BluBak As Color = Color.FromArgb(34, 41, 51)
    Private ReadOnly BluFld As Color = Color.FromArgb(59, 68, 83)
    Private ReadOnly DrkFor As Color = Color.FromArgb(241, 241, 241)

    ' Recolours the form and all its controls for the dark theme.
    Public Sub SetDark(WrkFrm As Form, UseBlu As Boolean)
        ' UseBlu picks the background pair, while the light text colour DrkFor is shared by both
        ' themes.
        Dim BakClr As Color = If(UseBlu, BluBak, DrkBak)
        Dim FldClr As Color = If(UseBlu, BluFld, DrkFld)
        WrkFrm.BackColor = BakClr
        WrkFrm.ForeColor = DrkFor
        ' The form itself is coloured first, then every control below it is coloured through the
        ' recursive walk.
        SetDarkControls(WrkFrm.Controls, BakClr, FldClr)
    End Sub

    Private Sub SetDarkControls(CtlLst As Control.ControlCollection, BakClr As Color, FldClr As Color)
        For Each WrkCtl As Control In CtlLst
            ' Every control gets the light text first, whatever its type, before its type-specific
            ' background is chosen.
            WrkCtl.ForeColor = DrkFor
            ' Select Case True takes the first matching Case, so the order of the cases decides
            ' which branch a control gets.
            Select Case True
                Case TypeOf WrkCtl Is DataGridView
                    Dim WrkGrd As DataGridView = WrkCtl
                    ' Without this, visual styles keep the system header look and ignore the
                    ' header colours set below.
                    WrkGrd.EnableHeadersVisualStyles = False
                    WrkGrd.BackgroundColor = BakClr
                    ' Grid lines take the window colour, so cells appear separated by dark seams.
                    WrkGrd.GridColor = BakClr
                    WrkGrd.DefaultCellStyle.BackColor = FldClr
                    WrkGrd.DefaultCellStyle.ForeColor = DrkFor
                    WrkGrd.RowsDefaultCellStyle.BackColor = FldClr
                    WrkGrd.RowsDefaultCellStyle.ForeColor = DrkFor
                    WrkGrd.ColumnHeadersDefaultCellStyle.BackColor = BakClr
                    WrkGrd.ColumnHeadersDefaultCellStyle.ForeColor = DrkFor
                    WrkGrd.RowHeadersDefaultCellStyle.BackColor = BakClr
                    WrkGrd.RowHeadersDefaultCellStyle.ForeColor = DrkFor
                Case TypeOf WrkCtl Is TextBoxBase, TypeOf WrkCtl Is ComboBox, TypeOf WrkCtl Is ListBox,
                     TypeOf WrkCtl Is ListView, TypeOf WrkCtl Is NumericUpDown
                    WrkCtl.BackColor = FldClr
                Case TypeOf WrkCtl Is ToolStrip
                    WrkCtl.BackColor = BakClr
                    ' Only the strip's top-level items are recoloured here; items inside
                    ' drop-downs are not walked.
                    For Each TsItm As ToolStripItem In CType(WrkCtl, ToolStrip).Items
                        TsItm.BackColor = BakClr
                        TsItm.ForeColor = DrkFor
                    Next
                Case TypeOf WrkCtl Is Button
                    Dim WrkBtn As Button = WrkCtl
                    WrkBtn.BackColor = FldClr
                    ' FlatAppearance.BorderColor only takes effect when FlatStyle is Flat.
                    WrkBtn.FlatStyle = FlatStyle.Flat
                    WrkBtn.FlatAppearance.BorderColor = DrkFor
                Case Else
                    ' Labels, panels, group boxes and check boxes fall here and take the window
                    ' background.
                    WrkCtl.BackColor = BakClr
            End Select
            ' Containers are descended at any depth, so controls inside panels or tab pages get
            ' the same colours.
            If WrkCtl.HasChildren Then SetDarkControls(WrkCtl.Controls, BakClr, FldClr)
        Next
    End Sub

    ' The image format of a file extension ("png", ".PNG"); PNG when unknown.
    Public Function FormatByExt(FilExt As String) As ImageFormat
        ' All leading dots are trimmed and the text is upper-cased invariantly, so "..jpeg"
        ' becomes "JPEG" and gives Jpeg; an empty extension falls through to PNG.
        Select Case FilExt.TrimStart("."c).ToUpperInvariant
            Case "BMP" : Return ImageFormat.Bmp
            Case "EMF" : Return ImageFormat.Emf
            Case "WMF" : Return ImageFormat.Wmf
            Case "GIF" : Return ImageFormat.Gif
            Case "JPG", "JPEG" : Return ImageFormat.Jpeg
            Case "TIF", "TIFF" : Return ImageFormat.Tiff
            Case Else : Return ImageFormat.Png
        End Select
    End Function

End Module
