<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ArchiveSettings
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboArchiveBefore = New System.Windows.Forms.ComboBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtArchiveLogPath = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtArchiveFilePath = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnArchiveLogBrowse = New System.Windows.Forms.Label()
        Me.btnArchiveFileBrowse = New System.Windows.Forms.Label()
        Me.pnlTitle = New System.Windows.Forms.Panel()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.chkArchive = New System.Windows.Forms.CheckBox()
        Me.errP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.pnlTitle.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        CType(Me.errP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label1.Location = New System.Drawing.Point(43, 168)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 15)
        Me.Label1.TabIndex = 106
        Me.Label1.Text = "Archive Before:"
        '
        'cboArchiveBefore
        '
        Me.cboArchiveBefore.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboArchiveBefore.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cboArchiveBefore.FormattingEnabled = True
        Me.cboArchiveBefore.Location = New System.Drawing.Point(147, 165)
        Me.cboArchiveBefore.Name = "cboArchiveBefore"
        Me.cboArchiveBefore.Size = New System.Drawing.Size(135, 23)
        Me.cboArchiveBefore.TabIndex = 5
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(514, 10)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 26)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(433, 10)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 26)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(43, 96)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(169, 15)
        Me.Label5.TabIndex = 103
        Me.Label5.Text = "Chat History Log Archive Path:"
        '
        'txtArchiveLogPath
        '
        Me.txtArchiveLogPath.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtArchiveLogPath.Location = New System.Drawing.Point(216, 93)
        Me.txtArchiveLogPath.MaxLength = 100
        Me.txtArchiveLogPath.Name = "txtArchiveLogPath"
        Me.txtArchiveLogPath.Size = New System.Drawing.Size(340, 23)
        Me.txtArchiveLogPath.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(43, 132)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(98, 15)
        Me.Label6.TabIndex = 104
        Me.Label6.Text = "File Archive Path:"
        '
        'txtArchiveFilePath
        '
        Me.txtArchiveFilePath.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtArchiveFilePath.Location = New System.Drawing.Point(147, 129)
        Me.txtArchiveFilePath.MaxLength = 100
        Me.txtArchiveFilePath.Name = "txtArchiveFilePath"
        Me.txtArchiveFilePath.Size = New System.Drawing.Size(409, 23)
        Me.txtArchiveFilePath.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(14, 11)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(147, 25)
        Me.Label10.TabIndex = 102
        Me.Label10.Text = "Archive Settings"
        '
        'btnArchiveLogBrowse
        '
        Me.btnArchiveLogBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnArchiveLogBrowse.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArchiveLogBrowse.Location = New System.Drawing.Point(562, 93)
        Me.btnArchiveLogBrowse.Name = "btnArchiveLogBrowse"
        Me.btnArchiveLogBrowse.Size = New System.Drawing.Size(26, 24)
        Me.btnArchiveLogBrowse.TabIndex = 2
        Me.btnArchiveLogBrowse.Text = "..."
        Me.btnArchiveLogBrowse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnArchiveFileBrowse
        '
        Me.btnArchiveFileBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnArchiveFileBrowse.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArchiveFileBrowse.Location = New System.Drawing.Point(562, 129)
        Me.btnArchiveFileBrowse.Name = "btnArchiveFileBrowse"
        Me.btnArchiveFileBrowse.Size = New System.Drawing.Size(26, 24)
        Me.btnArchiveFileBrowse.TabIndex = 4
        Me.btnArchiveFileBrowse.Text = "..."
        Me.btnArchiveFileBrowse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlTitle
        '
        Me.pnlTitle.BackColor = System.Drawing.SystemColors.Control
        Me.pnlTitle.Controls.Add(Me.Label10)
        Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(603, 43)
        Me.pnlTitle.TabIndex = 107
        '
        'pnlButtons
        '
        Me.pnlButtons.BackColor = System.Drawing.SystemColors.Control
        Me.pnlButtons.Controls.Add(Me.btnSave)
        Me.pnlButtons.Controls.Add(Me.btnCancel)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Location = New System.Drawing.Point(0, 211)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(603, 46)
        Me.pnlButtons.TabIndex = 108
        '
        'chkArchive
        '
        Me.chkArchive.AutoSize = True
        Me.chkArchive.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkArchive.Location = New System.Drawing.Point(28, 60)
        Me.chkArchive.Name = "chkArchive"
        Me.chkArchive.Size = New System.Drawing.Size(189, 21)
        Me.chkArchive.TabIndex = 109
        Me.chkArchive.Text = "Enable log and file archive "
        Me.chkArchive.UseVisualStyleBackColor = True
        '
        'errP
        '
        Me.errP.ContainerControl = Me
        '
        'ArchiveSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(603, 257)
        Me.Controls.Add(Me.chkArchive)
        Me.Controls.Add(Me.pnlButtons)
        Me.Controls.Add(Me.pnlTitle)
        Me.Controls.Add(Me.btnArchiveFileBrowse)
        Me.Controls.Add(Me.btnArchiveLogBrowse)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboArchiveBefore)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtArchiveLogPath)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtArchiveFilePath)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ArchiveSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Archive Settings"
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnlButtons.ResumeLayout(False)
        CType(Me.errP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents cboArchiveBefore As ComboBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnSave As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents txtArchiveLogPath As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtArchiveFilePath As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents btnArchiveLogBrowse As Label
    Friend WithEvents btnArchiveFileBrowse As Label
    Friend WithEvents pnlTitle As Panel
    Friend WithEvents pnlButtons As Panel
    Friend WithEvents chkArchive As CheckBox
    Friend WithEvents errP As ErrorProvider
End Class
