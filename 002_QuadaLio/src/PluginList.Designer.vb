<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PluginList
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PluginList))
        Me.pnlPlugins = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'pnlPlugins
        '
        Me.pnlPlugins.AutoScroll = True
        Me.pnlPlugins.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPlugins.Location = New System.Drawing.Point(0, 0)
        Me.pnlPlugins.Name = "pnlPlugins"
        Me.pnlPlugins.Size = New System.Drawing.Size(644, 351)
        Me.pnlPlugins.TabIndex = 0
        '
        'PluginList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(644, 351)
        Me.Controls.Add(Me.pnlPlugins)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PluginList"
        Me.Text = "PluginList"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlPlugins As System.Windows.Forms.Panel
End Class
