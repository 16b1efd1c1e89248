' Stand-in for AutoCAD (not rebuilt): only what WD2CAD calls.
' Autodesk.AutoCAD.DatabaseServices: the drawing database (objects by handle), transactions,
' symbol tables, dictionaries, xdata and the stand-in's own drawing file.

Imports System.IO
Imports System.Globalization
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Geometry
Imports AcEx = Autodesk.AutoCAD.Runtime.Exception
Imports Autodesk.AutoCAD.Runtime

Namespace Autodesk.AutoCAD.DatabaseServices

#Region "Enums and values"
    Public Enum OpenMode
        ForRead = 0
        ForWrite = 1
    End Enum

    Public Enum DxfCode
        Start = 0
        ExtendedDataAsciiString = 1000
        ExtendedDataRegAppName = 1001
    End Enum

    Public Enum DwgVersion
        Current = 33
    End Enum

    Public Structure Handle
        Public ReadOnly Property Value As Long
        Public Sub New(value As Long)
            Me.Value = value
        End Sub
        Public Overrides Function ToString() As String
            Return Value.ToString("X")
        End Function
    End Structure

    Public Structure ObjectId
        Friend ReadOnly Db As Database
        Friend ReadOnly Hnd As Long

        Friend Sub New(db As Database, hnd As Long)
            Me.Db = db
            Me.Hnd = hnd
        End Sub

        Public Shared ReadOnly Property Null As ObjectId
            Get
                Return New ObjectId
            End Get
        End Property
        Public ReadOnly Property IsNull As Boolean
            Get
                Return Db Is Nothing
            End Get
        End Property
        Public ReadOnly Property IsValid As Boolean
            Get
                Return Db IsNot Nothing AndAlso Db.Objs.ContainsKey(Hnd)
            End Get
        End Property
        Public ReadOnly Property IsErased As Boolean
            Get
                Return IsValid AndAlso Db.Objs(Hnd).IsErased
            End Get
        End Property
        Public ReadOnly Property Handle As Handle
            Get
                Return New Handle(Hnd)
            End Get
        End Property
        Public ReadOnly Property Database As Database
            Get
                Return Db
            End Get
        End Property

        ' No locking or undo here: the object itself is handed out, in or out of a transaction.
        Public Function GetObject(mode As OpenMode) As DBObject
            If Not IsValid Then Throw New AcEx(ErrorStatus.NullObjectId)
            Dim Obj As DBObject = Db.Objs(Hnd)
            If Obj.IsErased Then Throw New AcEx(ErrorStatus.WasErased)
            Return Obj
        End Function

        Public Shared Operator =(a As ObjectId, b As ObjectId) As Boolean
            Return a.Db Is b.Db AndAlso a.Hnd = b.Hnd
        End Operator
        Public Shared Operator <>(a As ObjectId, b As ObjectId) As Boolean
            Return Not a = b
        End Operator
        Public Overrides Function Equals(obj As Object) As Boolean
            Return TypeOf obj Is ObjectId AndAlso CType(obj, ObjectId) = Me
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return Hnd.GetHashCode
        End Function
        Public Overrides Function ToString() As String
            Return "(" & Hnd.ToString & ")"
        End Function
    End Structure

    Public Structure TypedValue
        Public ReadOnly Property TypeCode As Short
        Public ReadOnly Property Value As Object
        Public Sub New(typeCode As Integer, value As Object)
            Me.TypeCode = CShort(typeCode)
            Me.Value = value
        End Sub
        Public Overrides Function ToString() As String
            Return "(" & TypeCode & "," & Convert.ToString(Value, CultureInfo.InvariantCulture) & ")"
        End Function
    End Structure

    Public Class ResultBuffer
        Implements IEnumerable, IDisposable
        Private Vals As New List(Of TypedValue)
        Public Sub New()
        End Sub
        Public Sub New(ParamArray values As TypedValue())
            Vals.AddRange(values)
        End Sub
        Public Sub Add(value As TypedValue)
            Vals.Add(value)
        End Sub
        Public Function AsArray() As TypedValue()
            Return Vals.ToArray
        End Function
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Vals.GetEnumerator
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Structure Extents3d
        Public ReadOnly Property MinPoint As Point3d
        Public ReadOnly Property MaxPoint As Point3d
        Public Sub New(min As Point3d, max As Point3d)
            MinPoint = min
            MaxPoint = max
        End Sub
        ' Box around a set of points.
        Friend Shared Function Around(pts As IEnumerable(Of Point3d)) As Extents3d
            Dim L = pts.ToList
            Return New Extents3d(New Point3d(L.Min(Function(p) p.X), L.Min(Function(p) p.Y), L.Min(Function(p) p.Z)),
                                 New Point3d(L.Max(Function(p) p.X), L.Max(Function(p) p.Y), L.Max(Function(p) p.Z)))
        End Function
    End Structure
#End Region

#Region "Services and transactions"
    Public Class HostApplicationServices
        Private Shared Cur As New HostApplicationServices
        Private Shared WrkDbs As Database
        Public Shared ReadOnly Property Current As HostApplicationServices
            Get
                Return Cur
            End Get
        End Property
        Public ReadOnly Property UserRegistryProductRootKey As String
            Get
                ' A fixed key in this stub, whatever the installation. AutoCAD returns the
                ' registry key of the running product and language.
                Return "Software\Autodesk\AutoCAD\R25.1\ACAD-9101:409"
            End Get
        End Property
        ' The active drawing's database unless one was set.
        Public Shared Property WorkingDatabase As Database
            Get
                If WrkDbs IsNot Nothing Then Return WrkDbs
                Dim Doc = ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
                Return If(Doc Is Nothing, Nothing, Doc.Database)
            End Get
            Set(value As Database)
                WrkDbs = value
            End Set
        End Property
    End Class

    Public Class TransactionManager
        Friend Stk As New List(Of Transaction)
        Friend Sub New()
        End Sub
        Public Function StartTransaction() As Transaction
            Dim Trn As New Transaction(Me)
            Stk.Add(Trn)
            Return Trn
        End Function
        Public ReadOnly Property TopTransaction As Transaction
            Get
                Return If(Stk.Count = 0, Nothing, Stk(Stk.Count - 1))
            End Get
        End Property
    End Class

    ' No undo: Abort and Dispose without Commit keep every change.
    Public Class Transaction
        Implements IDisposable
        Private Mgr As TransactionManager
        Friend Sub New(mgr As TransactionManager)
            Me.Mgr = mgr
        End Sub
        Public Function GetObject(id As ObjectId, mode As OpenMode) As DBObject
            Return id.GetObject(mode)
        End Function
        ''' <summary>
        ''' An empty body: the transaction does not take charge of the new object, so an abort or a
        ''' dispose without commit leaves it in the drawing. In AutoCAD, such an object is removed
        ''' on abort.
        ''' </summary>
        Public Sub AddNewlyCreatedDBObject(obj As DBObject, add As Boolean)
        End Sub
        ''' <summary>
        ''' Any open transaction can be committed here, whatever its place in the stack. AutoCAD
        ''' requires the innermost (top) transaction to be ended first.
        ''' </summary>
        Public Sub Commit()
            Mgr.Stk.Remove(Me)
        End Sub
        Public Sub Abort()
            Mgr.Stk.Remove(Me)
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Mgr.Stk.Remove(Me)
        End Sub
    End Class
#End Region

#Region "Database"
    Public Class Database
        Implements IDisposable

        Friend Objs As New Dictionary(Of Long, DBObject)
        Friend NxtHnd As Long = 1
        ' Handles of the root objects (same numbers in every drawing).
        Friend Const BlkTblHnd As Long = 1, LayTblHnd As Long = 2, StyTblHnd As Long = 3, RegTblHnd As Long = 4, NodHnd As Long = 5

        Public ReadOnly Property TransactionManager As New TransactionManager
        Public Property Filename As String = ""
        Public Property Cecolor As Color = Color.FromColorIndex(ColorMethod.ByLayer, 256)

        ''' <summary>
        ''' The noDocument flag is ignored. With buildDefaultDrawing False there are no tables at
        ''' all, so only ReadDwgFile makes such a database usable.
        ''' </summary>
        Public Sub New(buildDefaultDrawing As Boolean, noDocument As Boolean)
            If buildDefaultDrawing Then BuildDefault()
        End Sub

        Private Sub BuildDefault()
            AddRoot(New BlockTable, BlkTblHnd)
            AddRoot(New LayerTable, LayTblHnd)
            AddRoot(New TextStyleTable, StyTblHnd)
            AddRoot(New RegAppTable, RegTblHnd)
            AddRoot(New DBDictionary, NodHnd)
            NxtHnd = 16
            Dim BlkTbl = CType(Objs(BlkTblHnd), BlockTable)
            BlkTbl.Add(New BlockTableRecord With {.Name = BlockTableRecord.ModelSpace})
            BlkTbl.Add(New BlockTableRecord With {.Name = BlockTableRecord.PaperSpace})
            CType(Objs(LayTblHnd), LayerTable).Add(New LayerTableRecord With {.Name = "0", .Color = Color.FromColorIndex(ColorMethod.ByAci, 7)})
            CType(Objs(StyTblHnd), TextStyleTable).Add(New TextStyleTableRecord With {.Name = "Standard"})
            CType(Objs(RegTblHnd), RegAppTable).Add(New RegAppTableRecord With {.Name = "ACAD"})
            Dim Nod = CType(Objs(NodHnd), DBDictionary)
            Dim TblDic As New DBDictionary
            Nod.SetAt("ACAD_TABLESTYLE", TblDic)
            TblDic.SetAt("Standard", New TableStyle)
        End Sub

        Private Sub AddRoot(obj As DBObject, hnd As Long)
            obj.Db = Me
            obj.Hnd = hnd
            Objs(hnd) = obj
        End Sub

        ' Makes an object resident: gives it the next handle and its owner.
        Friend Function AddObj(obj As DBObject, owner As DBObject) As ObjectId
            If obj.Db Is Nothing Then
                obj.Db = Me
                obj.Hnd = NxtHnd
                NxtHnd += 1
                Objs(obj.Hnd) = obj
            End If
            obj.OwnHnd = owner.Hnd
            Return obj.ObjectId
        End Function

        Private Function Id(hnd As Long) As ObjectId
            Return New ObjectId(Me, hnd)
        End Function
        Public ReadOnly Property BlockTableId As ObjectId
            Get
                Return Id(BlkTblHnd)
            End Get
        End Property
        Public ReadOnly Property LayerTableId As ObjectId
            Get
                Return Id(LayTblHnd)
            End Get
        End Property
        Public ReadOnly Property TextStyleTableId As ObjectId
            Get
                Return Id(StyTblHnd)
            End Get
        End Property
        Public ReadOnly Property RegAppTableId As ObjectId
            Get
                Return Id(RegTblHnd)
            End Get
        End Property
        Public ReadOnly Property NamedObjectsDictionaryId As ObjectId
            Get
                Return Id(NodHnd)
            End Get
        End Property
        Public ReadOnly Property TableStyleDictionaryId As ObjectId
            Get
                Return CType(Objs(NodHnd), DBDictionary)("ACAD_TABLESTYLE")
            End Get
        End Property
        Public ReadOnly Property LayerZero As ObjectId
            Get
                Return CType(Objs(LayTblHnd), LayerTable)("0")
            End Get
        End Property
        Public ReadOnly Property CurrentSpaceId As ObjectId
            Get
                ' Always model space in this stub. AutoCAD gives the paper space block when a
                ' layout is current.
                Return CType(Objs(BlkTblHnd), BlockTable)(BlockTableRecord.ModelSpace)
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

#Region "Drawing file"
        ' The stand-in's own text format: "AC1032", a header line, then each object as
        ' "OBJ <class> <handle> <owner>" followed by "key=value" lines, ended by "END".
        Public Sub SaveAs(fileName As String, version As DwgVersion)
            Dim W As New List(Of String) From {"AC1032", "DB " & NxtHnd & " " & Filer.ColStr(Cecolor)}
            For Each Obj In Objs.Values
                W.Add("OBJ " & Obj.GetType.Name & " " & Obj.Hnd & " " & Obj.OwnHnd)
                Dim F As New Filer
                Obj.SaveTo(F)
                W.AddRange(F.Lines)
                W.Add("END")
            Next
            File.WriteAllLines(fileName, W)
            Me.Filename = Path.GetFullPath(fileName)
        End Sub

        ''' <summary>
        ''' The share mode, code-page flag and password are ignored. A real DWG file fails the
        ''' header check with BadDwgFile, since only files written by SaveAs are understood.
        ''' </summary>
        Public Sub ReadDwgFile(fileName As String, mode As FileShare, allowCPConversion As Boolean, password As String)
            If Not File.Exists(fileName) Then Throw New AcEx(ErrorStatus.FileNotFound)
            Dim L As String() = File.ReadAllLines(fileName)
            If L.Length < 2 OrElse L(0) <> "AC1032" OrElse Not L(1).StartsWith("DB ") Then Throw New AcEx(ErrorStatus.BadDwgFile)
            Objs.Clear()
            Dim Hdr As String() = L(1).Split(" "c)
            NxtHnd = CLng(Hdr(1))
            Cecolor = Filer.StrCol(Hdr(2))
            Dim Obj As DBObject = Nothing
            For I As Integer = 2 To L.Length - 1
                If L(I).StartsWith("OBJ ") Then
                    Dim P As String() = L(I).Split(" "c)
                    Obj = CType(Activator.CreateInstance(Type.GetType(GetType(DBObject).Namespace & "." & P(1)), True), DBObject)
                    Obj.Db = Me
                    Obj.Hnd = CLng(P(2))
                    Obj.OwnHnd = CLng(P(3))
                    Objs(Obj.Hnd) = Obj
                ElseIf L(I) = "END" Then
                    Obj = Nothing
                ElseIf Obj IsNot Nothing Then
                    Dim K As Integer = L(I).IndexOf("="c)
                    Obj.LoadFrom(L(I).Substring(0, K), Filer.UnEsc(L(I).Substring(K + 1)))
                End If
            Next
            Me.Filename = Path.GetFullPath(fileName)
        End Sub
#End Region
    End Class

    ' Writes and reads the values of one object in the drawing file.
    Friend Class Filer
        Friend Lines As New List(Of String)
        Friend Sub Put(key As String, value As Object)
            Lines.Add(key & "=" & Esc(Convert.ToString(value, CultureInfo.InvariantCulture)))
        End Sub
        Friend Shared Function Esc(s As String) As String
            Return s.Replace("%", "%25").Replace(vbCr, "%0D").Replace(vbLf, "%0A")
        End Function
        Friend Shared Function UnEsc(s As String) As String
            Return s.Replace("%0A", vbLf).Replace("%0D", vbCr).Replace("%25", "%")
        End Function
        Friend Shared Function NumStr(v As Double) As String
            Return v.ToString("R", CultureInfo.InvariantCulture)
        End Function
        Friend Shared Function Num(s As String) As Double
            Return Double.Parse(s, CultureInfo.InvariantCulture)
        End Function
        Friend Shared Function PntStr(p As Point3d) As String
            Return String.Format(CultureInfo.InvariantCulture, "{0:R},{1:R},{2:R}", p.X, p.Y, p.Z)
        End Function
        Friend Shared Function StrPnt(s As String) As Point3d
            Dim P As String() = s.Split(","c)
            Return New Point3d(Num(P(0)), Num(P(1)), Num(P(2)))
        End Function
        Friend Shared Function ColStr(c As Color) As String
            Return CInt(c.ColorMethod) & "/" & c.ColorIndex
        End Function
        Friend Shared Function StrCol(s As String) As Color
            Dim P As String() = s.Split("/"c)
            Return Color.FromColorIndex(CType(CInt(P(0)), ColorMethod), CShort(P(1)))
        End Function
        ' A typed value as "<code>|<type letter>|<value>".
        Friend Shared Function TvStr(v As TypedValue) As String
            Dim T As String = "S"
            If TypeOf v.Value Is Double Then
                T = "D"
            ElseIf TypeOf v.Value Is Short Then
                T = "H"
            ElseIf TypeOf v.Value Is Integer Then
                T = "I"
            ElseIf TypeOf v.Value Is Long Then
                T = "L"
            End If
            Return v.TypeCode & "|" & T & "|" & Convert.ToString(v.Value, CultureInfo.InvariantCulture)
        End Function
        Friend Shared Function StrTv(s As String) As TypedValue
            Dim P As String() = s.Split(New Char() {"|"c}, 3)
            Dim V As Object = P(2)
            Select Case P(1)
                Case "D" : V = Num(P(2))
                Case "H" : V = Short.Parse(P(2))
                Case "I" : V = Integer.Parse(P(2))
                Case "L" : V = Long.Parse(P(2))
            End Select
            Return New TypedValue(CInt(P(0)), V)
        End Function
    End Class
#End Region

#Region "Objects"
    Public MustInherit Class DBObject
        Implements IDisposable

        Friend Db As Database
        Friend Hnd As Long
        Friend OwnHnd As Long
        Friend Erased As Boolean
        ' Xdata per registered application, in the order set.
        Friend XDat As New List(Of KeyValuePair(Of String, List(Of TypedValue)))

        Public ReadOnly Property ObjectId As ObjectId
            Get
                Return If(Db Is Nothing, ObjectId.Null, New ObjectId(Db, Hnd))
            End Get
        End Property
        Public ReadOnly Property Handle As Handle
            Get
                Return New Handle(Hnd)
            End Get
        End Property
        Public ReadOnly Property Database As Database
            Get
                Return Db
            End Get
        End Property
        Public ReadOnly Property OwnerId As ObjectId
            Get
                Return If(Db Is Nothing, ObjectId.Null, New ObjectId(Db, OwnHnd))
            End Get
        End Property
        Public ReadOnly Property IsErased As Boolean
            Get
                Return Erased
            End Get
        End Property
        Public Sub [Erase]()
            Erased = True
        End Sub

        ' All applications' records, each starting with (1001, app).
        Public Property XData As ResultBuffer
            Get
                If XDat.Count = 0 Then Return Nothing
                Dim Rb As New ResultBuffer
                For Each Grp In XDat
                    Rb.Add(New TypedValue(DxfCode.ExtendedDataRegAppName, Grp.Key))
                    For Each V In Grp.Value : Rb.Add(V) : Next
                Next
                Return Rb
            End Get
            ' Merges per application; an application with no values left loses its xdata. An
            ' application missing from the RegAppTable is refused, as AutoCAD refuses it.
            Set(value As ResultBuffer)
                If value Is Nothing Then Return
                Dim App As String = Nothing
                Dim Grp As List(Of TypedValue) = Nothing
                Dim Grps As New List(Of KeyValuePair(Of String, List(Of TypedValue)))
                For Each V As TypedValue In value.AsArray
                    If V.TypeCode = DxfCode.ExtendedDataRegAppName Then
                        App = CStr(V.Value)
                        Grp = New List(Of TypedValue)
                        Grps.Add(New KeyValuePair(Of String, List(Of TypedValue))(App, Grp))
                    ElseIf Grp IsNot Nothing Then
                        Grp.Add(V)
                    End If
                Next
                For Each G In Grps
                    If Db IsNot Nothing AndAlso Not CType(Db.Objs(Database.RegTblHnd), RegAppTable).Has(G.Key) Then
                        Throw New AcEx(ErrorStatus.RegappIdNotFound)
                    End If
                Next
                For Each G In Grps
                    Dim Idx As Integer = XDat.FindIndex(Function(x) String.Equals(x.Key, G.Key, StringComparison.OrdinalIgnoreCase))
                    If G.Value.Count = 0 Then
                        If Idx >= 0 Then XDat.RemoveAt(Idx)
                    ElseIf Idx >= 0 Then
                        XDat(Idx) = G
                    Else
                        XDat.Add(G)
                    End If
                Next
            End Set
        End Property

        Public Function GetXDataForApplication(applicationName As String) As ResultBuffer
            For Each Grp In XDat
                If String.Equals(Grp.Key, applicationName, StringComparison.OrdinalIgnoreCase) Then
                    Dim Rb As New ResultBuffer(New TypedValue(DxfCode.ExtendedDataRegAppName, Grp.Key))
                    For Each V In Grp.Value : Rb.Add(V) : Next
                    Return Rb
                End If
            Next
            Return Nothing
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ' The drawing file's values of this object.
        Friend Overridable Sub SaveTo(F As Filer)
            If Erased Then F.Put("erased", 1)
            For Each Grp In XDat
                F.Put("xapp", Grp.Key)
                For Each V In Grp.Value : F.Put("xval", Filer.TvStr(V)) : Next
            Next
        End Sub
        Friend Overridable Sub LoadFrom(key As String, value As String)
            Select Case key
                Case "erased" : Erased = True
                Case "xapp" : XDat.Add(New KeyValuePair(Of String, List(Of TypedValue))(value, New List(Of TypedValue)))
                Case "xval" : XDat(XDat.Count - 1).Value.Add(Filer.StrTv(value))
            End Select
        End Sub
    End Class

    Public Class DBDictionary
        Inherits DBObject
        Friend Ents As New List(Of KeyValuePair(Of String, Long))

        Public Function Contains(entryName As String) As Boolean
            Return Ents.Exists(Function(e) String.Equals(e.Key, entryName, StringComparison.OrdinalIgnoreCase) AndAlso Not Db.Objs(e.Value).IsErased)
        End Function
        ''' <summary>
        ''' A replaced entry is only dropped from the list; its old object stays in Objs, unerased.
        ''' AutoCAD erases the object that an entry with the same key held.
        ''' </summary>
        Public Function SetAt(searchKey As String, newValue As DBObject) As ObjectId
            If Db Is Nothing Then Throw New AcEx(ErrorStatus.NotInDatabase)
            Ents.RemoveAll(Function(e) String.Equals(e.Key, searchKey, StringComparison.OrdinalIgnoreCase))
            Dim Id As ObjectId = Db.AddObj(newValue, Me)
            Ents.Add(New KeyValuePair(Of String, Long)(searchKey, Id.Hnd))
            Return Id
        End Function
        Default Public ReadOnly Property Item(key As String) As ObjectId
            Get
                For Each E In Ents
                    If String.Equals(E.Key, key, StringComparison.OrdinalIgnoreCase) AndAlso Not Db.Objs(E.Value).IsErased Then Return New ObjectId(Db, E.Value)
                Next
                Throw New AcEx(ErrorStatus.KeyNotFound)
            End Get
        End Property

        Friend Overrides Sub SaveTo(F As Filer)
            MyBase.SaveTo(F)
            For Each E In Ents : F.Put("entry", E.Value & "|" & E.Key) : Next
        End Sub
        Friend Overrides Sub LoadFrom(key As String, value As String)
            If key = "entry" Then
                Dim P As String() = value.Split(New Char() {"|"c}, 2)
                Ents.Add(New KeyValuePair(Of String, Long)(P(1), CLng(P(0))))
            Else
                MyBase.LoadFrom(key, value)
            End If
        End Sub
    End Class
#End Region

#Region "Symbol tables"
    Public MustInherit Class SymbolTable
        Inherits DBObject
        Implements IEnumerable(Of ObjectId)
        Friend Recs As New List(Of Long)

        Private Function Find(name As String) As Long
            For Each H In Recs
                Dim R = CType(Db.Objs(H), SymbolTableRecord)
                If Not R.IsErased AndAlso String.Equals(R.Name, name, StringComparison.OrdinalIgnoreCase) Then Return H
            Next
            Return 0
        End Function
        Public Function Has(key As String) As Boolean
            Return Find(key) <> 0
        End Function
        Default Public ReadOnly Property Item(key As String) As ObjectId
            Get
                Dim H As Long = Find(key)
                If H = 0 Then Throw New AcEx(ErrorStatus.KeyNotFound)
                Return New ObjectId(Db, H)
            End Get
        End Property
        Public Function Add(value As SymbolTableRecord) As ObjectId
            If Db Is Nothing Then Throw New AcEx(ErrorStatus.NotInDatabase)
            If Has(value.Name) Then Throw New AcEx(ErrorStatus.DuplicateRecordName)
            Dim Id As ObjectId = Db.AddObj(value, Me)
            Recs.Add(Id.Hnd)
            Return Id
        End Function
        Public Function GetEnumerator() As IEnumerator(Of ObjectId) Implements IEnumerable(Of ObjectId).GetEnumerator
            Return Recs.Where(Function(h) Not Db.Objs(h).IsErased).Select(Function(h) New ObjectId(Db, h)).ToList.GetEnumerator
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

        Friend Overrides Sub SaveTo(F As Filer)
            MyBase.SaveTo(F)
            F.Put("recs", String.Join(",", Recs))
        End Sub
        Friend Overrides Sub LoadFrom(key As String, value As String)
            If key = "recs" Then
                If value.Length > 0 Then Recs.AddRange(value.Split(","c).Select(Function(s) CLng(s)))
            Else
                MyBase.LoadFrom(key, value)
            End If
        End Sub
    End Class

    Public Class BlockTable
        Inherits SymbolTable
    End Class
    Public Class LayerTable
        Inherits SymbolTable
    End Class
    Public Class TextStyleTable
        Inherits SymbolTable
    End Class
    Public Class RegAppTable
        Inherits SymbolTable
    End Class

    Public MustInherit Class SymbolTableRecord
        Inherits DBObject
        Public Property Name As String = ""
        Friend Overrides Sub SaveTo(F As Filer)
            MyBase.SaveTo(F)
            F.Put("name", Name)
        End Sub
        Friend Overrides Sub LoadFrom(key As String, value As String)
            If key = "name" Then Name = value Else MyBase.LoadFrom(key, value)
        End Sub
    End Class

    Public Class BlockTableRecord
        Inherits SymbolTableRecord
        Implements IEnumerable(Of ObjectId)
        Public Const ModelSpace As String = "*Model_Space"
        Public Const PaperSpace As String = "*Paper_Space"
        Friend Ents As New List(Of Long)

        Public ReadOnly Property IsLayout As Boolean
            Get
                Return Name.StartsWith(ModelSpace, StringComparison.OrdinalIgnoreCase) OrElse Name.StartsWith(PaperSpace, StringComparison.OrdinalIgnoreCase)
            End Get
        End Property
        Public Function AppendEntity(entity As Entity) As ObjectId
            If Db Is Nothing Then Throw New AcEx(ErrorStatus.NotInDatabase)
            Dim Id As ObjectId = Db.AddObj(entity, Me)
            Ents.Add(Id.Hnd)
            ' A table draws through an anonymous block of its own, as in AutoCAD.
            If TypeOf entity Is Table Then CType(entity, Table).BtrId = CType(Db.Objs(Database.BlkTblHnd), BlockTable).Add(New BlockTableRecord With {.Name = "*T" & Id.Hnd})
            Return Id
        End Function
        ' The entities not erased.
        Friend Function Entities() As List(Of Entity)
            Return Ents.Select(Function(h) CType(Db.Objs(h), Entity)).Where(Function(e) Not e.IsErased).ToList
        End Function
        Public Function GetEnumerator() As IEnumerator(Of ObjectId) Implements IEnumerable(Of ObjectId).GetEnumerator
            Return Entities.Select(Function(e) e.ObjectId).ToList.GetEnumerator
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

        Friend Overrides Sub SaveTo(F As Filer)
            MyBase.SaveTo(F)
            F.Put("ents", String.Join(",", Ents))
        End Sub
        Friend Overrides Sub LoadFrom(key As String, value As String)
            If key = "ents" Then
                If value.Length > 0 Then Ents.AddRange(value.Split(","c).Select(Function(s) CLng(s)))
            Else
                MyBase.LoadFrom(key, value)
            End If
        End Sub
    End Class

    Public Class LayerTableRecord
        Inherits SymbolTableRecord
        Public Property Color As Color = Color.FromColorIndex(ColorMethod.ByAci, 7)
        Friend Overrides Sub SaveTo(F As Filer)
            MyBase.SaveTo(F)
            F.Put("color", Filer.ColStr(Color))
        End Sub
        Friend Overrides Sub LoadFrom(key As String, value As String)
            If key = "color" Then Color = Filer.StrCol(value) Else MyBase.LoadFrom(key, value)
        End Sub
    End Class

    Public Class TextStyleTableRecord
        Inherits SymbolTableRecord
        Public Property TextSize As Double
        Friend Overrides Sub SaveTo(F As Filer)
            MyBase.SaveTo(F)
            F.Put("size", TextSize)
        End Sub
        Friend Overrides Sub LoadFrom(key As String, value As String)
            If key = "size" Then TextSize = Filer.Num(value) Else MyBase.LoadFrom(key, value)
        End Sub
    End Class

    Public Class RegAppTableRecord
        Inherits SymbolTableRecord
    End Class

    ' The editor's view (not kept in the drawing).
    Public Class ViewTableRecord
        Inherits SymbolTableRecord
        Public Property CenterPoint As Point2d
        Public Property Height As Double = 10
        Public Property Width As Double = 16
    End Class
#End Region

End Namespace
