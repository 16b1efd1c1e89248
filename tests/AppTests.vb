Imports System.IO
Imports Microsoft.Win32
Imports Xunit
Imports Autodesk.AutoCAD.DatabaseServices
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Core.Application

''' <summary>
''' The application's own jobs: loading (the licence check and what lies behind it), the About
''' and Defaults dialogs, and the Help button of each dialog.
''' </summary>
Public Class AppTests

    ''' <summary>
    ''' The test has two halves: a NETLOAD of the assembly must show the About form and then be
    ''' refused, and two AppStartup instances are then driven by hand to exercise what the refused
    ''' check would otherwise lead to.
    ''' </summary>
    <Fact>
    Public Sub LoadRefusedThenDrawingOpenUpdatesLinks()
        ' The drawing left open holds one link to this document, and the second half re-processes
        ' that link after the document's write time is moved forward.
        Dim DocFil As String = DrawingWithLink("j01")
        Dim AbtSho As Boolean = False
        ' The About form's answer only records that the form appeared and closes it, so the load
        ' can go on to its refusal.
        OnDialog(Of AppAbout)(Sub(F)
                                  AbtSho = True
                                  F.Close()
                              End Sub)
        ' Loading into the console host runs the assembly's startup, so the disabled message and
        ' the host's "Cannot load assembly" text must both be produced by this single call.
        Autodesk.AutoCAD.AcadConsole.NetLoad(GetType(AppCommands).Assembly.Location)
        Assert.True(AbtSho)
        Assert.Contains("WD2CAD application is disabled.", MsgLst)
        Assert.Contains("Cannot load assembly", Printed())
        ' With a blank reply queued for its prompt, WDUPDATE must still run to completion
        ' (RunCommand returns True) even though the load was refused.
        Answer("")
        Assert.True(Autodesk.AutoCAD.AcadConsole.RunCommand("WDUPDATE"))

        ' Behind the check: the hookup runs with no drawing open, then the drawing opens while
        ' another is active, UpdOpn on and its document changed.
        Dim AppKey As String = ProductKeyFull(ActEdt()) & "\Applications\WD2CAD"
        ' The key is removed, with no error if it is absent, so the DESCRIPTION and loader values
        ' asserted below can only have been written by the hookup in this run.
        Registry.CurrentUser.DeleteSubKeyTree(AppKey, False)
        ' UpdOpn on makes opening a drawing update its links, and a DelTim of 0 leaves no
        ' tolerance, so any newer document time forces a rebuild.
        RegPutValue("WD2CAD", "Defaults", "UpdOpn", True)
        RegPutValue("WD2CAD", "Defaults", "DelTim", "0")
        ' Item 4 of the record is the stored document date; it is compared after the reopen to
        ' prove that the link was rebuilt.
        Dim OldRec() As String = LinkRecord(LinkRefs()(0))
        Dim DwgFil As String = Path.ChangeExtension(DocFil, ".dwg")
        ' The drawing is saved beside the document under a .dwg name so that DocumentManager.Open
        ' can reopen it below.
        Acad.DocumentManager.MdiActiveDocument.Database.SaveAs(DwgFil, DwgVersion.Current)
        ' Pushing the document five minutes ahead puts it past the stored date by more than the
        ' zero tolerance, so the open must rebuild the link.
        File.SetLastWriteTime(DocFil, Now.AddMinutes(5))
        ' Two instances stand for two loads of the application; the menu assertion below checks
        ' that the second load does not add a second menu group.
        Dim AppLst() As AppStartup = {New AppStartup, New AppStartup}
        For Each App As AppStartup In AppLst
            OnDialog(Of AppAbout)(Sub(F) F.Close())
            ' Each Initialize shows the About form and is then refused with the host's
            ' Runtime.Exception, so neither instance gets past the licence check on its own.
            Assert.Throws(Of Autodesk.AutoCAD.Runtime.Exception)(Sub() App.Initialize())
        Next
        Acad.DocumentManager.MdiActiveDocument = Nothing
        ' Only the first instance gets DelayedHookup, and it runs while no document is active; the
        ' second instance is hooked up solely through DocumentCreated.
        AppLst(0).DelayedHookup()
        ' The second load hooks up on the drawing's opening and finds the partial menu loaded.
        Acad.DocumentManager.MdiActiveDocument = Acad.DocumentManager.Add("")
        ' Both instances listen for DocumentCreated so the open raises it for each; the Finally
        ' block unhooks them even if Open throws, leaving no stray handlers for later tests.
        For Each App As AppStartup In AppLst
            AddHandler Acad.DocumentManager.DocumentCreated, AddressOf App.DocCreated
        Next
        Try
            ' The second argument is the read-only flag, so the drawing is opened writable and its
            ' links can be rewritten.
            Acad.DocumentManager.Open(DwgFil, False)
        Finally
            For Each App As AppStartup In AppLst
                RemoveHandler Acad.DocumentManager.DocumentCreated, AddressOf App.DocCreated
            Next
        End Try

        ' DllDir keeps a trailing backslash, so the expected LOADER value is simply DllDir
        ' followed by the DLL name.
        Dim DllDir As String = Path.GetDirectoryName(GetType(AppCommands).Assembly.Location) & "\"
        Using Key As RegistryKey = Registry.CurrentUser.OpenSubKey(AppKey)
            Assert.StartsWith("Word2CAD: links ranges of Word documents", CStr(Key.GetValue("DESCRIPTION")))
            ' The three values are read in the order given and compared as strings, so the
            ' registry must hold them as text that CStr renders exactly like this.
            Assert.Equal({DllDir & "WD2CAD.dll", "2", "1"}, {"LOADER", "LOADCTRLS", "MANAGED"}.Select(Function(N) CStr(Key.GetValue(N))))
        End Using
        Dim MnuGrp As IEnumerable(Of Object) = Autodesk.AutoCAD.ApplicationServices.Application.AcadApplication.MenuGroups
        ' Exactly one group is expected despite two loads, so the second load must find the
        ' partial menu already present and must not add it again.
        Assert.Equal({"WD2CAD"}, MnuGrp.Select(Function(G) CStr(G.Name)))
        Assert.DoesNotContain("Unable to load customization file", Printed())
        ' IntPtr.Size * 8 gives 64 in a 64-bit process and 32 in a 32-bit one, so the expected
        ' banner matches either host.
        Assert.Contains("DS> AlreMex WD2CAD 2.1 (" & IntPtr.Size * 8 & "bit) Loaded", Printed())
        ' The host's version as the load compares it: 25.1, minor version in tenths.
        Assert.Equal(25.1F, VersionNum())
        ' Item 3 of the record is the link name used in the "Processing" line, and a changed item
        ' 4 shows the open actually rebuilt the link.
        Dim NewRec() As String = LinkRecord(LinkRefs()(0))
        Assert.Contains("DS> Processing (" & NewRec(3) & ") of (" & DocFil & ")", Printed())
        Assert.NotEqual(OldRec(4), NewRec(4))
    End Sub

    <Fact>
    Public Sub AboutShowsProductAndActivationIsRefused()
        NewDrawing()
        Dim PrdTxt() As String = Nothing
        Dim StaTxt As String = ""
        ' BeginInvoke posts the body to the form's message queue, so it runs only after the form
        ' is shown and its labels are filled.
        OnDialog(Of AppAbout)(Sub(F) F.BeginInvoke(Sub()
                                  ' The five labels are read before anything is typed, in the same
                                  ' order as the expected array below.
                                  PrdTxt = {Ctl(F, "PrdNam").Text, Ctl(F, "PrdVer").Text, Ctl(F, "AsmNam").Text, Ctl(F, "FilDat").Text, Ctl(F, "AppSta").Text}
                                  Ctl(F, "UserName").Text = "Ann Smith"
                                  Ctl(F, "Email").Text = "ann@example.com"
                                  Ctl(F, "AppSerial").Text = (214 * 65536 + 4) & "-0001"
                                  ' These fields pass the form's own checks, so activation itself
                                  ' is attempted and refused; the status label then carries the
                                  ' error code.
                                  Click(F, "ActivateButton")
                                  StaTxt = Ctl(F, "AppSta").Text
                                  F.Close()
                              End Sub))
        Command("WDABOUT")

        ' The expected date is the assembly's write time formatted by CStr in the current culture,
        ' so the form must format it the same way.
        Dim DllDat As String = CStr(File.GetLastWriteTime(GetType(AppCommands).Assembly.Location))
        Assert.Equal({"WD2CAD", "Version 2.1.0.0", "WD2CAD.dll", DllDat, "Trial has not started or has been tampered: 6"}, PrdTxt)
        Assert.Equal({"Activation failed!"}, MsgLst)
        Assert.Equal("Error activating the license: 6", StaTxt)
    End Sub

    <Fact>
    Public Sub AboutActivateChecksNameEmailAndSerial()
        ' Each of the three Activate clicks corrects one field and breaks the next, so the
        ' messages arrive in the order the checks run: the empty name, then an address with no at
        ' sign, then a serial that differs from the one accepted in the previous test only in its
        ' first part.
        NewDrawing()
        OnDialog(Of AppAbout)(Sub(F) F.BeginInvoke(Sub()
                                  Ctl(F, "UserName").Text = ""
                                  Ctl(F, "Email").Text = "ann@example.com"
                                  Ctl(F, "AppSerial").Text = (214 * 65536 + 4) & "-0001"
                                  Click(F, "ActivateButton")
                                  Ctl(F, "UserName").Text = "Ann Smith"
                                  Ctl(F, "Email").Text = "ann.example.com"
                                  Click(F, "ActivateButton")
                                  Ctl(F, "Email").Text = "ann@example.com"
                                  Ctl(F, "AppSerial").Text = (214 * 65536 + 33) & "-0001"
                                  Click(F, "ActivateButton")
                                  F.Close()
                              End Sub))
        Command("WDABOUT")

        ' No "Activation failed!" appears, so each of the three was refused by the form's field
        ' checks before any activation was tried.
        Assert.Equal({"Empty User Name", "Incorrect Email Address", "Invalid Serial Number"}, MsgLst)
    End Sub

    <Fact>
    Public Sub DefaultsKeptInRegistry()
        NewDrawing()
        ' The first WDDEFAULTS run changes all three fields and accepts; the second run below only
        ' reads them back.
        OnDialog(Of AppDefaults)(Sub(F)
                                     CType(Ctl(F, "UpdOpn"), CheckBox).Checked = False
                                     Ctl(F, "DelTim").Text = "30"
                                     Ctl(F, "RtfCls").Text = "RichTextExt"
                                     Click(F, "Accept")
                                 End Sub)
        Dim ShoTxt() As String = Nothing
        OnDialog(Of AppDefaults)(Sub(F)
                                     ShoTxt = {CType(Ctl(F, "UpdOpn"), CheckBox).Checked.ToString, Ctl(F, "DelTim").Text, Ctl(F, "RtfCls").Text}
                                     F.Close()
                                 End Sub)
        Try
            Command("WDDEFAULTS")
            ' The RtfCls field is stored under the registry name RtfDrv, and every value is read
            ' back as a string.
            Assert.Equal({"False", "30", "RichTextExt"}, {"UpdOpn", "DelTim", "RtfDrv"}.Select(Function(N) CStr(RegGetValue("WD2CAD", "Defaults", N, ""))))
            Command("WDDEFAULTS")
            ' The second dialog must show the values from the registry, not the ones built into
            ' the form.
            Assert.Equal({"False", "30", "RichTextExt"}, ShoTxt)
        Finally
            ' Back to the defaults the other jobs start from (RichTextExt is Windows-only)
            RegPutValue("WD2CAD", "Defaults", "UpdOpn", True)
            ' DelTim is restored as the string "0", the same form the load test writes.
            RegPutValue("WD2CAD", "Defaults", "DelTim", "0")
            RegPutValue("WD2CAD", "Defaults", "RtfDrv", "RichTextBox")
        End Try
    End Sub

    <Fact>
    Public Sub HelpButtonOfEachDialog()
        ' The returned document path is not needed; only the link matters, so that WDPROPS has
        ' something to pick.
        DrawingWithLink("j12")
        Dim DiaLst As New List(Of Form)
        ' ClkHlp records each dialog for the disposal check and defers the click through
        ' BeginInvoke, so the click happens once the dialog is running.
        Dim ClkHlp = Sub(F As Form, BtnNam As String)
                         DiaLst.Add(F)
                         F.BeginInvoke(Sub()
                                           Click(F, BtnNam)
                                           AppPrcLst.Clear() ' WDPROPS then rebuilds nothing
                                           F.Close()
                                       End Sub)
                     End Sub
        ' Each line registers the answer first and then runs the command whose dialog will consume
        ' it; the colon joins the two statements.
        OnDialog(Of AppDefaults)(Sub(F) ClkHlp(F, "ShoHlp")) : Command("WDDEFAULTS")
        OnDialog(Of PriCreateNew)(Sub(F) ClkHlp(F, "ShoHlp")) : Command("WDNEW")
        OnDialog(Of SecWmfExport)(Sub(F) ClkHlp(F, "HelpShow")) : Command("WDEXPORT")
        OnDialog(Of PriDwgUpdate)(Sub(F) ClkHlp(F, "ShoHlp")) : Command("WDDWGUPDATE")
        OnDialog(Of PriManager)(Sub(F) ClkHlp(F, "ShoHlp")) : Command("WDMANAGER")
        OnDialog(Of PriStyleMan)(Sub(F) ClkHlp(F, "ShoHlp")) : Command("WDSTYLES")
        ' WDPROPS first asks for a link, so the link's handle is queued as the reply before the
        ' command runs.
        Answer(LinkRefs()(0).Handle.ToString)
        OnDialog(Of PriProperties)(Sub(F) ClkHlp(F, "ShoHlp")) : Command("WDPROPS")

        ' Mono has no help viewer: its message names the file Help.ShowHelp was given.
        Dim DllDir As String = Path.GetDirectoryName(GetType(AppCommands).Assembly.Location)
        ' The topic names follow the order of the commands above, because the viewer messages are
        ' compared in sequence.
        Dim HlpFil = {"Defaults", "PlaceNew", "DwgExport", "DwgUpdate", "Manager", "StyleMan", "ExistProp"}.Select(Function(T) Path.Combine(DllDir, "Help", T & ".htm"))
        ' Each message quotes the file it was given, so splitting on the double quote and taking
        ' piece 1 yields the text between the first two quotes.
        Assert.Equal(HlpFil, MsgLst.Where(Function(M) M.Contains("help viewer")).Select(Function(M) M.Split(""""c)(1)))
        Assert.All(HlpFil, Sub(F) Assert.True(File.Exists(F), F))
        ' Each command disposes its dialog once it has closed, so none is left for the finalizer.
        Assert.All(DiaLst, Sub(F) Assert.True(F.IsDisposed, F.Name))
    End Sub

    ''' <summary>A new drawing with one linked block made by WDNEW; its document.</summary>
    Private Function DrawingWithLink(DirNam As String) As String
        ' TstDir keeps each test's files in its own folder.
        Dim DocFil As String = MakeDocx(Path.Combine(TstDir(DirNam), "spec.docx"), "Title", "First line")
        NewDrawing()
        ' The link is placed at 5,7; callers rely only on its existence, not its position.
        NewLink(DocFil, "5,7")
        Return DocFil
    End Function

End Class
