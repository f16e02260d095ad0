<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ApiSSLControl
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
        Me.chkSSL = New System.Windows.Forms.CheckBox()
        Me.lnkCertificate = New System.Windows.Forms.LinkLabel()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.lblError = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'chkSSL
        '
        Me.chkSSL.AutoSize = True
        Me.chkSSL.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSSL.Location = New System.Drawing.Point(8, 10)
        Me.chkSSL.Name = "chkSSL"
        Me.chkSSL.Size = New System.Drawing.Size(150, 19)
        Me.chkSSL.TabIndex = 0
        Me.chkSSL.Text = "Use SSL (https) for API"
        Me.chkSSL.UseVisualStyleBackColor = True
        '
        'lnkCertificate
        '
        Me.lnkCertificate.AutoEllipsis = True
        Me.lnkCertificate.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkCertificate.Location = New System.Drawing.Point(180, 11)
        Me.lnkCertificate.Name = "lnkCertificate"
        Me.lnkCertificate.Size = New System.Drawing.Size(250, 17)
        Me.lnkCertificate.TabIndex = 1
        Me.lnkCertificate.TabStop = True
        Me.lnkCertificate.Text = "Select certificate"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(440, 7)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 24)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'lblError
        '
        Me.lblError.AutoEllipsis = True
        Me.lblError.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblError.ForeColor = System.Drawing.Color.Firebrick
        Me.lblError.Location = New System.Drawing.Point(8, 36)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(507, 17)
        Me.lblError.TabIndex = 3
        '
        'ApiSSLControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.lnkCertificate)
        Me.Controls.Add(Me.chkSSL)
        Me.Name = "ApiSSLControl"
        Me.Size = New System.Drawing.Size(530, 58)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents chkSSL As System.Windows.Forms.CheckBox
    Friend WithEvents lnkCertificate As System.Windows.Forms.LinkLabel
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblError As System.Windows.Forms.Label
End Class
