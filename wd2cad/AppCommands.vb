Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports AcadApp = Autodesk.AutoCAD.ApplicationServices.Application

''' <summary>
''' The commands, one per job. Each only creates the real class and sets it going; the command
''' names are the application prefix AppIni followed by the job.
''' </summary>
Public Class AppCommands

    ' A dialog is disposed once it has closed, so no hidden one is left as the next one's owner.
    Private Shared Sub ShowDia(DiaFrm As Form)
        Using DiaFrm
            AcadApp.ShowModalDialog(DiaFrm)
        End Using
    End Sub

    <CommandMethod(AppIni & "NEW")>
    Public Sub CmdNew()
        ShowDia(New PriCreateNew)
    End Sub

    <CommandMethod(AppIni & "UPDATE")>
    Public Sub CmdUpdate()
        PriSupport.UpdateDrawing(False)
    End Sub

    <CommandMethod(AppIni & "LAUNCH")>
    Public Sub CmdLaunch()
        PriLaunch.Main()
    End Sub

    ''' <summary>
    ''' PriProperties edits the one block in AppPrcLst; Accept leaves its id there and Cancel
    ''' clears the list, so the block is rebuilt only after Accept.
    ''' </summary>
    <CommandMethod(AppIni & "PROPS")>
    Public Sub CmdProps()
        Dim pem As New PromptEntityOptions(vbCrLf + "DS> Select Object To Edit:")
        pem.SetRejectMessage(vbCrLf + "Select only insert objects !!!")
        pem.AddAllowedClass(GetType(BlockReference), True)
        Dim per As PromptEntityResult = ActEdt.GetEntity(pem)
        If per.Status <> PromptStatus.OK Then Exit Sub

        AppPrcLst.Clear()
        AppPrcLst.Add(per.ObjectId)
        ShowDia(New PriProperties)
        If AppPrcLst.Contains(per.ObjectId) Then UpdateCollection()
    End Sub

    <CommandMethod(AppIni & "MANAGER")>
    Public Sub CmdManager()
        ShowDia(New PriManager)
    End Sub

    <CommandMethod(AppIni & "STYLES")>
    Public Sub CmdStyles()
        ShowDia(New PriStyleMan)
    End Sub

    <CommandMethod(AppIni & "DWGUPDATE")>
    Public Sub CmdDwgUpdate()
        ShowDia(New PriDwgUpdate)
    End Sub

    <CommandMethod(AppIni & "EXPORT")>
    Public Sub CmdExport()
        ShowDia(New SecWmfExport)
    End Sub

    <CommandMethod(AppIni & "DEFAULTS")>
    Public Sub CmdDefaults()
        ShowDia(New AppDefaults)
    End Sub

    <CommandMethod(AppIni & "ABOUT")>
    Public Sub CmdAbout()
        ShowDia(New AppAbout)
    End Sub

End Class
