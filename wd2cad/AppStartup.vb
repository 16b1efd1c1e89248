' Loads the WD2CAD extension into AutoCAD. When the host calls Initialize, product info is
' prepared and a license check decides whether loading continues or is aborted with an exception.
' With the UpdOpn setting on, a DocumentCreated handler is attached and the open drawing is
' refreshed through CheckUpdate, which runs DelayedHookup first and then UpdateDrawing over every
' linked block. DelayedHookup does its work once per instance, guarded by CompletedDelayedHookup:
' it writes or repairs the current user's autoload registry entry, loads the partial menu if its
' group is missing, and echoes the load banner.
Imports System
Imports System.IO
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.GraphicsInterface
Imports Autodesk.AutoCAD.DatabaseServices


''' <summary>
''' AutoCAD calls Initialize when it loads the assembly and Terminate when it shuts down, through
''' IExtensionApplication; the instance holds the once-only hookup flag and the registration object
''' used by the license check.
''' </summary>
Public Class AppStartup
    Implements Autodesk.AutoCAD.Runtime.IExtensionApplication

    ' Setup Assembly Info
    Dim CompletedDelayedHookup As Boolean = False
    ''' <summary>
    ''' Kept as a field so DelayedHookup writes to the same listener that Initialize created.
    ''' </summary>
    Dim defaultListener As System.Diagnostics.DefaultTraceListener
    ''' <summary>
    ''' Created with the instance, so InitWD2CADProductInfo and Validate in Initialize act on one
    ''' object, whose SerialNumber and Status are then logged.
    ''' </summary>
    Dim regObject As New SupExtRegister()

    Public Sub Initialize() Implements IExtensionApplication.Initialize
        ' Add the new Trace Listener so Trace Statements are written to the Log File
        defaultListener = New System.Diagnostics.DefaultTraceListener
        ' Registering the listener with Trace makes Trace output from elsewhere in the assembly
        ' reach it, as well as the direct WriteLine calls here.
        Trace.Listeners.Add(defaultListener)

        defaultListener.WriteLine("DS: wd2cad Initialize")
        Dim SupExtLic As Boolean

        ' ===================================================
        ' Set Product Ident from Assembly Properties
        ' ===================================================
        regObject.InitWD2CADProductInfo()

        ' ===================================================
        ' Trial Period or Activated ?
        ' ===================================================
        SupExtLic = regObject.Validate(New AppAbout())
        If SupExtLic Then
            defaultListener.WriteLine("DS: WD2CAD Valid License, Serial (" & regObject.SerialNumber & ")")
            defaultListener.WriteLine(regObject.Status())
        Else
            defaultListener.WriteLine("DS: WD2CAD No License, disabling application")
            MessageBox.Show("WD2CAD application is disabled.")
            ' Throwing ends Initialize here, so with no license no DocumentCreated handler,
            ' autoload entry or menu is set up.
            Throw New Autodesk.AutoCAD.Runtime.Exception(CType(503, ErrorStatus))
        End If
        ' ===================================================

        ' ===================================================
        ' Drawing Update Requested ?
        ' ===================================================
        If RegGetValue("WD2CAD", "Defaults", "UpdOpn", True) Then
            ' Attached only when UpdOpn is on at load time; CheckUpdate reads the setting again
            ' for each new drawing, so switching it off later stops the updates while the handler
            ' stays attached.
            AddHandler Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.DocumentCreated, AddressOf DocCreated
            ' Compares the host version number against 23.1, e.g. 24.0 sets AppUseBlu True and
            ' 23.0 leaves it False.
            AppSupport.AppUseBlu = VersionNum() >= 23.1
            ' CheckUpdate runs DelayedHookup itself, so with UpdOpn on the hookup happens here
            ' even when no drawing is open; the document count check below then matters only when
            ' UpdOpn is off.
            CheckUpdate()
        End If
        ' ===================================================

        ' ===================================================
        ' Check Document Count
        ' ===================================================
        If Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.Count > 0 Then
            defaultListener.WriteLine("DS: wd2cad Initialize B")
            ' When UpdOpn is off and no drawing is open, nothing in this class calls DelayedHookup
            ' later, because the DocumentCreated handler is not attached in that case.
            DelayedHookup()
        End If
        ' ===================================================

        defaultListener.WriteLine("DS: wd2cad Initialize Done")
    End Sub

    Public Sub DocCreated(sender As Object, e As Autodesk.AutoCAD.ApplicationServices.DocumentCollectionEventArgs)
        ' The created drawing is made active first, so CheckUpdate works on it and not on the one
        ' that was active before.
        Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument = e.Document
        CheckUpdate()
    End Sub

    Public Sub Terminate() Implements IExtensionApplication.Terminate
        ' No need to do anything here since AutoCAD is closing, allowing the OS to reap our resources.
    End Sub

    ' =========================================================================================================
    ' = Methods begin here.
    ' =========================================================================================================

    Public Sub DelayedHookup()

        ' The flag is set before any work, so the body runs at most once per instance, and a
        ' failure part way through is not retried on later calls from CheckUpdate.
        If Not CompletedDelayedHookup Then
            CompletedDelayedHookup = True

            defaultListener.WriteLine("DS: Completing delayed hookup")

            Dim ProdName As String = My.Application.Info.ProductName
            Dim Descript As String = My.Application.Info.Description
            Dim MnudDir As String = My.Application.Info.DirectoryPath & "\"
            Dim AssmLib As String = MnudDir + My.Application.Info.AssemblyName & ".dll"
            ' Key under the product key for the active editor, e.g. ProdName WD2CAD gives a path
            ' ending in \Applications\WD2CAD.
            Dim Regname As String = ProductKeyFull(ActEdt()) & "\Applications\" & ProdName

            ' ===================================================
            ' Set the Application AutoLoad Registry Entry
            ' ===================================================
            If Not Debugger.IsAttached Then
                ' A missing Description value is taken to mean no entry exists yet, so the key is
                ' created with all four values; registry value names ignore case, so the
                ' DESCRIPTION written below satisfies this check on later loads. Nothing is
                ' written while a debugger is attached.
                If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & Regname, "Description", Nothing) = Nothing Then
                    Using app = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(Regname)
                        app.SetValue("DESCRIPTION", Descript, Microsoft.Win32.RegistryValueKind.String)
                        app.SetValue("LOADER", AssmLib, Microsoft.Win32.RegistryValueKind.String)
                        app.SetValue("LOADCTRLS", 2, Microsoft.Win32.RegistryValueKind.DWord)
                        app.SetValue("MANAGED", 1, Microsoft.Win32.RegistryValueKind.DWord)
                    End Using
                    Dim Reply As String = vbCr & "*** " & ProdName & " Registered for Autoloading ***" & vbCrLf
                    ' With no drawing open there is no command line to tell.
                    Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument _
                                    ?.Editor.WriteMessage(Reply)
                Else
                    Using app = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Regname, True)
                        ' Only the LOADER path is repaired, compared without regard to case, so
                        ' moving the assembly to a new folder rewrites it while the other three
                        ' values stay as first written.
                        If app.GetValue("LOADER").ToString.ToUpper <> AssmLib.ToUpper Then
                            app.SetValue("LOADER", AssmLib, Microsoft.Win32.RegistryValueKind.String)
                            Dim Reply As String = vbCr & "*** " & ProdName & " Autoloading Registration Updated ***" & vbCrLf
                            Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument _
                                       ?.Editor.WriteMessage(Reply)
                        End If
                    End Using
                End If
            End If

            ' ===================================================
            ' Setup Menu
            ' ===================================================
            Dim cmnu As Object
            Dim found As Boolean = False
            ' Major version 17 selects the .cui menu file, and any other major version selects
            ' .cuix.
            Dim mext As String = IIf(Autodesk.AutoCAD.ApplicationServices.Core.Application.Version.Major = 17, ".cui", ".cuix")

            ' MenuGroups is walked through late binding on Object, and names are compared in upper
            ' case, so a group named wd2cad matches ProdName WD2CAD.
            For Each cmnu In Autodesk.AutoCAD.ApplicationServices.Application.AcadApplication.MenuGroups
                If cmnu.Name.ToUpper = ProdName.ToUpper Then
                    found = True
                    Exit For
                End If
            Next

            defaultListener.WriteLine("DS: menu " & MnudDir & ProdName & mext)
            If Not found Then
                ' The menu file is taken from the assembly folder with the product name as its
                ' file name, e.g. folder C:\Apps\ and ProdName WD2CAD give C:\Apps\WD2CAD.cuix; it
                ' is loaded only when no group of that name is present, so it is not loaded twice.
                Autodesk.AutoCAD.ApplicationServices.Application.LoadPartialMenu(MnudDir & ProdName & mext)
            End If

            ' ===================================================
            ' Finished - Set Status with Version Number
            ' ===================================================
            Dim BitSize As Integer = Marshal.SizeOf(GetType(IntPtr)) * 8
            ' BitSize is the pointer size in bits: 8 bytes in a 64-bit process gives 64 and 4
            ' bytes gives 32, shown in the banner next to the major.minor assembly version.
            EchoString(ActEdt(), vbCrLf & "DS> AlreMex " & ProdName & " " & My.Application.Info.Version.Major & "." &
               My.Application.Info.Version.Minor & " (" + BitSize.ToString + "bit) Loaded", True)
            SetHelpFile(ActEdt(), "WD2CAD")

            defaultListener.WriteLine("DS: wd2cad DelayedHookup Completed")
        End If

    End Sub

    ''' <summary>
    ''' Called from Initialize and from DocCreated; UpdateDrawing(True) takes every linked block
    ''' without prompting, and runs only when an active drawing with a database exists and UpdOpn is
    ''' still on.
    ''' </summary>
    Private Sub CheckUpdate()
        ' AutoLoad may be canceled , do a delayed add first    
        DelayedHookup()

        ' Update Drawing 
        If Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument?.Database IsNot Nothing AndAlso RegGetValue("WD2CAD", "Defaults", "UpdOpn", True) Then
            UpdateDrawing(True)
        End If
    End Sub

End Class
