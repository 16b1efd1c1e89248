Imports System.IO
Imports Xunit

''' <summary>
''' The rules the jobs rest on, where a job's own test would not show them breaking.
''' </summary>
Public Class RuleTests

    <Fact>
    Public Sub StyleFileReadsBackWithDefaultsAndUnknownKeys()
        ' This resets the recorded output that Printed checks at the end.
        NewDrawing()
        Dim StyFil As String = Path.Combine(TstDir("style"), "Mine.WSS")
        ' The key is written in lower case, and "PntNew" is not a setting, so the reads below
        ' check that lookups ignore case and that unknown keys come back.
        Dim StyDic As New Dictionary(Of String, String) From {{"pagwid", "250.00"}, {"PntNew", "x"}}

        Assert.True(AppSupport.SettingsWrite(StyFil, StyDic))
        Dim ReaDic As Dictionary(Of String, String) = AppSupport.SettingsRead(StyFil)
        Assert.Equal("250.00", ReaDic("PagWid"))
        Assert.Equal("x", ReaDic("PNTNEW"))
        ' Neither key was in StyDic, so both values come from the defaults.
        Assert.Equal("2.1", ReaDic("Version"))
        Assert.Equal("6.00", ReaDic("LinSpc"))

        ' A missing file still returns the full default set and prints an error to the command
        ' line instead of throwing.
        Dim DefDic As Dictionary(Of String, String) = AppSupport.SettingsRead(StyFil & ".missing")
        Assert.Equal("500.00", DefDic("PagWid"))
        Assert.Contains("Error Reading File", Printed())
    End Sub

End Class
