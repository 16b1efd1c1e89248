' Stand-in for AutoCAD (not rebuilt): only what WD2CAD calls.
' Autodesk.AutoCAD.Runtime: command attribute, extension interface, errors, progress meter.

Namespace Autodesk.AutoCAD.Runtime

    <AttributeUsage(AttributeTargets.Method, AllowMultiple:=True)>
    Public Class CommandMethodAttribute
        Inherits Attribute
        Public ReadOnly Property GlobalName As String
        Public Sub New(globalName As String)
            Me.GlobalName = globalName
        End Sub
    End Class

    Public Interface IExtensionApplication
        Sub Initialize()
        Sub Terminate()
    End Interface

    Public Enum ErrorStatus
        InvalidInput = 5
        KeyNotFound = 27
        NullObjectId = 101
        NotInDatabase = 112
        FileNotFound = 86
        RegappIdNotFound = 133
        WasErased = 119
        DuplicateRecordName = 128
        InvalidExtents = 132
        BadDwgFile = 83
    End Enum

    Public Class Exception
        Inherits System.Exception
        Public ReadOnly Property ErrorStatus As ErrorStatus
        Public Sub New(status As ErrorStatus)
            MyBase.New(StaNam(status))
            ErrorStatus = status
        End Sub
        ' AutoCAD's message is the status name with an "e" in front (eRegappIdNotFound).
        Private Shared Function StaNam(status As ErrorStatus) As String
            Dim Nam As String = [Enum].GetName(GetType(ErrorStatus), status)
            Return If(Nam Is Nothing, CInt(status).ToString, "e" & Nam)
        End Function
    End Class

    ''' <summary>
    ''' Start only writes its text and a line feed to the console, and SetLimit, MeterProgress, Stop
    ''' and Dispose do nothing, unlike AutoCAD, which shows and advances a meter in its status bar.
    ''' </summary>
    Public Class ProgressMeter
        Implements IDisposable
        Public Sub Start(displayString As String)
            Console.Out.Write(displayString & vbLf)
        End Sub
        Public Sub SetLimit(max As Integer)
        End Sub
        Public Sub MeterProgress()
        End Sub
        Public Sub [Stop]()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
