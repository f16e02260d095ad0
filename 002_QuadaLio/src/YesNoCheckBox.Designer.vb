<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class YesNoCheckBox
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
        Me.lblYes = New System.Windows.Forms.Label()
        Me.lblNo = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblYes
        '
        Me.lblYes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblYes.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblYes.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYes.Location = New System.Drawing.Point(2, 2)
        Me.lblYes.Name = "lblYes"
        Me.lblYes.Size = New System.Drawing.Size(40, 21)
        Me.lblYes.TabIndex = 0
        Me.lblYes.Text = "Yes"
        Me.lblYes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNo
        '
        Me.lblNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNo.Location = New System.Drawing.Point(42, 2)
        Me.lblNo.Name = "lblNo"
        Me.lblNo.Size = New System.Drawing.Size(40, 21)
        Me.lblNo.TabIndex = 1
        Me.lblNo.Text = "No"
        Me.lblNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'YesNoCheckBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.Controls.Add(Me.lblNo)
        Me.Controls.Add(Me.lblYes)
        Me.Name = "YesNoCheckBox"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.Size = New System.Drawing.Size(84, 25)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblYes As System.Windows.Forms.Label
    Friend WithEvents lblNo As System.Windows.Forms.Label
End Class
