Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports AcadApp = Autodesk.AutoCAD.ApplicationServices.Application

''' <summary>
''' The commands, one per job. Each only creates the real class and sets it going, and disposes
''' its dialog once it has closed; the command names are the application prefix AppIni followed
''' by the job.
''' </summary>
Public Class AppCommands

    <CommandMethod(AppIni & "NEW")>
    Public Sub CmdNew()
        Using DiaFrm As New PriCreateNew
            AcadApp.ShowModalDialog(DiaFrm)
        End Using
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
        Using DiaFrm As New PriProperties
            AcadApp.ShowModalDialog(DiaFrm)
        End Using
        If AppPrcLst.Contains(per.ObjectId) Then UpdateCollection()
    End Sub

    <CommandMethod(AppIni & "MANAGER")>
    Public Sub CmdManager()
        Using DiaFrm As New PriManager
            AcadApp.ShowModalDialog(DiaFrm)
        End Using
    End Sub

    <CommandMethod(AppIni & "STYLES")>
    Public Sub CmdStyles()
        Using DiaFrm As New PriStyleMan
            AcadApp.ShowModalDialog(DiaFrm)
        End Using
    End Sub

    <CommandMethod(AppIni & "DWGUPDATE")>
    Public Sub CmdDwgUpdate()
        Using DiaFrm As New PriDwgUpdate
            AcadApp.ShowModalDialog(DiaFrm)
        End Using
    End Sub

    <CommandMethod(AppIni & "EXPORT")>
    Public Sub CmdExport()
        Using DiaFrm As New SecWmfExport
            AcadApp.ShowModalDialog(DiaFrm)
        End Using
    End Sub

    <CommandMethod(AppIni & "DEFAULTS")>
    Public Sub CmdDefaults()
        Using DiaFrm As New AppDefaults
            AcadApp.ShowModalDialog(DiaFrm)
        End Using
    End Sub

    <CommandMethod(AppIni & "ABOUT")>
    Public Sub CmdAbout()
        Using DiaFrm As New AppAbout
            AcadApp.ShowModalDialog(DiaFrm)
        End Using
    End Sub

End Class
