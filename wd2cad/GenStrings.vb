Option Explicit On

Imports System.Globalization
Imports System.Runtime.CompilerServices

Public Module GenStrings

#Region " Checks "

    ' Valid: not Nothing and not blank.
    <Extension>
    Public Function IsValid(ChkStr As String) As Boolean
        Return Not String.IsNullOrWhiteSpace(ChkStr)
    End Function

    <Extension>
    Public Function IsInvalid(ChkStr As String) As Boolean
        Return String.IsNullOrWhiteSpace(ChkStr)
    End Function

#End Region

#Region " Conversions "

    ' Bad text gives 0 / False. Numbers are read with "." (style files, registry) first, then
    ' in the user's own format ("2,5" where "," is the decimal mark).
    Public Function ToDouble(NumStr As String) As Double
        Dim NumVal As Double = 0
        If NumStr Is Nothing Then Return 0
        If Double.TryParse(NumStr, NumberStyles.Float, CultureInfo.InvariantCulture, NumVal) Then Return NumVal
        If Double.TryParse(NumStr, NumberStyles.Float, CultureInfo.CurrentCulture, NumVal) Then Return NumVal
        Return 0
    End Function

    <Extension>
    Public Function ToSingle(NumStr As String) As Single
        Return CSng(ToDouble(NumStr))
    End Function

    Public Function ToInteger(NumStr As String) As Integer
        Dim NumVal As Integer = 0
        If Integer.TryParse(NumStr, NumberStyles.Integer, CultureInfo.InvariantCulture, NumVal) Then Return NumVal
        Return 0
    End Function

    ' "True"/"False" in any case.
    <Extension>
    Public Function ToBoolean(BolStr As String) As Boolean
        Dim BolVal As Boolean = False
        If Boolean.TryParse(BolStr, BolVal) Then Return BolVal
        Return False
    End Function

#End Region

#Region " Markers "

    ' The text between the first StrMrk and the next EndMrk; "" when either is missing.
    ' Example: "{\fArial|b0;\H2;x}".Extract("\f", ";") = "Arial|b0".
    <Extension>
    Public Function Extract(WrkStr As String, StrMrk As String, EndMrk As String) As String
        If WrkStr Is Nothing Then Return ""
        Dim StrPos As Integer = WrkStr.IndexOf(StrMrk, StringComparison.Ordinal)
        If StrPos < 0 Then Return ""
        StrPos += StrMrk.Length
        Dim EndPos As Integer = WrkStr.IndexOf(EndMrk, StrPos, StringComparison.Ordinal)
        If EndPos < 0 Then Return ""
        Return WrkStr.Substring(StrPos, EndPos - StrPos)
    End Function

    ' Removes every span from StrMrk through the next EndMrk, markers included; with EndMrk ""
    ' only StrMrk itself. A StrMrk with no EndMrk after it stays. IgnCas: markers match in any
    ' case (False: exact case, so "\H" leaves "\h" alone).
    ' Examples: ("\H2.5;abc\H1x;d", "\H", ";") = "abcd"; ("red255", "red", "") = "255".
    Public Function Remove(WrkStr As String, StrMrk As String, EndMrk As String, IgnCas As Boolean) As String
        If WrkStr Is Nothing OrElse String.IsNullOrEmpty(StrMrk) Then Return WrkStr
        Dim CmpMod As StringComparison = If(IgnCas, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal)
        Dim StrPos As Integer = WrkStr.IndexOf(StrMrk, CmpMod)
        Do While StrPos >= 0
            Dim EndPos As Integer = StrPos + StrMrk.Length
            If EndMrk.Length > 0 Then
                Dim MrkPos As Integer = WrkStr.IndexOf(EndMrk, EndPos, CmpMod)
                If MrkPos < 0 Then Exit Do
                EndPos = MrkPos + EndMrk.Length
            End If
            WrkStr = WrkStr.Remove(StrPos, EndPos - StrPos)
            StrPos = WrkStr.IndexOf(StrMrk, StrPos, CmpMod)
        Loop
        Return WrkStr
    End Function

    ' How often WrdStr occurs as a whole word: a letter or digit at its edge must not run on,
    ' so "\cell" is counted in "a\cell b\cell" (2) but not in "\cellx1440".
    Public Function WordOccurs(WrkStr As String, WrdStr As String) As Integer
        If String.IsNullOrEmpty(WrkStr) OrElse String.IsNullOrEmpty(WrdStr) Then Return 0
        Dim WrdCnt As Integer = 0
        Dim ChkBeg As Boolean = Char.IsLetterOrDigit(WrdStr(0))
        Dim ChkEnd As Boolean = Char.IsLetterOrDigit(WrdStr(WrdStr.Length - 1))
        Dim StrPos As Integer = WrkStr.IndexOf(WrdStr, StringComparison.Ordinal)
        Do While StrPos >= 0
            Dim EndPos As Integer = StrPos + WrdStr.Length
            Dim BegOk As Boolean = Not ChkBeg OrElse StrPos = 0 OrElse Not Char.IsLetterOrDigit(WrkStr(StrPos - 1))
            Dim EndOk As Boolean = Not ChkEnd OrElse EndPos = WrkStr.Length OrElse Not Char.IsLetterOrDigit(WrkStr(EndPos))
            If BegOk AndAlso EndOk Then
                WrdCnt += 1
                StrPos = WrkStr.IndexOf(WrdStr, EndPos, StringComparison.Ordinal)
            Else
                StrPos = WrkStr.IndexOf(WrdStr, StrPos + 1, StringComparison.Ordinal)
            End If
        Loop
        Return WrdCnt
    End Function

#End Region

End Module
