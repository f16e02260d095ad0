<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StatusHistory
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StatusHistory))
        Me.mnuSelectAllViewLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyViewLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewLog = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblLoading = New System.Windows.Forms.Label()
        Me.lblFailure = New System.Windows.Forms.Label()
        Me.btnGo = New System.Windows.Forms.Label()
        Me.pnlUserSearch = New System.Windows.Forms.Panel()
        Me.pnlGo = New System.Windows.Forms.Panel()
        Me.pnlDateRange = New System.Windows.Forms.Panel()
        Me.lblDateSep = New System.Windows.Forms.Label()
        Me.dtpCustomDate1 = New System.Windows.Forms.DateTimePicker()
        Me.dtpCustomDate2 = New System.Windows.Forms.DateTimePicker()
        Me.pnlReport = New System.Windows.Forms.Panel()
        Me.cboDepartment = New System.Windows.Forms.ComboBox()
        Me.cboUser = New System.Windows.Forms.ComboBox()
        Me.cboDate = New System.Windows.Forms.ComboBox()
        Me.cboStatus = New System.Windows.Forms.ComboBox()
        Me.dtpStatusHistory = New System.Windows.Forms.DateTimePicker()
        Me.pnlStatus = New System.Windows.Forms.Panel()
        Me.tabStatusHistory = New System.Windows.Forms.TabControl()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.dgvStatusHistory = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.User = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UserStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblExport = New LabelEx(Me.components)
        Me.mnuViewLog.SuspendLayout()
        Me.pnlUserSearch.SuspendLayout()
        Me.pnlGo.SuspendLayout()
        Me.pnlDateRange.SuspendLayout()
        Me.pnlReport.SuspendLayout()
        Me.pnlStatus.SuspendLayout()
        CType(Me.dgvStatusHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuSelectAllViewLog
        '
        Me.mnuSelectAllViewLog.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuSelectAllViewLog.Name = "mnuSelectAllViewLog"
        Me.mnuSelectAllViewLog.Size = New System.Drawing.Size(122, 22)
        Me.mnuSelectAllViewLog.Text = "Select All"
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(122, 22)
        Me.mnuPrint.Text = "Print"
        '
        'mnuCopyViewLog
        '
        Me.mnuCopyViewLog.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuCopyViewLog.Name = "mnuCopyViewLog"
        Me.mnuCopyViewLog.Size = New System.Drawing.Size(122, 22)
        Me.mnuCopyViewLog.Text = "Copy"
        '
        'mnuViewLog
        '
        Me.mnuViewLog.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopyViewLog, Me.mnuPrint, Me.ToolStripSeparator2, Me.mnuSelectAllViewLog})
        Me.mnuViewLog.Name = "mnuChatSend"
        Me.mnuViewLog.Size = New System.Drawing.Size(123, 76)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(119, 6)
        '
        'lblTitle
        '
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(0, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(1466, 36)
        Me.lblTitle.TabIndex = 79
        Me.lblTitle.Text = "Status History"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLoading
        '
        Me.lblLoading.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblLoading.AutoSize = True
        Me.lblLoading.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblLoading.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoading.Location = New System.Drawing.Point(4, 633)
        Me.lblLoading.Name = "lblLoading"
        Me.lblLoading.Size = New System.Drawing.Size(64, 17)
        Me.lblLoading.TabIndex = 75
        Me.lblLoading.Text = "Loading..."
        Me.lblLoading.Visible = False
        '
        'lblFailure
        '
        Me.lblFailure.AutoSize = True
        Me.lblFailure.BackColor = System.Drawing.Color.White
        Me.lblFailure.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFailure.Location = New System.Drawing.Point(4, 31)
        Me.lblFailure.Name = "lblFailure"
        Me.lblFailure.Size = New System.Drawing.Size(251, 17)
        Me.lblFailure.TabIndex = 74
        Me.lblFailure.Text = "There is no history information to display."
        Me.lblFailure.Visible = False
        '
        'btnGo
        '
        Me.btnGo.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnGo.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGo.Location = New System.Drawing.Point(12, 17)
        Me.btnGo.Name = "btnGo"
        Me.btnGo.Size = New System.Drawing.Size(61, 25)
        Me.btnGo.TabIndex = 73
        Me.btnGo.Text = "GO"
        Me.btnGo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlUserSearch
        '
        Me.pnlUserSearch.Controls.Add(Me.pnlGo)
        Me.pnlUserSearch.Controls.Add(Me.pnlDateRange)
        Me.pnlUserSearch.Controls.Add(Me.pnlReport)
        Me.pnlUserSearch.Controls.Add(Me.dtpStatusHistory)
        Me.pnlUserSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlUserSearch.Location = New System.Drawing.Point(0, 44)
        Me.pnlUserSearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlUserSearch.Name = "pnlUserSearch"
        Me.pnlUserSearch.Size = New System.Drawing.Size(1466, 55)
        Me.pnlUserSearch.TabIndex = 77
        '
        'pnlGo
        '
        Me.pnlGo.Controls.Add(Me.btnGo)
        Me.pnlGo.Controls.Add(Me.lblExport)
        Me.pnlGo.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlGo.Location = New System.Drawing.Point(1044, 0)
        Me.pnlGo.Name = "pnlGo"
        Me.pnlGo.Size = New System.Drawing.Size(125, 55)
        Me.pnlGo.TabIndex = 84
        '
        'pnlDateRange
        '
        Me.pnlDateRange.Controls.Add(Me.lblDateSep)
        Me.pnlDateRange.Controls.Add(Me.dtpCustomDate1)
        Me.pnlDateRange.Controls.Add(Me.dtpCustomDate2)
        Me.pnlDateRange.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlDateRange.Location = New System.Drawing.Point(823, 0)
        Me.pnlDateRange.Name = "pnlDateRange"
        Me.pnlDateRange.Size = New System.Drawing.Size(221, 55)
        Me.pnlDateRange.TabIndex = 82
        Me.pnlDateRange.Visible = False
        '
        'lblDateSep
        '
        Me.lblDateSep.Location = New System.Drawing.Point(106, 22)
        Me.lblDateSep.Name = "lblDateSep"
        Me.lblDateSep.Size = New System.Drawing.Size(13, 10)
        Me.lblDateSep.TabIndex = 79
        Me.lblDateSep.Text = "-"
        '
        'dtpCustomDate1
        '
        Me.dtpCustomDate1.Checked = False
        Me.dtpCustomDate1.CustomFormat = "MM/dd/yyyy"
        Me.dtpCustomDate1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpCustomDate1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpCustomDate1.Location = New System.Drawing.Point(8, 17)
        Me.dtpCustomDate1.Name = "dtpCustomDate1"
        Me.dtpCustomDate1.Size = New System.Drawing.Size(95, 25)
        Me.dtpCustomDate1.TabIndex = 77
        '
        'dtpCustomDate2
        '
        Me.dtpCustomDate2.Checked = False
        Me.dtpCustomDate2.CustomFormat = "MM/dd/yyyy"
        Me.dtpCustomDate2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpCustomDate2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpCustomDate2.Location = New System.Drawing.Point(120, 17)
        Me.dtpCustomDate2.Name = "dtpCustomDate2"
        Me.dtpCustomDate2.Size = New System.Drawing.Size(95, 25)
        Me.dtpCustomDate2.TabIndex = 78
        '
        'pnlReport
        '
        Me.pnlReport.Controls.Add(Me.cboDepartment)
        Me.pnlReport.Controls.Add(Me.cboUser)
        Me.pnlReport.Controls.Add(Me.cboDate)
        Me.pnlReport.Controls.Add(Me.cboStatus)
        Me.pnlReport.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlReport.Location = New System.Drawing.Point(0, 0)
        Me.pnlReport.Name = "pnlReport"
        Me.pnlReport.Size = New System.Drawing.Size(823, 55)
        Me.pnlReport.TabIndex = 83
        '
        'cboDepartment
        '
        Me.cboDepartment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDepartment.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDepartment.FormattingEnabled = True
        Me.cboDepartment.Location = New System.Drawing.Point(6, 17)
        Me.cboDepartment.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cboDepartment.Name = "cboDepartment"
        Me.cboDepartment.Size = New System.Drawing.Size(247, 25)
        Me.cboDepartment.TabIndex = 79
        '
        'cboUser
        '
        Me.cboUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUser.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUser.FormattingEnabled = True
        Me.cboUser.Location = New System.Drawing.Point(268, 17)
        Me.cboUser.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cboUser.Name = "cboUser"
        Me.cboUser.Size = New System.Drawing.Size(247, 25)
        Me.cboUser.TabIndex = 68
        '
        'cboDate
        '
        Me.cboDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDate.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDate.FormattingEnabled = True
        Me.cboDate.Location = New System.Drawing.Point(695, 17)
        Me.cboDate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cboDate.Name = "cboDate"
        Me.cboDate.Size = New System.Drawing.Size(120, 25)
        Me.cboDate.TabIndex = 81
        '
        'cboStatus
        '
        Me.cboStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStatus.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboStatus.FormattingEnabled = True
        Me.cboStatus.Location = New System.Drawing.Point(532, 17)
        Me.cboStatus.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Size = New System.Drawing.Size(147, 25)
        Me.cboStatus.TabIndex = 76
        '
        'dtpStatusHistory
        '
        Me.dtpStatusHistory.Checked = False
        Me.dtpStatusHistory.CustomFormat = "MM/dd/yyyy"
        Me.dtpStatusHistory.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpStatusHistory.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStatusHistory.Location = New System.Drawing.Point(1277, 17)
        Me.dtpStatusHistory.Name = "dtpStatusHistory"
        Me.dtpStatusHistory.ShowCheckBox = True
        Me.dtpStatusHistory.Size = New System.Drawing.Size(110, 25)
        Me.dtpStatusHistory.TabIndex = 77
        Me.dtpStatusHistory.Visible = False
        '
        'pnlStatus
        '
        Me.pnlStatus.Controls.Add(Me.tabStatusHistory)
        Me.pnlStatus.Controls.Add(Me.lblLoading)
        Me.pnlStatus.Controls.Add(Me.lblFailure)
        Me.pnlStatus.Controls.Add(Me.dgvStatusHistory)
        Me.pnlStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlStatus.Location = New System.Drawing.Point(0, 99)
        Me.pnlStatus.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlStatus.Name = "pnlStatus"
        Me.pnlStatus.Size = New System.Drawing.Size(1466, 654)
        Me.pnlStatus.TabIndex = 78
        '
        'tabStatusHistory
        '
        Me.tabStatusHistory.ImageList = Me.ImageList1
        Me.tabStatusHistory.Location = New System.Drawing.Point(116, 192)
        Me.tabStatusHistory.Name = "tabStatusHistory"
        Me.tabStatusHistory.SelectedIndex = 0
        Me.tabStatusHistory.Size = New System.Drawing.Size(200, 100)
        Me.tabStatusHistory.TabIndex = 77
        Me.tabStatusHistory.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "network1-16.png")
        Me.ImageList1.Images.SetKeyName(1, "network2-16.png")
        Me.ImageList1.Images.SetKeyName(2, "network3-16.png")
        Me.ImageList1.Images.SetKeyName(3, "network4-16.png")
        Me.ImageList1.Images.SetKeyName(4, "network5-16.png")
        Me.ImageList1.Images.SetKeyName(5, "network6-16.png")
        Me.ImageList1.Images.SetKeyName(6, "network7-16.png")
        Me.ImageList1.Images.SetKeyName(7, "network8-16.png")
        Me.ImageList1.Images.SetKeyName(8, "network9-16.png")
        Me.ImageList1.Images.SetKeyName(9, "network10-16.png")
        Me.ImageList1.Images.SetKeyName(10, "network11-16.png")
        Me.ImageList1.Images.SetKeyName(11, "network12-16.png")
        Me.ImageList1.Images.SetKeyName(12, "network13-16.png")
        Me.ImageList1.Images.SetKeyName(13, "network14-16.png")
        Me.ImageList1.Images.SetKeyName(14, "network15-16.png")
        Me.ImageList1.Images.SetKeyName(15, "network16-16.png")
        Me.ImageList1.Images.SetKeyName(16, "network17-16.png")
        '
        'dgvStatusHistory
        '
        Me.dgvStatusHistory.AllowUserToAddRows = False
        Me.dgvStatusHistory.AllowUserToDeleteRows = False
        Me.dgvStatusHistory.AllowUserToResizeRows = False
        Me.dgvStatusHistory.BackgroundColor = System.Drawing.Color.White
        Me.dgvStatusHistory.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvStatusHistory.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvStatusHistory.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvStatusHistory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvStatusHistory.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.StatusDate, Me.User, Me.UserStatus})
        Me.dgvStatusHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvStatusHistory.GridColor = System.Drawing.Color.White
        Me.dgvStatusHistory.Location = New System.Drawing.Point(0, 0)
        Me.dgvStatusHistory.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgvStatusHistory.MultiSelect = False
        Me.dgvStatusHistory.Name = "dgvStatusHistory"
        Me.dgvStatusHistory.ReadOnly = True
        Me.dgvStatusHistory.RowHeadersVisible = False
        Me.dgvStatusHistory.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvStatusHistory.Size = New System.Drawing.Size(1466, 654)
        Me.dgvStatusHistory.TabIndex = 76
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.HeaderText = "Date"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.HeaderText = "Time"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.HeaderText = "Status"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'StatusDate
        '
        Me.StatusDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.StatusDate.HeaderText = "Date"
        Me.StatusDate.Name = "StatusDate"
        Me.StatusDate.ReadOnly = True
        Me.StatusDate.Width = 200
        '
        'User
        '
        Me.User.HeaderText = "User"
        Me.User.Name = "User"
        Me.User.ReadOnly = True
        Me.User.Width = 300
        '
        'UserStatus
        '
        Me.UserStatus.HeaderText = "Status"
        Me.UserStatus.Name = "UserStatus"
        Me.UserStatus.ReadOnly = True
        Me.UserStatus.Width = 150
        '
        'lblExport
        '
        Me.lblExport.BackColor = System.Drawing.Color.Transparent
        Me.lblExport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblExport.Image = My.Resources.Resources.export_csv_20
        Me.lblExport.Location = New System.Drawing.Point(82, 15)
        Me.lblExport.Name = "lblExport"
        Me.lblExport.Size = New System.Drawing.Size(30, 30)
        Me.lblExport.TabIndex = 74
        Me.ToolTip1.SetToolTip(Me.lblExport, "Export to csv")
        Me.lblExport.Visible = False
        '
        'StatusHistory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1466, 753)
        Me.Controls.Add(Me.pnlStatus)
        Me.Controls.Add(Me.pnlUserSearch)
        Me.Controls.Add(Me.lblTitle)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "StatusHistory"
        Me.Padding = New System.Windows.Forms.Padding(0, 8, 0, 0)
        Me.Text = "StatusHistory"
        Me.mnuViewLog.ResumeLayout(False)
        Me.pnlUserSearch.ResumeLayout(False)
        Me.pnlGo.ResumeLayout(False)
        Me.pnlDateRange.ResumeLayout(False)
        Me.pnlReport.ResumeLayout(False)
        Me.pnlStatus.ResumeLayout(False)
        Me.pnlStatus.PerformLayout()
        CType(Me.dgvStatusHistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents mnuSelectAllViewLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopyViewLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewLog As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblLoading As System.Windows.Forms.Label
    Friend WithEvents lblFailure As System.Windows.Forms.Label
    Friend WithEvents lblExport As LabelEx
    Friend WithEvents btnGo As System.Windows.Forms.Label
    Friend WithEvents pnlUserSearch As System.Windows.Forms.Panel
    Friend WithEvents cboUser As System.Windows.Forms.ComboBox
    Friend WithEvents pnlStatus As System.Windows.Forms.Panel
    Friend WithEvents dgvStatusHistory As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cboStatus As System.Windows.Forms.ComboBox
    Friend WithEvents tabStatusHistory As System.Windows.Forms.TabControl
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents dtpStatusHistory As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboDepartment As System.Windows.Forms.ComboBox
    Friend WithEvents cboDate As System.Windows.Forms.ComboBox
    Friend WithEvents pnlDateRange As System.Windows.Forms.Panel
    Friend WithEvents lblDateSep As System.Windows.Forms.Label
    Friend WithEvents dtpCustomDate1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpCustomDate2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents pnlReport As System.Windows.Forms.Panel
    Friend WithEvents pnlGo As System.Windows.Forms.Panel
    Friend WithEvents StatusDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents User As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UserStatus As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
