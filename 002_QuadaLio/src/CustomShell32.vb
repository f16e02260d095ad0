Imports System.Runtime.InteropServices

''' <summary>
''' The one shell call IconHelper uses, done in managed code (there is no shell32 here): the icon
''' associated with the file, or the generic one when the file does not exist or no path is given
''' (a folder).
''' </summary>
Public Class CustomShell32

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)>
    Public Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As UInteger
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)>
        Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)>
        Public szTypeName As String
    End Structure

    ''' <summary>
    ''' Fills info.hIcon (small icon when flags has SHGFI_SMALLICON, &amp;H1) and returns it.
    ''' </summary>
    Public Shared Function SHGetFileInfo(ByVal path As String, ByVal attrs As UInteger, ByRef info As SHFILEINFO, ByVal size As UInteger, ByVal flags As UInteger) As IntPtr
        Dim ico As Icon = Nothing
        Try
            If Not String.IsNullOrEmpty(path) AndAlso IO.File.Exists(path) Then ico = Icon.ExtractAssociatedIcon(path)
        Catch ex As Exception
            Func.AppendFile("SHGetFileInfo", ex)
        End Try
        If ico Is Nothing Then ico = SystemIcons.WinLogo
        Dim side As Integer = If((flags And &H1UI) <> 0, 16, 32)
        Using bmp As New Bitmap(ico.ToBitmap(), side, side)
            info.hIcon = bmp.GetHicon()
        End Using
        info.szDisplayName = IO.Path.GetFileName(If(path, String.Empty))
        Return info.hIcon
    End Function

End Class
