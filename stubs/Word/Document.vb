' Stand-in for Microsoft Word (not rebuilt): only what WD2CAD calls, late-bound.
' Documents, Document (a real .docx held in memory), Bookmarks, BuiltinDocumentProperties.

Imports System.IO
Imports System.Runtime.InteropServices
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing

Namespace Word

    Public Class Documents : Implements IEnumerable

        Public ReadOnly Property Count As Integer
            Get
                Return Application.DocLst.Count
            End Get
        End Property

        ' 1-based.
        Default Public ReadOnly Property Item(Index As Object) As Document
            Get
                ' Only a position is taken, since a document name fails in CInt, though Word also
                ' accepts a document's name here.
                Return Application.DocLst(CInt(Index) - 1)
            End Get
        End Property

        ' A new blank, unsaved document, made active.
        Public Function Add(Optional Template As Object = Nothing, Optional NewTemplate As Object = Nothing,
                            Optional DocumentType As Object = Nothing, Optional Visible As Object = Nothing) As Document
            ' Template, NewTemplate, DocumentType and Visible are all ignored, and the document is
            ' always one empty paragraph, where Word bases it on the template given.
            Application.NewCnt += 1
            Dim NewDoc As New Document With {.DocNam = "Document" & Application.NewCnt, .PkgStr = New MemoryStream}
            NewDoc.Pkg = WordprocessingDocument.Create(NewDoc.PkgStr, DocumentFormat.OpenXml.WordprocessingDocumentType.Document)
            NewDoc.Pkg.AddMainDocumentPart().Document = New W.Document(New W.Body(New W.Paragraph))
            DocAdd(NewDoc)
            Return NewDoc
        End Function

        ' Opens and activates; an open document of that name is only activated. A missing file throws.
        Public Function Open(FileName As Object, Optional ConfirmConversions As Object = Nothing,
                             Optional [ReadOnly] As Object = False) As Document
            ' ConfirmConversions is ignored, and only Open XML Word packages open, because
            ' WordprocessingDocument.Open throws on a .doc, .rtf or text file that Word would
            ' convert on opening.
            Return DocOpen(CStr(FileName), CBool([ReadOnly]))
        End Function

        Friend Shared Function DocOpen(FilNam As String, RdOnly As Boolean) As Document
            If Not Path.IsPathRooted(FilNam) Then FilNam = Path.GetFullPath(FilNam)
            For Each OpnDoc As Document In Application.DocLst
                If String.Equals(OpnDoc.FilNam, FilNam, StringComparison.OrdinalIgnoreCase) Then
                    OpnDoc.Activate()
                    Return OpnDoc
                End If
            Next
            Dim NewDoc As New Document With {.FilNam = FilNam, .DocNam = Path.GetFileName(FilNam), .RdOnly = RdOnly, .PkgStr = New MemoryStream}
            Dim FilByt As Byte() = File.ReadAllBytes(FilNam)
            NewDoc.PkgStr.Write(FilByt, 0, FilByt.Length)
            NewDoc.Pkg = WordprocessingDocument.Open(NewDoc.PkgStr, True)
            DocAdd(NewDoc)
            Return NewDoc
        End Function

        Private Shared Sub DocAdd(NewDoc As Document)
            ' Insertion point at the start of the first paragraph.
            NewDoc.SelFst = NewDoc.ParLst.FirstOrDefault
            NewDoc.SelLst = NewDoc.SelFst
            NewDoc.SelPnt = True
            Application.DocLst.Add(NewDoc)
            NewDoc.Activate()
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Application.DocLst.ToList.GetEnumerator
        End Function

    End Class

    Public Class Document

        Friend FilNam As String = ""        ' full path; "" while unsaved
        Friend DocNam As String = ""
        Friend RdOnly As Boolean = False
        Friend PkgStr As MemoryStream
        Friend Pkg As WordprocessingDocument
        ' the selection: first and last selected paragraph, or an insertion point in SelFst
        Friend SelFst As W.Paragraph
        Friend SelLst As W.Paragraph
        Friend SelPnt As Boolean = True
        Friend InlLst As New List(Of InlineShape)
        Friend ShpLst As New List(Of Shape)

#Region " Model "

        Friend ReadOnly Property Body As W.Body
            Get
                Return Pkg.MainDocumentPart.Document.Body
            End Get
        End Property

        ' Every paragraph in document order, those in table cells included.
        Friend ReadOnly Property ParLst As List(Of W.Paragraph)
            Get
                Return Body.Descendants(Of W.Paragraph)().ToList
            End Get
        End Property

        ' The paragraphs from first to last (document order).
        Friend Function ParRng(ParFst As W.Paragraph, ParEnd As W.Paragraph) As List(Of W.Paragraph)
            Dim AllPar = ParLst
            Dim Ndx0 As Integer = AllPar.IndexOf(ParFst)
            Return AllPar.GetRange(Ndx0, AllPar.IndexOf(ParEnd) - Ndx0 + 1)
        End Function

        Friend Sub SelSet(ParFst As W.Paragraph, ParEnd As W.Paragraph, IsPnt As Boolean)
            SelFst = ParFst
            SelLst = ParEnd
            SelPnt = IsPnt
            If Me Is Application.ActDoc Then Application.WinUpd()
        End Sub

#End Region

#Region " Members "

        Public ReadOnly Property FullName As String
            Get
                Return If(FilNam = "", DocNam, FilNam)
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return DocNam
            End Get
        End Property

        Public ReadOnly Property Bookmarks As Bookmarks
            Get
                Return New Bookmarks(Me)
            End Get
        End Property

        Public ReadOnly Property Tables As Tables
            Get
                Return New Tables(Me)
            End Get
        End Property

        Public ReadOnly Property InlineShapes As InlineShapes
            Get
                Return New InlineShapes(Me)
            End Get
        End Property

        Public ReadOnly Property Shapes As Shapes
            Get
                Return New Shapes(Me)
            End Get
        End Property

        ' Only "Last Save Time": the package's modified date, else the file's write time.
        Public ReadOnly Property BuiltinDocumentProperties(Index As Object) As DocumentProperty
            Get
                ' A numeric WdBuiltInProperty index throws here too, though Word accepts it in
                ' place of the property's name.
                If CStr(Index) <> "Last Save Time" Then Throw New COMException("Invalid procedure call or argument")
                If FilNam = "" Then Throw New COMException("The document has not been saved.")
                Dim SavTim As Date? = Pkg.PackageProperties.Modified
                If Not SavTim.HasValue Then SavTim = File.GetLastWriteTime(FilNam)
                Return New DocumentProperty With {.Value = SavTim.Value.ToLocalTime}
            End Get
        End Property

        Public Sub Activate()
            Application.ActDoc = Me
            Application.WinUpd()
        End Sub

        ' Selects the whole document.
        Public Sub [Select]()
            Dim AllPar = ParLst
            SelSet(AllPar.First, AllPar.Last, False)
        End Sub

        Public Sub Save()
            ' Word shows its Save As dialog box for a document never saved, where this throws.
            If FilNam = "" Then Throw New COMException("The document has no file name: use SaveAs.")
            If RdOnly Then Throw New COMException("This file is read-only.")
            Pkg.MainDocumentPart.Document.Save()
            Pkg.PackageProperties.Modified = Date.UtcNow
            Pkg.Save()
            File.WriteAllBytes(FilNam, PkgStr.ToArray)
        End Sub

        ' Always written as .docx.
        Public Sub SaveAs(FileName As Object, Optional FileFormat As Object = Nothing)
            FilNam = CStr(FileName)
            If Not Path.IsPathRooted(FilNam) Then FilNam = Path.GetFullPath(FilNam)
            DocNam = Path.GetFileName(FilNam)
            RdOnly = False
            Save()
            If Me Is Application.ActDoc Then Application.WinUpd()
        End Sub

#End Region

    End Class

    Public Class DocumentProperty
        Public Property Value As Object
    End Class

    Public Class Bookmarks

        Private ReadOnly Doc As Document

        Friend Sub New(OwnDoc As Document)
            Doc = OwnDoc
        End Sub

        ' Marks the paragraphs of a Selection or Range; a bookmark of the same name moves.
        Public Function Add(Name As String, Optional Range As Object = Nothing) As Bookmark
            Dim ParFst As W.Paragraph = Doc.SelFst
            Dim ParEnd As W.Paragraph = Doc.SelLst
            If TypeOf Range Is Range Then
                ParFst = DirectCast(Range, Range).ParLst.First
                ParEnd = DirectCast(Range, Range).ParLst.Last
            End If
            Dim OldBmk As W.BookmarkStart = BmkFind(Name)
            If OldBmk IsNot Nothing Then
                For Each OldEnd In Doc.Body.Descendants(Of W.BookmarkEnd)().Where(Function(B) B.Id.Value = OldBmk.Id.Value).ToList
                    OldEnd.Remove()
                Next
                OldBmk.Remove()
            End If
            Dim NewId As Integer = 0
            For Each OneBmk In Doc.Body.Descendants(Of W.BookmarkStart)()
                NewId = Math.Max(NewId, CInt(OneBmk.Id.Value) + 1)
            Next
            ' Any name is taken here, whereas Word refuses a bookmark name that holds spaces or
            ' doesn't start with a letter and bounds a bookmark by exact characters, not whole
            ' paragraphs.
            Dim NewBeg As New W.BookmarkStart With {.Name = Name, .Id = CStr(NewId)}
            If ParFst.ParagraphProperties IsNot Nothing Then
                ParFst.ParagraphProperties.InsertAfterSelf(NewBeg)
            Else
                ParFst.PrependChild(NewBeg)
            End If
            ParEnd.AppendChild(New W.BookmarkEnd With {.Id = CStr(NewId)})
            Return New Bookmark(Doc, Name)
        End Function

        ' By name; a missing bookmark throws.
        Default Public ReadOnly Property Item(Index As Object) As Bookmark
            Get
                ' An index number is looked up as a name here, where Word takes it as a position
                ' in the collection.
                If BmkFind(CStr(Index)) Is Nothing Then Throw New COMException("The requested member of the collection does not exist.")
                Return New Bookmark(Doc, CStr(Index))
            End Get
        End Property

        Friend Function BmkFind(BmkNam As String) As W.BookmarkStart
            Return Doc.Body.Descendants(Of W.BookmarkStart)().FirstOrDefault(Function(B) String.Equals(B.Name?.Value, BmkNam, StringComparison.OrdinalIgnoreCase))
        End Function

    End Class

    Public Class Bookmark

        Private ReadOnly Doc As Document
        Public ReadOnly Property Name As String

        Friend Sub New(OwnDoc As Document, BmkNam As String)
            Doc = OwnDoc
            Name = BmkNam
        End Sub

        ' Selects the paragraphs from the one holding (or following) the start to the one holding
        ' (or preceding) the end.
        Public Sub [Select]()
            Dim BmkBeg As W.BookmarkStart = New Bookmarks(Doc).BmkFind(Name)
            If BmkBeg Is Nothing Then Throw New COMException("The requested member of the collection does not exist.")
            Dim BmkEnd = Doc.Body.Descendants(Of W.BookmarkEnd)().FirstOrDefault(Function(B) B.Id.Value = BmkBeg.Id.Value)
            Dim AllElm = Doc.Body.Descendants().ToList
            Dim ParFst As W.Paragraph = BmkBeg.Ancestors(Of W.Paragraph)().FirstOrDefault
            If ParFst Is Nothing Then ParFst = AllElm.Skip(AllElm.IndexOf(BmkBeg)).OfType(Of W.Paragraph)().First
            Dim ParEnd As W.Paragraph = ParFst
            If BmkEnd IsNot Nothing Then
                ParEnd = BmkEnd.Ancestors(Of W.Paragraph)().FirstOrDefault
                If ParEnd Is Nothing Then ParEnd = AllElm.Take(AllElm.IndexOf(BmkEnd)).OfType(Of W.Paragraph)().Last
            End If
            ' Word would select only the bookmarked text, not the whole paragraphs holding it.
            Doc.SelSet(ParFst, ParEnd, False)
        End Sub

    End Class

End Namespace
