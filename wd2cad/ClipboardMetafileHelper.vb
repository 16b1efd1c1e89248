Option Explicit On

Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

' The enhanced metafile on the Windows clipboard (what a RichTextBox copies for a picture).
' Windows API only: where user32/gdi32 are missing (not Windows) there is none.
Public Class ClipboardMetafileHelper

    Private Const CF_ENHMETAFILE As UInteger = 14

    <DllImport("user32.dll", SetLastError:=True)>
    Private Shared Function OpenClipboard(hWndNewOwner As IntPtr) As Boolean
    End Function

    <DllImport("user32.dll")>
    Private Shared Function CloseClipboard() As Boolean
    End Function

    <DllImport("user32.dll")>
    Private Shared Function IsClipboardFormatAvailable(uFormat As UInteger) As Boolean
    End Function

    <DllImport("user32.dll")>
    Private Shared Function GetClipboardData(uFormat As UInteger) As IntPtr
    End Function

    <DllImport("gdi32.dll")>
    Private Shared Function CopyEnhMetaFile(hemfSrc As IntPtr, lpszFile As String) As IntPtr
    End Function

    ' A copy of the clipboard's metafile (the clipboard keeps its own); Nothing when there is
    ' none or the API is unavailable.
    Public Shared Function GetEnhMetafileFromClipboard(hWnd As IntPtr) As System.Drawing.Image
        Try
            If Not OpenClipboard(hWnd) Then Return Nothing
            Try
                If Not IsClipboardFormatAvailable(CF_ENHMETAFILE) Then Return Nothing
                Dim ClpHnd As IntPtr = GetClipboardData(CF_ENHMETAFILE)
                If ClpHnd = IntPtr.Zero Then Return Nothing
                Dim MetHnd As IntPtr = CopyEnhMetaFile(ClpHnd, Nothing)
                If MetHnd = IntPtr.Zero Then Return Nothing
                Return New Metafile(MetHnd, True)
            Finally
                CloseClipboard()
            End Try
        Catch ex As DllNotFoundException
            Return Nothing
        Catch ex As EntryPointNotFoundException
            Return Nothing
        End Try
    End Function

End Class
