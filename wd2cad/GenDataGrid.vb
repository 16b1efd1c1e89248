Option Explicit On

Imports System.IO
Imports System.Net

Public Module GenDataGrid

    ' The grid's cells as text: one line a row, cells separated by tabs (no header row, as
    ' WordComDriver.AddGrid).
    Private Function GridText(WrkGrd As DataGridView) As String
        Dim RowLst As New List(Of String)
        For R As Integer = 0 To WrkGrd.RowCount - 1
            Dim CelLst As New List(Of String)
            For C As Integer = 0 To WrkGrd.ColumnCount - 1
                CelLst.Add(CStr(WrkGrd(C, R).Value))
            Next
            RowLst.Add(String.Join(vbTab, CelLst))
        Next
        Return String.Join(vbCrLf, RowLst)
    End Function

    Public Sub SendToClipboard(WrkGrd As DataGridView)
        Dim GrdTxt As String = GridText(WrkGrd)
        If GrdTxt.Length > 0 Then Clipboard.SetText(GrdTxt)
    End Sub

    ' A tab-separated text file the user names.
    Public Sub SendToFile(WrkGrd As DataGridView)
        Using SavDia As New SaveFileDialog
            SavDia.Title = "Save Details"
            SavDia.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
            SavDia.DefaultExt = "txt"
            If SavDia.ShowDialog() = DialogResult.OK Then
                File.WriteAllText(SavDia.FileName, GridText(WrkGrd) & vbCrLf)
            End If
        End Using
    End Sub

    ' An HTML page of the grid in the temp folder, opened by the system's browser. A failed
    ' launch is reported on the command line; the page stays.
    Public Sub SendToBrowser(WrkGrd As DataGridView, TitStr As String)
        If TitStr = "" Then TitStr = My.Application.Info.ProductName & " Details"
        Dim HtmFil As String = Path.Combine(Path.GetTempPath, My.Application.Info.ProductName & "_Details.htm")

        Using SW As New StreamWriter(HtmFil)
            SW.WriteLine("<!DOCTYPE html>")
            SW.WriteLine("<html><head><meta charset=""utf-8""><title>" & WebUtility.HtmlEncode(TitStr) & "</title></head>")
            SW.WriteLine("<body><h3>" & WebUtility.HtmlEncode(TitStr) & "</h3>")
            SW.WriteLine("<table border=""1"" cellpadding=""3"" cellspacing=""0"">")
            SW.Write("<tr>")
            For C As Integer = 0 To WrkGrd.ColumnCount - 1
                SW.Write("<th>" & WebUtility.HtmlEncode(WrkGrd.Columns(C).HeaderText) & "</th>")
            Next
            SW.WriteLine("</tr>")
            For R As Integer = 0 To WrkGrd.RowCount - 1
                SW.Write("<tr>")
                For C As Integer = 0 To WrkGrd.ColumnCount - 1
                    SW.Write("<td>" & WebUtility.HtmlEncode(CStr(WrkGrd(C, R).Value)) & "</td>")
                Next
                SW.WriteLine("</tr>")
            Next
            SW.WriteLine("</table></body></html>")
        End Using

        Try
            Process.Start(HtmFil)
        Catch ex As System.Exception
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Error Opening Browser: " & ex.Message, True)
        End Try
    End Sub

    ' The grid into a new workbook, from cell A1. AllNew: a new Excel even when one is running.
    Public Sub SendToExcel(WrkGrd As DataGridView, AllNew As Boolean)
        Try
            Dim XlsApp As Object = Nothing
            If AllNew Then
                XlsApp = CreateNewObject("Excel.Application")
            Else
                Try
                    XlsApp = GetActiveObject("Excel.Application")
                Catch ex As System.Exception
                    XlsApp = CreateNewObject("Excel.Application")
                End Try
            End If
            XlsApp.Workbooks.Add()
            Dim XlsSht As Object = XlsApp.ActiveSheet
            For R As Integer = 0 To WrkGrd.RowCount - 1
                For C As Integer = 0 To WrkGrd.ColumnCount - 1
                    XlsSht.Cells(R + 1, C + 1).Value = CStr(WrkGrd(C, R).Value)
                Next
            Next
            XlsApp.Visible = True
        Catch ex As System.Exception
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Excel Error: " & ex.Message, True)
        End Try
    End Sub

    ' The grid as a table at Word's selection. AllNew as WordComDriver's: False uses the running
    ' Word only.
    Public Sub SendToWord(WrkGrd As DataGridView, AllNew As Boolean)
        Using WRD As New WordComDriver(AllNew)
            If WRD.Connected Then
                WRD.AddGrid(WrkGrd)
            Else
                SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Word Not Running !!!", True)
            End If
        End Using
    End Sub

End Module
