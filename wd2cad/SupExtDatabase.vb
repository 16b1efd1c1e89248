Option Explicit On

Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Core.Application

Public Module SupExtDatabase

#Region " Active "

    ''' <summary>
    ''' The active document's database, Nothing when no document is open.
    ''' </summary>
    Public ReadOnly Property ActDbs As Database
        Get
            Dim ActDoc As Autodesk.AutoCAD.ApplicationServices.Document = Acad.DocumentManager.MdiActiveDocument
            If ActDoc Is Nothing Then Return Nothing
            Return ActDoc.Database
        End Get
    End Property

    ''' <summary>
    ''' The caller's open (top) transaction of the active database.
    ''' </summary>
    Public ReadOnly Property ActTrn As Transaction
        Get
            Return ActDbs.TransactionManager.TopTransaction
        End Get
    End Property

    ''' <summary>
    ''' The current space, opened for write in the top transaction.
    ''' </summary>
    Public ReadOnly Property ActSpc As BlockTableRecord
        Get
            Return ActTrn.GetObject(ActDbs.CurrentSpaceId, OpenMode.ForWrite)
        End Get
    End Property

#End Region

#Region " Tables "

    ' ===================================================================
    ' All of these work in the database's top transaction (the caller's)
    ' ===================================================================

    ''' <summary>
    ''' A new empty block definition named BlkNam.
    ''' </summary>
    Public Function BlockAdd(Dbs As Database, BlkNam As String) As ObjectId
        Dim Trn As Transaction = Dbs.TransactionManager.TopTransaction
        Dim BlkTbl As BlockTable = Trn.GetObject(Dbs.BlockTableId, OpenMode.ForWrite)
        Dim BlkRec As New BlockTableRecord
        BlkRec.Name = BlkNam
        Dim BlkOid As ObjectId = BlkTbl.Add(BlkRec)
        Trn.AddNewlyCreatedDBObject(BlkRec, True)
        Return BlkOid
    End Function

    ''' <summary>
    ''' The layer LayNam, created when missing with colour index LayClr (-1 keeps the default).
    ''' </summary>
    Public Function LayerAdd(Dbs As Database, LayNam As String, LayClr As Integer) As ObjectId
        Dim Trn As Transaction = Dbs.TransactionManager.TopTransaction
        Dim LayTbl As LayerTable = Trn.GetObject(Dbs.LayerTableId, OpenMode.ForRead)
        If LayTbl.Has(LayNam) Then Return LayTbl(LayNam)
        LayTbl = Trn.GetObject(Dbs.LayerTableId, OpenMode.ForWrite)
        Dim LayRec As New LayerTableRecord
        LayRec.Name = LayNam
        If LayClr >= 0 Then LayRec.Color = Color.FromColorIndex(ColorMethod.ByAci, CShort(LayClr))
        Dim LayOid As ObjectId = LayTbl.Add(LayRec)
        Trn.AddNewlyCreatedDBObject(LayRec, True)
        Return LayOid
    End Function

    ' ===================================================================
    ' Name lists: XrfInc True keeps the names an xref brings ("xref|name")
    ' ===================================================================

    Public Function LayerList(Dbs As Database, XrfInc As Boolean) As List(Of String)
        Dim NamLst As New List(Of String)
        Dim LayTbl As LayerTable = Dbs.LayerTableId.GetObject(OpenMode.ForRead)
        For Each LayOid As ObjectId In LayTbl
            Dim LayRec As LayerTableRecord = LayOid.GetObject(OpenMode.ForRead)
            If XrfInc OrElse Not LayRec.Name.Contains("|") Then NamLst.Add(LayRec.Name)
        Next
        Return NamLst
    End Function

    Public Function StyleList(Dbs As Database, XrfInc As Boolean) As List(Of String)
        Return StyleDictionary(Dbs, XrfInc).Keys.ToList
    End Function

    ''' <summary>
    ''' The text styles of the drawing, name to id.
    ''' </summary>
    Public Function StyleDictionary(Dbs As Database, XrfInc As Boolean) As Dictionary(Of String, ObjectId)
        Dim StyDic As New Dictionary(Of String, ObjectId)
        Dim StyTbl As TextStyleTable = Dbs.TextStyleTableId.GetObject(OpenMode.ForRead)
        For Each StyOid As ObjectId In StyTbl
            Dim StyRec As TextStyleTableRecord = StyOid.GetObject(OpenMode.ForRead)
            If XrfInc OrElse Not StyRec.Name.Contains("|") Then StyDic(StyRec.Name) = StyOid
        Next
        Return StyDic
    End Function

#End Region

#Region " Images and Blocks "

    ''' <summary>
    ''' A raster image definition of FilNam, kept in the image dictionary under DefNam (or the
    ''' file's base name when DefNam is empty) and loaded.
    ''' </summary>
    Public Function ImageLoad(Dbs As Database, FilNam As String, DefNam As String) As RasterImageDef
        Dim Trn As Transaction = Dbs.TransactionManager.TopTransaction
        Dim DicOid As ObjectId = RasterImageDef.GetImageDictionary(Dbs)
        If DicOid.IsNull Then DicOid = RasterImageDef.CreateImageDictionary(Dbs)
        Dim ImgDic As DBDictionary = Trn.GetObject(DicOid, OpenMode.ForWrite)
        If DefNam = "" Then DefNam = IO.Path.GetFileNameWithoutExtension(FilNam)
        If ImgDic.Contains(DefNam) Then Return Trn.GetObject(ImgDic(DefNam), OpenMode.ForWrite)
        Dim ImgDef As New RasterImageDef
        ImgDef.SourceFileName = FilNam
        ImgDef.Load()
        ImgDic.SetAt(DefNam, ImgDef)
        Trn.AddNewlyCreatedDBObject(ImgDef, True)
        Return ImgDef
    End Function

    ''' <summary>
    ''' Erases every entity of the block definition (the second argument is not used).
    ''' </summary>
    Public Sub EmptyContents(BlkRec As BlockTableRecord, NotUse As Object)
        Dim EntIds As New List(Of ObjectId)
        For Each EntOid As ObjectId In BlkRec
            EntIds.Add(EntOid)
        Next
        For Each EntOid As ObjectId In EntIds
            EntOid.GetObject(OpenMode.ForWrite).Erase()
        Next
    End Sub

#End Region

#Region " Drawing Versions "

    ''' <summary>
    ''' The version of a drawing file from its first six characters ("AC1032" gives 1032);
    ''' Integer.MaxValue when the file is missing or not a drawing, so that PriDwgUpdate's
    ''' "<= DwgVersMax" check reports it as incompatible instead of reading it.
    ''' </summary>
    Public Function DwgVersInt(FilNam As String) As Integer
        If Not IO.File.Exists(FilNam) Then Return Integer.MaxValue
        Dim VerBuf(5) As Byte
        Using FilStr As New IO.FileStream(FilNam, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
            If FilStr.Read(VerBuf, 0, 6) < 6 Then Return Integer.MaxValue
        End Using
        Dim VerStr As String = System.Text.Encoding.ASCII.GetString(VerBuf)
        Dim VerNum As Integer = 0
        If VerStr.StartsWith("AC") AndAlso Integer.TryParse(VerStr.Substring(2), VerNum) Then Return VerNum
        Return Integer.MaxValue
    End Function

    ''' <summary>
    ''' The newest drawing version the running CAD reads.
    ''' </summary>
    Public Function DwgVersMax() As Integer
        Dim VerMaj As Integer = Acad.Version.Major
        If VerMaj >= 22 Then Return 1032   ' 2018 and later
        If VerMaj >= 19 Then Return 1027   ' 2013-2017
        If VerMaj >= 18 Then Return 1024   ' 2010-2012
        If VerMaj >= 17 Then Return 1021   ' 2007-2009
        Return 1018                        ' 2004-2006
    End Function

#End Region

End Module
