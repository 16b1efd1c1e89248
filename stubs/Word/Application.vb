' Stand-in for Microsoft Word (not rebuilt): only what WD2CAD calls, late-bound.
' Word.Application: one running Word per process; every New (VB CreateObject) gives the running one.

Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace Word

    <ComVisible(True), ProgId("Word.Application")>
    Public Class Application

        ' ==== the running Word (shared: CreateObject makes a new instance each call) ====
        Friend Shared WrdRun As Boolean = False
        Friend Shared DocLst As New List(Of Document)
        Friend Shared ActDoc As Document = Nothing
        Friend Shared NewCnt As Integer = 0
        Friend Shared WrdVis As Boolean = False
        Friend Shared WrdScr As Boolean = True
        Friend Shared WrdAlr As Boolean = True
        Friend Shared WrdFrm As Form = Nothing
        Friend Shared WrdBox As ListBox = Nothing

        Public Sub New()
            If Not WrdRun Then WrdStart()
        End Sub

        ' Starts Word with the documents the user opened before: WORD_OPEN = "a.docx;b.docx:2-3",
        ' the last one active, ":first-last" the selected paragraphs (else the start of the first).
        Private Shared Sub WrdStart()
            WrdRun = True
            NewCnt = 0
            WrdScr = True
            WrdAlr = True
            Dim OpnLst As String = Environment.GetEnvironmentVariable("WORD_OPEN")
            If String.IsNullOrEmpty(OpnLst) Then Return
            For Each OpnItm As String In OpnLst.Split(";"c)
                If OpnItm.Trim = "" Then Continue For
                Dim OpnMat = Text.RegularExpressions.Regex.Match(OpnItm.Trim, "^(.+?)(?::(\d+)-(\d+))?$")
                Dim OpnDoc As Document = Documents.DocOpen(OpnMat.Groups(1).Value, False)
                If OpnMat.Groups(2).Success Then
                    Dim ParLst As List(Of DocumentFormat.OpenXml.Wordprocessing.Paragraph) = OpnDoc.ParLst
                    OpnDoc.SelFst = ParLst(Math.Min(CInt(OpnMat.Groups(2).Value), ParLst.Count) - 1)
                    OpnDoc.SelLst = ParLst(Math.Min(CInt(OpnMat.Groups(3).Value), ParLst.Count) - 1)
                    OpnDoc.SelPnt = False
                End If
            Next
            ' The user's Word is on screen.
            WrdVis = True
            WinUpd()
        End Sub

#Region " Members "

        Public ReadOnly Property Caption As String
            Get
                Return CapTxt()
            End Get
        End Property

        Public ReadOnly Property Version As String
            Get
                Return "16.0"
            End Get
        End Property

        Public Property ScreenUpdating As Boolean
            Get
                Return WrdScr
            End Get
            Set(value As Boolean)
                WrdScr = value
            End Set
        End Property

        Public Property DisplayAlerts As Boolean
            Get
                Return WrdAlr
            End Get
            Set(value As Boolean)
                WrdAlr = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return WrdVis
            End Get
            Set(value As Boolean)
                WrdVis = value
                WinUpd()
            End Set
        End Property

        ' Nothing when no document is open.
        Public ReadOnly Property Selection As Selection
            Get
                If ActDoc Is Nothing Then Return Nothing
                Return New Selection(ActDoc)
            End Get
        End Property

        Public ReadOnly Property Documents As Documents
            Get
                Return New Documents
            End Get
        End Property

        Public ReadOnly Property ActiveDocument As Document
            Get
                If ActDoc Is Nothing Then Throw New COMException("This command is not available because no document is open.")
                Return ActDoc
            End Get
        End Property

        Public Sub Activate()
            WrdVis = True
            WinUpd()
            WrdFrm.Activate()
        End Sub

        ' Ends the running Word: documents closed, unsaved changes dropped. The next use starts it again.
        Public Sub Quit()
            DocLst.Clear()
            ActDoc = Nothing
            WrdVis = False
            If WrdFrm IsNot Nothing Then WrdFrm.Dispose()
            WrdFrm = Nothing
            WrdRun = False
        End Sub

#End Region

#Region " Window "

        Friend Shared Function CapTxt() As String
            If ActDoc Is Nothing Then Return "Word"
            Return ActDoc.Name & " - Word"
        End Function

        ' A visible Word shows a plain window: the active document's paragraphs, ">" marks the
        ' selected ones, "|" the paragraph holding the insertion point.
        Friend Shared Sub WinUpd()
            If Not WrdVis Then
                If WrdFrm IsNot Nothing AndAlso Not WrdFrm.IsDisposed Then WrdFrm.Hide()
                Return
            End If
            If WrdFrm Is Nothing OrElse WrdFrm.IsDisposed Then
                WrdFrm = New Form With {.Width = 600, .Height = 400}
                WrdBox = New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
                WrdFrm.Controls.Add(WrdBox)
            End If
            WrdFrm.Text = CapTxt()
            WrdBox.Items.Clear()
            If ActDoc IsNot Nothing Then
                Dim ParLst = ActDoc.ParLst
                Dim Sel0 As Integer = ParLst.IndexOf(ActDoc.SelFst)
                Dim Sel1 As Integer = ParLst.IndexOf(ActDoc.SelLst)
                For P As Integer = 0 To ParLst.Count - 1
                    Dim MrkTxt As String = "  "
                    If P >= Sel0 AndAlso P <= Sel1 Then MrkTxt = If(ActDoc.SelPnt, "| ", "> ")
                    WrdBox.Items.Add(MrkTxt & Range.ParText(ParLst(P)))
                Next
            End If
            If Not WrdFrm.Visible Then WrdFrm.Show()
        End Sub

#End Region

    End Class

End Namespace
