Imports System.IO
Imports System.Reflection
Imports Xunit
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Core.Application

''' <summary>
''' The managing jobs, each run as the user runs it: the Reference Manager, the Style
''' Manager, the Drawing Update and the Word export, then the rules they rest on.
''' Dialogs a dialog opens (message boxes, file dialogs, the input and list boxes) are answered
''' here by a timer of this class, since TstSupport's is busy while it runs the outer answer.
''' </summary>
Public Class ManageTests
    Implements IDisposable

    ''' <summary>
    ''' The timer is created lazily by Reply; WithEvents lets RepTmr_Tick receive its ticks through
    ''' its Handles clause.
    ''' </summary>
    Private WithEvents RepTmr As Timer
    ''' <summary>
    ''' Matcher and answer pairs, each used once, are tried in the order they were added; the first
    ''' match takes the form.
    ''' </summary>
    Private RepLst As New List(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    ''' <summary>
    ''' The texts of message boxes answered through Reply, in the order they were answered, for
    ''' tests to assert on.
    ''' </summary>
    Private RepMsg As New List(Of String)

    <Fact>
    Public Sub ManagerListsLinksWithDetailsAndDeletes()
        Dim DocFil As String = MakeDocx(Path.Combine(TstDir("j08"), "spec.docx"), "Title")
        ' The document is written two hours after the time stored for the first link, which gives
        ' the "2 hours" difference asserted below.
        File.SetLastWriteTime(DocFil, #3/1/2024 10:00:00 AM#)
        NewDrawing()
        Dim NewId As ObjectId = AddLink("WD2CAD_20240102030405", DocFil, #3/1/2024 8:00:00 AM#, New Point3d(5, 7, 0), 2)
        ' The second link points to a file that does not exist, and the plain block after it
        ' carries no link at all.
        AddLink("WD2CAD_20230101000000", DocFil & ".gone", Now, Point3d.Origin, 1)
        AddLink("", "", Now, Point3d.Origin, 1)

        Dim LnkLst As New List(Of String), DelLst As New List(Of String)
        Dim MisDic As Dictionary(Of String, String) = Nothing, DetDic As Dictionary(Of String, String) = Nothing
        OnDialog(Of PriManager)(Sub(F)
                                    Dim LnkGrd As DataGridView = Ctl(F, "LnkGrd")
                                    ' The grid is read before anything is selected; the order
                                    ' asserted below shows it is sorted by link name.
                                    For R As Integer = 0 To LnkGrd.RowCount - 1
                                        LnkLst.Add(CStr(LnkGrd(0, R).Value))
                                    Next
                                    ' Row 0 is the link to the missing file after sorting, so its
                                    ' details report the file as not found.
                                    LnkGrd.CurrentCell = LnkGrd(0, 0)
                                    MisDic = Details(F)
                                    LnkGrd.CurrentCell = LnkGrd(0, 1)
                                    DetDic = Details(F)
                                    ' The answer is registered before the click because the delete
                                    ' confirmation is modal; the class timer clicks Yes while
                                    ' Click is still waiting.
                                    Reply(Function(B) B.GetType.Name.Contains("MessageBox"), Sub(B) ClickText(B, "Yes"))
                                    Click(F, "OptDel")
                                    For R As Integer = 0 To LnkGrd.RowCount - 1
                                        DelLst.Add(CStr(LnkGrd(0, R).Value))
                                    Next
                                    ' The frame caption carries the remaining count, so after the
                                    ' delete it reads "(1)".
                                    DelLst.Add(Ctl(F, "LnkFrm").Text)
                                    Click(F, "Cancel")
                                End Sub)
        Command("WDMANAGER")

        ' The plain block without a record is not listed, only the two linked blocks sorted by
        ' name.
        Assert.Equal({"WD2CAD_20230101000000", "WD2CAD_20240102030405"}, LnkLst)
        Assert.Equal("File Not Found!", MisDic("Current:"))
        Assert.Equal(DocFil, DetDic("Stored File:"))
        Assert.Equal("spec.docx", DetDic("File Name:"))
        Assert.Equal("!defaults", DetDic("Style:"))
        ' The Created value comes from the digits in the link name, not from the stored date in
        ' the record.
        Assert.Equal(New Date(2024, 1, 2, 3, 4, 5).ToString, DetDic("Created:"))
        Assert.Equal("2 hours", DetDic("Difference:"))
        Assert.Equal("0", DetDic("InsLayer:"))
        ' Coordinates and scale are shown with two decimals, so 5, 7 and 2 appear as "5.00",
        ' "7.00" and "2.00".
        Assert.Equal({"5.00", "7.00", "2.00"}, {DetDic("InsPntX:"), DetDic("InsPntY:"), DetDic("InsScaleX:")})
        ' The details show Handle.Value as a decimal number, unlike the hexadecimal
        ' Handle.ToString that other tests pass to Answer.
        Assert.Equal(NewId.Handle.Value.ToString, DetDic("Handle:"))
        ' The deleted link was the selected second row, so only the link to the missing file
        ' remains in the drawing.
        Assert.Equal("WD2CAD_20230101000000", Assert.Single(LinkRefs).Name)
        Assert.Equal({"WD2CAD_20230101000000", "Drawing Links (1)"}, DelLst)
    End Sub

    <Fact>
    Public Sub ManagerDetailsGoToClipboardFileBrowserTableExcelAndWord()
        Dim TstPth As String = TstDir("details")
        Dim DocFil As String = MakeDocx(Path.Combine(TstPth, "spec.docx"), "Title", "Body")
        ' The document stays open in Word so the export to Word below has a target.
        Dim WrdApp As Object = OpenInWord(DocFil & ":2-2")
        ' The point given here is where the table lands, as asserted against CadTbl.Position
        ' below.
        NewDrawing("3,4")
        AddLink("WD2CAD_20240102030405", DocFil, Now, New Point3d(5, 7, 0), 1)
        Dim SavFil As String = Path.Combine(TstPth, "details.txt")
        Dim HtmFil As String = Path.Combine(Path.GetTempPath, "WD2CAD_Details.htm")
        ' The HTML file is deleted first, so the assertion can only pass on a file written by this
        ' run.
        File.Delete(HtmFil)

        Dim ClpTxt As String = "", XlsCel As String = ""
        OnDialog(Of PriManager)(Sub(F)
                                    Dim LnkGrd As DataGridView = Ctl(F, "LnkGrd")
                                    LnkGrd.CurrentCell = LnkGrd(0, 0)
                                    Dim TooBar As ToolStrip = Ctl(F, "TooBar")
                                    TooBar.Items("TbrCpy").PerformClick()
                                    ClpTxt = Clipboard.GetText
                                    ' The save dialog is answered through the class timer because
                                    ' Save opens it modally.
                                    Reply(Function(D) D.GetType.Name = "DialogForm", Sub(D) AnswerFile(D, SavFil))
                                    TooBar.Items("TbrSav").PerformClick()
                                    TooBar.Items("TbrPrt").PerformClick()
                                    TooBar.Items("TbrTbl").PerformClick()
                                    TooBar.Items("TbrExl").PerformClick()
                                    ' The grid window is found by name among the open forms and
                                    ' closed here so the Word export can follow.
                                    Dim XlsWin As Form = Application.OpenForms("XlsWin")
                                    Dim XlsGrd As DataGridView = Ctl(XlsWin, "XlsGrd")
                                    ' The first two cells of row 0 hold the first field's label
                                    ' and its value.
                                    XlsCel = XlsGrd(0, 0).Value & "|" & XlsGrd(1, 0).Value
                                    XlsWin.Close()
                                    TooBar.Items("TbrWrd").PerformClick()
                                    Click(F, "Cancel")
                                End Sub)
        Command("WDMANAGER")

        ' Copied details are "label, tab, value, CRLF" lines starting with the link name and the
        ' stored file.
        Assert.StartsWith("Link Name:" & vbTab & "WD2CAD_20240102030405" & vbCrLf & "Stored File:" & vbTab & DocFil & vbCrLf, ClpTxt)
        ' The saved file is the clipboard text with one more CRLF at its end.
        Assert.Equal(ClpTxt & vbCrLf, File.ReadAllText(SavFil))
        Assert.Contains("<td>WD2CAD_20240102030405</td>", File.ReadAllText(HtmFil))
        ' Opening the browser fails in the test host, and the command reports this on the command
        ' line instead of throwing.
        Assert.Contains("DS> Error Opening Browser:", Printed())
        Dim CadTbl As Table = ModelTable()
        Assert.Equal(New Point3d(3, 4, 0), CadTbl.Position)
        ' The drawing table has a header row whose first cell is "Field"; each later row holds one
        ' label and its value.
        Assert.Equal({"Field", "Link Name:", "WD2CAD_20240102030405"}, {CadTbl.Cells(0, 0).TextString, CadTbl.Cells(1, 0).TextString, CadTbl.Cells(1, 1).TextString})
        Assert.Equal("Link Name:|WD2CAD_20240102030405", XlsCel)
        ' The text of a Word cell range ends with vbCr and Chr(7), the end-of-cell mark, so the
        ' value is compared with that mark attached.
        Assert.Equal("WD2CAD_20240102030405" & vbCr & Chr(7), WrdApp.ActiveDocument.Tables(1).Cell(1, 2).Range.Text)
    End Sub

    <Fact>
    Public Sub StylesShownSavedAndDeleted()
        NewDrawing()
        ' A saved style becomes a .WSS file named after the style in the Data folder; deleting it
        ' first keeps earlier runs from leaking in.
        Dim StyFil As String = Path.Combine(DataDir(), "TestStyle.WSS")
        File.Delete(StyFil)

        Dim ShoLst As New List(Of String), SavLst As New List(Of String), KilLst As New List(Of String)
        Dim DefWid As String = "", SavDic As Dictionary(Of String, String) = Nothing
        OnDialog(Of PriStyleMan)(Sub(F)
                                     Dim StyLst As ListBox = Ctl(F, "StyLst")
                                     ShoLst.AddRange(StyLst.Items.Cast(Of String))
                                     StyLst.SelectedItem = "!defaults"
                                     DefWid = Ctl(F, "PagWid").Text
                                     ' The new width and the wrap flag are not written into
                                     ' "!defaults"; they go to a new style named through the Save
                                     ' Style input box.
                                     Ctl(F, "PagWid").Text = "250.00"
                                     CType(Ctl(F, "WrpCol"), CheckBox).Checked = True
                                     Reply(Function(D) D.Text = "Save Style", Sub(D)
                                                                                  D.Controls.OfType(Of TextBox).First.Text = "TestStyle"
                                                                                  ClickText(D, "OK")
                                                                              End Sub)
                                     Click(F, "StySaveExt")
                                     SavLst.AddRange(StyLst.Items.Cast(Of String))
                                     ' The saved file is read back as a key-to-value map, with
                                     ' values kept as the strings the form wrote.
                                     SavDic = AppSupport.SettingsRead(StyFil)
                                     Click(F, "StyKillExt")
                                     KilLst.AddRange(StyLst.Items.Cast(Of String))
                                     F.Close()
                                 End Sub)
        Command("WDSTYLES")

        Assert.Contains("!defaults", ShoLst)
        Assert.Equal("500.00", DefWid)
        Assert.Contains("TestStyle", SavLst)
        ' LinSpc was never touched, so it carries over from the defaults as "6.00".
        Assert.Equal({"250.00", "True", "6.00"}, {SavDic("PagWid"), SavDic("WrpCol"), SavDic("LinSpc")})
        Assert.DoesNotContain("TestStyle", KilLst)
        ' Deleting the style removes both its list entry and its file.
        Assert.False(File.Exists(StyFil))
    End Sub

    <Fact>
    Public Sub StyleManPicksDistanceLayerAndFractionsAndKeepsDefaults()
        ' The distance queued here is the one PagPik takes, shown afterwards with four decimals as
        ' "123.5000".
        NewDrawing("123.5")
        Dim Dbs As Database = Acad.DocumentManager.MdiActiveDocument.Database
        Using Trn As Transaction = Dbs.TransactionManager.StartTransaction
            ' The layer has to exist before LaySel opens its picker list.
            SupExtDatabase.LayerAdd(Dbs, "Notes", 3)
            Trn.Commit()
        End Using

        Dim CtlTxt As New List(Of String)
        OnDialog(Of PriStyleMan)(Sub(F)
                                     CType(Ctl(F, "StyLst"), ListBox).SelectedItem = "!defaults"
                                     Click(F, "PagPik")
                                     ' The picker form is answered by the class timer because
                                     ' LaySel shows it modally.
                                     Reply(Function(D) D.Name = "SelFrm", Sub(D)
                                                                              CType(Ctl(D, "SelLst"), ListBox).SelectedItem = "Notes"
                                                                              Click(D, "BtnOk")
                                                                          End Sub)
                                     Click(F, "LaySel")
                                     CType(Ctl(F, "WrpCol"), CheckBox).Checked = True
                                     ' Fractions are typed in and converted on validation: 3/32 =
                                     ' 0.09375 appears as "0.093750" and 1/8 = 0.125 as "0.1250".
                                     Ctl(F, "OvrSiz").Text = "3/32"
                                     Ctl(F, "WrpGap").Text = "1/8"
                                     ' ValidateChildren runs the field validators, and those do
                                     ' the fraction conversion before the texts are read.
                                     F.ValidateChildren()
                                     CtlTxt.AddRange({Ctl(F, "PagWid").Text, Ctl(F, "InsLay").Text, Ctl(F, "OvrSiz").Text, Ctl(F, "WrpGap").Text})
                                     ' Deleting the default style is refused with a message box,
                                     ' which is closed and whose text lands in RepMsg.
                                     Reply(Function(B) B.GetType.Name.Contains("MessageBox"), Sub(B) B.Close())
                                     Click(F, "StyKillExt")
                                     F.Close()
                                 End Sub)
        Command("WDSTYLES")

        Assert.Equal({"123.5000", "Notes", "0.093750", "0.1250"}, CtlTxt)
        Assert.Equal({"Cannot Delete Default Style"}, RepMsg)
        Assert.True(File.Exists(Path.Combine(DataDir(), "!defaults.WSS")))
    End Sub

    <Fact>
    Public Sub DwgUpdateListsDrawingsWithNewerDocumentsAndSavesThem()
        Dim TstPth As String = TstDir("j10")
        Dim DocFil As String = MakeDocx(Path.Combine(TstPth, "spec.docx"), "Title")
        File.SetLastWriteTime(DocFil, #3/1/2024 10:00:00 AM#)
        ' The stored time is an hour before the document's write time, so this drawing counts as
        ' out of date; the extra table gives the saved drawing more than just the link.
        Dim OldDwg As String = SavedDrawing(Path.Combine(TstPth, "old.dwg"), DocFil, #3/1/2024 9:00:00 AM#, True)
        ' The stored time equals the document's write time, so this drawing is not listed as
        ' needing an update.
        Dim CurDwg As String = SavedDrawing(Path.Combine(TstPth, "current.dwg"), DocFil, #3/1/2024 10:00:00 AM#)
        Dim LstDwg As String = SavedDrawing(Path.Combine(TstPth, "lost.dwg"), DocFil, #3/1/2024 9:00:00 AM#)
        Dim LstFil As String = Path.Combine(TstPth, "list.txt")
        ' The empty line is skipped, and bare names are resolved against the list file's folder.
        File.WriteAllLines(LstFil, {"old.dwg", "", "current.dwg", "lost.dwg"})
        Dim SavFil As String = Path.Combine(TstPth, "saved.txt")
        NewDrawing()

        Dim SrcTxt As New List(Of String), ResTxt As New List(Of String), ClpTxt As String = ""
        OnDialog(Of PriDwgUpdate)(Sub(F)
                                      Reply(Function(D) D.GetType.Name = "DialogForm", Sub(D) AnswerFile(D, LstFil))
                                      Click(F, "AddLst")
                                      SrcTxt.AddRange(CType(Ctl(F, "SrcLst"), ListBox).Items.Cast(Of String))
                                      Reply(Function(D) D.GetType.Name = "DialogForm", Sub(D) AnswerFile(D, SavFil))
                                      Click(F, "AddSav")
                                      ' StaStp runs the scan, which fills ResLst with the drawings
                                      ' whose documents are newer, all checked.
                                      Click(F, "StaStp")
                                      ResTxt.AddRange(CType(Ctl(F, "ResLst"), CheckedListBox).CheckedItems.Cast(Of String))
                                      Click(F, "CpyClp")
                                      ClpTxt = Clipboard.GetText
                                      ' lost.dwg is gone before the update: it is reported, the others go on.
                                      File.Delete(LstDwg)
                                      Click(F, "UpdRes")
                                      ' The cursor is recorded after the update to show it is back
                                      ' to the default rather than left busy.
                                      SrcTxt.Add(F.Cursor.ToString)
                                      F.Close()
                                  End Sub)
        Command("WDDWGUPDATE")

        ' A name without a folder is taken in the list file's folder, joined with "\"; the list is
        ' sorted and only the drawing whose document is newer is found.
        Dim DwgLst() As String = {TstPth & "\current.dwg", TstPth & "\lost.dwg", TstPth & "\old.dwg"}
        Assert.Equal(DwgLst.Append(Cursors.Default.ToString), SrcTxt)
        Assert.Equal(DwgLst, File.ReadAllLines(SavFil))
        ' lost.dwg and old.dwg are found (sorted, after skipping current.dwg), since both stored a
        ' time an hour before the document.
        Assert.Equal(DwgLst.Skip(1), ResTxt)
        ' The clipboard holds the found paths joined by CRLF, with no line break after the last
        ' one.
        Assert.Equal(DwgLst(1) & vbCrLf & DwgLst(2), ClpTxt)
        Assert.Contains("[lost.dwg] Update Failed!", Printed())
        ' old.dwg was saved by the update, so its write time is now later than the old time
        ' SavedDrawing gave it.
        Assert.True(File.GetLastWriteTime(OldDwg) > #1/1/2020#)
        ' current.dwg was never touched and keeps the write time SavedDrawing set.
        Assert.Equal(#1/1/2020#, File.GetLastWriteTime(CurDwg))
    End Sub

    <Fact>
    Public Sub DwgUpdateScansSubfoldersReportsNonDrawingsAndSkipsMissingDocuments()
        Dim TstPth As String = TstDir("dwgscan")
        ' Neither of these two files is a real drawing, and each yields its own message below.
        File.WriteAllText(Path.Combine(TstPth, "notes.dwg"), "not a drawing")
        File.WriteAllText(Path.Combine(TstPth, "damaged.dwg"), "AC1032" & vbLf & "damaged")
        Directory.CreateDirectory(Path.Combine(TstPth, "sub"))
        ' The drawing in the subfolder links a document that does not exist.
        SavedDrawing(Path.Combine(TstPth, "sub", "lost.dwg"), Path.Combine(TstPth, "gone.docx"), #3/1/2024#)
        NewDrawing()

        Dim SrcTxt As New List(Of String), ResCnt As Integer = -1
        OnDialog(Of PriDwgUpdate)(Sub(F)
                                      CType(Ctl(F, "IncSub"), CheckBox).Checked = True
                                      Reply(Function(D) D.GetType.Name = "DialogForm", Sub(D)
                                                                                           ' The folder dialog object is pulled from the form's
                                                                                           ' private "owner" field, the same way AnswerFile
                                                                                           ' reaches the file dialog.
                                                                                           Dim FolDia As FolderBrowserDialog = D.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(D)
                                                                                           FolDia.SelectedPath = TstPth
                                                                                           ClickText(D, "OK")
                                                                                       End Sub)
                                      Click(F, "AddFol")
                                      SrcTxt.AddRange(CType(Ctl(F, "SrcLst"), ListBox).Items.Cast(Of String))
                                      ' The list is cleared while the first drawing is scanned.
                                      AddHandler Ctl(F, "PrcFrm").TextChanged, Sub() If Ctl(F, "PrcFrm").Text.Contains("damaged") Then Click(F, "AddClr")
                                      Click(F, "StaStp")
                                      SrcTxt.Add(CType(Ctl(F, "SrcLst"), ListBox).Items.Count.ToString)
                                      ResCnt = CType(Ctl(F, "ResLst"), CheckedListBox).Items.Count
                                      F.Close()
                                  End Sub)
        Command("WDDWGUPDATE")

        ' The folder scan lists the subfolder's drawing after the top-level ones, each list sorted
        ' by path.
        Assert.Equal({Path.Combine(TstPth, "damaged.dwg"), Path.Combine(TstPth, "notes.dwg"), Path.Combine(TstPth, "sub", "lost.dwg"), "0"}, SrcTxt)
        Assert.Contains("[damaged.dwg] Error Reading Drawing!", Printed())
        Assert.Contains("[notes.dwg] Incompatible Drawing!", Printed())
        ' No drawing qualifies: the two fakes fail to read, and the subfolder drawing's document
        ' is missing.
        Assert.Equal(0, ResCnt)
    End Sub

    <Fact>
    Public Sub ExportSelectedTextToWordAsPicture()
        Dim DocFil As String = MakeDocx(Path.Combine(TstDir("j11"), "spec.docx"), "Title", "Body")
        Dim WrdApp As Object = OpenInWord(DocFil & ":2-2")
        NewDrawing()
        Dim TxtHnd As String
        Dim Dbs As Database = Acad.DocumentManager.MdiActiveDocument.Database
        Using Trn As Transaction = Dbs.TransactionManager.StartTransaction
            Dim TxtEnt As New MText With {.Contents = "Exported note", .Location = New Point3d(10, 20, 0)}
            CType(Trn.GetObject(Dbs.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord).AppendEntity(TxtEnt)
            Trn.AddNewlyCreatedDBObject(TxtEnt, True)
            TxtHnd = TxtEnt.Handle.ToString
            Trn.Commit()
        End Using

        ' The same MText handle is given twice, separated by "|", for the two exports run below.
        Answer(TxtHnd & "|" & TxtHnd)
        OnDialog(Of SecWmfExport)(Sub(F) Click(F, "Accept"))
        Command("WDEXPORT")
        ' The second export changes the scales and angle; its picture is compared against the
        ' first.
        OnDialog(Of SecWmfExport)(Sub(F)
                                      Ctl(F, "HorScl").Text = "2"
                                      Ctl(F, "VerScl").Text = "0.5"
                                      CType(Ctl(F, "RotAng"), NumericUpDown).Value = 90
                                      Click(F, "Accept")
                                  End Sub)
        Command("WDEXPORT")

        Dim InlShp As Object = WrdApp.ActiveDocument.InlineShapes
        Assert.Equal(2, InlShp.Count)
        Assert.True(InlShp(1).Width > 0)
        ' With horizontal scale 2 and vertical scale 0.5, the second picture is twice as wide and
        ' half as tall as the first.
        Assert.Equal(InlShp(1).Width * 2, InlShp(2).Width)
        Assert.Equal(InlShp(1).Height / 2, InlShp(2).Height)
        ' The picture's alternative text ends with a backslash and the drawing's name.
        Assert.EndsWith("\" & Acad.DocumentManager.MdiActiveDocument.Name, InlShp(1).AlternativeText)
        ' The export removes its temporary WMF once the picture is placed.
        Assert.False(File.Exists(Path.Combine(Path.GetTempPath, "tempfile.wmf")))
    End Sub

#Region " Helpers "

    ''' <summary>
    ''' A drawing saved as DwgFil holding one link to DocFil stored at OrgDat (after a table when
    ''' AddTbl), its file dated 1 Jan 2020 (so a later save shows).
    ''' </summary>
    Private Function SavedDrawing(DwgFil As String, DocFil As String, OrgDat As Date, Optional AddTbl As Boolean = False) As String
        ' Each call starts a new drawing, so a caller's earlier drawing is left as it is.
        NewDrawing()
        If AddTbl Then
            Dim Dbs As Database = Acad.DocumentManager.MdiActiveDocument.Database
            Using Trn As Transaction = Dbs.TransactionManager.StartTransaction
                Dim CadTbl As New Table
                CadTbl.SetSize(1, 1)
                CType(Trn.GetObject(Dbs.CurrentSpaceId, OpenMode.ForWrite), BlockTableRecord).AppendEntity(CadTbl)
                Trn.AddNewlyCreatedDBObject(CadTbl, True)
                Trn.Commit()
            End Using
        End If
        ' The link name is built from OrgDat by DateTimeKey, so the stored date and the name
        ' always agree.
        AddLink("WD2CAD_" & GenDateTime.DateTimeKey(OrgDat), DocFil, OrgDat, Point3d.Origin, 1)
        Acad.DocumentManager.MdiActiveDocument.Database.SaveAs(DwgFil, DwgVersion.Current)
        ' Backdating the saved file lets a later save by DWGUPDATE show as a newer write time.
        File.SetLastWriteTime(DwgFil, #1/1/2020#)
        Return DwgFil
    End Function

    ''' <summary>The Data folder beside WD2CAD.dll (the styles).</summary>
    Private Function DataDir() As String
        ' The folder sits beside the assembly that holds PriStyleMan.
        Return Path.Combine(Path.GetDirectoryName(GetType(PriStyleMan).Assembly.Location), "Data")
    End Function

    ''' <summary>The first table in model space.</summary>
    Private Function ModelTable() As Table
        Dim Dbs As Database = Acad.DocumentManager.MdiActiveDocument.Database
        Using Trn As Transaction = Dbs.TransactionManager.StartTransaction
            ' Entities are checked in current-space order, and the first Table found is returned;
            ' Nothing means none exists.
            For Each EntId As ObjectId In CType(Trn.GetObject(Dbs.CurrentSpaceId, OpenMode.ForRead), BlockTableRecord)
                Dim Ent As DBObject = Trn.GetObject(EntId, OpenMode.ForRead)
                ' Returning inside the Using disposes the transaction without committing, which is
                ' harmless because the entities were only read.
                If TypeOf Ent Is Table Then Return Ent
            Next
        End Using
        Return Nothing
    End Function

    ''' <summary>The Manager's details grid as field -> value.</summary>
    Private Function Details(F As PriManager) As Dictionary(Of String, String)
        Dim DatGrd As DataGridView = Ctl(F, "DatGrd")
        Dim DetDic As New Dictionary(Of String, String)
        For R As Integer = 0 To DatGrd.RowCount - 1
            ' Each row maps column 0 to column 1; a repeated label keeps its last value.
            DetDic(CStr(DatGrd(0, R).Value)) = CStr(DatGrd(1, R).Value)
        Next
        Return DetDic
    End Function

    ''' <summary>
    ''' Runs Act on the next shown form Match accepts, from this class's timer (a dialog opened
    ''' inside an OnDialog answer).
    ''' </summary>
    Private Sub Reply(Match As Func(Of Form, Boolean), Act As Action(Of Form))
        ' Answers queue in order, and the 20 ms timer starts on the first call and runs until
        ' Dispose.
        RepLst.Add(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(Match, Act))
        If RepTmr Is Nothing Then
            RepTmr = New Timer With {.Interval = 20}
            RepTmr.Start()
        End If
    End Sub

    Private Sub RepTmr_Tick(sender As Object, e As EventArgs) Handles RepTmr.Tick
        ' The forms are copied into a list first because an answer may open or close forms while
        ' the loop runs.
        For Each Frm As Form In Application.OpenForms.Cast(Of Form).ToList
            ' A form that is not yet visible is skipped and tried again on a later tick.
            If Not Frm.Visible Then Continue For
            Dim Idx As Integer = RepLst.FindIndex(Function(K) K.Key(Frm))
            If Idx < 0 Then Continue For
            Dim Act As Action(Of Form) = RepLst(Idx).Value
            ' The entry is removed before Act runs, so a tick firing while Act is still waiting on
            ' a modal dialog can't run the same answer twice.
            RepLst.RemoveAt(Idx)
            If Frm.GetType.Name.Contains("MessageBox") Then
                ' The message text is read from the message box's private msgbox_text field before
                ' the answer closes it.
                RepMsg.Add(CStr(Frm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Frm)))
            End If
            Act(Frm)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The timer is disposed only if some test called Reply.
        If RepTmr IsNot Nothing Then RepTmr.Dispose()
    End Sub

    ''' <summary>Clicks the button of Frm whose text (without "&amp;") is BtnTxt.</summary>
    Private Sub ClickText(Frm As Form, BtnTxt As String)
        ' Ampersands are stripped so that "&Yes" matches "Yes"; First throws if no button matches.
        Frm.Controls.OfType(Of Button).First(Function(B) B.Text.Replace("&", "") = BtnTxt).PerformClick()
    End Sub

    ''' <summary>Answers a file dialog (Mono's own form) with FilNam, as typed and confirmed.</summary>
    Private Sub AnswerFile(Frm As Form, FilNam As String)
        ' The file dialog object is read from the form's private "owner" field, and its private
        ' file-name box and Open/Save button are reached through FileDialog.
        Dim FilDia As Object = Frm.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Frm)
        Dim FilTyp As Type = GetType(FileDialog)
        ' The name is set in the combo box and confirmed with a click, as if typed in and
        ' accepted.
        DirectCast(FilTyp.GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(FilDia), ComboBox).Text = FilNam
        DirectCast(FilTyp.GetField("openSaveButton", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(FilDia), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' A linked block as WDNEW leaves it (block WD2CAD_..., an MText, the 2.0 link record) in
    ''' the active drawing; an empty LnkNam makes a plain block without a link.
    ''' </summary>
    Private Function AddLink(LnkNam As String, DocFil As String, OrgDat As Date, InsPnt As Point3d, SclFac As Double) As ObjectId
        Dim Dbs As Database = Acad.DocumentManager.MdiActiveDocument.Database
        Using Trn As Transaction = Dbs.TransactionManager.StartTransaction
            ' An empty link name makes a block named PLAIN with no record, which the Manager must
            ' not list.
            Dim BlkRec As BlockTableRecord = Trn.GetObject(SupExtDatabase.BlockAdd(Dbs, If(LnkNam = "", "PLAIN", LnkNam)), OpenMode.ForWrite)
            Dim TxtEnt As New MText With {.Contents = "Linked text"}
            BlkRec.AppendEntity(TxtEnt)
            Trn.AddNewlyCreatedDBObject(TxtEnt, True)
            Dim BlkRef As BlockReference = SupExtEntity.AddInsert(Trn.GetObject(Dbs.CurrentSpaceId, OpenMode.ForWrite), BlkRec, InsPnt, SclFac, 0, Nothing)
            If LnkNam <> "" Then
                ' A 2.0 record holds: application name, version, file, link name, stored date,
                ' style and scale, with the scale given six decimals, so 2 becomes "2.000000".
                SupExtEntity.XdataSet(BlkRef, {1001, 1000, 1000, 1000, 1000, 1000, 1000},
                                      {"DSTP_WD2CAD", "2.0", DocFil, LnkNam, OrgDat.ToString, "!defaults", Format(SclFac, "0.000000")})
            End If
            Trn.Commit()
            ' The ObjectId is returned, and callers compare Handle.Value from it.
            Return BlkRef.ObjectId
        End Using
    End Function

#End Region

End Class
