' Part of the sample plugin that stands in for third-party plugins (see SampleInformation.vb).
Imports System.Drawing
Imports System.Windows.Forms
Imports OM.Plugin

Namespace SamplePlugin
    ''' <summary>
    ''' The plugin's settings: the services it needs. "API settings" asks the host to open the default
    ''' API; "Disable plugin" closes the form with DialogResult.Abort.
    ''' </summary>
    Public Class SampleConfiguration
        Inherits Configuration

        Private ReadOnly _needs As CheckBox() = {
            New CheckBox With {.Name = "NeedApache", .Text = "Needs the web server", .AutoSize = True},
            New CheckBox With {.Name = "NeedMySQL", .Text = "Needs MySQL", .AutoSize = True},
            New CheckBox With {.Name = "NeedObo", .Text = "Needs Obo", .AutoSize = True}}

        Public Sub New()
            Text = "Sample Plugin"
            StartPosition = FormStartPosition.CenterParent
            FormBorderStyle = FormBorderStyle.FixedDialog
            MinimizeBox = False
            MaximizeBox = False
            ClientSize = New Size(350, 125)
            Dim btnApi As New Button With {.Text = "API settings", .Location = New Point(12, 90), .Width = 90}
            Dim btnDisable As New Button With {.Text = "Disable plugin", .Location = New Point(106, 90), .Width = 90, .DialogResult = DialogResult.Abort}
            Dim btnOK As New Button With {.Text = "OK", .Location = New Point(200, 90), .Width = 65, .DialogResult = DialogResult.OK}
            Dim btnCancel As New Button With {.Text = "Cancel", .Location = New Point(273, 90), .Width = 65, .DialogResult = DialogResult.Cancel}
            For i As Integer = 0 To _needs.Length - 1
                _needs(i).Location = New Point(12, 12 + i * 24)
                _needs(i).Checked = SampleModule.GetSetting(_needs(i).Name)
            Next
            AddHandler btnApi.Click, Sub() If SampleModule.PluginHost IsNot Nothing Then SampleModule.PluginHost.RaiseOpenDefaultApi()
            AddHandler btnOK.Click, Sub() Array.ForEach(_needs, Sub(chk) SampleModule.SetSetting(chk.Name, chk.Checked))
            Controls.AddRange(_needs)
            Controls.AddRange({btnApi, btnDisable, btnOK, btnCancel})
            AcceptButton = btnOK
            CancelButton = btnCancel
        End Sub
    End Class
End Namespace
