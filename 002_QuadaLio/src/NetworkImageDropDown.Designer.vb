<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class NetworkImageDropDown
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.flpImages = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        '
        'flpImages
        '
        Me.flpImages.AutoScroll = True
        Me.flpImages.BackColor = System.Drawing.Color.White
        Me.flpImages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpImages.Location = New System.Drawing.Point(1, 1)
        Me.flpImages.Name = "flpImages"
        Me.flpImages.Padding = New System.Windows.Forms.Padding(3)
        Me.flpImages.Size = New System.Drawing.Size(262, 207)
        Me.flpImages.TabIndex = 0
        '
        'NetworkImageDropDown
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.Controls.Add(Me.flpImages)
        Me.Name = "NetworkImageDropDown"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Size = New System.Drawing.Size(264, 209)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents flpImages As System.Windows.Forms.FlowLayoutPanel
End Class
