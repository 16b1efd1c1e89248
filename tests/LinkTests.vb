Imports System.IO
Imports System.IO.Compression
Imports Xunit
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Core.Application

''' <summary>
''' The jobs on existing links (update, launch, properties) and the rules they rest on: the link
''' record's versions, the update tolerance, missing files, cancelled picks, relative paths and
''' the MText codes the Word driver strips.
''' </summary>
Public Class LinkTests

#Region " Jobs "

    <Fact>
    Public Sub UpdateRebuildsChangedLinkSkipsUnchanged()
        ' A tolerance of 0 seconds means any document newer than its stored date is rebuilt.
        SetDefaults(0)
        Dim TstFld As String = TstDir("j05")
        Dim DocA As String = MakeDocx(Path.Combine(TstFld, "spec.docx"), "*Title", "First line", "Second line")
        Dim DocB As String = MakeDocx(Path.Combine(TstFld, "other.docx"), "Other", "Other text")
        NewDrawing()
        ' NewLink returns the block's handle as a string, the same form Answer and Link expect.
        Dim HndA As String = NewLink(DocA, "0,0")
        Dim HndB As String = NewLink(DocB, "0,-40")
        ' B's whole record is captured before the update so that the skip can be shown to leave
        ' every item unchanged.
        Dim RecB() As String = LinkRecord(Link(HndB))

        ' The user edits and saves spec.docx (its bookmark kept) and leaves it open in Word.
        EditDocx(DocA, "First line", "First line changed")
        ' The edit alone might land within the same second as the stored date, so the write time
        ' is pushed five minutes ahead to make the change certain.
        File.SetLastWriteTime(DocA, Now.AddMinutes(5))
        ' The document stays open in Word, so the update must read it while Word holds it.
        OpenInWord(DocA)
        ' Both picks go in one reply separated by a space; the tolerance test below uses a comma
        ' instead.
        Answer(HndA & " " & HndB)
        Command("WDUPDATE")

        Dim BkrA As BlockReference = Link(HndA)
        Dim BkrB As BlockReference = Link(HndB)
        Assert.Contains("DS> Processing (" & BkrA.Name & ") of (" & DocA & ") ... Done.", Printed())
        Assert.Equal({"Title", "First line changed"}, BlockText(BkrA))
        ' After a rebuild, item 4 holds the document's write time as DateTime.ToString renders it
        ' in the current culture.
        Assert.Equal(File.GetLastWriteTime(DocA).ToString, LinkRecord(BkrA)(4))
        Assert.Contains("DS> Link [" & BkrB.Name & "] Appears Unchanged, Skipped.", Printed())
        Assert.Equal({"Other", "Other text"}, BlockText(BkrB))
        ' The skipped link's record is compared whole, so the update must not even rewrite its
        ' date.
        Assert.Equal(RecB, LinkRecord(BkrB))
    End Sub

    <Fact>
    Public Sub LaunchOpensDocumentAtBookmark()
        SetDefaults(0)
        Dim TstFld As String = TstDir("j06")
        Dim DocA As String = MakeDocx(Path.Combine(TstFld, "spec.docx"), "*Title", "First line", "Second line")
        Dim DocB As String = MakeDocx(Path.Combine(TstFld, "other.docx"), "Other")
        NewDrawing()
        ' Only spec.docx is linked; other.docx serves solely to make the launch open a second
        ' document rather than reuse the first.
        Dim HndA As String = NewLink(DocA, "0,0")

        ' Word now shows another document only.
        Dim WrdApp As Object = OpenInWord(DocB)
        Answer(HndA)
        Command("WDLAUNCH")

        ' The launch opens the linked document as a second one and makes it active rather than
        ' replacing other.docx.
        Assert.Equal(DocA, WrdApp.ActiveDocument.FullName)
        Assert.Equal(2, WrdApp.Documents.Count)
        ' The selection is the bookmarked range, and Word ends each paragraph with vbCr, so the
        ' two paragraphs read "Title", vbCr, "First line", vbCr.
        Assert.Equal("Title" & vbCr & "First line" & vbCr, WrdApp.Selection.Range.Text)
        ' The Word window is looked up among the application's open forms by its caption and must
        ' be visible, not merely opened.
        Dim WrdWin As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(F) F.Text = "spec.docx - Word")
        Assert.NotNull(WrdWin)
        Assert.True(WrdWin.Visible)
    End Sub

    <Fact>
    Public Sub PropertiesAcceptRescalesCancelKeeps()
        SetDefaults(0)
        Dim DocFil As String = MakeDocx(Path.Combine(TstDir("j07"), "spec.docx"), "*Title", "First line", "Second line")
        NewDrawing()
        Dim Hnd As String = NewLink(DocFil, "5,7")
        Dim BlkNam As String = Link(Hnd).Name

        Dim ShoTxt() As String = Nothing
        Answer(Hnd)
        OnDialog(Of PriProperties)(Sub(F) Later(F, Sub()
                                                      ' The dialog's four fields are read before anything
                                                      ' is changed: file, link name, style and scale.
                                                      ShoTxt = {Ctl(F, "PrcFil").Text, Ctl(F, "PrcAra").Text, Ctl(F, "StyLst").Text, Ctl(F, "SclFac").Text}
                                                      Ctl(F, "SclFac").Text = "3"
                                                      ' A file that does not exist is refused, the corrected one taken.
                                                      Ctl(F, "PrcFil").Text = DocFil & ".gone"
                                                      ' The first Accept must be refused with a message
                                                      ' and must leave the dialog open, so the second
                                                      ' Accept with the real file goes through.
                                                      Click(F, "Accept")
                                                      Ctl(F, "PrcFil").Text = DocFil
                                                      Click(F, "Accept")
                                                  End Sub))
        Command("WDPROPS")

        Assert.Equal({DocFil, BlkNam, "!defaults", "2.000000"}, ShoTxt)
        ' The message appears exactly once, so the corrected Accept raises no second message.
        Assert.Equal({"Designated File Does Not Exist! "}, MsgLst)
        Dim Bkr As BlockReference = Link(Hnd)
        Assert.Equal(3.0, Bkr.ScaleFactors.X)
        Dim LnkRec() As String = LinkRecord(Bkr)
        ' The scale is stored as typed, "3", not reformatted to six decimals like the "2.000000"
        ' that WDNEW wrote, and item 4 is refreshed to the document's write time.
        Assert.Equal({"DSTP_WD2CAD", "2.0", DocFil, BlkNam, File.GetLastWriteTime(DocFil).ToString, "!defaults", "3"}, LnkRec)
        Assert.Contains("DS> Processing (" & BlkNam & ") of (" & DocFil & ") ... Done.", Printed())
        Assert.Equal({"Title", "First line"}, BlockText(Bkr))

        ' Cancel: nothing changes and nothing is rebuilt.
        Dim PrtLen As Integer = Printed().Length
        Answer(Hnd)
        OnDialog(Of PriProperties)(Sub(F)
                                       Ctl(F, "SclFac").Text = "5"
                                       Click(F, "Cancel")
                                   End Sub)
        Command("WDPROPS")

        Bkr = Link(Hnd)
        Assert.Equal(3.0, Bkr.ScaleFactors.X)
        Assert.Equal(LnkRec, LinkRecord(Bkr))
        ' Cancel must neither rescale nor rebuild, so no "Processing" line may appear after the
        ' noted point.
        Assert.DoesNotContain("Processing", Printed().Substring(PrtLen))
    End Sub

#End Region

#Region " Rules "

    <Fact>
    Public Sub LinkRecordsOfBothVersionsReadIntoSmallArrays()
        NewDrawing()
        ' A 1.0 record has twelve items, more than the eight slots the update gives it.
        AddLink("WD2CAD_OLD", "1.0", "C:\Docs\old.docx", "01/02/2003 04:05:06", "WD2CAD_OLD", "a", "b", "c", "d", "e", "f", "2.5")
        AddLink("WD2CAD_NEW", "2.0", "/docs/new.docx", "WD2CAD_NEW", "07/08/2009 10:11:12", "Mine", "1.500000")

        Dim LnkLst As New List(Of AppSupport.LinkDataType)
        Dim RecLen As New List(Of Integer)
        For Each Bkr As BlockReference In LinkRefs()
            ' Each array starts with eight slots, and the lengths asserted below show XdataGet
            ' replacing them with arrays sized to the record: 12 for the old record, 7 for the
            ' new.
            Dim ResCod(7) As Short
            Dim ResVal(7) As Object
            Assert.True(SupExtEntity.XdataGet(Bkr, "DSTP_WD2CAD", ResCod, ResVal))
            RecLen.Add(ResCod.Length) : RecLen.Add(ResVal.Length)
            LnkLst.Add(PriSupport.LinkDataEval(ResVal))
        Next
        Assert.Equal({12, 12, 7, 7}, RecLen)

        Dim OldLnk As AppSupport.LinkDataType = LnkLst(0)
        ' For the 1.0 record the twelfth item, 2.5, becomes the scale, the style falls back to
        ' "!defaults", and both file fields hold the stored path.
        Assert.Equal({"C:\Docs\old.docx", "C:\Docs\old.docx", "WD2CAD_OLD", "01/02/2003 04:05:06", "!defaults", "2.5"},
                     {OldLnk.FilLnk, OldLnk.FilAct, OldLnk.LnkNam, OldLnk.OrgDat, OldLnk.StyNam, OldLnk.SclFac})
        Dim NewLnk As AppSupport.LinkDataType = LnkLst(1)
        Assert.Equal({"/docs/new.docx", "/docs/new.docx", "WD2CAD_NEW", "07/08/2009 10:11:12", "Mine", "1.500000"},
                     {NewLnk.FilLnk, NewLnk.FilAct, NewLnk.LnkNam, NewLnk.OrgDat, NewLnk.StyNam, NewLnk.SclFac})
    End Sub

    <Fact>
    Public Sub UpdateHonoursDelTimAndReportsMissingFiles()
        Dim TstFld As String = TstDir("deltim")
        Dim DocFil As String = MakeDocx(Path.Combine(TstFld, "note.docx"), "Alpha")
        Dim GonFil As String = Path.Combine(TstFld, "gone.docx")
        ' The stored date is an hour-old time as ToString writes it in the current culture, the
        ' same text format the update compares against.
        Dim OrgDat As String = Now.AddHours(-1).ToString
        ' The document was written 30 seconds after the stored date.
        File.SetLastWriteTime(DocFil, CDate(OrgDat).AddSeconds(30))
        NewDrawing()
        Dim HndA As String = AddLink("WD2CAD_A", "2.0", DocFil, "WD2CAD_A", OrgDat, "!defaults", "1.000000")
        Dim HndB As String = AddLink("WD2CAD_B", "2.0", GonFil, "WD2CAD_B", OrgDat, "!defaults", "1.000000")

        SetDefaults(60)
        ' The picks are separated by a comma here, and the update must still take both.
        Answer(HndA & "," & HndB)
        Command("WDUPDATE")
        Assert.Contains("DS> Link [WD2CAD_A] Appears Unchanged, Skipped.", Printed())
        ' The missing file is reported by its stored path and processing continues with no
        ' exception.
        Assert.Contains("DS> File [" & GonFil & "] Not Found !!!", Printed())
        Assert.Equal(OrgDat, LinkRecord(Link(HndA))(4))
        ' Neither link reached the rebuild step in this run.
        Assert.DoesNotContain("Processing", Printed())

        ' Beyond the tolerance the link is rebuilt; this document has no bookmark for it.
        SetDefaults(10)
        Answer(HndA)
        Command("WDUPDATE")
        ' This document was made without a bookmark for the link, so the rebuild finds no range,
        ' reports it, and ends in "Error!".
        Assert.Contains("DS> Bookmark (WD2CAD_A) Not Found !!!", Printed())
        Assert.Contains("DS> Processing (WD2CAD_A) of (" & DocFil & ") ... Error!", Printed())
    End Sub

    <Fact>
    Public Sub CancelledPicksLeaveEverything()
        SetDefaults(0)
        Dim DocFil As String = MakeDocx(Path.Combine(TstDir("cancel"), "note.docx"), "Alpha")
        NewDrawing()
        Dim Hnd As String = AddLink("WD2CAD_C", "2.0", DocFil, "WD2CAD_C", Now.AddHours(-1).ToString, "!defaults", "1.000000")
        Dim LnkRec() As String = LinkRecord(Link(Hnd))
        ' The list is seeded with the link so the test can show that a cancelled pick neither
        ' clears nor replaces it.
        PriSupport.AppPrcLst.Clear()
        PriSupport.AppPrcLst.Add(Link(Hnd).ObjectId)
        ' Word runs with no document open, so a launch that wrongly went ahead would raise the
        ' document count above zero.
        Dim WrdApp As Object = OpenInWord()
        Dim DlgSho As Boolean = False
        ' The properties dialog must never appear, because the empty pick ends WDPROPS first.
        OnDialog(Of PriProperties)(Sub(F)
                                       DlgSho = True
                                       F.Close()
                                   End Sub)

        For Each CmdNam As String In {"WDUPDATE", "WDLAUNCH", "WDPROPS"}
            ' Each command gets an empty reply to its pick prompt, standing for the user
            ' cancelling the selection.
            Answer("")
            Command(CmdNam)
        Next

        Assert.Equal(LnkRec, LinkRecord(Link(Hnd)))
        Assert.Equal(1.0, Link(Hnd).ScaleFactors.X)
        Assert.Equal({Link(Hnd).ObjectId}, PriSupport.AppPrcLst)
        Assert.False(DlgSho)
        Assert.Equal(0, WrdApp.Documents.Count)
        Assert.DoesNotContain("DS> Link", Printed())
        Assert.DoesNotContain("DS> Processing", Printed())
    End Sub

    <Fact>
    Public Sub RelativeLinkShownAbsoluteAndStoredRelative()
        SetDefaults(0)
        Dim TstFld As String = TstDir("relpath")
        Directory.CreateDirectory(Path.Combine(TstFld, "docs"))
        Directory.CreateDirectory(Path.Combine(TstFld, "dwg"))
        Dim DocFil As String = MakeDocx(Path.Combine(TstFld, "docs", "spec.docx"), "Alpha", "Beta gamma")
        ' Two edits wrap the whole body in the bookmark: it starts in the first paragraph and ends
        ' just before the body closes, so both paragraphs are inside it.
        EditDocx(DocFil, "<w:body><w:p>", "<w:body><w:p><w:bookmarkStart w:id=""0"" w:name=""WD2CAD_REL""/>")
        EditDocx(DocFil, "</w:p></w:body>", "<w:bookmarkEnd w:id=""0""/></w:p></w:body>")
        NewDrawing()
        ' The drawing sits in dwg\, so "..\docs\spec.docx" resolves against it to the document in
        ' docs\.
        Acad.DocumentManager.MdiActiveDocument.Database.SaveAs(Path.Combine(TstFld, "dwg", "plan.dwg"), DwgVersion.Current)
        ' The record stores the path relative to the drawing, and the rebuild must resolve it
        ' before reading the file.
        Dim Hnd As String = AddLink("WD2CAD_REL", "2.0", "..\docs\spec.docx", "WD2CAD_REL", Now.AddHours(-1).ToString, "!defaults", "1.000000")

        ' The dialog shows the file resolved against the drawing; the options convert it both ways.
        Dim FilTxt As New List(Of String)
        Answer(Hnd)
        OnDialog(Of PriProperties)(Sub(F)
                                       FilTxt.Add(Ctl(F, "PrcFil").Text)
                                       ' Each radio change rewrites the file box in place:
                                       ' relative gives "..\docs\spec.docx" and absolute gives the
                                       ' full path again.
                                       CType(Ctl(F, "PthRel"), RadioButton).Checked = True
                                       FilTxt.Add(Ctl(F, "PrcFil").Text)
                                       CType(Ctl(F, "PthAbs"), RadioButton).Checked = True
                                       FilTxt.Add(Ctl(F, "PrcFil").Text)
                                       CType(Ctl(F, "PthRel"), RadioButton).Checked = True
                                       Click(F, "Accept")
                                   End Sub)
        Command("WDPROPS")

        Assert.Equal({DocFil, "..\docs\spec.docx", DocFil}, FilTxt)
        Dim LnkRec() As String = LinkRecord(Link(Hnd))
        ' Accepting with "relative" chosen keeps the relative text in the record while item 4 is
        ' refreshed from the resolved file.
        Assert.Equal("..\docs\spec.docx", LnkRec(2))
        Assert.Equal(File.GetLastWriteTime(DocFil).ToString, LnkRec(4))
        ' The progress line shows the stored relative path, not the resolved one.
        Assert.Contains("DS> Processing (WD2CAD_REL) of (..\docs\spec.docx) ... Done.", Printed())
        Assert.Equal({"Alpha", "Beta gamma"}, BlockText(Link(Hnd)))
    End Sub

    <Fact>
    Public Sub MTextCodesStrippedAsTheWordDriverDoes()
        Dim TxtCon As String = "\pxi-5,l10;{\fArial|b1|i0|c0|p34,sm1.0;\H2.5;Bold \C1;red\H1x;\hkeep;end\H9}"
        ' Height codes go in exact case, one left unterminated stays.
        Assert.Equal("\pxi-5,l10;{\fArial|b1|i0|c0|p34,sm1.0;Bold \C1;red\hkeep;end\H9}", GenStrings.Remove(TxtCon, "\H", ";", False))
        ' Only "\C1;" is removed, so "Bold \C1;red" becomes "Bold red".
        Assert.Equal("\pxi-5,l10;{\fArial|b1|i0|c0|p34,sm1.0;\H2.5;Bold red\H1x;\hkeep;end\H9}", GenStrings.Remove(TxtCon, "\C", ";", False))
        ' The first font code, as a text style replaces it.
        Assert.Equal("Arial|b1|i0|c0|p34,sm1.0", TxtCon.Extract("\f", ";"))
        Assert.Equal("", "plain".Extract("\f", ";"))
        ' Colour table entries.
        Assert.Equal("255", GenStrings.Remove("red255", "red", "", False))
    End Sub

#End Region

#Region " Helpers "

    ''' <summary>The update tolerance (seconds) and the RTF reader the rebuild uses.</summary>
    Private Sub SetDefaults(DelTim As Integer)
        ' Both values are written on every call, so each test starts with the RichTextBox reader
        ' whatever an earlier test left.
        RegPutValue("WD2CAD", "Defaults", "DelTim", DelTim)
        RegPutValue("WD2CAD", "Defaults", "RtfDrv", "RichTextBox")
    End Sub

    ''' <summary>An empty block BlkNam at the origin carrying the link record RecVal; its handle.</summary>
    Private Function AddLink(BlkNam As String, ParamArray RecVal() As String) As String
        ' The block goes into the current space of the active drawing and holds no entities; only
        ' its record matters to these tests.
        Dim Dbs As Database = Acad.DocumentManager.MdiActiveDocument.Database
        Using Trn As Transaction = Dbs.TransactionManager.StartTransaction
            Dim Spc As BlockTableRecord = Trn.GetObject(Dbs.CurrentSpaceId, OpenMode.ForWrite)
            Dim Btr As BlockTableRecord = Trn.GetObject(BlockAdd(Dbs, BlkNam), OpenMode.ForRead)
            Dim Bkr As BlockReference = AddInsert(Spc, Btr, Point3d.Origin, 1.0, 0.0, Nothing)
            ' Worked case: six values give the codes {1001, 1000 × 6}, where 1001 is the
            ' application-name code and 1000 marks a string item.
            Dim RecCod() As Short = Enumerable.Repeat(CShort(1000), RecVal.Length + 1).ToArray
            RecCod(0) = 1001
            XdataSet(Bkr, RecCod, {"DSTP_WD2CAD"}.Concat(RecVal).ToArray)
            Trn.Commit()
            ' The handle string is the form Answer and Link take.
            Return Bkr.Handle.ToString
        End Using
    End Function

    Private Function Link(Hnd As String) As BlockReference
        ' Single throws unless exactly one link has this handle, so a duplicate or lost block
        ' fails the test here.
        Return LinkRefs().Single(Function(B) B.Handle.ToString = Hnd)
    End Function

    ''' <summary>Replaces OldTxt by NewTxt in the document's body XML, as an edit saved elsewhere.</summary>
    Private Sub EditDocx(DocFil As String, OldTxt As String, NewTxt As String)
        ' A .docx is a zip archive, and the body text lives in word/document.xml.
        Using Zip As ZipArchive = ZipFile.Open(DocFil, ZipArchiveMode.Update)
            Dim DocXml As String
            Using SR As New StreamReader(Zip.GetEntry("word/document.xml").Open)
                DocXml = SR.ReadToEnd
            End Using
            ' The assert makes a text that doesn't match fail the test rather than silently leave
            ' the document unedited; Replace changes every occurrence.
            Assert.Contains(OldTxt, DocXml)
            ' The entry is deleted and then created anew, so the archive ends up holding exactly
            ' one word/document.xml with the new text.
            Zip.GetEntry("word/document.xml").Delete()
            Using SW As New StreamWriter(Zip.CreateEntry("word/document.xml").Open)
                SW.Write(DocXml.Replace(OldTxt, NewTxt))
            End Using
        End Using
    End Sub

#End Region

End Class
