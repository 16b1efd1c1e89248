' Implements a command that lets the user pick a block reference in AutoCAD and opens the Word
' document linked to it. The block's name must start with WD2CAD and it must carry DSTP_WD2CAD
' extended data, which PriSupport.LinkDataEval turns into the file and range name handed to
' WordComDriver.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.ApplicationServices
Imports ACAD = Autodesk.AutoCAD
Imports System.Collections.Generic
Module PriLaunch

    Sub Main()
        SupExtEditor.SetCommandHelp(ActEdt, "ExistProp")
        Dim pem As New PromptEntityOptions(vbCrLf + "DS> Select Object To Launch:")
        pem.SetRejectMessage(vbCrLf + "Select only insert objects !!!")
        pem.AddAllowedClass(GetType(BlockReference), True)
        Dim per As PromptEntityResult = ActEdt.GetEntity(pem)
        If per.Status <> PromptStatus.OK Then Exit Sub

        Using ActTrn As Transaction = ActDbs.TransactionManager.StartTransaction()
            Dim Bkr As BlockReference = per.ObjectId.GetObject(OpenMode.ForRead)
            ' ToUpper makes the prefix check case-insensitive; other blocks are ignored, and the
            ' read-only transaction still commits.
            If Bkr.Name.ToUpper.StartsWith("WD2CAD") Then
                Dim lstTyp() As Short = Nothing
                Dim lstMix() As Object = Nothing
                If SupExtEntity.XdataGet(Bkr, "DSTP_WD2CAD", lstTyp, lstMix) Then
                    Dim LnkDat As AppSupport.LinkDataType = PriSupport.LinkDataEval(lstMix)
                    Using wdc As New WordComDriver(True)
                        wdc.ShowOpen(LnkDat.FilAct)
                        wdc.ShowRange(LnkDat.LnkNam)
                        wdc.WordOpened = False
                        wdc.Activate()
                    End Using
                End If
            End If
            ActTrn.Commit()
        End Using
        Exit Sub
    End Sub

End Module
