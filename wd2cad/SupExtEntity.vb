Option Explicit On

Imports System.Runtime.CompilerServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Public Module SupExtEntity

    ''' <summary>
    ''' Extended data group codes the link record is written with.
    ''' </summary>
    Public Enum GroupCode As Short
        ExtendedDataAsciiString = 1000
        ApplicationName = 1001
    End Enum

#Region " Extended Data "

    ''' <summary>
    ''' Reads the record of application AppNam on Obj. Both arrays are re-dimensioned to the
    ''' record's length (item 0 is the application name) and filled. False when there is none.
    ''' </summary>
    Public Function XdataGet(Obj As DBObject, AppNam As String, ByRef ResCod() As Short, ByRef ResVal() As Object) As Boolean
        Using XdtBuf As ResultBuffer = Obj.GetXDataForApplication(AppNam)
            If XdtBuf Is Nothing Then Return False
            Dim XdtArr() As TypedValue = XdtBuf.AsArray
            ReDim ResCod(XdtArr.Length - 1)
            ReDim ResVal(XdtArr.Length - 1)
            For XdtNdx As Integer = 0 To XdtArr.Length - 1
                ResCod(XdtNdx) = XdtArr(XdtNdx).TypeCode
                ResVal(XdtNdx) = XdtArr(XdtNdx).Value
            Next
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Writes the record (codes and values, application name first) on Obj, registering the
    ''' application in the drawing when it is not yet known. Needs the caller's transaction.
    ''' </summary>
    Public Sub XdataSet(Obj As DBObject, ResCod() As Short, ResVal() As Object)
        Using XdtBuf As New ResultBuffer
            For XdtNdx As Integer = 0 To ResCod.Length - 1
                If ResCod(XdtNdx) = GroupCode.ApplicationName Then RegAppAdd(Obj.Database, ResVal(XdtNdx))
                XdtBuf.Add(New TypedValue(ResCod(XdtNdx), ResVal(XdtNdx)))
            Next
            Obj.XData = XdtBuf
        End Using
    End Sub

    Private Sub RegAppAdd(Dbs As Database, AppNam As String)
        Dim Trn As Transaction = Dbs.TransactionManager.TopTransaction
        Dim RatTbl As RegAppTable = Trn.GetObject(Dbs.RegAppTableId, OpenMode.ForRead)
        If RatTbl.Has(AppNam) Then Exit Sub
        RatTbl = Trn.GetObject(Dbs.RegAppTableId, OpenMode.ForWrite)
        Dim RatRec As New RegAppTableRecord
        RatRec.Name = AppNam
        RatTbl.Add(RatRec)
        Trn.AddNewlyCreatedDBObject(RatRec, True)
    End Sub

#End Region

#Region " Entities "

    ' ===================================================================
    ' New entities go into the space's database's top transaction
    ' ===================================================================

    ''' <summary>
    ''' Inserts block BlkRec into space SpcRec at InsPnt with a uniform scale and a rotation
    ''' (radians). The last argument is not used.
    ''' </summary>
    Public Function AddInsert(SpcRec As BlockTableRecord, BlkRec As BlockTableRecord, InsPnt As Point3d,
                              InsScl As Double, InsRot As Double, NotUse As Object) As BlockReference
        Dim BlkRef As New BlockReference(InsPnt, BlkRec.ObjectId)
        BlkRef.ScaleFactors = New Scale3d(InsScl)
        BlkRef.Rotation = InsRot
        SpcRec.AppendEntity(BlkRef)
        SpcRec.Database.TransactionManager.TopTransaction.AddNewlyCreatedDBObject(BlkRef, True)
        Return BlkRef
    End Function

    ''' <summary>
    ''' Places an image of ImgDef with its lower left corner at InsPnt, ImgWid wide and as high as
    ''' the picture's proportions give.
    ''' </summary>
    <Extension()>
    Public Function AddImage(BlkRec As BlockTableRecord, ImgDef As RasterImageDef, InsPnt As Point3d, ImgWid As Double) As RasterImage
        Dim ImgHgt As Double = ImgWid * ImgDef.Size.Y / ImgDef.Size.X
        Dim NewImg As New RasterImage
        NewImg.ImageDefId = ImgDef.ObjectId
        NewImg.Orientation = New CoordinateSystem3d(InsPnt, New Vector3d(ImgWid, 0, 0), New Vector3d(0, ImgHgt, 0))
        BlkRec.AppendEntity(NewImg)
        BlkRec.Database.TransactionManager.TopTransaction.AddNewlyCreatedDBObject(NewImg, True)
        NewImg.AssociateRasterDef(ImgDef)
        Return NewImg
    End Function

    ''' <summary>
    ''' Moves the image down by its height, so its insertion point becomes its upper left corner.
    ''' </summary>
    <Extension()>
    Public Sub PositionUpperLeft(RasImg As RasterImage)
        RasImg.TransformBy(Matrix3d.Displacement(New Vector3d(0, -RasImg.Height, 0)))
    End Sub

#End Region

End Module
