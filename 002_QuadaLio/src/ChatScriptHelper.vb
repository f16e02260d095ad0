' Exposes methods to COM callers: opening web or file links, opening a stored drive file, paging a
' log or a device history, and clearing a device's access key. Each constructor sets only one of
' the two fields, so an instance can page only the CentralLog or the DeviceHistory it was built
' with, and the other field stays Nothing. Links must pass IsWebLink before Process.Start sees
' them. Exceptions in the methods wrapped in Try go to AppendFile instead of reaching the caller.
Imports System.IO
<System.Runtime.InteropServices.ComVisible(True)>
<System.Security.Permissions.PermissionSet(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")>
Public NotInheritable Class ChatScriptHelper
    Dim _centralLog As CentralLog
    Dim _deviceHistory As DeviceHistory
    Public Sub New(cLog As CentralLog)
        _centralLog = cLog
    End Sub
    Public Sub New(dHistory As DeviceHistory)
        _deviceHistory = dHistory
    End Sub

    Public Sub OpenURL(url As String)
        If IsWebLink(url) Then
            Process.Start(ToStartTarget(url))
        End If
    End Sub
    Public Sub DownloadFile(url As String, fileAvailable As String)
        ' fileAvailable arrives as text, so "true" in any letter case counts and any other value
        ' shows the message.
        If fileAvailable.ToLower = "true" Then
            If IsWebLink(url) Then
                Process.Start(ToStartTarget(url))
            End If
        Else
            MsgBox("File does not exits!")
        End If
    End Sub

    Public Sub DownloadDriveFile(path As String)
        Try
            ' The key is the name of the path's parent folder, so for "a/KEY/name.pdf" it is
            ' "KEY".
            Dim fileKey As String = System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(path))
            Dim driveFile As OM.OMLSDB.DTO.DriveFiles = gLS.GetDriveFileByFileKeyOnly(fileKey)
            If driveFile Is Nothing Then Exit Sub

            ' The stored FilePath is resolved under the drive root and the company folder, and a
            ' file missing there is skipped without notice.
            Dim fullpath As String = System.IO.Path.Combine(PluginHelper.GetDrivePath(), COMPANY_ID, driveFile.FilePath)
            If System.IO.File.Exists(fullpath) Then
                Process.Start(fullpath)
            End If
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
    Public Sub ShowMorelog()
        Try
            _centralLog.ShowMoreLog()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Public Sub NextPage()
        Try
            _deviceHistory.NextPage()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Public Sub ClearPassword(userid As String, deviceinfoid As String)
        Try
            Dim uid As Long
            ' Text that does not parse leaves the value at 0, and a zero device id ends the call,
            ' while a zero user id is still passed on.
            Long.TryParse(userid, uid)

            Dim devid As Long
            Long.TryParse(deviceinfoid, devid)

            If devid = 0 Then Exit Sub

            gLS.ClearDeviceAccessKeyByInfoID(uid, devid)

        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Public Sub DebugPrint(msg As String)
        Console.WriteLine("***" & msg)
    End Sub

    Private Shared Function IsWebLink(url As String) As Boolean
        Dim parsed As Uri = Nothing
        ' Only absolute http, https and mailto links, and the file:/// links ViewLog writes for the
        ' log's attachments, reach Process.Start.
        If String.IsNullOrEmpty(url) OrElse Not Uri.TryCreate(url, UriKind.Absolute, parsed) Then Return False
        Return parsed.Scheme = Uri.UriSchemeHttp OrElse parsed.Scheme = Uri.UriSchemeHttps OrElse parsed.Scheme = Uri.UriSchemeMailto OrElse parsed.IsFile
    End Function

    ''' <summary>
    ''' A file link is started by its local path, which the shell opens with the file's program.
    ''' </summary>
    Private Shared Function ToStartTarget(url As String) As String
        Dim parsed As New Uri(url)
        Return If(parsed.IsFile, parsed.LocalPath, url)
    End Function
End Class
