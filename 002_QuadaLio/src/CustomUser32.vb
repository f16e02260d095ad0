' Declares the Win32 DestroyIcon function so callers can free native icon handles.
Imports System.Runtime.InteropServices
Public Class CustomUser32

    <DllImport("User32.dll")> _
    Public Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Integer
    End Function

End Class
