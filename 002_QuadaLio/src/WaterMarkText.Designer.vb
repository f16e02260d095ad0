<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class WaterMarkText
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
        Me.TBox = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'TBox
        '
        Me.TBox.BackColor = System.Drawing.Color.White
        Me.TBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TBox.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBox.Location = New System.Drawing.Point(0, 0)
        Me.TBox.MaxLength = 250
        Me.TBox.Name = "TBox"
        Me.TBox.Size = New System.Drawing.Size(483, 16)
        Me.TBox.TabIndex = 0
        '
        'WaterMarkText
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.TBox)
        Me.Name = "WaterMarkText"
        Me.Size = New System.Drawing.Size(483, 16)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents TBox As System.Windows.Forms.TextBox
End Class
