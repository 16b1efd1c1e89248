' Collects shared support routines for a CAD add-in that brings word-processor content into
' drawings: constants, file-name resolution, style file lookup, settings persistence and a version
' gate. FindStyleByName relies on FindStylesAll, whose search order decides which same-named file
' wins. SettingsRead and SettingsWrite share a plain text format of alternating key and value
' lines. VersionSupported compares the running host version, reduced to one decimal by VersionNum,
' against the fixed ceiling from VersionMax.
Option Explicit On

Imports Acad = Autodesk.AutoCAD.ApplicationServices.Core.Application

Public Module AppSupport

    '--------------------------------------APPLICATION PARAMETERS------------------------------------------

    Public Const AppKey As String = "WD2CAD"
    Public Const AppIni As String = "WD"
    Public Const AppSet As String = "AppGenSet"
    Public Const AppNam As String = "ALVOVEX_WD2CAD"
    Public Const OleKey As String = "Word.Application"

    Public AppPntDec As Integer = 8
    Public AppMidOrd As Double = 0.1

    Public AppUseBlu As Boolean = False

    '------------------------------------------------------------------------------------------------------

    Public Structure LinkDataType
        Dim FilLnk As String    ' Link File Name
        Dim FilAct As String    ' Link File Actual (full path)
        Dim LnkNam As String    ' Link Name
        Dim OrgDat As String    ' Original Date/Time
        Dim StyNam As String    ' Style Name 
        Dim SclFac As String    ' Scale Factor 
    End Structure

#Region " Support "

    ''' <summary>
    ''' Resolves a possibly relative file name against the active drawing's full name. This happens
    ''' only when DWGTITLED is 1, meaning the drawing has been saved under a name. Otherwise the
    ''' input is returned unchanged.
    ''' </summary>
    Public Function ActualFileName(ChkNam As String) As String
        Dim ActNam As String = ChkNam
        If Acad.GetSystemVariable("DWGTITLED") = 1 Then
            If GenSystem.IsRelativeName(ChkNam) Then
                ActNam = GenSystem.GetRelativeRev(SupExtEditor.FullName(SupExtEditor.ActEdt), ChkNam)
            End If
        End If
        Return ActNam
    End Function

#Region " Style stuff "

    ''' <summary>
    ''' Builds the candidate list in a fixed order: the drawing's folder, the add-in's Data folder,
    ''' then each support-path entry. The same file can appear more than once when folders overlap.
    ''' </summary>
    Public Function FindStylesAll(FilExt As String) As List(Of String)

        Dim cStyLst As New List(Of String)

        Dim cPthNam As String = Acad.GetSystemVariable("DWGPREFIX")
        Dim cDirLst() As String = System.IO.Directory.GetFiles(cPthNam, "*." & FilExt, System.IO.SearchOption.TopDirectoryOnly)
        cStyLst.AddRange(cDirLst)

        ' App Root
        cPthNam = My.Application.Info.DirectoryPath & "\Data"
        cDirLst = System.IO.Directory.GetFiles(cPthNam, "*." & FilExt, System.IO.SearchOption.TopDirectoryOnly)
        cStyLst.AddRange(cDirLst)

        ' Support Path
        Dim cPthLst As Array = Split(SupExtEditor.SupportPath(SupExtEditor.ActEdt), ";")
        For Each cPthNam In cPthLst
            If System.IO.Directory.Exists(cPthNam) Then     ' consider only existing folders
                cDirLst = System.IO.Directory.GetFiles(cPthNam, "*." & FilExt, System.IO.SearchOption.TopDirectoryOnly)
                cStyLst.AddRange(cDirLst)
            End If
        Next

        Return cStyLst

    End Function

    ''' <summary>
    ''' Returns the first file in FindStylesAll order whose name without extension matches BasNam,
    ''' ignoring case. For example, "report" with FilExt "sty" matches "...\Data\REPORT.sty" unless
    ''' the drawing folder also holds one. Returns "" when nothing matches.
    ''' </summary>
    Public Function FindStyleByName(BasNam As String, FilExt As String) As String

        Dim cStyFil As String = ""

        Dim cStyLst As List(Of String) = AppSupport.FindStylesAll(FilExt)
        For Each cStyNam As String In cStyLst
            If System.IO.Path.GetFileNameWithoutExtension(cStyNam).ToUpper = BasNam.ToUpper Then
                cStyFil = cStyNam
                Exit For
            End If
        Next

        Return cStyFil

    End Function

#End Region

    <System.Runtime.CompilerServices.Extension>
    Public Function HasValidKey(PrcDic As Dictionary(Of String, String), KeyNam As String) As Boolean
        Dim cRes As Boolean = False
        If PrcDic.ContainsKey(KeyNam) Then
            If GenStrings.IsValid(PriSupport.StySet(KeyNam)) Then cRes = True
        End If
        Return cRes
    End Function

#Region " Settings "

    Public Function SettingsRead(FilNam As String) As Dictionary(Of String, String)

        ' Keys are compared ignoring case, so "pagwid" in a file overrides the "PagWid" default.
        Dim cSetDic As Dictionary(Of String, String) = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        cSetDic.Add("OvrSiz", "8.00")   ' dimension oversize, mm
        cSetDic.Add("PagWid", "500.00") ' page width, mm
        cSetDic.Add("LinSpc", "6.00")  ' standard page line spacing, mm
        cSetDic.Add("TabScl", "1.75")  ' table column scale factor, x line spacing
        cSetDic.Add("ImgInd", "20.00")  ' image indent, mm
        cSetDic.Add("ImgScl", "55.00")  ' image width scale factor, % column width
        cSetDic.Add("ColScl", "1.10")  ' column width scale factor
        cSetDic.Add("WrdFnt", "10.0")   ' word font height, points
        cSetDic.Add("InsLay", "")       ' insert layer
        cSetDic.Add("OvrFnt", "")       ' oversize symbol font
        cSetDic.Add("StrCod", "False")  ' style-code group (paragraph, character)
        cSetDic.Add("WrpCol", "False")  ' column wrapping
        cSetDic.Add("WrpHgt", "325.00") ' wrapping height
        cSetDic.Add("WrpGap", "30.00")  ' wrapping gap

        ' The file is read as pairs, key line then value line. A pair whose key matches a default
        ' replaces that default, and any other key is added. A file written by SettingsWrite
        ' therefore also yields a "Version" entry.
        Try
            Using SR As New System.IO.StreamReader(FilNam)
                Do
                    Dim cLinKey As String = SR.ReadLine
                    Dim cLinDat As String = SR.ReadLine
                    ' An empty file makes the first key Nothing, which the dictionary rejects. The
                    ' exception is echoed and the defaults are returned. Pairs read before any
                    ' failure stay in the result.
                    If Not cSetDic.ContainsKey(cLinKey) Then
                        cSetDic.Add(cLinKey, cLinDat)
                    Else
                        cSetDic(cLinKey) = cLinDat
                    End If
                Loop Until SR.EndOfStream
                SR.Close()
            End Using
        Catch ex As System.Exception
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "DS> Error Reading File: " & ex.Message, True)
        End Try

        Return cSetDic

    End Function

    ''' <summary>
    ''' Writes a "Version"/"2.1" pair first, then one key line and one value line per entry, in the
    ''' format SettingsRead parses.
    ''' </summary>
    Public Function SettingsWrite(FilNam As String, DatDic As Dictionary(Of String, String))

        Dim bSucc As Boolean = False

        Try
            Using SW As System.IO.StreamWriter = New System.IO.StreamWriter(FilNam)
                SW.WriteLine("Version")
                SW.WriteLine("2.1")
                For Each cKvpDat As KeyValuePair(Of String, String) In DatDic
                    SW.WriteLine(cKvpDat.Key)
                    SW.WriteLine(cKvpDat.Value)
                Next
                SW.Close()
                ' Set only after every line is written and the stream is closed, so any exception
                ' leaves the result False.
                bSucc = True
            End Using
        Catch ex As System.Exception
            SupExtEditor.EchoString(SupExtEditor.ActEdt, "Error Writing File: " & ex.Message, True)
        End Try

        Return bSucc

    End Function

#End Region

#Region " Version Checking "

    Public Function VersionNum() As Single
        Dim cVerMaj As Single = Acad.Version.Major
        Dim cVerMin As Single = Acad.Version.Minor * 0.1
        ' For example, major 25 and minor 1 give 25 + 0.1 = 25.1.
        Dim cVerNum As Single = cVerMaj + cVerMin
        ' Formatting to one decimal and converting back removes single-precision noise, so the
        ' comparison against 25.1 in VersionSupported behaves as expected.
        Return CSng(cVerNum.ToString("0.0"))
    End Function

    Public Function VersionMax() As Single
        Dim cVerMax As Single = 25.1 '  Highest CAD Version Supported
        Return cVerMax
    End Function

    Public Function VersionSupported() As Boolean
        Dim cResult As Boolean
        ' Versions at or below the ceiling pass silently. A newer host shows a critical message
        ' box before returning False.
        If VersionNum() <= VersionMax() Then
            cResult = True
        Else
            MsgBox("Unsupported CAD Version", MsgBoxStyle.Critical, My.Application.Info.ProductName)
            cResult = False
        End If
        Return cResult
    End Function

#End Region

#End Region

End Module
