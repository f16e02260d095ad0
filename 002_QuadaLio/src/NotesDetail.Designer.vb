<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NotesDetail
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgvShareUsers = New System.Windows.Forms.DataGridView()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.pnlSubject = New System.Windows.Forms.Panel()
        Me.pnlSeparator = New System.Windows.Forms.Panel()
        Me.lblSeparator = New System.Windows.Forms.Label()
        Me.tabNotes = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.dgvUsers = New System.Windows.Forms.DataGridView()
        Me.PnlAddUser = New System.Windows.Forms.Panel()
        Me.webNote = New QuadaLio.WebBrowserEx()
        Me.lblAdd = New System.Windows.Forms.Label()
        Me.txtSubject = New QuadaLio.WaterMarkText()
        Me.cboRole = New QuadaLio.FlatDropDown()
        Me.txtUser = New QuadaLio.FlatTextBox()
        CType(Me.dgvShareUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButtons.SuspendLayout()
        Me.pnlSubject.SuspendLayout()
        Me.pnlSeparator.SuspendLayout()
        Me.tabNotes.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgvUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlAddUser.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvShareUsers
        '
        Me.dgvShareUsers.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.dgvShareUsers.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvShareUsers.BackgroundColor = System.Drawing.Color.White
        Me.dgvShareUsers.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvShareUsers.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvShareUsers.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvShareUsers.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvShareUsers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvShareUsers.ColumnHeadersVisible = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvShareUsers.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvShareUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvShareUsers.Location = New System.Drawing.Point(3, 43)
        Me.dgvShareUsers.MultiSelect = False
        Me.dgvShareUsers.Name = "dgvShareUsers"
        Me.dgvShareUsers.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvShareUsers.RowHeadersVisible = False
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvShareUsers.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvShareUsers.RowTemplate.Height = 40
        Me.dgvShareUsers.ShowEditingIcon = False
        Me.dgvShareUsers.Size = New System.Drawing.Size(503, 461)
        Me.dgvShareUsers.TabIndex = 1
        '
        'pnlButtons
        '
        Me.pnlButtons.BackColor = System.Drawing.SystemColors.Control
        Me.pnlButtons.Controls.Add(Me.btnCancel)
        Me.pnlButtons.Controls.Add(Me.btnOk)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Location = New System.Drawing.Point(0, 533)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(517, 46)
        Me.pnlButtons.TabIndex = 2
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(429, 12)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(348, 12)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 10
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'webNote
        '
        Me.webNote.AllowNavigation = False
        Me.webNote.AllowWebBrowserDrop = False
        Me.webNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.webNote.IsWebBrowserContextMenuEnabled = False
        Me.webNote.Location = New System.Drawing.Point(15, 0)
        Me.webNote.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webNote.Name = "webNote"
        Me.webNote.Size = New System.Drawing.Size(531, 413)
        Me.webNote.TabIndex = 5
        Me.webNote.WebBrowserShortcutsEnabled = False
        '
        'pnlSubject
        '
        Me.pnlSubject.BackColor = System.Drawing.Color.White
        Me.pnlSubject.Controls.Add(Me.webNote)
        Me.pnlSubject.Controls.Add(Me.pnlSeparator)
        Me.pnlSubject.Controls.Add(Me.txtSubject)
        Me.pnlSubject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSubject.Location = New System.Drawing.Point(3, 3)
        Me.pnlSubject.Name = "pnlSubject"
        Me.pnlSubject.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlSubject.Size = New System.Drawing.Size(503, 501)
        Me.pnlSubject.TabIndex = 3
        '
        'pnlSeparator
        '
        Me.pnlSeparator.Controls.Add(Me.lblSeparator)
        Me.pnlSeparator.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSeparator.Location = New System.Drawing.Point(10, 26)
        Me.pnlSeparator.Name = "pnlSeparator"
        Me.pnlSeparator.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.pnlSeparator.Size = New System.Drawing.Size(483, 22)
        Me.pnlSeparator.TabIndex = 35
        '
        'lblSeparator
        '
        Me.lblSeparator.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSeparator.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSeparator.Location = New System.Drawing.Point(0, 10)
        Me.lblSeparator.Name = "lblSeparator"
        Me.lblSeparator.Size = New System.Drawing.Size(483, 2)
        Me.lblSeparator.TabIndex = 31
        '
        'tabNotes
        '
        Me.tabNotes.Controls.Add(Me.TabPage1)
        Me.tabNotes.Controls.Add(Me.TabPage2)
        Me.tabNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabNotes.Location = New System.Drawing.Point(0, 0)
        Me.tabNotes.Name = "tabNotes"
        Me.tabNotes.SelectedIndex = 0
        Me.tabNotes.Size = New System.Drawing.Size(517, 533)
        Me.tabNotes.TabIndex = 6
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.pnlSubject)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(509, 507)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.dgvUsers)
        Me.TabPage2.Controls.Add(Me.dgvShareUsers)
        Me.TabPage2.Controls.Add(Me.PnlAddUser)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(509, 507)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Shared Users"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'dgvUsers
        '
        Me.dgvUsers.AllowUserToAddRows = False
        Me.dgvUsers.AllowUserToDeleteRows = False
        Me.dgvUsers.AllowUserToResizeColumns = False
        Me.dgvUsers.AllowUserToResizeRows = False
        Me.dgvUsers.BackgroundColor = System.Drawing.Color.White
        Me.dgvUsers.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvUsers.ColumnHeadersVisible = False
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvUsers.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvUsers.GridColor = System.Drawing.Color.White
        Me.dgvUsers.Location = New System.Drawing.Point(123, 326)
        Me.dgvUsers.MultiSelect = False
        Me.dgvUsers.Name = "dgvUsers"
        Me.dgvUsers.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvUsers.RowHeadersVisible = False
        Me.dgvUsers.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvUsers.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvUsers.ShowCellErrors = False
        Me.dgvUsers.ShowCellToolTips = False
        Me.dgvUsers.ShowEditingIcon = False
        Me.dgvUsers.ShowRowErrors = False
        Me.dgvUsers.Size = New System.Drawing.Size(210, 87)
        Me.dgvUsers.TabIndex = 20
        Me.dgvUsers.Visible = False
        '
        'PnlAddUser
        '
        Me.PnlAddUser.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PnlAddUser.Controls.Add(Me.cboRole)
        Me.PnlAddUser.Controls.Add(Me.txtUser)
        Me.PnlAddUser.Controls.Add(Me.lblAdd)
        Me.PnlAddUser.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlAddUser.Location = New System.Drawing.Point(3, 3)
        Me.PnlAddUser.MinimumSize = New System.Drawing.Size(150, 40)
        Me.PnlAddUser.Name = "PnlAddUser"
        Me.PnlAddUser.Size = New System.Drawing.Size(503, 40)
        Me.PnlAddUser.TabIndex = 19
        '
        'lblAdd
        '
        Me.lblAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAdd.AutoSize = True
        Me.lblAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.lblAdd.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdd.Location = New System.Drawing.Point(457, 8)
        Me.lblAdd.Name = "lblAdd"
        Me.lblAdd.Padding = New System.Windows.Forms.Padding(5)
        Me.lblAdd.Size = New System.Drawing.Size(39, 25)
        Me.lblAdd.TabIndex = 9
        Me.lblAdd.Text = "Add"
        Me.lblAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSubject
        '
        Me.txtSubject.BackColor = System.Drawing.Color.White
        Me.txtSubject.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtSubject.Location = New System.Drawing.Point(10, 10)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(483, 16)
        Me.txtSubject.TabIndex = 1
        Me.txtSubject.afs = "Subject"
        '
        'cboRole
        '
        Me.cboRole.BackColor = System.Drawing.Color.LightGray
        Me.cboRole.ComboBoxEnabled = True
        Me.cboRole.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRole.FlatBackColor = System.Drawing.Color.LightGray
        Me.cboRole.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboRole.Location = New System.Drawing.Point(303, 8)
        Me.cboRole.Name = "cboRole"
        Me.cboRole.Padding = New System.Windows.Forms.Padding(1)
        Me.cboRole.Size = New System.Drawing.Size(148, 25)
        Me.cboRole.TabIndex = 8
        '
        'txtUser
        '
        Me.txtUser.BackColor = System.Drawing.Color.LightGray
        Me.txtUser.FlatPasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtUser.Location = New System.Drawing.Point(5, 8)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Padding = New System.Windows.Forms.Padding(1)
        Me.txtUser.ReadOnly = False
        Me.txtUser.Size = New System.Drawing.Size(292, 25)
        Me.txtUser.TabIndex = 7
        Me.txtUser.WaterMarkText = "Add User"
        '
        'NotesDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(517, 579)
        Me.Controls.Add(Me.tabNotes)
        Me.Controls.Add(Me.pnlButtons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NotesDetail"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Notes"
        CType(Me.dgvShareUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButtons.ResumeLayout(False)
        Me.pnlSubject.ResumeLayout(False)
        Me.pnlSeparator.ResumeLayout(False)
        Me.tabNotes.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.dgvUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlAddUser.ResumeLayout(False)
        Me.PnlAddUser.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvShareUsers As System.Windows.Forms.DataGridView
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents pnlSubject As System.Windows.Forms.Panel
    Friend WithEvents tabNotes As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents txtSubject As QuadaLio.WaterMarkText
    Friend WithEvents pnlSeparator As System.Windows.Forms.Panel
    Friend WithEvents lblSeparator As System.Windows.Forms.Label
    Friend WithEvents PnlAddUser As System.Windows.Forms.Panel
    Friend WithEvents lblAdd As System.Windows.Forms.Label
    Friend WithEvents cboRole As QuadaLio.FlatDropDown
    Friend WithEvents txtUser As QuadaLio.FlatTextBox
    Friend WithEvents dgvUsers As System.Windows.Forms.DataGridView
    Friend WithEvents webNote As QuadaLio.WebBrowserEx
End Class
