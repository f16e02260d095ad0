' Part of the sample notice plugin that stands in for third-party plugins (see NoticeModule.vb).
Imports System.Drawing
Imports OM.Plugin

Namespace SampleNoticePlugin
    Public Class NoticeInformation
        Implements IPluginInformation

        Public ReadOnly Property Title As String Implements IPluginInformation.Title
            Get
                Return "Sample Notice Plugin"
            End Get
        End Property

        Public ReadOnly Property TitleWithCaption As String Implements IPluginInformation.TitleWithCaption
            Get
                Return "Sample Notice Plugin - told of new versions by its own server"
            End Get
        End Property

        Public ReadOnly Property Description As String Implements IPluginInformation.Description
            Get
                Return "Shows the notice its server leaves for it."
            End Get
        End Property

        Public ReadOnly Property Logo As Image Implements IPluginInformation.Logo
            Get
                Dim bmp As New Bitmap(48, 48)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.DarkOrange)
                End Using
                Return bmp
            End Get
        End Property

        ''' <summary>No web page.</summary>
        Public ReadOnly Property URL As String Implements IPluginInformation.URL
            Get
                Return String.Empty
            End Get
        End Property

        Public ReadOnly Property Version As String Implements IPluginInformation.Version
            Get
                Return "1.0"
            End Get
        End Property

        Public ReadOnly Property ShowConfig As Boolean Implements IPluginInformation.ShowConfig
            Get
                Return False
            End Get
        End Property
    End Class
End Namespace
