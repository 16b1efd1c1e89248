' Stand-in for AutoCAD (not rebuilt): only what WD2CAD calls.
' Autodesk.AutoCAD.ApplicationServices: documents, system variables, dialogs, menus, and the
' late-bound ActiveX objects (AcadApplication, AcadDocument) with the WMF export.

Imports System.IO
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports AcEx = Autodesk.AutoCAD.Runtime.Exception

Namespace Autodesk.AutoCAD.ApplicationServices.Core

    Public NotInheritable Class Application
        Private Shared DocMgr As New DocumentCollection
        Private Shared SysVar As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
            {"ACADPREFIX", ""}, {"COLORTHEME", CShort(1)}, {"MODEMACRO", ""}}

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property DocumentManager As DocumentCollection
            Get
                Return DocMgr
            End Get
        End Property
        Public Shared ReadOnly Property Version As Version
            Get
                ' Always 25.1 in this stub, whatever is running, unlike AutoCAD, where the version
                ' reflects the running release.
                Return New Version(25, 1)
            End Get
        End Property

        ' The drawing's name variables follow the active document; the rest are kept here.
        Public Shared Function GetSystemVariable(name As String) As Object
            Dim Doc As Document = DocMgr.MdiActiveDocument
            Dim Fil As String = If(Doc Is Nothing, "", Doc.Database.Filename)
            Select Case name.ToUpper
                Case "DWGTITLED" : Return CShort(If(Fil = "", 0, 1))
                Case "DWGPREFIX" : Return If(Fil = "", Directory.GetCurrentDirectory, Path.GetDirectoryName(Fil)) & "\"
                Case "DWGNAME" : Return If(Doc Is Nothing, "", Path.GetFileName(Doc.Name))
            End Select
            If Not SysVar.ContainsKey(name) Then Throw New AcEx(Runtime.ErrorStatus.InvalidInput)
            Return SysVar(name)
        End Function
        Public Shared Sub SetSystemVariable(name As String, value As Object)
            ' Any name is stored with any value, even one not in the table, so a later get returns
            ' it. AutoCAD instead refuses unknown variables and values out of range.
            SysVar(name) = value
        End Sub
    End Class

End Namespace

Namespace Autodesk.AutoCAD.ApplicationServices

    Public NotInheritable Class Application
        Private Shared AcdApp As New AcadApplication

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property DocumentManager As DocumentCollection
            Get
                Return Core.Application.DocumentManager
            End Get
        End Property
        Public Shared ReadOnly Property AcadApplication As Object
            Get
                Return AcdApp
            End Get
        End Property

        Public Shared Function ShowModalDialog(formToShow As System.Windows.Forms.Form) As System.Windows.Forms.DialogResult
            Return formToShow.ShowDialog()
        End Function

        ' A file that exists adds a menu group named after it; a missing one only prints.
        Public Shared Sub LoadPartialMenu(fileName As String)
            If Not File.Exists(fileName) Then
                Console.Out.Write(vbLf & "Unable to load customization file """ & fileName & """" & vbLf)
                Return
            End If
            AcdApp.MenuGroups.Add(New AcadMenuGroup(Path.GetFileNameWithoutExtension(fileName)))
        End Sub
    End Class

    Public Delegate Sub DocumentCollectionEventHandler(sender As Object, e As DocumentCollectionEventArgs)

    Public Class DocumentCollectionEventArgs
        Inherits EventArgs
        Public ReadOnly Property Document As Document
        Friend Sub New(doc As Document)
            Document = doc
        End Sub
    End Class

    Public Class DocumentCollection
        Private Docs As New List(Of Document)
        Private UntCnt As Integer
        Private ActDoc As Document

        Public Event DocumentCreated As DocumentCollectionEventHandler

        Friend Sub New()
        End Sub

        Public Property MdiActiveDocument As Document
            Get
                Return ActDoc
            End Get
            Set(value As Document)
                ActDoc = value
            End Set
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return Docs.Count
            End Get
        End Property

        ' As in AutoCAD, DocumentCreated comes before the new drawing becomes the active one.
        Private Function Made(doc As Document) As Document
            Docs.Add(doc)
            RaiseEvent DocumentCreated(Me, New DocumentCollectionEventArgs(doc))
            ActDoc = doc
            Return doc
        End Function

        ' A new untitled drawing, DrawingN.dwg.
        Public Function Add(templateFileName As String) As Document
            UntCnt += 1
            ' The template argument is ignored: the new drawing always gets this stub's default
            ' tables. AutoCAD builds the new drawing from the given template.
            Return Made(New Document(New Database(True, False), "Drawing" & UntCnt & ".dwg"))
        End Function

        ''' <summary>
        ''' The read-only flag is ignored, so the document is writable either way, unlike AutoCAD.
        ''' The empty untitled name means Name shows the file path read in.
        ''' </summary>
        Public Function Open(fileName As String, forReadOnly As Boolean) As Document
            Dim Dbs As New Database(False, False)
            Dbs.ReadDwgFile(fileName, FileShare.Read, False, Nothing)
            Return Made(New Document(Dbs, ""))
        End Function

        ' [stub] Takes a document out; the last remaining one becomes active.
        Public Sub Close(doc As Document)
            Docs.Remove(doc)
            If ActDoc Is doc Then ActDoc = If(Docs.Count = 0, Nothing, Docs(Docs.Count - 1))
        End Sub
    End Class

    Public Class Document
        Public ReadOnly Property Database As Database
        Public ReadOnly Property Editor As Editor
        Private UntNam As String
        Private AcdDoc As AcadDocument

        Friend Sub New(dbs As Database, untitled As String)
            Database = dbs
            UntNam = untitled
            Editor = New Editor(Me)
            AcdDoc = New AcadDocument(Me)
        End Sub

        ' The full path, or DrawingN.dwg while untitled.
        Public ReadOnly Property Name As String
            Get
                Return If(Database.Filename = "", UntNam, Database.Filename)
            End Get
        End Property
        Public ReadOnly Property AcadDocument As Object
            Get
                Return AcdDoc
            End Get
        End Property

        Public Sub CloseAndSave(fileName As String)
            Database.SaveAs(fileName, DwgVersion.Current)
            CloseAndDiscard()
        End Sub
        Public Sub CloseAndDiscard()
            Core.Application.DocumentManager.Close(Me)
        End Sub
    End Class

#Region "ActiveX objects (late bound)"
    Public Class AcadMenuGroup
        Public ReadOnly Property Name As String
        Friend Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    ' AutoCAD's automation object; CreateObject finds it by its ProgId. Every instance works on
    ' the one DocumentManager of this process.
    <ComVisible(True), ProgId("AutoCAD.Application.25")>
    Public Class AcadApplication
        Public Property Visible As Boolean = True
        Public ReadOnly Property MenuGroups As New List(Of AcadMenuGroup)
        Public ReadOnly Property Documents As New AcadDocuments
        ''' <summary>
        ''' An empty body: nothing is closed and no document is touched, unlike AutoCAD's Quit,
        ''' which ends the application.
        ''' </summary>
        Public Sub Quit()
        End Sub
    End Class

    Public Class AcadDocuments
        ''' <summary>
        ''' The ReadOnly argument is never looked at. The drawing opens through the shared
        ''' DocumentManager and becomes the active document.
        ''' </summary>
        Public Function Open(Name As String, Optional [ReadOnly] As Object = Nothing) As Object
            Return Core.Application.DocumentManager.Open(Name, False).AcadDocument
        End Function
    End Class

    Public Class AcadDocument
        Private Doc As Document
        Friend Sub New(doc As Document)
            Me.Doc = doc
        End Sub

        ' The editor's implied selection.
        Public ReadOnly Property ActiveSelectionSet As Object
            Get
                Return New SelectionSet(Doc.Editor.ImpliedIds)
            End Get
        End Property

        ' Saves to its own file when asked, then closes.
        Public Sub Close(Optional SaveChanges As Object = Nothing, Optional FileName As Object = Nothing)
            If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) Then
                Doc.Database.SaveAs(If(FileName Is Nothing, Doc.Name, CStr(FileName)), DwgVersion.Current)
            End If
            Doc.CloseAndDiscard()
        End Sub

        ' "WMF" writes FileName & ".wmf" with the text of the set's TEXT/MTEXT entities.
        Public Sub Export(FileName As String, Extension As String, SelectionSet As Object)
            If Not String.Equals(Extension, "WMF", StringComparison.OrdinalIgnoreCase) Then Throw New COMException("Invalid argument Extension in Export")
            Dim Txts As New List(Of MText)
            For Each Id In CType(SelectionSet, SelectionSet).GetObjectIds
                If Id.IsValid AndAlso Not Id.IsErased AndAlso TypeOf Id.GetObject(OpenMode.ForRead) Is MText Then Txts.Add(CType(Id.GetObject(OpenMode.ForRead), MText))
            Next
            WmfWriter.Write(FileName & ".wmf", Txts)
        End Sub
    End Class
#End Region

End Namespace

Namespace Autodesk.AutoCAD.GraphicsInterface
    ' Nothing of this namespace is used; it exists for the plug-in's Imports.
    Public MustInherit Class Drawable
    End Class
End Namespace
