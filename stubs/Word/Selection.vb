' Stand-in for Microsoft Word (not rebuilt): only what WD2CAD calls, late-bound.
' Selection and Range (whole paragraphs), Font, ParagraphFormat, Paragraphs, RTF export.

Imports System.IO
Imports System.Text
Imports W = DocumentFormat.OpenXml.Wordprocessing

Namespace Word

    Public Class Selection

        Private ReadOnly Doc As Document

        Friend Sub New(OwnDoc As Document)
            Doc = OwnDoc
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return New Range(Doc, Doc.ParRng(Doc.SelFst, Doc.SelLst), Doc.SelPnt, False)
            End Get
        End Property

        ' An insertion point counts its paragraph.
        Public ReadOnly Property Paragraphs As Paragraphs
            Get
                Return New Paragraphs With {.Count = Doc.ParRng(Doc.SelFst, Doc.SelLst).Count}
            End Get
        End Property

        ' 13 / 14: table row (1-based) of the selection's start / end; -1 outside a table.
        Public Function Information(Type As Integer) As Object
            Select Case Type
                Case 13 : Return RowNum(Doc.SelFst)
                Case 14 : Return RowNum(Doc.SelLst)
            End Select
            ' Any other information type gives Nothing here, whereas Word returns a value for
            ' every WdInformation constant it defines.
            Return Nothing
        End Function

        ' 1 = to the start, 0 = to the end.
        Public Sub Collapse(Optional Direction As Object = 1)
            If CInt(Direction) = 0 Then
                Doc.SelSet(Doc.SelLst, Doc.SelLst, True)
            Else
                Doc.SelSet(Doc.SelFst, Doc.SelFst, True)
            End If
        End Sub

        Private Shared Function RowNum(OnePar As W.Paragraph) As Integer
            Dim TblRow As W.TableRow = OnePar.Ancestors(Of W.TableRow)().FirstOrDefault
            If TblRow Is Nothing Then Return -1
            Return TblRow.Parent.Elements(Of W.TableRow)().ToList.IndexOf(TblRow) + 1
        End Function

    End Class

    Public Class Paragraphs
        Public Property Count As Integer
    End Class

    Public Class Range

        Friend ReadOnly Doc As Document
        Friend ReadOnly ParLst As List(Of W.Paragraph)
        Friend ReadOnly IsPnt As Boolean
        Friend ReadOnly InCel As Boolean

        Friend Sub New(OwnDoc As Document, RngPar As List(Of W.Paragraph), RngPnt As Boolean, RngCel As Boolean)
            Doc = OwnDoc
            ParLst = RngPar
            IsPnt = RngPnt
            InCel = RngCel
        End Sub

        ' Paragraphs end with Chr(13); a cell's text ends with Chr(13) & Chr(7).
        ' Set: the first paragraph keeps its format and first run's format and gets the text alone.
        Public Property Text As String
            Get
                If IsPnt Then Return ""
                Dim RngTxt As String = String.Join(vbCr, ParLst.Select(Function(P) ParText(P))) & vbCr
                If InCel Then RngTxt &= Chr(7)
                Return RngTxt
            End Get
            Set(value As String)
                ' The setter ignores IsPnt: at an insertion point the whole paragraph's content is
                ' replaced, where Word would insert the text at the point. A Chr(13) in the value
                ' also stays inside one text element instead of starting a new paragraph as it
                ' does in Word.
                Dim ParFst As W.Paragraph = ParLst.First
                Dim RunFmt As W.RunProperties = ParFst.Descendants(Of W.RunProperties)().FirstOrDefault
                For Each OldElm In ParFst.ChildElements.Where(Function(E) Not TypeOf E Is W.ParagraphProperties).ToList
                    OldElm.Remove()
                Next
                Dim NewRun As New W.Run
                If RunFmt IsNot Nothing Then NewRun.AppendChild(RunFmt.CloneNode(True))
                NewRun.AppendChild(New W.Text(value) With {.Space = DocumentFormat.OpenXml.SpaceProcessingModeValues.Preserve})
                ParFst.AppendChild(NewRun)
                For Each OldPar In ParLst.Skip(1)
                    OldPar.Remove()
                Next
                ParLst.RemoveRange(1, ParLst.Count - 1)
                If Doc Is Application.ActDoc Then Application.WinUpd()
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Doc, ParLst.SelectMany(Function(P) P.Descendants(Of W.Run)()).ToList)
            End Get
        End Property

        Public ReadOnly Property Tables As Tables
            Get
                Return New Tables(Doc, ParLst)
            End Get
        End Property

        Public ReadOnly Property ParagraphFormat As ParagraphFormat
            Get
                Return New ParagraphFormat(ParLst.First)
            End Get
        End Property

        ' The clipboard is not kept.
        Public Sub Copy()
        End Sub

        ' Format 6 (RTF) only: the range's paragraphs, and the rows of tables it touches.
        Public Sub ExportFragment(FileName As String, Format As Object)
            ' Format is never read: any value writes RTF, whereas Word writes the fragment in the
            ' format it is given.
            File.WriteAllText(FileName, RtfText(), Encoding.ASCII)
        End Sub

#Region " Text and RTF "

        Friend Shared Function ParText(OnePar As W.Paragraph) As String
            Return String.Concat(OnePar.Descendants(Of W.Run)().Select(Function(R) RunText(R)))
        End Function

        Private Shared Function RunText(OneRun As W.Run) As String
            Dim RunStr As New StringBuilder
            For Each RunElm In OneRun.ChildElements
                If TypeOf RunElm Is W.Text Then RunStr.Append(RunElm.InnerText)
                If TypeOf RunElm Is W.TabChar Then RunStr.Append(vbTab)
                If TypeOf RunElm Is W.Break Then RunStr.Append(vbVerticalTab)
            Next
            Return RunStr.ToString
        End Function

        Private Function RtfText() As String
            Dim SelPar As New HashSet(Of W.Paragraph)(If(IsPnt, New List(Of W.Paragraph), ParLst))
            Dim FntLst As New List(Of String)
            Dim ColLst As New List(Of String)
            Dim BodTxt As New StringBuilder
            For Each BodElm In Doc.Body.ChildElements
                ' Each selected paragraph ends with its mark, the last too, as Word writes it.
                If TypeOf BodElm Is W.Paragraph AndAlso SelPar.Contains(BodElm) Then
                    BodTxt.Append("\pard" & RtfPar(BodElm, FntLst, ColLst) & "\par" & vbCrLf)
                ElseIf TypeOf BodElm Is W.Table Then
                    Dim TblInd As Integer = CInt(Table.TblIndent(BodElm) * 20)
                    For Each TblRow In BodElm.Elements(Of W.TableRow)()
                        If Not TblRow.Descendants(Of W.Paragraph)().Any(Function(P) SelPar.Contains(P)) Then Continue For
                        BodTxt.Append("\trowd\trleft" & TblInd)
                        Dim CelPos As Integer = TblInd
                        For Each TblCel In TblRow.Elements(Of W.TableCell)()
                            CelPos += CInt(Cell.CelWidth(TblCel) * 20)
                            BodTxt.Append("\cellx" & CelPos)
                        Next
                        For Each TblCel In TblRow.Elements(Of W.TableCell)()
                            BodTxt.Append(vbCrLf & "\pard\intbl")
                            BodTxt.Append(String.Join("\par", TblCel.Elements(Of W.Paragraph)().Select(Function(P) RtfPar(P, FntLst, ColLst))))
                            BodTxt.Append("\cell")
                        Next
                        BodTxt.Append("\row" & vbCrLf)
                    Next
                End If
            Next
            Dim RtfStr As New StringBuilder("{\rtf1\ansi\deff0{\fonttbl")
            For F As Integer = 0 To FntLst.Count - 1
                RtfStr.Append("{\f" & F & " " & FntLst(F) & ";}")
            Next
            RtfStr.Append("}{\colortbl ;")
            For Each OneCol In ColLst
                RtfStr.Append(String.Format("\red{0}\green{1}\blue{2};", Convert.ToInt32(OneCol.Substring(0, 2), 16), Convert.ToInt32(OneCol.Substring(2, 2), 16), Convert.ToInt32(OneCol.Substring(4, 2), 16)))
            Next
            RtfStr.Append("}" & vbCrLf & BodTxt.ToString & "}")
            Return RtfStr.ToString
        End Function

        ' Paragraph indents, then each run as a group: {\f \fs \b \i \caps \cf text}.
        Private Function RtfPar(OnePar As W.Paragraph, FntLst As List(Of String), ColLst As List(Of String)) As String
            Dim ParStr As New StringBuilder
            Dim ParInd As W.Indentation = OnePar.ParagraphProperties?.Indentation
            If ParInd IsNot Nothing Then
                Dim IndLft As String = If(ParInd.Left?.Value, ParInd.Start?.Value)
                If IndLft IsNot Nothing Then ParStr.Append("\li" & IndLft)
                If ParInd.FirstLine IsNot Nothing Then ParStr.Append("\fi" & ParInd.FirstLine.Value)
                If ParInd.Hanging IsNot Nothing Then ParStr.Append("\fi-" & ParInd.Hanging.Value)
            End If
            ParStr.Append(" ")
            For Each OneRun In OnePar.Descendants(Of W.Run)()
                Dim RunFmt As New Font(Doc, New List(Of W.Run) From {OneRun})
                If Not FntLst.Contains(RunFmt.Name) Then FntLst.Add(RunFmt.Name)
                ParStr.Append("{\f" & FntLst.IndexOf(RunFmt.Name) & "\fs" & RunFmt.SizHlf)
                If RunFmt.Bold Then ParStr.Append("\b")
                If RunFmt.Italic Then ParStr.Append("\i")
                If RunFmt.AllCaps Then ParStr.Append("\caps")
                Dim RunCol As String = RunFmt.ColHex
                If RunCol <> "" Then
                    If Not ColLst.Contains(RunCol) Then ColLst.Add(RunCol)
                    ParStr.Append("\cf" & (ColLst.IndexOf(RunCol) + 1))
                End If
                ParStr.Append(" " & RtfEscape(RunText(OneRun)) & "}")
            Next
            Return ParStr.ToString
        End Function

        Private Shared Function RtfEscape(RunStr As String) As String
            Dim EscStr As New StringBuilder
            For Each OneChr As Char In RunStr
                Select Case OneChr
                    Case "\"c, "{"c, "}"c : EscStr.Append("\" & OneChr)
                    Case vbTab(0) : EscStr.Append("\tab ")
                    Case vbVerticalTab(0) : EscStr.Append("\line ")
                    Case Else
                        If AscW(OneChr) < 128 Then
                            EscStr.Append(OneChr)
                        Else
                            EscStr.Append("\u" & CShort(AscW(OneChr)) & "?")
                        End If
                End Select
            Next
            Return EscStr.ToString
        End Function

#End Region

    End Class

    ' Direct run formatting over the document defaults (styles are not followed). Get: True only
    ' when every run has it; Name: the first run's font.
    Public Class Font

        Private ReadOnly Doc As Document
        Private ReadOnly RunLst As List(Of W.Run)

        Friend Sub New(OwnDoc As Document, FntRun As List(Of W.Run))
            Doc = OwnDoc
            RunLst = FntRun
        End Sub

        Public Property Bold As Boolean
            Get
                ' A mix of bold and plain runs reads False here, where Word returns wdUndefined
                ' (9999999).
                Return RunLst.Count > 0 AndAlso RunLst.All(Function(R) IsOn(R.RunProperties?.Bold))
            End Get
            Set(value As Boolean)
                For Each OneRun In RunLst
                    If OneRun.RunProperties Is Nothing Then OneRun.PrependChild(New W.RunProperties)
                    OneRun.RunProperties.Bold = If(value, New W.Bold, Nothing)
                Next
            End Set
        End Property

        Public ReadOnly Property Italic As Boolean
            Get
                ' Italic and AllCaps cannot be set here, unlike in Word, and a mixed range reads
                ' False instead of wdUndefined, as with Bold.
                Return RunLst.Count > 0 AndAlso RunLst.All(Function(R) IsOn(R.RunProperties?.Italic))
            End Get
        End Property

        Public ReadOnly Property AllCaps As Boolean
            Get
                Return RunLst.Count > 0 AndAlso RunLst.All(Function(R) IsOn(R.RunProperties?.Caps))
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                ' Runs in different fonts give the first run's name here; Word returns an empty
                ' string for a range of mixed fonts.
                Dim RunFnt As String = RunLst.FirstOrDefault?.RunProperties?.RunFonts?.Ascii?.Value
                Return If(RunFnt, If(DefRpr()?.RunFonts?.Ascii?.Value, "Times New Roman"))
            End Get
        End Property

        ' Size in half-points (RTF \fs) and colour as "RRGGBB" ("" for automatic), of the first run.
        Friend ReadOnly Property SizHlf As String
            Get
                Dim RunSiz As String = RunLst.FirstOrDefault?.RunProperties?.FontSize?.Val?.Value
                Return If(RunSiz, If(DefRpr()?.FontSize?.Val?.Value, "20"))
            End Get
        End Property

        Friend ReadOnly Property ColHex As String
            Get
                Dim RunCol As String = RunLst.FirstOrDefault?.RunProperties?.Color?.Val?.Value
                If RunCol Is Nothing OrElse RunCol.Length <> 6 Then Return ""
                Return RunCol.ToUpper
            End Get
        End Property

        Private Function DefRpr() As W.RunPropertiesBaseStyle
            Return Doc.Pkg.MainDocumentPart.StyleDefinitionsPart?.Styles?.DocDefaults?.RunPropertiesDefault?.RunPropertiesBaseStyle
        End Function

        Private Shared Function IsOn(OnOff As W.OnOffType) As Boolean
            Return OnOff IsNot Nothing AndAlso (OnOff.Val Is Nothing OrElse OnOff.Val.Value)
        End Function

    End Class

    Public Class ParagraphFormat

        Private ReadOnly OnePar As W.Paragraph

        Friend Sub New(FmtPar As W.Paragraph)
            OnePar = FmtPar
        End Sub

        ' 0 left, 1 centre, 2 right, 3 justified.
        Public ReadOnly Property Alignment As Integer
            Get
                Dim ParJst = OnePar.ParagraphProperties?.Justification?.Val
                If ParJst Is Nothing Then Return 0
                Select Case ParJst.Value
                    Case W.JustificationValues.Center : Return 1
                    Case W.JustificationValues.Right, W.JustificationValues.End : Return 2
                    Case W.JustificationValues.Both : Return 3
                End Select
                ' Other values, such as distributed, give 0 here; Word reports distributed as 4.
                Return 0
            End Get
        End Property

    End Class

End Namespace
