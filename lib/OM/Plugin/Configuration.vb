Imports System.Windows.Forms

Namespace OM.Plugin
    ''' <summary>
    ''' Base of a plugin's own configuration form. The plugin list creates the plugin's subclass and
    ''' shows it as a dialog.
    ''' </summary>
    Public Class Configuration
        Inherits Form
    End Class
End Namespace
