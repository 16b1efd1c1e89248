Imports System.IO
Imports System.IO.Compression
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Core.Application

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a fresh drawing with the editor's answers, the command line's output,
''' a small .docx open in Word's stand-in, and the dialogs and message boxes a user would answer.
''' </summary>
Public Module TstSupport

    Public MsgLst As New List(Of String)
    Private OutTxt As StringWriter
    Private WithEvents TstTmr As Timer
    Private FrmAct As New List(Of KeyValuePair(Of Type, Action(Of Form)))

    ''' <summary>
    ''' A new untitled drawing is active, the editor answers from InpTxt (one answer a line) and
    ''' the command line is recorded; message boxes are closed as they come up.
    ''' </summary>
    Public Sub NewDrawing(Optional InpTxt As String = "")
        Acad.DocumentManager.MdiActiveDocument = Acad.DocumentManager.Add("")
        Answer(InpTxt)
        OutTxt = New StringWriter
        Console.SetOut(OutTxt)
        MsgLst.Clear()
        FrmAct.Clear()
        If TstTmr Is Nothing Then
            TstTmr = New Timer With {.Interval = 50}
            TstTmr.Start()
        End If
    End Sub

    Public Sub Answer(InpTxt As String)
        Editor.Input = New StringReader(InpTxt.Replace("|", vbLf))
    End Sub

    ''' <summary>What the command line has printed since NewDrawing.</summary>
    Public Function Printed() As String
        Return OutTxt.ToString
    End Function

    ''' <summary>Runs Act on the next dialog of type T once it is shown (modally or not).</summary>
    Public Sub OnDialog(Of T As Form)(Act As Action(Of T))
        FrmAct.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(F) Act(DirectCast(F, T))))
    End Sub

    Private Sub TstTmr_Tick(sender As Object, e As EventArgs) Handles TstTmr.Tick
        For Each Frm As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not Frm.Visible Then Continue For
            If Frm.GetType.Name.Contains("MessageBox") Then
                MsgLst.Add(CStr(Frm.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Frm)))
                Frm.Close()
            Else
                Dim Idx As Integer = FrmAct.FindIndex(Function(K) K.Key Is Frm.GetType)
                If Idx >= 0 Then
                    Dim Act As Action(Of Form) = FrmAct(Idx).Value
                    FrmAct.RemoveAt(Idx)
                    Try
                        Act(Frm)
                    Catch ex As Exception
                        ' A failed answer closes its dialog, so the timer and the test go on.
                        MsgLst.Add(ex.Message)
                        Frm.Close()
                    End Try
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs Act on Frm after the timer's turn, so the message boxes it opens are closed too; a
    ''' failed answer closes its dialog.
    ''' </summary>
    Public Sub Later(Frm As Form, Act As Action)
        Frm.BeginInvoke(Sub()
                            Try
                                Act()
                            Catch ex As Exception
                                MsgLst.Add(ex.Message)
                                Frm.Close()
                            End Try
                        End Sub)
    End Sub

    ''' <summary>Lets the timer and the shown forms run until Done or the time is up.</summary>
    Public Sub WaitFor(Done As Func(Of Boolean), Optional MaxSec As Integer = 20)
        Dim EndTim As Date = Now.AddSeconds(MaxSec)
        Do Until Done() OrElse Now > EndTim
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Public Function Ctl(Frm As Form, CtlNam As String) As Control
        Return Frm.Controls.Find(CtlNam, True)(0)
    End Function

    Public Sub Click(Frm As Form, CtlNam As String)
        DirectCast(Ctl(Frm, CtlNam), Button).PerformClick()
    End Sub

    Private CmdLod As Boolean = False

    ''' <summary>
    ''' Runs a command as typed at the Command: prompt, the plug-in loaded once with NETLOAD (its
    ''' licence refusal answered).
    ''' </summary>
    Public Sub Command(CmdNam As String)
        If Not CmdLod Then
            FrmAct.Insert(0, New KeyValuePair(Of Type, Action(Of Form))(GetType(AppAbout), Sub(F) F.Close()))
            Autodesk.AutoCAD.AcadConsole.NetLoad(GetType(AppCommands).Assembly.Location)
            MsgLst.Clear()
            CmdLod = True
        End If
        Autodesk.AutoCAD.AcadConsole.RunCommand(CmdNam)
    End Sub

#Region " Word documents "

    ''' <summary>
    ''' Writes a .docx of one paragraph a line; a line starting with "*" is bold, "^" (after "*" too)
    ''' all caps.
    ''' </summary>
    Public Function MakeDocx(FilNam As String, ParamArray ParLst() As String) As String
        Dim BdyXml As New Text.StringBuilder
        For Each ParTxt As String In ParLst
            Dim RunPrp As String = ""
            If ParTxt.StartsWith("*") Then RunPrp = "<w:b/>" : ParTxt = ParTxt.Substring(1)
            If ParTxt.StartsWith("^") Then RunPrp &= "<w:caps/>" : ParTxt = ParTxt.Substring(1)
            If RunPrp <> "" Then RunPrp = "<w:rPr>" & RunPrp & "</w:rPr>"
            BdyXml.Append("<w:p><w:r>" & RunPrp & "<w:t xml:space=""preserve"">" & Security.SecurityElement.Escape(ParTxt) & "</w:t></w:r></w:p>")
        Next
        File.Delete(FilNam)
        Using Zip As ZipArchive = ZipFile.Open(FilNam, ZipArchiveMode.Create)
            AddPart(Zip, "[Content_Types].xml", "<Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/><Override PartName=""/word/document.xml"" ContentType=""application/vnd.openxmlformats-officedocument.wordprocessingml.document.main+xml""/></Types>")
            AddPart(Zip, "_rels/.rels", "<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"" Target=""word/document.xml""/></Relationships>")
            AddPart(Zip, "word/document.xml", "<w:document xmlns:w=""http://schemas.openxmlformats.org/wordprocessingml/2006/main""><w:body>" & BdyXml.ToString & "</w:body></w:document>")
        End Using
        Return FilNam
    End Function

    Private Sub AddPart(Zip As ZipArchive, PrtNam As String, PrtXml As String)
        Using SW As New StreamWriter(Zip.CreateEntry(PrtNam).Open())
            SW.Write("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>" & PrtXml)
        End Using
    End Sub

    ''' <summary>
    ''' Word's stand-in is restarted with these documents open (the last active), as the user left
    ''' them: "path:first-last" selects paragraphs.
    ''' </summary>
    Public Function OpenInWord(ParamArray DocLst() As String) As Object
        Environment.SetEnvironmentVariable("WORD_OPEN", String.Join(";", DocLst))
        Dim WrdApp As Object = CreateObject("Word.Application")
        WrdApp.Quit()
        Return CreateObject("Word.Application")
    End Function

    ''' <summary>A folder of its own for a test's files.</summary>
    Public Function TstDir(DirNam As String) As String
        Dim PthNam As String = Path.Combine(Path.GetTempPath, "wd2cad_tests", DirNam)
        If Directory.Exists(PthNam) Then Directory.Delete(PthNam, True)
        Directory.CreateDirectory(PthNam)
        Return PthNam
    End Function

#End Region

#Region " Drawing "

    ''' <summary>
    ''' A link made with WDNEW from the document's paragraphs ParRng (the first two), inserted
    ''' at InsPnt ("x,y") at scale 2 with the document saved; its handle.
    ''' </summary>
    Public Function NewLink(DocFil As String, InsPnt As String, Optional ParRng As String = "1-2") As String
        ' Block names are keyed by the second.
        Threading.Thread.Sleep(1000)
        OpenInWord(DocFil & ":" & ParRng)
        RegPutValue("WD2CAD", "Defaults", "RtfDrv", "RichTextBox")
        Answer(InsPnt)
        OnDialog(Of PriCreateNew)(Sub(F)
                                      Ctl(F, "StyLst").Text = "!defaults"
                                      Ctl(F, "SclFac").Text = "2"
                                      Click(F, "InsPik")
                                      CType(Ctl(F, "SavFil"), CheckBox).Checked = True
                                      CType(Ctl(F, "ClsDia"), CheckBox).Checked = True
                                      Click(F, "Accept")
                                  End Sub)
        Command("WDNEW")
        Return LinkRefs().Last.Handle.ToString
    End Function

    ''' <summary>The linked blocks (references with WD2CAD xdata) of model space.</summary>
    Public Function LinkRefs() As List(Of BlockReference)
        Dim RefLst As New List(Of BlockReference)
        Dim Dbs As Database = Acad.DocumentManager.MdiActiveDocument.Database
        Using Trn As Transaction = Dbs.TransactionManager.StartTransaction
            Dim Spc As BlockTableRecord = Trn.GetObject(Dbs.CurrentSpaceId, OpenMode.ForRead)
            For Each EntId As ObjectId In Spc
                Dim Ent As DBObject = Trn.GetObject(EntId, OpenMode.ForRead)
                If TypeOf Ent Is BlockReference AndAlso Ent.GetXDataForApplication("DSTP_WD2CAD") IsNot Nothing Then RefLst.Add(Ent)
            Next
            Trn.Commit()
        End Using
        Return RefLst
    End Function

    ''' <summary>The link record of a block reference, as written under DSTP_WD2CAD.</summary>
    Public Function LinkRecord(Bkr As BlockReference) As String()
        Return Bkr.GetXDataForApplication("DSTP_WD2CAD").AsArray.Select(Function(T) CStr(T.Value)).ToArray
    End Function

    ''' <summary>The MText text (with its codes when WthCod) of a block definition, in order.</summary>
    Public Function BlockText(Bkr As BlockReference, Optional WthCod As Boolean = False) As List(Of String)
        Dim TxtLst As New List(Of String)
        Using Trn As Transaction = Bkr.Database.TransactionManager.StartTransaction
            Dim Btr As BlockTableRecord = Trn.GetObject(Bkr.BlockTableRecord, OpenMode.ForRead)
            For Each EntId As ObjectId In Btr
                Dim Ent As DBObject = Trn.GetObject(EntId, OpenMode.ForRead)
                If TypeOf Ent Is MText Then TxtLst.Add(If(WthCod, DirectCast(Ent, MText).Contents, DirectCast(Ent, MText).Text))
            Next
            Trn.Commit()
        End Using
        Return TxtLst
    End Function

#End Region

End Module
