' Stand-in for AutoCAD (not rebuilt): only what WD2CAD calls.
' [stub] The console that stands for AutoCAD's window: acad.exe [drawing], then commands
' read from Editor.Input: NETLOAD <dll>, the loaded plug-ins' commands, OPEN, SAVEAS, LIST, QUIT.

Imports System.IO
Imports System.Reflection
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports DocMan = Autodesk.AutoCAD.ApplicationServices.Core.Application

Namespace Autodesk.AutoCAD

    Public Module AcadConsole

        Private Cmds As New Dictionary(Of String, MethodInfo)(StringComparer.OrdinalIgnoreCase)
        Private Apps As New List(Of IExtensionApplication)
        Private PlgDir As New List(Of String)

        ' Started as acad.exe, the console runs in a second application domain, which has no
        ' entry assembly, as under AutoCAD's native host: a plug-in's My.Application.Info then
        ' describes the plug-in, not acad.exe.
        Public Sub Main(args As String())
            If Assembly.GetEntryAssembly() Is GetType(AcadConsole).Assembly Then
                Dim Dom As AppDomain = AppDomain.CreateDomain("acad", Nothing, AppDomain.CurrentDomain.SetupInformation)
                Dom.SetData("args", args)
                Dom.DoCallBack(AddressOf RunDomain)
                Return
            End If
            Run(args)
        End Sub

        Private Sub RunDomain()
            Run(CType(AppDomain.CurrentDomain.GetData("args"), String()))
        End Sub

        Private Sub Run(args As String())
            If args.Length > 0 Then
                DocMan.DocumentManager.Open(Path.GetFullPath(args(0)), False)
            Else
                DocMan.DocumentManager.Add("")
            End If
            Do
                Dim Lin As String = Editor.Ask(vbLf & "Command: ")
                If Lin Is Nothing Then Exit Do
                If Lin = "" Then Continue Do
                Dim Sp As Integer = Lin.IndexOf(" "c)
                Dim Cmd As String = If(Sp < 0, Lin, Lin.Substring(0, Sp)).ToUpper
                Dim Arg As String = If(Sp < 0, "", Lin.Substring(Sp + 1).Trim.Trim(""""c))
                Select Case Cmd
                    Case "QUIT", "EXIT" : Exit Do
                    Case "NETLOAD" : NetLoad(If(Arg = "", Editor.Ask("Assembly file name: "), Arg))
                    Case "OPEN" : Try
                            DocMan.DocumentManager.Open(Path.GetFullPath(If(Arg = "", Editor.Ask("Enter name of drawing to open: "), Arg)), False)
                        Catch ex As System.Exception
                            Console.Out.Write("Cannot open the drawing: " & ex.Message & vbLf)
                        End Try
                    Case "SAVEAS" : Try
                            ActDoc.Database.SaveAs(Path.GetFullPath(If(Arg = "", Editor.Ask("Enter file name: "), Arg)), DwgVersion.Current)
                        Catch ex As System.Exception
                            Console.Out.Write("Cannot save the drawing: " & ex.Message & vbLf)
                        End Try
                    Case "LIST" : List()
                    Case Else : RunCommand(Cmd)
                End Select
            Loop
            For Each App In Apps
                App.Terminate()
            Next
        End Sub

        Private ReadOnly Property ActDoc As Document
            Get
                Return DocMan.DocumentManager.MdiActiveDocument
            End Get
        End Property

        ' Loads a plug-in: its CommandMethods are registered first, so they stay even when
        ' Initialize throws; the exception is printed as AutoCAD prints it.
        Public Sub NetLoad(path As String)
            Try
                If PlgDir.Count = 0 Then AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf Resolve
                Dim Asm As Assembly = Assembly.LoadFrom(IO.Path.GetFullPath(path))
                PlgDir.Add(IO.Path.GetDirectoryName(Asm.Location))
                For Each Typ In Asm.GetTypes
                    For Each Mth In Typ.GetMethods(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static)
                        For Each Att As CommandMethodAttribute In Mth.GetCustomAttributes(GetType(CommandMethodAttribute), False)
                            Cmds(Att.GlobalName.ToUpper) = Mth
                        Next
                    Next
                Next
                For Each Typ In Asm.GetTypes
                    If GetType(IExtensionApplication).IsAssignableFrom(Typ) AndAlso Not Typ.IsAbstract Then
                        Dim App = CType(Activator.CreateInstance(Typ), IExtensionApplication)
                        App.Initialize()
                        Apps.Add(App)
                    End If
                Next
            Catch ex As System.Exception
                Dim Err As System.Exception = If(TypeOf ex Is TargetInvocationException AndAlso ex.InnerException IsNot Nothing, ex.InnerException, ex)
                Console.Out.Write(vbLf & "Cannot load assembly. Error details: " & Err.ToString & vbLf)
            End Try
        End Sub

        ' A plug-in's references are looked for next to the plug-ins loaded.
        Private Function Resolve(sender As Object, e As ResolveEventArgs) As Assembly
            Dim Nam As String = New AssemblyName(e.Name).Name
            For Each Fld In PlgDir
                For Each Ext In {".dll", ".exe"}
                    Dim Fil As String = IO.Path.Combine(Fld, Nam & Ext)
                    If File.Exists(Fil) Then Return Assembly.LoadFrom(Fil)
                Next
            Next
            Return Nothing
        End Function

        ' Runs a registered command: an instance method on a new object of its class, a shared
        ' one directly. An exception is printed and the console goes on.
        Public Function RunCommand(name As String) As Boolean
            If Not Cmds.ContainsKey(name) Then
                Console.Out.Write("Unknown command """ & name.ToUpper & """.  Press F1 for help." & vbLf)
                Return False
            End If
            Dim Mth As MethodInfo = Cmds(name)
            Try
                ' A new object is made on every call, so instance fields of a command class start
                ' fresh each time. AutoCAD keeps one instance of the class per document and reuses
                ' it.
                Mth.Invoke(If(Mth.IsStatic, Nothing, Activator.CreateInstance(Mth.DeclaringType, True)), Nothing)
            Catch ex As TargetInvocationException
                Console.Out.Write(vbLf & "Unhandled exception in " & name.ToUpper & ": " & ex.InnerException.ToString & vbLf)
            End Try
            Return True
        End Function

        ' Each entity of model space: type, handle, layer, its data and its xdata.
        Private Sub List()
            Dim Dbs As Database = ActDoc.Database
            Dim Spc = CType(Dbs.CurrentSpaceId.GetObject(OpenMode.ForRead), BlockTableRecord)
            Dim W As IO.TextWriter = Console.Out
            For Each Ent In Spc.Entities
                W.Write(String.Format("{0,20}  Layer: ""{1}""", Ent.DxfName, Ent.Layer) & vbLf)
                W.Write(String.Format("{0,20}  {1}", "Handle =", Ent.Handle) & vbLf)
                If TypeOf Ent Is Table Then
                    Dim Tbl = CType(Ent, Table)
                    W.Write(String.Format("{0,20}  {1} x {2}, at {3}, height {4:0.0000}", "Table:", Tbl.RowCnt, Tbl.ColCnt, Tbl.Position, Tbl.Height) & vbLf)
                ElseIf TypeOf Ent Is BlockReference Then
                    Dim Blk = CType(Ent, BlockReference)
                    W.Write(String.Format("{0,20}  ""{1}""", "Block Name:", Blk.Name) & vbLf)
                    W.Write(String.Format("{0,20}  {1}", "at point:", Blk.Position) & vbLf)
                    W.Write(String.Format("{0,20}  {1:0.0000},{2:0.0000},{3:0.0000}", "scale:", Blk.ScaleFactors.X, Blk.ScaleFactors.Y, Blk.ScaleFactors.Z) & vbLf)
                ElseIf TypeOf Ent Is MText Then
                    Dim Mtx = CType(Ent, MText)
                    W.Write(String.Format("{0,20}  {1}", "Location:", Mtx.Location) & vbLf)
                    W.Write(String.Format("{0,20}  {1}", "Contents:", Mtx.Contents) & vbLf)
                End If
                For Each Grp In Ent.XDat
                    W.Write(String.Format("{0,20}  {1}", "Xdata 1001:", Grp.Key) & vbLf)
                    For Each V In Grp.Value
                        W.Write(String.Format("{0,20}  {1}", "Xdata " & V.TypeCode & ":", V.Value) & vbLf)
                    Next
                Next
            Next
        End Sub

    End Module

End Namespace
