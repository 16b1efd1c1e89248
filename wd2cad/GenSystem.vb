Option Explicit On

Imports System.IO
Imports System.Runtime.InteropServices

Public Module GenSystem

#Region " Relative Paths "

    ' Stored names use "\" (Windows); both "\" and "/" are read, so the same link works here too.
    ' Relative names are those with no root: "a.docx", ".\a.docx", "..\docs\a.docx". A drive
    ' ("C:"), a leading separator (root or UNC) or a scheme ("http:", "file:") makes it absolute.
    Public Function IsRelativeName(ChkNam As String) As Boolean
        If String.IsNullOrWhiteSpace(ChkNam) Then Return False
        If ChkNam.Contains(":") Then Return False
        Return Not (ChkNam.StartsWith("\") OrElse ChkNam.StartsWith("/"))
    End Function

    ' Relative -> absolute, against the folder of BasNam (the drawing's full file name).
    ' Example: "C:\Dwg\a.dwg" + "..\Docs\b.docx" = "C:\Docs\b.docx".
    Public Function GetRelativeRev(BasNam As String, RelNam As String) As String
        Dim BasDir As String = Path.GetDirectoryName(FixSep(BasNam))
        Return Path.GetFullPath(Path.Combine(BasDir, FixSep(RelNam)))
    End Function

    ' Absolute -> relative to the folder of BasNam, written with "\" (".\b.docx",
    ' "..\Docs\b.docx"); "" when there is none (another drive or share).
    Public Function GetRelativePath(BasNam As String, AbsNam As String) As String
        Dim BasDir As String = Path.GetDirectoryName(Path.GetFullPath(FixSep(BasNam)))
        Dim AbsFul As String = Path.GetFullPath(FixSep(AbsNam))
        ' Names compare ignoring case where the file system does (Windows).
        Dim CmpMod As StringComparison = If(Path.DirectorySeparatorChar = "\"c, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal)
        If Not String.Equals(Path.GetPathRoot(BasDir), Path.GetPathRoot(AbsFul), CmpMod) Then Return ""

        Dim SepChr() As Char = {Path.DirectorySeparatorChar}
        Dim BasPrt() As String = BasDir.Split(SepChr, StringSplitOptions.RemoveEmptyEntries)
        Dim AbsPrt() As String = AbsFul.Split(SepChr, StringSplitOptions.RemoveEmptyEntries)

        ' Common folders (the file name itself is never one)
        Dim CmnCnt As Integer = 0
        Do While CmnCnt < BasPrt.Length AndAlso CmnCnt < AbsPrt.Length - 1 AndAlso String.Equals(BasPrt(CmnCnt), AbsPrt(CmnCnt), CmpMod)
            CmnCnt += 1
        Loop

        Dim RelNam As String = ""
        If CmnCnt = BasPrt.Length Then
            RelNam = "."
        Else
            RelNam = String.Join("\", Enumerable.Repeat("..", BasPrt.Length - CmnCnt))
        End If
        For I As Integer = CmnCnt To AbsPrt.Length - 1
            RelNam &= "\" & AbsPrt(I)
        Next
        Return RelNam
    End Function

    ' Both separators to the host's own
    Private Function FixSep(PthNam As String) As String
        Return PthNam.Replace("\"c, Path.DirectorySeparatorChar).Replace("/"c, Path.DirectorySeparatorChar)
    End Function

#End Region

#Region " Automation "

    ' Attaches to a running program; throws when none runs. Mono has no COM
    ' (NotImplementedException): there CreateObject of the ProgId gives the program's stand-in.
    Public Function GetActiveObject(ProgId As String) As Object
        Try
            Return Marshal.GetActiveObject(ProgId)
        Catch ex As NotImplementedException
            Return CreateObject(ProgId)
        End Try
    End Function

    Public Function CreateNewObject(ProgId As String) As Object
        Return CreateObject(ProgId)
    End Function

    Public Sub ReleaseObject(ComObj As Object)
        If ComObj IsNot Nothing AndAlso Marshal.IsComObject(ComObj) Then Marshal.ReleaseComObject(ComObj)
    End Sub

#End Region

    Public Sub DoEvents()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ' True when another program holds the file (it cannot be opened exclusively).
    ' A missing file is not in use.
    Public Function FileInUse(FilNam As String) As Boolean
        If Not File.Exists(FilNam) Then Return False
        Try
            Using FilStr As New FileStream(FilNam, FileMode.Open, FileAccess.Read, FileShare.None)
            End Using
        Catch ex As IOException
            Return True
        End Try
        Return False
    End Function

End Module
