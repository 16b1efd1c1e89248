Option Explicit On

Imports Microsoft.Win32

Public Module GenRegistry

    ' Values live under HKEY_CURRENT_USER\Software\<Company>\<AppNam>\<SecNam>; an empty AppNam
    ' (the serials) leaves that level out. Values are written as text ("True", "2.5"), so callers
    ' read them back through VB's own conversions (If ..., CBool, CLng).

    Public Function RegGetValue(AppNam As String, SecNam As String, KeyNam As String, DefVal As Object) As Object
        Using RegKey As RegistryKey = Registry.CurrentUser.OpenSubKey(RegPath(AppNam, SecNam))
            If RegKey Is Nothing Then Return DefVal
            Return RegKey.GetValue(KeyNam, DefVal)
        End Using
    End Function

    Public Sub RegPutValue(AppNam As String, SecNam As String, KeyNam As String, KeyVal As Object)
        Using RegKey As RegistryKey = Registry.CurrentUser.CreateSubKey(RegPath(AppNam, SecNam))
            RegKey.SetValue(KeyNam, CStr(KeyVal))
        End Using
    End Sub

    Private Function RegPath(AppNam As String, SecNam As String) As String
        Dim PthLst As New List(Of String) From {"Software", My.Application.Info.CompanyName, AppNam, SecNam}
        Return String.Join("\", PthLst.Where(Function(P) Not String.IsNullOrEmpty(P)))
    End Function

End Module
