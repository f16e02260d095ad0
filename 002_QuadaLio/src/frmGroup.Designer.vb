<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGroup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGroup))
        Me.txtGroupName = New System.Windows.Forms.TextBox()
        Me.lblCaption = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.optNoneGroup = New System.Windows.Forms.RadioButton()
        Me.lstUsers = New System.Windows.Forms.ListView()
        Me.SmallIconImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.optGrandGroup = New System.Windows.Forms.RadioButton()
        Me.optDeniedGroup = New System.Windows.Forms.RadioButton()
        Me.errP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.GroupTabControl = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.pnlVideoChat = New System.Windows.Forms.Panel()
        Me.chkVideoChat = New System.Windows.Forms.CheckBox()
        Me.pnlVoiceChat = New System.Windows.Forms.Panel()
        Me.chkVoiceChat = New System.Windows.Forms.CheckBox()
        Me.pnlDesktopSharing = New System.Windows.Forms.Panel()
        Me.chkRemoteDesktop = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkBlockFiles = New System.Windows.Forms.CheckBox()
        Me.DepartmentTabControl = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lstHiddenDepartments = New System.Windows.Forms.ListView()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.errP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupTabControl.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.pnlVideoChat.SuspendLayout()
        Me.pnlVoiceChat.SuspendLayout()
        Me.pnlDesktopSharing.SuspendLayout()
        Me.DepartmentTabControl.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtGroupName
        '
        Me.txtGroupName.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGroupName.Location = New System.Drawing.Point(146, 17)
        Me.txtGroupName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtGroupName.MaxLength = 100
        Me.txtGroupName.Name = "txtGroupName"
        Me.txtGroupName.Size = New System.Drawing.Size(350, 25)
        Me.txtGroupName.TabIndex = 3
        '
        'lblCaption
        '
        Me.lblCaption.AutoSize = True
        Me.lblCaption.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaption.Location = New System.Drawing.Point(21, 21)
        Me.lblCaption.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(119, 17)
        Me.lblCaption.TabIndex = 4
        Me.lblCaption.Text = "Department Name:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 15)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(439, 17)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Restrict the ability to initiate communication for the following departments"
        '
        'optNoneGroup
        '
        Me.optNoneGroup.AutoSize = True
        Me.optNoneGroup.Checked = True
        Me.optNoneGroup.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNoneGroup.Location = New System.Drawing.Point(190, 40)
        Me.optNoneGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.optNoneGroup.Name = "optNoneGroup"
        Me.optNoneGroup.Size = New System.Drawing.Size(109, 21)
        Me.optNoneGroup.TabIndex = 13
        Me.optNoneGroup.TabStop = True
        Me.optNoneGroup.Text = "No Restriction"
        Me.optNoneGroup.UseVisualStyleBackColor = True
        '
        'lstUsers
        '
        Me.lstUsers.CheckBoxes = True
        Me.lstUsers.FullRowSelect = True
        Me.lstUsers.Location = New System.Drawing.Point(17, 71)
        Me.lstUsers.Margin = New System.Windows.Forms.Padding(4)
        Me.lstUsers.Name = "lstUsers"
        Me.lstUsers.Size = New System.Drawing.Size(431, 223)
        Me.lstUsers.SmallImageList = Me.SmallIconImageList
        Me.lstUsers.TabIndex = 10
        Me.lstUsers.UseCompatibleStateImageBehavior = False
        Me.lstUsers.View = System.Windows.Forms.View.Details
        '
        'SmallIconImageList
        '
        Me.SmallIconImageList.ImageStream = CType(resources.GetObject("SmallIconImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.SmallIconImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.SmallIconImageList.Images.SetKeyName(0, "Man.gif")
        Me.SmallIconImageList.Images.SetKeyName(1, "Group.gif")
        '
        'optGrandGroup
        '
        Me.optGrandGroup.AutoSize = True
        Me.optGrandGroup.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optGrandGroup.Location = New System.Drawing.Point(17, 40)
        Me.optGrandGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.optGrandGroup.Name = "optGrandGroup"
        Me.optGrandGroup.Size = New System.Drawing.Size(57, 21)
        Me.optGrandGroup.TabIndex = 8
        Me.optGrandGroup.Text = "Allow"
        Me.optGrandGroup.UseVisualStyleBackColor = True
        '
        'optDeniedGroup
        '
        Me.optDeniedGroup.AutoSize = True
        Me.optDeniedGroup.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDeniedGroup.Location = New System.Drawing.Point(104, 40)
        Me.optDeniedGroup.Margin = New System.Windows.Forms.Padding(4)
        Me.optDeniedGroup.Name = "optDeniedGroup"
        Me.optDeniedGroup.Size = New System.Drawing.Size(55, 21)
        Me.optDeniedGroup.TabIndex = 9
        Me.optDeniedGroup.Text = "Deny"
        Me.optDeniedGroup.UseVisualStyleBackColor = True
        '
        'errP
        '
        Me.errP.ContainerControl = Me
        '
        'GroupTabControl
        '
        Me.GroupTabControl.Controls.Add(Me.TabPage1)
        Me.GroupTabControl.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.GroupTabControl.Location = New System.Drawing.Point(3, 2)
        Me.GroupTabControl.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupTabControl.Name = "GroupTabControl"
        Me.GroupTabControl.SelectedIndex = 0
        Me.GroupTabControl.Size = New System.Drawing.Size(531, 508)
        Me.GroupTabControl.TabIndex = 8
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.pnlVideoChat)
        Me.TabPage1.Controls.Add(Me.pnlVoiceChat)
        Me.TabPage1.Controls.Add(Me.pnlDesktopSharing)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.chkBlockFiles)
        Me.TabPage1.Controls.Add(Me.DepartmentTabControl)
        Me.TabPage1.Controls.Add(Me.lblCaption)
        Me.TabPage1.Controls.Add(Me.txtGroupName)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage1.Size = New System.Drawing.Size(523, 480)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Department"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'pnlVideoChat
        '
        Me.pnlVideoChat.Controls.Add(Me.chkVideoChat)
        Me.pnlVideoChat.Location = New System.Drawing.Point(358, 445)
        Me.pnlVideoChat.Name = "pnlVideoChat"
        Me.pnlVideoChat.Size = New System.Drawing.Size(125, 22)
        Me.pnlVideoChat.TabIndex = 60
        '
        'chkVideoChat
        '
        Me.chkVideoChat.AutoSize = True
        Me.chkVideoChat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkVideoChat.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVideoChat.Location = New System.Drawing.Point(0, 0)
        Me.chkVideoChat.Name = "chkVideoChat"
        Me.chkVideoChat.Size = New System.Drawing.Size(125, 22)
        Me.chkVideoChat.TabIndex = 58
        Me.chkVideoChat.Text = "Enable Video Chat"
        Me.chkVideoChat.UseVisualStyleBackColor = True
        '
        'pnlVoiceChat
        '
        Me.pnlVoiceChat.Controls.Add(Me.chkVoiceChat)
        Me.pnlVoiceChat.Location = New System.Drawing.Point(204, 445)
        Me.pnlVoiceChat.Name = "pnlVoiceChat"
        Me.pnlVoiceChat.Size = New System.Drawing.Size(125, 22)
        Me.pnlVoiceChat.TabIndex = 60
        '
        'chkVoiceChat
        '
        Me.chkVoiceChat.AutoSize = True
        Me.chkVoiceChat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkVoiceChat.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVoiceChat.Location = New System.Drawing.Point(0, 0)
        Me.chkVoiceChat.Name = "chkVoiceChat"
        Me.chkVoiceChat.Size = New System.Drawing.Size(125, 22)
        Me.chkVoiceChat.TabIndex = 57
        Me.chkVoiceChat.Text = "Enable Voice Chat"
        Me.chkVoiceChat.UseVisualStyleBackColor = True
        '
        'pnlDesktopSharing
        '
        Me.pnlDesktopSharing.Controls.Add(Me.chkRemoteDesktop)
        Me.pnlDesktopSharing.Location = New System.Drawing.Point(25, 445)
        Me.pnlDesktopSharing.Name = "pnlDesktopSharing"
        Me.pnlDesktopSharing.Size = New System.Drawing.Size(155, 22)
        Me.pnlDesktopSharing.TabIndex = 59
        '
        'chkRemoteDesktop
        '
        Me.chkRemoteDesktop.AutoSize = True
        Me.chkRemoteDesktop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkRemoteDesktop.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRemoteDesktop.Location = New System.Drawing.Point(0, 0)
        Me.chkRemoteDesktop.Name = "chkRemoteDesktop"
        Me.chkRemoteDesktop.Size = New System.Drawing.Size(155, 22)
        Me.chkRemoteDesktop.TabIndex = 56
        Me.chkRemoteDesktop.Text = "Enable Desktop Sharing"
        Me.chkRemoteDesktop.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label2.Location = New System.Drawing.Point(40, 417)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(448, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "(By enabling this option, Department members cannot send file to any other member" & _
    ".)"
        '
        'chkBlockFiles
        '
        Me.chkBlockFiles.AutoSize = True
        Me.chkBlockFiles.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBlockFiles.Location = New System.Drawing.Point(25, 398)
        Me.chkBlockFiles.Margin = New System.Windows.Forms.Padding(4)
        Me.chkBlockFiles.Name = "chkBlockFiles"
        Me.chkBlockFiles.Size = New System.Drawing.Size(137, 21)
        Me.chkBlockFiles.TabIndex = 8
        Me.chkBlockFiles.Text = "Block Sending Files"
        Me.chkBlockFiles.UseVisualStyleBackColor = True
        '
        'DepartmentTabControl
        '
        Me.DepartmentTabControl.Controls.Add(Me.TabPage2)
        Me.DepartmentTabControl.Controls.Add(Me.TabPage3)
        Me.DepartmentTabControl.Location = New System.Drawing.Point(25, 52)
        Me.DepartmentTabControl.Name = "DepartmentTabControl"
        Me.DepartmentTabControl.SelectedIndex = 0
        Me.DepartmentTabControl.Size = New System.Drawing.Size(475, 339)
        Me.DepartmentTabControl.TabIndex = 61
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.optNoneGroup)
        Me.TabPage2.Controls.Add(Me.optDeniedGroup)
        Me.TabPage2.Controls.Add(Me.lstUsers)
        Me.TabPage2.Controls.Add(Me.optGrandGroup)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(467, 311)
        Me.TabPage2.TabIndex = 0
        Me.TabPage2.Text = "Restrictions"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.lstHiddenDepartments)
        Me.TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(467, 311)
        Me.TabPage3.TabIndex = 1
        Me.TabPage3.Text = "Hidden"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(13, 15)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(442, 37)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "In the Client interface, selected departments will be hidden from the 'ALL' list " & _
    "but accessible via search. Messaging allowed"
        '
        'lstHiddenDepartments
        '
        Me.lstHiddenDepartments.CheckBoxes = True
        Me.lstHiddenDepartments.FullRowSelect = True
        Me.lstHiddenDepartments.Location = New System.Drawing.Point(17, 66)
        Me.lstHiddenDepartments.Margin = New System.Windows.Forms.Padding(4)
        Me.lstHiddenDepartments.Name = "lstHiddenDepartments"
        Me.lstHiddenDepartments.Size = New System.Drawing.Size(431, 228)
        Me.lstHiddenDepartments.SmallImageList = Me.SmallIconImageList
        Me.lstHiddenDepartments.TabIndex = 11
        Me.lstHiddenDepartments.UseCompatibleStateImageBehavior = False
        Me.lstHiddenDepartments.View = System.Windows.Forms.View.Details
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(356, 522)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 80
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(440, 522)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 81
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmGroup
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(535, 558)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupTabControl)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGroup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Department"
        CType(Me.errP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupTabControl.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.pnlVideoChat.ResumeLayout(False)
        Me.pnlVideoChat.PerformLayout()
        Me.pnlVoiceChat.ResumeLayout(False)
        Me.pnlVoiceChat.PerformLayout()
        Me.pnlDesktopSharing.ResumeLayout(False)
        Me.pnlDesktopSharing.PerformLayout()
        Me.DepartmentTabControl.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtGroupName As System.Windows.Forms.TextBox
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents lstUsers As System.Windows.Forms.ListView
    Friend WithEvents optDeniedGroup As System.Windows.Forms.RadioButton
    Friend WithEvents optGrandGroup As System.Windows.Forms.RadioButton
    Friend WithEvents errP As System.Windows.Forms.ErrorProvider
    Friend WithEvents SmallIconImageList As System.Windows.Forms.ImageList
    Friend WithEvents optNoneGroup As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupTabControl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents chkBlockFiles As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkVideoChat As System.Windows.Forms.CheckBox
    Friend WithEvents chkVoiceChat As System.Windows.Forms.CheckBox
    Friend WithEvents chkRemoteDesktop As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pnlDesktopSharing As System.Windows.Forms.Panel
    Friend WithEvents pnlVoiceChat As System.Windows.Forms.Panel
    Friend WithEvents pnlVideoChat As System.Windows.Forms.Panel
    Friend WithEvents DepartmentTabControl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents lstHiddenDepartments As System.Windows.Forms.ListView
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
