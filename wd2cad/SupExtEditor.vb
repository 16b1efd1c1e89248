Option Explicit On

Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Core.Application

Public Module SupExtEditor

    ' Help of the product (SetHelpFile) and of the running command (SetCommandHelp)
    Private HlpNam As String = ""
    Private CmdHlp As String = ""

    ' Dialog stepped aside by FormHide, brought back by FormShow
    Private UsrInt As EditorUserInteraction = Nothing

    ' Progress meter of ProgressInit/Bump/Stop
    Private PrgMtr As Autodesk.AutoCAD.Runtime.ProgressMeter = Nothing

#Region " Editor "

    ''' <summary>
    ''' The active document's editor, Nothing when no document is open.
    ''' </summary>
    Public ReadOnly Property ActEdt As Editor
        Get
            Dim ActDoc As Autodesk.AutoCAD.ApplicationServices.Document = Acad.DocumentManager.MdiActiveDocument
            If ActDoc Is Nothing Then Return Nothing
            Return ActDoc.Editor
        End Get
    End Property

    ''' <summary>
    ''' Writes Msg on the command line. NewLin True ends the line; False returns to the start of
    ''' the line (vbCr), so the next message overwrites it, e.g. "... " then "... Done.".
    ''' </summary>
    Public Sub EchoString(Edt As Editor, Msg As String, NewLin As Boolean)
        If Edt Is Nothing Then Exit Sub
        Edt.WriteMessage(Msg & If(NewLin, vbLf, vbCr))
    End Sub

    ''' <summary>
    ''' Sets the view to the window MinPnt-MaxPnt enlarged by Margin (0.05 = 5% larger).
    ''' </summary>
    Public Sub ZoomWindow(Edt As Editor, MinPnt As Point3d, MaxPnt As Point3d, Margin As Single)
        Using CurVew As ViewTableRecord = Edt.GetCurrentView()
            CurVew.CenterPoint = New Point2d((MinPnt.X + MaxPnt.X) / 2, (MinPnt.Y + MaxPnt.Y) / 2)
            CurVew.Width = (MaxPnt.X - MinPnt.X) * (1 + Margin)
            CurVew.Height = (MaxPnt.Y - MinPnt.Y) * (1 + Margin)
            Edt.SetCurrentView(CurVew)
        End Using
    End Sub

    ' ===================================================================
    ' Let a dialog step aside while the user picks in the drawing.
    ' Modal dialogs (Flag False) go through the editor's user interaction;
    ' a modeless one (Flag True) is hidden and shown itself.
    ' ===================================================================
    Public Sub FormHide(Edt As Editor, Frm As Form, Flag As Boolean)
        If Flag Then
            Frm.Hide()
        Else
            UsrInt = Edt.StartUserInteraction(Frm)
        End If
    End Sub

    Public Sub FormShow(Edt As Editor, Frm As Form, Flag As Boolean)
        If Flag Then
            Frm.Show()
        ElseIf UsrInt IsNot Nothing Then
            UsrInt.Dispose()    ' ends the interaction, the dialog comes back
            UsrInt = Nothing
        End If
    End Sub

#End Region

#Region " Drawing "

    ''' <summary>
    ''' The drawing's full path: DWGPREFIX (ends in "\") and DWGNAME.
    ''' </summary>
    Public Function FullName(Edt As Editor) As String
        Return Acad.GetSystemVariable("DWGPREFIX") & Acad.GetSystemVariable("DWGNAME")
    End Function

    ''' <summary>
    ''' The drawing's folder, ending in "\".
    ''' </summary>
    Public Function Prefix(Edt As Editor) As String
        Return Acad.GetSystemVariable("DWGPREFIX")
    End Function

    Public Function DwgPath(Edt As Editor) As String
        Return Acad.GetSystemVariable("DWGPREFIX")
    End Function

    ''' <summary>
    ''' True when the drawing has been saved under a name of its own.
    ''' </summary>
    Public Function Titled(Edt As Editor) As Boolean
        Return CInt(Acad.GetSystemVariable("DWGTITLED")) = 1
    End Function

    ''' <summary>
    ''' The support folders, a ";"-list.
    ''' </summary>
    Public Function SupportPath(Edt As Editor) As String
        Return CStr(Acad.GetSystemVariable("ACADPREFIX"))
    End Function

    Public Function DarkTheme(Edt As Editor) As Boolean
        Return CInt(Acad.GetSystemVariable("COLORTHEME")) = 0
    End Function

#End Region

#Region " Application "

    ''' <summary>
    ''' AutoCAD's product key under HKEY_CURRENT_USER.
    ''' </summary>
    Public Function ProductKeyFull(Edt As Editor) As String
        Return HostApplicationServices.Current.UserRegistryProductRootKey
    End Function

    ''' <summary>
    ''' The ProgId of the running AutoCAD's automation object.
    ''' </summary>
    Public Function ComAppString(Edt As Editor) As String
        Return "AutoCAD.Application." & Acad.Version.Major
    End Function

    Public Sub SetStatus(Edt As Editor, StaTxt As String)
        Acad.SetSystemVariable("MODEMACRO", StaTxt)
    End Sub

    Public Sub ProgressInit(Edt As Editor, PrgTxt As String, PrgCnt As Integer)
        PrgMtr = New Autodesk.AutoCAD.Runtime.ProgressMeter()
        PrgMtr.Start(PrgTxt)
        PrgMtr.SetLimit(PrgCnt)
    End Sub

    Public Sub ProgressBump(Edt As Editor)
        If PrgMtr IsNot Nothing Then PrgMtr.MeterProgress()
    End Sub

    Public Sub ProgressStop(Edt As Editor)
        If PrgMtr Is Nothing Then Exit Sub
        PrgMtr.Stop()
        PrgMtr.Dispose()
        PrgMtr = Nothing
    End Sub

#End Region

#Region " Help "

    Public Sub SetHelpFile(Edt As Editor, HlpFil As String)
        HlpNam = HlpFil
    End Sub

    Public Sub SetCommandHelp(Edt As Editor, HlpTop As String)
        CmdHlp = HlpTop
    End Sub

    ''' <summary>
    ''' Opens the topic from the Help folder beside the plug-in.
    ''' </summary>
    Public Sub ShowHelp(Edt As Editor, HlpTop As String)
        System.Windows.Forms.Help.ShowHelp(Nothing, My.Application.Info.DirectoryPath & "\Help\" & HlpTop)
    End Sub

#End Region

#Region " Export "

    ''' <summary>
    ''' Writes the TEXT/MTEXT entities to the metafile FilNam through AutoCAD's export. ReplFil
    ''' True deletes an existing file first, so only this export can make the result True.
    ''' </summary>
    Public Function ExportWMF(EntIds As List(Of ObjectId), FilNam As String, ReplFil As Boolean) As Boolean
        Dim ActDoc As Autodesk.AutoCAD.ApplicationServices.Document = Acad.DocumentManager.MdiActiveDocument
        If ActDoc Is Nothing Then Return False
        If ReplFil Then IO.File.Delete(FilNam)
        Try
            ActDoc.Editor.SetImpliedSelection(EntIds.ToArray)
            Dim AcdDoc As Object = ActDoc.AcadDocument
            ' Export adds the extension itself
            AcdDoc.Export(IO.Path.ChangeExtension(FilNam, Nothing), "WMF", AcdDoc.ActiveSelectionSet)
        Catch ex As System.Exception
            EchoString(ActDoc.Editor, "DS> Export Error: " & ex.Message, True)
        End Try
        Return IO.File.Exists(FilNam)
    End Function

#End Region

End Module
