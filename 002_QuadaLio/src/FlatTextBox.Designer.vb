<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FlatTextBox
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
        Me.pnlInner = New System.Windows.Forms.Panel()
        Me.lblWaterMark = New System.Windows.Forms.Label()
        Me.TBox = New System.Windows.Forms.TextBox()
        Me.pnlInner.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlInner
        '
        Me.pnlInner.BackColor = System.Drawing.Color.White
        Me.pnlInner.Controls.Add(Me.lblWaterMark)
        Me.pnlInner.Controls.Add(Me.TBox)
        Me.pnlInner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlInner.Location = New System.Drawing.Point(1, 1)
        Me.pnlInner.Name = "pnlInner"
        Me.pnlInner.Padding = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.pnlInner.Size = New System.Drawing.Size(290, 23)
        Me.pnlInner.TabIndex = 0
        '
        'lblWaterMark
        '
        Me.lblWaterMark.AutoSize = True
        Me.lblWaterMark.BackColor = System.Drawing.Color.White
        Me.lblWaterMark.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblWaterMark.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWaterMark.ForeColor = System.Drawing.Color.Gray
        Me.lblWaterMark.Location = New System.Drawing.Point(4, 4)
        Me.lblWaterMark.Name = "lblWaterMark"
        Me.lblWaterMark.Size = New System.Drawing.Size(0, 15)
        Me.lblWaterMark.TabIndex = 1
        '
        'TBox
        '
        Me.TBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.TBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TBox.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TBox.Location = New System.Drawing.Point(4, 4)
        Me.TBox.Name = "TBox"
        Me.TBox.Size = New System.Drawing.Size(282, 16)
        Me.TBox.TabIndex = 0
        '
        'FlatTextBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.Controls.Add(Me.pnlInner)
        Me.Name = "FlatTextBox"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Size = New System.Drawing.Size(292, 25)
        Me.pnlInner.ResumeLayout(False)
        Me.pnlInner.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlInner As System.Windows.Forms.Panel
    Friend WithEvents lblWaterMark As System.Windows.Forms.Label
    Public WithEvents TBox As System.Windows.Forms.TextBox
End Class
