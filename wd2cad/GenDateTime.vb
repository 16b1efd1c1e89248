Option Explicit On

Imports System.Globalization

Public Module GenDateTime

    ' The time as "yyyyMMddHHmmss" (block and file names; PriManager reads it back).
    ' DatTim Nothing: now.
    Public Function DateTimeKey(DatTim As Object) As String
        Dim UseDat As Date = If(DatTim Is Nothing, Now, CDate(DatTim))
        Return UseDat.ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture)
    End Function

    ' The time between two dates in words, largest units first, empty units left out:
    ' "2 days 3 hours", "1 hour 5 minutes". ShoSec adds the seconds; without them less than a
    ' minute is "0 minutes". The order of the dates does not matter.
    Public Function DateDiffWords(DatOne As Date, DatTwo As Date, ShoSec As Boolean) As String
        Dim DifSpn As TimeSpan = (DatTwo - DatOne).Duration
        Dim WrdLst As New List(Of String)
        AddWord(WrdLst, DifSpn.Days, "day")
        AddWord(WrdLst, DifSpn.Hours, "hour")
        AddWord(WrdLst, DifSpn.Minutes, "minute")
        If ShoSec Then AddWord(WrdLst, DifSpn.Seconds, "second")
        If WrdLst.Count = 0 Then WrdLst.Add(If(ShoSec, "0 seconds", "0 minutes"))
        Return String.Join(" ", WrdLst)
    End Function

    Private Sub AddWord(WrdLst As List(Of String), UntCnt As Integer, UntNam As String)
        If UntCnt = 1 Then
            WrdLst.Add("1 " & UntNam)
        ElseIf UntCnt > 1 Then
            WrdLst.Add(UntCnt & " " & UntNam & "s")
        End If
    End Sub

End Module
