Imports System.Runtime.InteropServices

Public Class RichEditEx
  Inherits RichTextBox

  Private ModHnd As IntPtr = IntPtr.Zero
  Protected Overrides ReadOnly Property CreateParams As CreateParams
    Get
      Dim params = MyBase.CreateParams
      ' Msftedit.dll registers the RichEdit50 window classes, so it is loaded here, before the
      ' control's window is created with this class name.
      ModHnd = UnsafeNativeMethods.LoadLibrary("Msftedit.dll")
      ' If loading fails, the base RichTextBox class name is kept.
      If ModHnd <> IntPtr.Zero Then
        If Marshal.SystemDefaultCharSize = 1 Then
          params.ClassName = "RichEdit50A"
        Else
          params.ClassName = "RichEdit50W"
        End If
      End If
      Return params
    End Get
  End Property

  Private Class UnsafeNativeMethods
    <DllImport("kernel32.dll", EntryPoint:="LoadLibrary", CharSet:=CharSet.Auto, SetLastError:=True)> Public Shared Function LoadLibrary(ByVal libname As String) As IntPtr
    End Function
  End Class
End Class
