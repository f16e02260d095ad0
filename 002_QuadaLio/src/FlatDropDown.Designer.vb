<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FlatDropDown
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
        Me.CBox = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'CBox
        '
        Me.CBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CBox.FormattingEnabled = True
        Me.CBox.Location = New System.Drawing.Point(1, 1)
        Me.CBox.Name = "CBox"
        Me.CBox.Size = New System.Drawing.Size(146, 21)
        Me.CBox.TabIndex = 0
        '
        'FlatDropDown
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.Controls.Add(Me.CBox)
        Me.Name = "FlatDropDown"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Size = New System.Drawing.Size(148, 25)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents CBox As System.Windows.Forms.ComboBox
End Class
