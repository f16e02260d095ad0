<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmClientSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.chkRemoteDesktop = New System.Windows.Forms.CheckBox()
        Me.chkVoiceChat = New System.Windows.Forms.CheckBox()
        Me.chkVideoChat = New System.Windows.Forms.CheckBox()
        Me.lnkVoiceSettings = New System.Windows.Forms.LinkLabel()
        Me.lnkHideOffline = New System.Windows.Forms.LinkLabel()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(18, 14)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(300, 32)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "Features the client applications of all users may use:"
        '
        'chkRemoteDesktop
        '
        Me.chkRemoteDesktop.AutoSize = True
        Me.chkRemoteDesktop.Location = New System.Drawing.Point(22, 52)
        Me.chkRemoteDesktop.Name = "chkRemoteDesktop"
        Me.chkRemoteDesktop.Size = New System.Drawing.Size(110, 19)
        Me.chkRemoteDesktop.TabIndex = 1
        Me.chkRemoteDesktop.Text = "Desktop Sharing"
        Me.chkRemoteDesktop.UseVisualStyleBackColor = True
        '
        'chkVoiceChat
        '
        Me.chkVoiceChat.AutoSize = True
        Me.chkVoiceChat.Location = New System.Drawing.Point(22, 80)
        Me.chkVoiceChat.Name = "chkVoiceChat"
        Me.chkVoiceChat.Size = New System.Drawing.Size(80, 19)
        Me.chkVoiceChat.TabIndex = 2
        Me.chkVoiceChat.Text = "Voice Chat"
        Me.chkVoiceChat.UseVisualStyleBackColor = True
        '
        'chkVideoChat
        '
        Me.chkVideoChat.AutoSize = True
        Me.chkVideoChat.Location = New System.Drawing.Point(22, 108)
        Me.chkVideoChat.Name = "chkVideoChat"
        Me.chkVideoChat.Size = New System.Drawing.Size(81, 19)
        Me.chkVideoChat.TabIndex = 3
        Me.chkVideoChat.Text = "Video Chat"
        Me.chkVideoChat.UseVisualStyleBackColor = True
        '
        'lnkVoiceSettings
        '
        Me.lnkVoiceSettings.AutoSize = True
        Me.lnkVoiceSettings.Location = New System.Drawing.Point(19, 140)
        Me.lnkVoiceSettings.Name = "lnkVoiceSettings"
        Me.lnkVoiceSettings.Size = New System.Drawing.Size(140, 15)
        Me.lnkVoiceSettings.TabIndex = 4
        Me.lnkVoiceSettings.TabStop = True
        Me.lnkVoiceSettings.Text = "Voice chat codec settings..."
        '
        'lnkHideOffline
        '
        Me.lnkHideOffline.AutoSize = True
        Me.lnkHideOffline.Location = New System.Drawing.Point(19, 164)
        Me.lnkHideOffline.Name = "lnkHideOffline"
        Me.lnkHideOffline.Size = New System.Drawing.Size(170, 15)
        Me.lnkHideOffline.TabIndex = 5
        Me.lnkHideOffline.TabStop = True
        Me.lnkHideOffline.Text = "Hide users when offline..."
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(162, 196)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 25)
        Me.btnOk.TabIndex = 6
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(243, 196)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmClientSettings
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(334, 236)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lnkHideOffline)
        Me.Controls.Add(Me.lnkVoiceSettings)
        Me.Controls.Add(Me.chkVideoChat)
        Me.Controls.Add(Me.chkVoiceChat)
        Me.Controls.Add(Me.chkRemoteDesktop)
        Me.Controls.Add(Me.lblInfo)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmClientSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Client Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents chkRemoteDesktop As System.Windows.Forms.CheckBox
    Friend WithEvents chkVoiceChat As System.Windows.Forms.CheckBox
    Friend WithEvents chkVideoChat As System.Windows.Forms.CheckBox
    Friend WithEvents lnkVoiceSettings As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkHideOffline As System.Windows.Forms.LinkLabel
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
