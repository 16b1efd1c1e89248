Option Explicit On

Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput

Public Module SupExtDataGrid

    ''' <summary>
    ''' Places the grid as a CAD table (column headers, then the rows) at a point the user picks.
    ''' A cancelled pick places nothing.
    ''' </summary>
    Public Sub SendToTable(WrkGrd As DataGridView)

        ' ===================================================================
        ' Pick the insertion point, the dialog stepping aside meanwhile
        ' ===================================================================
        Dim Edt As Editor = SupExtEditor.ActEdt
        If Edt Is Nothing Then Exit Sub
        Dim WrkFrm As Form = WrkGrd.FindForm
        SupExtEditor.FormHide(Edt, WrkFrm, False)
        Dim PntRes As PromptPointResult = Edt.GetPoint(New PromptPointOptions(vbLf & "DS> Pick Table Insertion Point:"))
        SupExtEditor.FormShow(Edt, WrkFrm, False)
        If PntRes.Status <> PromptStatus.OK Then Exit Sub

        ' ===================================================================
        ' Build the table in the current space
        ' ===================================================================
        Dim RowCnt As Integer = WrkGrd.Rows.Count
        Dim ColCnt As Integer = WrkGrd.Columns.Count
        Using Trn As Transaction = SupExtDatabase.ActDbs.TransactionManager.StartTransaction
            Dim NewTbl As New Table
            NewTbl.SetDatabaseDefaults()
            NewTbl.SetSize(RowCnt + 1, ColCnt)
            NewTbl.Position = PntRes.Value
            For C As Integer = 0 To ColCnt - 1
                NewTbl.Cells(0, C).TextString = WrkGrd.Columns(C).HeaderText
                For R As Integer = 0 To RowCnt - 1
                    NewTbl.Cells(R + 1, C).TextString = CStr(If(WrkGrd.Rows(R).Cells(C).Value, ""))
                Next
            Next
            NewTbl.GenerateLayout()
            SupExtDatabase.ActSpc.AppendEntity(NewTbl)
            Trn.AddNewlyCreatedDBObject(NewTbl, True)
            Trn.Commit()
        End Using

    End Sub

End Module
