<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChatRoom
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChatRoom))
        Me.dgvGroupusers = New System.Windows.Forms.DataGridView()
        Me.dgvGUsers = New System.Windows.Forms.DataGridView()
        Me.lblRemove = New System.Windows.Forms.Label()
        Me.lblAdd = New System.Windows.Forms.Label()
        Me.txtCusGroup = New System.Windows.Forms.TextBox()
        Me.lblGroupName = New System.Windows.Forms.Label()
        Me.mnuSetAdmin = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAdmin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuremoveadmin = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListViewSmallImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.chkAdminOnlyChat = New System.Windows.Forms.CheckBox()
        Me.picDeleteUPhoto = New System.Windows.Forms.PictureBox()
        Me.lblPhotoCaption = New System.Windows.Forms.Label()
        Me.picbChatRoomPhoto = New System.Windows.Forms.PictureBox()
        Me.lbldispPhoto = New System.Windows.Forms.Label()
        Me.chkLeaveRoom = New System.Windows.Forms.CheckBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblChatroomID = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.dgvGroupusers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvGUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuSetAdmin.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.picDeleteUPhoto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picbChatRoomPhoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvGroupusers
        '
        Me.dgvGroupusers.AllowDrop = True
        Me.dgvGroupusers.AllowUserToResizeColumns = False
        Me.dgvGroupusers.AllowUserToResizeRows = False
        Me.dgvGroupusers.BackgroundColor = System.Drawing.Color.White
        Me.dgvGroupusers.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvGroupusers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvGroupusers.ColumnHeadersVisible = False
        Me.dgvGroupusers.GridColor = System.Drawing.Color.White
        Me.dgvGroupusers.Location = New System.Drawing.Point(271, 215)
        Me.dgvGroupusers.Name = "dgvGroupusers"
        Me.dgvGroupusers.RowHeadersVisible = False
        Me.dgvGroupusers.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvGroupusers.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvGroupusers.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvGroupusers.Size = New System.Drawing.Size(204, 281)
        Me.dgvGroupusers.TabIndex = 46
        '
        'dgvGUsers
        '
        Me.dgvGUsers.AllowUserToResizeColumns = False
        Me.dgvGUsers.AllowUserToResizeRows = False
        Me.dgvGUsers.BackgroundColor = System.Drawing.Color.White
        Me.dgvGUsers.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvGUsers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvGUsers.ColumnHeadersVisible = False
        Me.dgvGUsers.GridColor = System.Drawing.Color.White
        Me.dgvGUsers.Location = New System.Drawing.Point(13, 215)
        Me.dgvGUsers.Name = "dgvGUsers"
        Me.dgvGUsers.RowHeadersVisible = False
        Me.dgvGUsers.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvGUsers.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvGUsers.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvGUsers.Size = New System.Drawing.Size(199, 281)
        Me.dgvGUsers.TabIndex = 45
        '
        'lblRemove
        '
        Me.lblRemove.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.lblRemove.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemove.Location = New System.Drawing.Point(223, 350)
        Me.lblRemove.Name = "lblRemove"
        Me.lblRemove.Size = New System.Drawing.Size(37, 40)
        Me.lblRemove.TabIndex = 43
        Me.lblRemove.Text = "<<"
        Me.lblRemove.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAdd
        '
        Me.lblAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.lblAdd.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdd.Location = New System.Drawing.Point(223, 295)
        Me.lblAdd.Name = "lblAdd"
        Me.lblAdd.Size = New System.Drawing.Size(37, 40)
        Me.lblAdd.TabIndex = 42
        Me.lblAdd.Text = ">>"
        Me.lblAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCusGroup
        '
        Me.txtCusGroup.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCusGroup.Location = New System.Drawing.Point(124, 15)
        Me.txtCusGroup.MaxLength = 100
        Me.txtCusGroup.Name = "txtCusGroup"
        Me.txtCusGroup.Size = New System.Drawing.Size(348, 25)
        Me.txtCusGroup.TabIndex = 1
        '
        'lblGroupName
        '
        Me.lblGroupName.AutoEllipsis = True
        Me.lblGroupName.AutoSize = True
        Me.lblGroupName.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGroupName.ForeColor = System.Drawing.Color.Black
        Me.lblGroupName.Location = New System.Drawing.Point(8, 18)
        Me.lblGroupName.Name = "lblGroupName"
        Me.lblGroupName.Size = New System.Drawing.Size(112, 17)
        Me.lblGroupName.TabIndex = 0
        Me.lblGroupName.Text = "Chat Room Name"
        '
        'mnuSetAdmin
        '
        Me.mnuSetAdmin.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.mnuSetAdmin.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAdmin, Me.mnuremoveadmin})
        Me.mnuSetAdmin.Name = "mnuSetAdmin"
        Me.mnuSetAdmin.Size = New System.Drawing.Size(183, 48)
        '
        'mnuAdmin
        '
        Me.mnuAdmin.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuAdmin.Name = "mnuAdmin"
        Me.mnuAdmin.Size = New System.Drawing.Size(182, 22)
        Me.mnuAdmin.Text = "Set Admin Role"
        '
        'mnuremoveadmin
        '
        Me.mnuremoveadmin.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuremoveadmin.Name = "mnuremoveadmin"
        Me.mnuremoveadmin.Size = New System.Drawing.Size(182, 22)
        Me.mnuremoveadmin.Text = "Remove Admin Role"
        '
        'ListViewSmallImageList
        '
        Me.ListViewSmallImageList.ImageStream = CType(resources.GetObject("ListViewSmallImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ListViewSmallImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ListViewSmallImageList.Images.SetKeyName(0, "MALE")
        Me.ListViewSmallImageList.Images.SetKeyName(1, "FEMALE")
        Me.ListViewSmallImageList.Images.SetKeyName(2, "MALE_MANAGER")
        Me.ListViewSmallImageList.Images.SetKeyName(3, "FEMALE_MANAGER")
        Me.ListViewSmallImageList.Images.SetKeyName(4, "ADMIN")
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(0, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(495, 595)
        Me.TabControl1.TabIndex = 49
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.chkAdminOnlyChat)
        Me.TabPage1.Controls.Add(Me.picDeleteUPhoto)
        Me.TabPage1.Controls.Add(Me.lblPhotoCaption)
        Me.TabPage1.Controls.Add(Me.picbChatRoomPhoto)
        Me.TabPage1.Controls.Add(Me.lbldispPhoto)
        Me.TabPage1.Controls.Add(Me.chkLeaveRoom)
        Me.TabPage1.Controls.Add(Me.dgvGroupusers)
        Me.TabPage1.Controls.Add(Me.txtCusGroup)
        Me.TabPage1.Controls.Add(Me.lblGroupName)
        Me.TabPage1.Controls.Add(Me.dgvGUsers)
        Me.TabPage1.Controls.Add(Me.lblAdd)
        Me.TabPage1.Controls.Add(Me.lblRemove)
        Me.TabPage1.Location = New System.Drawing.Point(4, 26)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(487, 565)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        '
        'chkAdminOnlyChat
        '
        Me.chkAdminOnlyChat.AutoSize = True
        Me.chkAdminOnlyChat.Location = New System.Drawing.Point(13, 533)
        Me.chkAdminOnlyChat.Name = "chkAdminOnlyChat"
        Me.chkAdminOnlyChat.Size = New System.Drawing.Size(212, 21)
        Me.chkAdminOnlyChat.TabIndex = 58
        Me.chkAdminOnlyChat.Text = "Only Admin can send messages"
        Me.chkAdminOnlyChat.UseVisualStyleBackColor = True
        '
        'picDeleteUPhoto
        '
        Me.picDeleteUPhoto.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picDeleteUPhoto.Image = My.Resources.Resources.tabdelete
        Me.picDeleteUPhoto.Location = New System.Drawing.Point(256, 57)
        Me.picDeleteUPhoto.Name = "picDeleteUPhoto"
        Me.picDeleteUPhoto.Size = New System.Drawing.Size(9, 9)
        Me.picDeleteUPhoto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picDeleteUPhoto.TabIndex = 57
        Me.picDeleteUPhoto.TabStop = False
        '
        'lblPhotoCaption
        '
        Me.lblPhotoCaption.AutoSize = True
        Me.lblPhotoCaption.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPhotoCaption.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPhotoCaption.Location = New System.Drawing.Point(161, 116)
        Me.lblPhotoCaption.Name = "lblPhotoCaption"
        Me.lblPhotoCaption.Size = New System.Drawing.Size(64, 15)
        Me.lblPhotoCaption.TabIndex = 56
        Me.lblPhotoCaption.Text = "Add Photo"
        '
        'picbChatRoomPhoto
        '
        Me.picbChatRoomPhoto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picbChatRoomPhoto.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picbChatRoomPhoto.Location = New System.Drawing.Point(124, 54)
        Me.picbChatRoomPhoto.Name = "picbChatRoomPhoto"
        Me.picbChatRoomPhoto.Size = New System.Drawing.Size(144, 143)
        Me.picbChatRoomPhoto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picbChatRoomPhoto.TabIndex = 55
        Me.picbChatRoomPhoto.TabStop = False
        '
        'lbldispPhoto
        '
        Me.lbldispPhoto.AutoSize = True
        Me.lbldispPhoto.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.lbldispPhoto.ForeColor = System.Drawing.Color.Black
        Me.lbldispPhoto.Location = New System.Drawing.Point(9, 54)
        Me.lbldispPhoto.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbldispPhoto.Name = "lbldispPhoto"
        Me.lbldispPhoto.Size = New System.Drawing.Size(45, 17)
        Me.lbldispPhoto.TabIndex = 54
        Me.lbldispPhoto.Text = "Photo:"
        '
        'chkLeaveRoom
        '
        Me.chkLeaveRoom.AutoSize = True
        Me.chkLeaveRoom.Checked = True
        Me.chkLeaveRoom.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLeaveRoom.Location = New System.Drawing.Point(13, 506)
        Me.chkLeaveRoom.Name = "chkLeaveRoom"
        Me.chkLeaveRoom.Size = New System.Drawing.Size(179, 21)
        Me.chkLeaveRoom.TabIndex = 52
        Me.chkLeaveRoom.Text = "Allow users to leave room"
        Me.chkLeaveRoom.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(401, 601)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 51
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOk.Location = New System.Drawing.Point(318, 601)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 50
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'lblChatroomID
        '
        Me.lblChatroomID.AutoEllipsis = True
        Me.lblChatroomID.ForeColor = System.Drawing.Color.DimGray
        Me.lblChatroomID.Location = New System.Drawing.Point(12, 601)
        Me.lblChatroomID.MaximumSize = New System.Drawing.Size(300, 17)
        Me.lblChatroomID.Name = "lblChatroomID"
        Me.lblChatroomID.Size = New System.Drawing.Size(300, 17)
        Me.lblChatroomID.TabIndex = 89
        Me.lblChatroomID.Text = "ID"
        Me.lblChatroomID.Visible = False
        '
        'frmChatRoom
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(491, 628)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.lblChatroomID)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChatRoom"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Chat Room"
        CType(Me.dgvGroupusers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvGUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuSetAdmin.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.picDeleteUPhoto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picbChatRoomPhoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvGroupusers As System.Windows.Forms.DataGridView
    Friend WithEvents dgvGUsers As System.Windows.Forms.DataGridView
    Friend WithEvents lblRemove As System.Windows.Forms.Label
    Friend WithEvents lblAdd As System.Windows.Forms.Label
    Friend WithEvents txtCusGroup As System.Windows.Forms.TextBox
    Friend WithEvents lblGroupName As System.Windows.Forms.Label
    Friend WithEvents mnuSetAdmin As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAdmin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuremoveadmin As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents ListViewSmallImageList As System.Windows.Forms.ImageList
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents chkLeaveRoom As System.Windows.Forms.CheckBox
    Friend WithEvents lblChatroomID As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lbldispPhoto As System.Windows.Forms.Label
    Friend WithEvents picDeleteUPhoto As System.Windows.Forms.PictureBox
    Friend WithEvents lblPhotoCaption As System.Windows.Forms.Label
    Friend WithEvents picbChatRoomPhoto As System.Windows.Forms.PictureBox
    Friend WithEvents chkAdminOnlyChat As System.Windows.Forms.CheckBox
End Class
