Imports System.IO
Imports Xunit
Imports Autodesk.AutoCAD.DatabaseServices

''' <summary>
''' One test a job, each run as the user runs it: the command, its dialog answered, the drawing
''' and the Word document it works on.
''' </summary>
Public Class JobTests

    <Fact>
    Public Sub NewBlockFromWordSelection()
        Dim DocFil As String = MakeDocx(Path.Combine(TstDir("j04"), "spec.docx"), "*Title", "First line", "Last", "Not selected")
        NewDrawing()
        NewLink(DocFil, "5,7", "1-3")

        Dim Bkr As BlockReference = Assert.Single(LinkRefs())
        Assert.StartsWith("WD2CAD_", Bkr.Name)
        Assert.Equal(5.0, Bkr.Position.X)
        Assert.Equal(7.0, Bkr.Position.Y)
        Assert.Equal(2.0, Bkr.ScaleFactors.X)
        Assert.Equal({"Title", "First line", "Last"}, BlockText(Bkr))
        Dim LnkRec() As String = LinkRecord(Bkr)
        Assert.Equal({"DSTP_WD2CAD", "2.0", DocFil, Bkr.Name}, LnkRec.Take(4))
        Assert.Equal({"!defaults", "2.000000"}, LnkRec.Skip(5))
        Assert.Contains("A new link named " & Bkr.Name & " was created.", Printed())

        Dim WrdApp As Object = OpenInWord(DocFil)
        WrdApp.ActiveDocument.Bookmarks(Bkr.Name).Select()
        Assert.Equal(3, WrdApp.Selection.Paragraphs.Count)

        ' An all-caps selection is upper-cased with its formatting kept.
        NewLink(MakeDocx(Path.Combine(Path.GetDirectoryName(DocFil), "caps.docx"), "*^Title", "^body"), "0,0")
        Dim CapTxt As List(Of String) = BlockText(LinkRefs().Last, True)
        Assert.Equal({"TITLE", "BODY"}, BlockText(LinkRefs().Last))
        Assert.Contains("|b1|", CapTxt(0))
        Assert.Contains("|b0|", CapTxt(1))

        ' Word has no document open: an error is shown and no link is made (a second later, as
        ' block names are keyed by the second).
        OpenInWord()
        Threading.Thread.Sleep(1000)
        OnDialog(Of PriCreateNew)(Sub(F) Later(F, Sub()
                                                     Click(F, "Accept")
                                                     F.Close()
                                                 End Sub))
        Command("WDNEW")
        Assert.Contains("Microsoft Word does not appear to be ready.", MsgLst)
        Assert.Equal(2, LinkRefs().Count)
    End Sub

End Class
