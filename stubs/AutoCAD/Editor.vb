' Stand-in for AutoCAD (not rebuilt): only what WD2CAD calls.
' Autodesk.AutoCAD.EditorInput: the command line. Prompts go to Console.Out, answers come
' from Editor.Input (a point "x,y[,z]", a number, handles in hex); an empty answer cancels.

Imports System.Globalization
Imports System.IO
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.AutoCAD.EditorInput

    ''' <summary>
    ''' Imitates AutoCAD's command-line editor by reading typed answers instead of screen picks.
    ''' Entity and selection prompts turn hex handles into entities through the document's database,
    ''' skipping erased or unknown ones. Point and distance prompts parse invariant-culture numbers
    ''' and ask again after bad input. An empty answer cancels or fails the prompt. The current view
    ''' is kept as a copied centre, height and width.
    ''' </summary>
    Public Enum PromptStatus
        Cancel = -5002
        [Error] = -5001
        None = 5000
        OK = 5100
    End Enum

#Region "Options and results"
    Public MustInherit Class PromptOptions
        Public Property Message As String
        Protected Sub New(message As String)
            Me.Message = message
        End Sub
    End Class

    Public Class PromptEntityOptions
        Inherits PromptOptions
        Friend RejMsg As String = ""
        Friend Allowed As New List(Of KeyValuePair(Of Type, Boolean))
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
        Public Sub SetRejectMessage(message As String)
            RejMsg = message
        End Sub
        ''' <summary>
        ''' This stub adds the class whether or not SetRejectMessage was called first, unlike
        ''' AutoCAD, which throws unless the reject message was set before any allowed class.
        ''' </summary>
        Public Sub AddAllowedClass(type As Type, exactMatch As Boolean)
            Allowed.Add(New KeyValuePair(Of Type, Boolean)(type, exactMatch))
        End Sub
    End Class

    Public Class PromptPointOptions
        Inherits PromptOptions
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class PromptDistanceOptions
        Inherits PromptOptions
        Public Property AllowZero As Boolean = True
        Public Property AllowNegative As Boolean = True
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class PromptResult
        Public Property Status As PromptStatus
    End Class

    Public Class PromptEntityResult
        Inherits PromptResult
        Public Property ObjectId As ObjectId
    End Class

    Public Class PromptPointResult
        Inherits PromptResult
        Public Property Value As Point3d
    End Class

    Public Class PromptDoubleResult
        Inherits PromptResult
        Public Property Value As Double
    End Class

    Public Class PromptSelectionResult
        Inherits PromptResult
        Public Property Value As SelectionSet
    End Class

    Public Class SelectionSet
        Private Ids As ObjectId()
        Friend Sub New(ids As ObjectId())
            Me.Ids = ids
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return Ids.Length
            End Get
        End Property
        Public Function GetObjectIds() As ObjectId()
            Return CType(Ids.Clone, ObjectId())
        End Function
    End Class

    ' Code 0: DXF names ("INSERT", "TEXT,MTEXT"); code 1001: the xdata's application name.
    ' Other codes are not looked at.
    Public Class SelectionFilter
        Private Vals As TypedValue()
        Public Sub New(value As TypedValue())
            Vals = value
        End Sub
        Friend Function Passes(ent As Entity) As Boolean
            For Each V In Vals
                Dim Nms As String() = CStr(V.Value).ToUpper.Split(","c).Select(Function(s) s.Trim).ToArray
                Select Case V.TypeCode
                    Case DxfCode.Start
                        If Not Nms.Contains(ent.DxfName) Then Return False
                    Case DxfCode.ExtendedDataRegAppName
                        If Not ent.XDat.Exists(Function(x) Nms.Contains(x.Key.ToUpper)) Then Return False
                End Select
            Next
            Return True
        End Function
    End Class

    Public Class EditorUserInteraction
        Implements IDisposable
        Public Sub [End]()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
#End Region

    Public Class Editor
        ' [stub] Where answers come from; tests set a StringReader.
        Public Shared Property Input As TextReader = Console.In

        Friend Doc As Document
        Private CurVew As New ViewTableRecord
        Private Implied As ObjectId() = {}

        Friend Sub New(doc As Document)
            Me.Doc = doc
        End Sub

        Public Sub WriteMessage(message As String)
            Console.Out.Write(message)
        End Sub

        ' [stub] Prints a prompt, reads one line (Nothing at the end of input). A redirected
        ' answer is echoed so the transcript reads as typed.
        Friend Shared Function Ask(prompt As String) As String
            Console.Out.Write(prompt)
            Dim Ans As String = Input.ReadLine
            If Input IsNot Console.In OrElse Console.IsInputRedirected Then Console.Out.WriteLine(If(Ans, ""))
            Return If(Ans Is Nothing, Nothing, Ans.Trim)
        End Function

        Private ReadOnly Property Space As BlockTableRecord
            Get
                Return CType(Doc.Database.CurrentSpaceId.GetObject(OpenMode.ForRead), BlockTableRecord)
            End Get
        End Property

        ' The entity of a handle in hex, or Nothing.
        Private Function FindEntity(hex As String) As Entity
            Dim Hnd As Long
            If Not Long.TryParse(hex, NumberStyles.HexNumber, CultureInfo.InvariantCulture, Hnd) Then Return Nothing
            Dim Obj As DBObject = Nothing
            If Not Doc.Database.Objs.TryGetValue(Hnd, Obj) OrElse Not TypeOf Obj Is Entity OrElse Obj.IsErased Then Return Nothing
            Return CType(Obj, Entity)
        End Function

        Public Function GetEntity(options As PromptEntityOptions) As PromptEntityResult
            Dim Ans As String = Ask(options.Message)
            If String.IsNullOrEmpty(Ans) Then Return New PromptEntityResult With {.Status = PromptStatus.Cancel}
            Dim Ent As Entity = FindEntity(Ans)
            If Ent Is Nothing Then
                Console.Out.Write(vbLf & "Nothing selected." & vbLf)
                Return New PromptEntityResult With {.Status = PromptStatus.Error}
            End If
            ' A picked entity of a class that is not allowed prints the reject message and returns
            ' Error here, while AutoCAD shows the message and prompts again.
            If options.Allowed.Count > 0 AndAlso Not options.Allowed.Exists(Function(a) If(a.Value, Ent.GetType Is a.Key, a.Key.IsInstanceOfType(Ent))) Then
                Console.Out.Write(options.RejMsg & vbLf)
                Return New PromptEntityResult With {.Status = PromptStatus.Error}
            End If
            Return New PromptEntityResult With {.Status = PromptStatus.OK, .ObjectId = Ent.ObjectId}
        End Function

        Private Function Selected(ents As IEnumerable(Of Entity), filter As SelectionFilter) As PromptSelectionResult
            Dim Ids As ObjectId() = ents.Where(Function(e) filter Is Nothing OrElse filter.Passes(e)).Select(Function(e) e.ObjectId).ToArray
            If Ids.Length = 0 Then Return New PromptSelectionResult With {.Status = PromptStatus.Error}
            Return New PromptSelectionResult With {.Status = PromptStatus.OK, .Value = New SelectionSet(Ids)}
        End Function

        Public Function GetSelection(filter As SelectionFilter) As PromptSelectionResult
            Dim Ans As String = Ask(vbLf & "Select objects: ")
            If String.IsNullOrEmpty(Ans) Then Return New PromptSelectionResult With {.Status = PromptStatus.Error}
            Dim Ents As New List(Of Entity)
            For Each HexStr In Ans.Split(New Char() {" "c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                Dim Ent As Entity = FindEntity(HexStr)
                If Ent IsNot Nothing AndAlso Not Ents.Contains(Ent) Then Ents.Add(Ent)
            Next
            Return Selected(Ents, filter)
        End Function

        Public Function SelectAll(filter As SelectionFilter) As PromptSelectionResult
            Return Selected(Space.Entities, filter)
        End Function

        Public Sub SetImpliedSelection(selectedObjects As ObjectId())
            Implied = If(selectedObjects, {})
        End Sub
        Public Function SelectImplied() As PromptSelectionResult
            Return Selected(Implied.Where(Function(i) i.IsValid AndAlso Not i.IsErased).Select(Function(i) CType(i.GetObject(OpenMode.ForRead), Entity)), Nothing)
        End Function
        Friend ReadOnly Property ImpliedIds As ObjectId()
            Get
                Return Implied
            End Get
        End Property

        Public Function GetPoint(options As PromptPointOptions) As PromptPointResult
            Do
                Dim Ans As String = Ask(options.Message)
                If String.IsNullOrEmpty(Ans) Then Return New PromptPointResult With {.Status = PromptStatus.Cancel}
                Dim P As String() = Ans.Split(","c)
                Dim V(2) As Double
                Dim Ok As Boolean = P.Length = 2 OrElse P.Length = 3
                For I As Integer = 0 To P.Length - 1
                    If Ok Then Ok = Double.TryParse(P(I), NumberStyles.Float, CultureInfo.InvariantCulture, V(I))
                Next
                If Ok Then Return New PromptPointResult With {.Status = PromptStatus.OK, .Value = New Point3d(V(0), V(1), V(2))}
                Console.Out.Write(vbLf & "Invalid point." & vbLf)
            Loop
        End Function

        ''' <summary>
        ''' Only a typed number is accepted here, unlike AutoCAD, which also takes two picked points
        ''' as a distance.
        ''' </summary>
        Public Function GetDistance(options As PromptDistanceOptions) As PromptDoubleResult
            Do
                Dim Ans As String = Ask(options.Message)
                If String.IsNullOrEmpty(Ans) Then Return New PromptDoubleResult With {.Status = PromptStatus.Cancel}
                Dim V As Double
                If Not Double.TryParse(Ans, NumberStyles.Float, CultureInfo.InvariantCulture, V) Then
                    Console.Out.Write(vbLf & "Requires numeric distance or two points." & vbLf)
                ElseIf (V = 0 AndAlso Not options.AllowZero) OrElse (V < 0 AndAlso Not options.AllowNegative) Then
                    Console.Out.Write(vbLf & "Value must be positive and nonzero." & vbLf)
                Else
                    Return New PromptDoubleResult With {.Status = PromptStatus.OK, .Value = V}
                End If
            Loop
        End Function

        ''' <summary>
        ''' Regen and UpdateScreen do nothing in this stub, unlike AutoCAD, which redraws the
        ''' drawing on screen.
        ''' </summary>
        Public Sub Regen()
        End Sub
        Public Sub UpdateScreen()
        End Sub

        ''' <summary>
        ''' Only the centre, height and width are copied in and out, unlike AutoCAD's view, which
        ''' also carries target, view direction and twist.
        ''' </summary>
        Public Function GetCurrentView() As ViewTableRecord
            Return New ViewTableRecord With {.CenterPoint = CurVew.CenterPoint, .Height = CurVew.Height, .Width = CurVew.Width}
        End Function
        Public Sub SetCurrentView(value As ViewTableRecord)
            CurVew = New ViewTableRecord With {.CenterPoint = value.CenterPoint, .Height = value.Height, .Width = value.Width}
        End Sub

        ' The stand-in hides nothing while a dialog picks.
        Public Function StartUserInteraction(hwnd As System.Windows.Forms.Control) As EditorUserInteraction
            Return New EditorUserInteraction
        End Function
    End Class

End Namespace
