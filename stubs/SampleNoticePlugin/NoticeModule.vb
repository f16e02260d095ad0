' Stands in for the third-party plugins the server manager hosts that are told of their new versions
' by their own server (like a remote-server plugin), which can't be had here. OM.SampleNotice has an
' information and a notification module; its server's notice is the file notice.txt in its folder
' (Plugins/OM.SampleNotice): while it is there, a new version is out and its text is the message.
Imports System.IO
Imports OM.Plugin

Namespace SampleNoticePlugin
    Public Class NoticeModule
        Implements INotificationModule

        Private Shared ReadOnly Property NoticeFile As String
            Get
                Return Path.Combine(Path.GetDirectoryName(GetType(NoticeModule).Assembly.Location), "notice.txt")
            End Get
        End Property

        Public Function NewVersionAvailable() As Boolean Implements INotificationModule.NewVersionAvailable
            Return File.Exists(NoticeFile)
        End Function

        Public Function NewVersionMessage() As String Implements INotificationModule.NewVersionMessage
            Return If(File.Exists(NoticeFile), File.ReadAllText(NoticeFile).Trim(), String.Empty)
        End Function
    End Class
End Namespace
