' Refreshes blocks in the active drawing that carry DSTP_WD2CAD extended data from their linked
' documents. UpdateDrawing selects those block references, decodes each record with LinkDataEval,
' and queues in AppPrcLst those whose source file is newer than the stored date by more than the
' DelTim setting, or that point at an http address. UpdateCollection then works through the queue:
' it loads the named style into StySet, has a WordComDriver open the document, find the named
' range and rebuild the block definition from it, and writes the record back in the 2.0 layout
' through LinkDataSet. The two methods share AppPrcLst, so UpdateCollection acts only on what the
' last UpdateDrawing call queued.
Imports System
Imports System.IO
Imports System.Text.RegularExpressions
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports System.Reflection

Public Module PriSupport

    ''' <summary>
    ''' Filled by UpdateDrawing with the ids of linked blocks that need a refresh, and consumed by
    ''' UpdateCollection; only UpdateDrawing clears it, so calling UpdateCollection again repeats
    ''' the last queue.
    ''' </summary>
    Public AppPrcLst As New List(Of ObjectId)
    ''' <summary>
    ''' Holds the settings from the last style file read; when a record's style file is not found,
    ''' the previous entity's settings stay in place.
    ''' </summary>
    Public StySet As Dictionary(Of String, String)

    ''' <summary>
    ''' Maps the raw XDATA values to a LinkDataType according to the layout version at index 1. In
    ''' version 1.0 the date is at 3, the link name at 4 and the scale at 11, with the style fixed
    ''' to !defaults; version 2.0 stores file, name, date, style and scale at 2 through 6. A record
    ''' with another app name at index 0 or another version fills nothing.
    ''' </summary>
    Public Function LinkDataEval(UseDat As Array) As AppSupport.LinkDataType

        ' ===================================================================
        ' Set Local Working Return Variable
        ' ===================================================================
        Dim RetDat As New AppSupport.LinkDataType

        ' ===================================================================
        ' Convert Data to CurrentFormat 
        ' ===================================================================
        If UseDat(0) = "DSTP_WD2CAD" Then
            Select Case UseDat(1)

                Case "1.0", "1.00"
                    RetDat.FilLnk = UseDat(2)
                    ' FilLnk keeps the path as stored, while FilAct holds the name ActualFileName
                    ' derives from it, which the checks below may replace with a path that exists.
                    RetDat.FilAct = AppSupport.ActualFileName(UseDat(2))
                    RetDat.LnkNam = UseDat(4)
                    RetDat.OrgDat = UseDat(3)
                    RetDat.StyNam = "!defaults"
                    RetDat.SclFac = UseDat(11)

                Case "2.0", "2.00"
                    RetDat.FilLnk = UseDat(2)
                    RetDat.FilAct = AppSupport.ActualFileName(UseDat(2))
                    RetDat.LnkNam = UseDat(3)
                    RetDat.OrgDat = UseDat(4)
                    RetDat.StyNam = UseDat(5)
                    RetDat.SclFac = UseDat(6)

            End Select
        End If

        ' ===================================================================
        ' Handle Special Cases
        ' ===================================================================
        If RetDat.FilAct.ToLower.StartsWith("file:\\") Then
            ' Dropping five characters keeps the two backslashes, e.g. file:\\server\share\a.doc
            ' becomes \\server\share\a.doc, a UNC path that File.Exists can test.
            RetDat.FilAct = RetDat.FilAct.Substring(5)
        End If

        If Not File.Exists(RetDat.FilAct) Then
            ' A bare file name has an empty directory part and is tried after the Prefix of the
            ' active editor, e.g. report.docx becomes that prefix plus report.docx; each fallback
            ' is applied only when the candidate exists, otherwise FilAct is left for the caller's
            ' own existence check.
            If Path.GetDirectoryName(RetDat.FilAct) = "" Then
                Dim AltPathName As String = Prefix(ActEdt()) & RetDat.FilAct
                If File.Exists(AltPathName) Then RetDat.FilAct = AltPathName
            Else

                ' Relative Path Stored in Link Record
                If IsRelativeName(RetDat.FilAct) Then
                    ' A relative stored name is resolved against the full name of the active
                    ' drawing through GetRelativeRev.
                    Dim AltPathName As String = GetRelativeRev(FullName(ActEdt), RetDat.FilAct)
                    If File.Exists(AltPathName) Then RetDat.FilAct = AltPathName
                End If

            End If
        End If

        ' ===================================================================
        ' Return Conversion
        ' ===================================================================
        Return RetDat

    End Function

    ''' <summary>
    ''' Always writes the 2.0 layout into indexes 1 to 6, so a 1.0 record read by LinkDataEval is
    ''' converted on write; entries past index 6 are not touched.
    ''' </summary>
    Public Sub LinkDataSet(ByRef UseDat As Array, RetDat As AppSupport.LinkDataType)
        ' Update WD2CAD XDATA with values from Retdat
        UseDat(1) = "2.0"
        UseDat(2) = RetDat.FilLnk
        UseDat(3) = RetDat.LnkNam
        UseDat(4) = RetDat.OrgDat
        UseDat(5) = RetDat.StyNam
        UseDat(6) = RetDat.SclFac
    End Sub

    ''' <summary>
    ''' Works through AppPrcLst inside one outer transaction, rebuilding each block definition from
    ''' its linked range and then rewriting the record; it does nothing when the queue is empty.
    ''' </summary>
    Public Sub UpdateCollection()
        If AppPrcLst.Count > 0 Then
            Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
                For Each EntNam In AppPrcLst

                    ' ===================================================================================
                    ' Expect to find valid information from media selection
                    ' ------------------------------------------------------------
                    ' Remove the MISSING XDATA Requirement, Typical result of 
                    ' RefEdit Copy/Paste ... Leaves XDATA from another Drawing
                    ' ===================================================================================
                    Dim ResDat(6) As Short
                    Dim RbfDat(6) As Object
                    ' The reference and its block definition are both opened for write: the
                    ' definition's id is handed to SelectionToBlock, and the reference gets the
                    ' updated XDATA.
                    Dim obj As BlockReference = EntNam.GetObject(OpenMode.ForWrite)
                    Dim btr As BlockTableRecord = obj.BlockTableRecord.GetObject(OpenMode.ForWrite)
                    ' A block whose XDATA cannot be read is skipped with no message and no change.
                    If XdataGet(obj, "DSTP_WD2CAD", ResDat, RbfDat) Then

                        ' PrcErr starts True, so a failed connection, document open, selection
                        ' check or range lookup all end in the error message.
                        Dim PrcErr As Boolean = True
                        Dim UseDat As AppSupport.LinkDataType = LinkDataEval(RbfDat)

                        ' ===================================================================
                        ' Read Style Settings from File, if possible
                        ' ===================================================================
                        If AppSupport.FindStyleByName(UseDat.StyNam, "WSS") <> "" Then
                            ' FindStyleByName is called a second time for the path; a non-empty
                            ' result is read into StySet, replacing the previous settings.
                            StySet = AppSupport.SettingsRead(AppSupport.FindStyleByName(UseDat.StyNam, "WSS"))
                        Else
                            EchoString(ActEdt, "DS> Style File [" & UseDat.StyNam & "] Not Found, Using Previous Settings.", True)
                        End If
                        ' ===================================================================

                        EchoString(ActEdt, "DS> Processing (" & UseDat.LnkNam & ") of (" & UseDat.FilAct & ") ...", False)
                        ' The driver is disposed at the end of the Using block, after the XDATA
                        ' update, which still needs it for GetDateTime.
                        Using WrdDrv As New WordComDriver(True)
                            If WrdDrv.Connected Then

                                SetStatus(ActEdt, "Waiting for Word Connection ... Connected.")
                                DoEvents()

                                ' Open Document for Processing

                                If WrdDrv.ShowOpen(UseDat.FilAct) Then
                                    ' Found Selection Named "Link"

                                    If WrdDrv.CheckSelection() Then
                                        ' Get "Link" Range

                                        If WrdDrv.ShowRange(UseDat.LnkNam) Then
                                            ' Process Link into Block
                                            Using WdsTrs As Autodesk.AutoCAD.DatabaseServices.Transaction = ActDbs.TransactionManager.StartTransaction()
                                                ' SelectionToBlock returns True on success; PrcErr
                                                ' holds the inverse.
                                                PrcErr = Not WrdDrv.SelectionToBlock(btr.ObjectId)
                                                ' The inner transaction is committed even when
                                                ' SelectionToBlock reports failure, so whatever it
                                                ' changed is kept.
                                                WdsTrs.Commit()
                                            End Using
                                        End If

                                    End If

                                End If

                            Else
                                SetStatus(ActEdt, "Waiting for Word Connection ... Failed !!!")
                                DoEvents()
                            End If

                            ' ===================================================================
                            ' Update XDATA Values
                            ' ===================================================================
                            ResDat(4) = GroupCode.ExtendedDataAsciiString
                            ' The XDATA is rewritten whether or not the rebuild succeeded. Index 4
                            ' gets the source date as an XDATA string, and the next change check
                            ' compares against it.
                            UseDat.OrgDat = WrdDrv.GetDateTime(UseDat.FilAct)
                            ' Since LinkDataSet writes the 2.0 layout, index 4 is the date slot
                            ' whose type was just set to an ASCII string.
                            LinkDataSet(RbfDat, UseDat)
                            XdataSet(obj, ResDat, RbfDat)

                        End Using

                        If Not PrcErr Then
                            ' The message shows RbfDat(2), the link path as stored, rather than
                            ' the resolved FilAct.
                            EchoString(ActEdt, "DS> Processing (" & UseDat.LnkNam & ") of (" & RbfDat(2) & ") ... Done.", True)
                        Else
                            EchoString(ActEdt, "DS> Processing (" & UseDat.LnkNam & ") of (" & RbfDat(2) & ") ... Error!", True)
                        End If

                    Else
                        ' XDATA from a possible different Drawing
                    End If

                Next
                ' The outer transaction is committed once, after every queued block has been
                ' handled.
                tr.Commit()
            End Using
            SetStatus(ActEdt, "")
            ' Regen redraws the drawing so the references show the rebuilt definitions.
            ActEdt.Regen()
        End If
    End Sub

    ''' <summary>
    ''' With PrcAll True every matching block in the drawing is taken without prompting; otherwise
    ''' the user picks blocks. The filter admits only block references carrying DSTP_WD2CAD XDATA.
    ''' Qualifying ids are queued, and UpdateCollection is called once at the end.
    ''' </summary>
    Public Sub UpdateDrawing(PrcAll As Boolean)

        ' ===================================================================
        ' Build our filter list
        ' Set up the selection filter
        ' ===================================================================
        Dim acTypValAr As New List(Of TypedValue)()
        acTypValAr.Add(New TypedValue(DxfCode.Start, "INSERT")) ' Only Blocks
        acTypValAr.Add(New TypedValue(DxfCode.ExtendedDataRegAppName, "DSTP_WD2CAD")) ' XDATA Registered to WD2CAD
        Dim SelFltr As New SelectionFilter(acTypValAr.ToArray())
        Dim PrpSelRes As PromptSelectionResult = Nothing
        If Not PrcAll Then
            PrpSelRes = ActEdt.GetSelection(SelFltr)
        Else
            PrpSelRes = ActEdt.SelectAll(SelFltr)
        End If

        ' A cancelled or empty selection leaves Value as Nothing or empty, so AppPrcLst and the
        ' drawing stay as they were.
        If PrpSelRes.Value IsNot Nothing AndAlso PrpSelRes.Value.GetObjectIds.Length > 0 Then
            AppPrcLst.Clear()

            ' ===================================================================
            ' Get Prompt Selection Resultset
            ' ===================================================================
            Dim ResDat(7) As Short   ' **Fixed** Always (0-7)
            Dim RetDat(7) As Object  ' **Fixed** Always (0-7), must match Res Data Above (Max Range)

            ' Set result to entity list
            Dim PropObjIds As New List(Of ObjectId)(PrpSelRes.Value.GetObjectIds())

            ' DelTim is the tolerance in seconds before a newer source counts as changed, with 0
            ' passed as the fallback.
            Dim DelTim As Long = RegGetValue("WD2CAD", "Defaults", "DelTim", 0)
            ProgressInit(ActEdt, "Evaluating Objects:", PropObjIds.Count)
            Using tr As Transaction = ActDbs.TransactionManager.StartTransaction
                For Each EntNam In PropObjIds

                    ' ===================================================================================
                    ' Expect to find valid information from media selection
                    ' -----------------------------------------------------------------------------------
                    ' Remove the MISSING XDATA Requirement, Typical result of 
                    ' RefEdit Copy/Paste ... Leaves XDATA from another Drawing
                    ' ===================================================================================
                    Dim obj As BlockReference = EntNam.GetObject(OpenMode.ForWrite)
                    If XdataGet(obj, "DSTP_WD2CAD", ResDat, RetDat) Then
                        Dim UseDat As AppSupport.LinkDataType = LinkDataEval(RetDat)

                        '--------------------------------------------------------------------------------------
                        ' Check File Exists
                        '--------------------------------------------------------------------------------------
                        If File.Exists(UseDat.FilAct) Then

                            '--------------------------------------------------------------------------------------
                            ' Check File Version against Record Date Stored
                            '--------------------------------------------------------------------------------------
                            Dim FilDat As Date
                            Try
                                FilDat = File.GetLastWriteTime(UseDat.FilAct)
                                ' The seconds from the stored date to the file's last write time
                                ' must exceed DelTim. For example, stored 10:00:00 and written
                                ' 10:00:30 gives 30, which exceeds a DelTim of 0, so the block is
                                ' queued; with DelTim 60 it is skipped. A stored date that cannot
                                ' be converted throws and lands in the catch below.
                                If DateDiff("s", UseDat.OrgDat, FilDat) > DelTim Then
                                    AppPrcLst.Add(EntNam)
                                Else
                                    EchoString(ActEdt, "DS> Link [" & UseDat.LnkNam & "] Appears Unchanged, Skipped.", True)
                                End If
                            Catch ex As System.Exception
                                EchoString(ActEdt, "DS> *** System Settings Date Format (MM/DD -vs- DD/MM) Error ***", True)
                            End Try

                        ElseIf UseDat.FilAct.StartsWith("http", StringComparison.OrdinalIgnoreCase) Then

                            ' An http address cannot be checked with File, so it is queued on
                            ' every run without a date comparison.
                            AppPrcLst.Add(EntNam)

                        Else
                            ' RetDat(2) is the stored path, shown as recorded even when FilAct was
                            ' resolved differently.
                            EchoString(ActEdt, "DS> File [" & RetDat(2) & "] Not Found !!!", True)
                        End If
                    Else
                        ' XDATA from a possible different Drawing
                    End If
                    ' Progress advances for every selected id, including skipped ones, so it
                    ' reaches the count given to ProgressInit.
                    ProgressBump(ActEdt)
                Next
                tr.Commit()
            End Using
            ProgressStop(ActEdt)
            ' The document work starts only after the evaluation transaction is committed and
            ' progress is stopped.
            UpdateCollection()
        End If

    End Sub

End Module
