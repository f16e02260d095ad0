' Gets shell icons for a file name or for the generic folder through CustomShell32.SHGetFileInfo,
' and builds the flags value from the size, link-overlay and open-folder choices. Each method
' clones the native icon into a managed Icon and then frees the native handle with
' CustomUser32.DestroyIcon.
Imports System.Runtime.InteropServices
Public Class IconHelper

    Public Enum IconSize As Integer
        Large = 0
        Small = 1
    End Enum

    Public Enum FolderType As Integer
        Open = 0
        Closed = 1
    End Enum

    Public Shared Function GetFileIcon(ByVal name As String, ByVal size As IconSize, ByVal linkOverlay As Boolean) As Icon
        Dim shfi As CustomShell32.SHFILEINFO = New CustomShell32.SHFILEINFO()
        Dim flags As UInteger = CUInt(&H110)
        ' The flags are summed, so a small icon with a link overlay gives &H110 + &H8000 + &H1 =
        ' &H8111.
        If linkOverlay = True Then
            flags += CUInt(&H8000)
        End If
        Select Case size
            Case IconSize.Small
                flags += CUInt(&H1)
            Case Else
                flags += CUInt(&H0)
        End Select
        CustomShell32.SHGetFileInfo(
              name,
              CUInt(&H80),
              shfi,
              CUInt(Marshal.SizeOf(shfi)),
              flags)
        ' The clone must come before DestroyIcon, because cloning after that call would read a
        ' destroyed handle.
        Dim fileIcon As Icon = CType(Icon.FromHandle(shfi.hIcon).Clone(), Icon)
        CustomUser32.DestroyIcon(shfi.hIcon)
        Return fileIcon
    End Function

    Public Shared Function GetFolderIcon(ByVal size As IconSize, ByVal folderType__1 As FolderType) As Icon
        Dim flags As UInteger = CUInt(&H110)
        ' An open folder adds &H2, so a large open folder uses &H112 and a small closed folder
        ' uses &H111.
        If FolderType.Open = folderType__1 Then
            flags += CUInt(&H2)
        End If
        Select Case size
            Case IconSize.Small
                flags += CUInt(&H1)
            Case Else
                flags += CUInt(&H0)
        End Select
        Dim shfi As CustomShell32.SHFILEINFO = New CustomShell32.SHFILEINFO()
        CustomShell32.SHGetFileInfo(Nothing,
                                    CUInt(&H10),
                              shfi,
                              CUInt(Marshal.SizeOf(shfi)),
                              flags)
        Icon.FromHandle(shfi.hIcon)
        Dim folderIcon As Icon = CType(Icon.FromHandle(shfi.hIcon).Clone(), Icon)
        CustomUser32.DestroyIcon(shfi.hIcon)
        Return folderIcon
    End Function

End Class
