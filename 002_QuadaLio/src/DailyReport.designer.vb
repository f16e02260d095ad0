<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DailyReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DailyReport))
        Me.mnuSelectAllViewLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyViewLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewLog = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblExport = New LabelEx(Me.components)
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblLoading = New System.Windows.Forms.Label()
        Me.lblNoRecords = New System.Windows.Forms.Label()
        Me.btnGo = New System.Windows.Forms.Label()
        Me.pnlUserSearch = New System.Windows.Forms.Panel()
        Me.pnlGo = New System.Windows.Forms.Panel()
        Me.pnlDateRange = New System.Windows.Forms.Panel()
        Me.lblDateSep = New System.Windows.Forms.Label()
        Me.dtpCustomDate1 = New System.Windows.Forms.DateTimePicker()
        Me.dtpCustomDate2 = New System.Windows.Forms.DateTimePicker()
        Me.pnlUser = New System.Windows.Forms.Panel()
        Me.cboDepartment = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.cboUser = New System.Windows.Forms.ComboBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.cboDate = New System.Windows.Forms.ComboBox()
        Me.pnlStatus = New System.Windows.Forms.Panel()
        Me.dgvDailyReport = New System.Windows.Forms.DataGridView()
        Me.StatusDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.User = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LoginTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LogoutTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.WorkingDuration = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BreakDuration = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mnuViewLog.SuspendLayout()
        Me.pnlUserSearch.SuspendLayout()
        Me.pnlGo.SuspendLayout()
        Me.pnlDateRange.SuspendLayout()
        Me.pnlUser.SuspendLayout()
        Me.pnlStatus.SuspendLayout()
        CType(Me.dgvDailyReport, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'lblExport
        '
        Me.lblExport.BackColor = System.Drawing.Color.Transparent
        Me.lblExport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblExport.Image = My.Resources.Resources.csv_20
        Me.lblExport.Location = New System.Drawing.Point(72, 15)
        Me.lblExport.Name = "lblExport"
        Me.lblExport.Size = New System.Drawing.Size(30, 30)
        Me.lblExport.TabIndex = 74
        Me.ToolTip1.SetToolTip(Me.lblExport, "Export to CSV")
        Me.lblExport.Visible = False
        '
        'lblTitle
        '
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(0, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(1223, 36)
        Me.lblTitle.TabIndex = 79
        Me.lblTitle.Text = "WorkTime Report"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLoading
        '
        Me.lblLoading.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblLoading.AutoSize = True
        Me.lblLoading.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblLoading.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoading.Location = New System.Drawing.Point(4, 628)
        Me.lblLoading.Name = "lblLoading"
        Me.lblLoading.Size = New System.Drawing.Size(64, 17)
        Me.lblLoading.TabIndex = 75
        Me.lblLoading.Text = "Loading..."
        Me.lblLoading.Visible = False
        '
        'lblNoRecords
        '
        Me.lblNoRecords.AutoSize = True
        Me.lblNoRecords.BackColor = System.Drawing.Color.White
        Me.lblNoRecords.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoRecords.Location = New System.Drawing.Point(2, 31)
        Me.lblNoRecords.Name = "lblNoRecords"
        Me.lblNoRecords.Size = New System.Drawing.Size(251, 17)
        Me.lblNoRecords.TabIndex = 74
        Me.lblNoRecords.Text = "There is no history information to display."
        Me.lblNoRecords.Visible = False
        '
        'btnGo
        '
        Me.btnGo.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnGo.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGo.Location = New System.Drawing.Point(6, 17)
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
        Me.pnlUserSearch.Controls.Add(Me.pnlUser)
        Me.pnlUserSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlUserSearch.Location = New System.Drawing.Point(0, 44)
        Me.pnlUserSearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlUserSearch.Name = "pnlUserSearch"
        Me.pnlUserSearch.Size = New System.Drawing.Size(1223, 55)
        Me.pnlUserSearch.TabIndex = 77
        '
        'pnlGo
        '
        Me.pnlGo.Controls.Add(Me.btnGo)
        Me.pnlGo.Controls.Add(Me.lblExport)
        Me.pnlGo.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlGo.Location = New System.Drawing.Point(1016, 0)
        Me.pnlGo.Name = "pnlGo"
        Me.pnlGo.Size = New System.Drawing.Size(121, 55)
        Me.pnlGo.TabIndex = 81
        '
        'pnlDateRange
        '
        Me.pnlDateRange.Controls.Add(Me.lblDateSep)
        Me.pnlDateRange.Controls.Add(Me.dtpCustomDate1)
        Me.pnlDateRange.Controls.Add(Me.dtpCustomDate2)
        Me.pnlDateRange.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlDateRange.Location = New System.Drawing.Point(796, 0)
        Me.pnlDateRange.Name = "pnlDateRange"
        Me.pnlDateRange.Size = New System.Drawing.Size(220, 55)
        Me.pnlDateRange.TabIndex = 79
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
        'pnlUser
        '
        Me.pnlUser.Controls.Add(Me.cboDepartment)
        Me.pnlUser.Controls.Add(Me.Label1)
        Me.pnlUser.Controls.Add(Me.lblUser)
        Me.pnlUser.Controls.Add(Me.cboUser)
        Me.pnlUser.Controls.Add(Me.lblStatus)
        Me.pnlUser.Controls.Add(Me.cboDate)
        Me.pnlUser.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlUser.Location = New System.Drawing.Point(0, 0)
        Me.pnlUser.Name = "pnlUser"
        Me.pnlUser.Size = New System.Drawing.Size(796, 55)
        Me.pnlUser.TabIndex = 80
        '
        'cboDepartment
        '
        Me.cboDepartment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDepartment.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDepartment.FormattingEnabled = True
        Me.cboDepartment.Location = New System.Drawing.Point(86, 17)
        Me.cboDepartment.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cboDepartment.Name = "cboDepartment"
        Me.cboDepartment.Size = New System.Drawing.Size(247, 25)
        Me.cboDepartment.TabIndex = 78
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 17)
        Me.Label1.TabIndex = 77
        Me.Label1.Text = "Department:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUser
        '
        Me.lblUser.AutoSize = True
        Me.lblUser.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUser.Location = New System.Drawing.Point(341, 19)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(38, 17)
        Me.lblUser.TabIndex = 67
        Me.lblUser.Text = "User:"
        Me.lblUser.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboUser
        '
        Me.cboUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUser.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUser.FormattingEnabled = True
        Me.cboUser.Location = New System.Drawing.Point(381, 17)
        Me.cboUser.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cboUser.Name = "cboUser"
        Me.cboUser.Size = New System.Drawing.Size(247, 25)
        Me.cboUser.TabIndex = 68
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(635, 20)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(33, 17)
        Me.lblStatus.TabIndex = 75
        Me.lblStatus.Text = "Day:"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboDate
        '
        Me.cboDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDate.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDate.FormattingEnabled = True
        Me.cboDate.Location = New System.Drawing.Point(670, 17)
        Me.cboDate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cboDate.Name = "cboDate"
        Me.cboDate.Size = New System.Drawing.Size(120, 25)
        Me.cboDate.TabIndex = 76
        '
        'pnlStatus
        '
        Me.pnlStatus.Controls.Add(Me.lblLoading)
        Me.pnlStatus.Controls.Add(Me.lblNoRecords)
        Me.pnlStatus.Controls.Add(Me.dgvDailyReport)
        Me.pnlStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlStatus.Location = New System.Drawing.Point(0, 99)
        Me.pnlStatus.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlStatus.Name = "pnlStatus"
        Me.pnlStatus.Size = New System.Drawing.Size(1223, 654)
        Me.pnlStatus.TabIndex = 78
        '
        'dgvDailyReport
        '
        Me.dgvDailyReport.AllowUserToAddRows = False
        Me.dgvDailyReport.AllowUserToDeleteRows = False
        Me.dgvDailyReport.AllowUserToResizeRows = False
        Me.dgvDailyReport.BackgroundColor = System.Drawing.Color.White
        Me.dgvDailyReport.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvDailyReport.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvDailyReport.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvDailyReport.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDailyReport.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.StatusDate, Me.User, Me.LoginTime, Me.LogoutTime, Me.WorkingDuration, Me.BreakDuration})
        Me.dgvDailyReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDailyReport.GridColor = System.Drawing.Color.White
        Me.dgvDailyReport.Location = New System.Drawing.Point(0, 0)
        Me.dgvDailyReport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgvDailyReport.MultiSelect = False
        Me.dgvDailyReport.Name = "dgvDailyReport"
        Me.dgvDailyReport.ReadOnly = True
        Me.dgvDailyReport.RowHeadersVisible = False
        Me.dgvDailyReport.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDailyReport.Size = New System.Drawing.Size(1223, 654)
        Me.dgvDailyReport.TabIndex = 76
        '
        'StatusDate
        '
        Me.StatusDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.StatusDate.HeaderText = "Date"
        Me.StatusDate.Name = "StatusDate"
        Me.StatusDate.ReadOnly = True
        Me.StatusDate.Width = 80
        '
        'User
        '
        Me.User.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.User.HeaderText = "User"
        Me.User.Name = "User"
        Me.User.ReadOnly = True
        Me.User.Width = 300
        '
        'LoginTime
        '
        Me.LoginTime.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.LoginTime.HeaderText = "Login Time"
        Me.LoginTime.Name = "LoginTime"
        Me.LoginTime.ReadOnly = True
        '
        'LogoutTime
        '
        Me.LogoutTime.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.LogoutTime.HeaderText = "Logout Time"
        Me.LogoutTime.Name = "LogoutTime"
        Me.LogoutTime.ReadOnly = True
        Me.LogoutTime.Width = 105
        '
        'WorkingDuration
        '
        Me.WorkingDuration.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.WorkingDuration.HeaderText = "Working Duration"
        Me.WorkingDuration.Name = "WorkingDuration"
        Me.WorkingDuration.ReadOnly = True
        Me.WorkingDuration.Width = 135
        '
        'BreakDuration
        '
        Me.BreakDuration.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BreakDuration.HeaderText = "Break Duration"
        Me.BreakDuration.Name = "BreakDuration"
        Me.BreakDuration.ReadOnly = True
        Me.BreakDuration.Width = 120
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
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.HeaderText = "Status"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn5.HeaderText = "Working Duration"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 135
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn6.HeaderText = "Break Duration"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Width = 120
        '
        'DailyReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1223, 753)
        Me.Controls.Add(Me.pnlStatus)
        Me.Controls.Add(Me.pnlUserSearch)
        Me.Controls.Add(Me.lblTitle)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "DailyReport"
        Me.Padding = New System.Windows.Forms.Padding(0, 8, 0, 0)
        Me.Text = "ChatLogReport"
        Me.mnuViewLog.ResumeLayout(False)
        Me.pnlUserSearch.ResumeLayout(False)
        Me.pnlGo.ResumeLayout(False)
        Me.pnlDateRange.ResumeLayout(False)
        Me.pnlUser.ResumeLayout(False)
        Me.pnlUser.PerformLayout()
        Me.pnlStatus.ResumeLayout(False)
        Me.pnlStatus.PerformLayout()
        CType(Me.dgvDailyReport, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents lblNoRecords As System.Windows.Forms.Label
    Friend WithEvents lblExport As LabelEx
    Friend WithEvents btnGo As System.Windows.Forms.Label
    Friend WithEvents pnlUserSearch As System.Windows.Forms.Panel
    Friend WithEvents cboUser As System.Windows.Forms.ComboBox
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents pnlStatus As System.Windows.Forms.Panel
    Friend WithEvents dgvDailyReport As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cboDate As System.Windows.Forms.ComboBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents dtpCustomDate1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dtpCustomDate2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents pnlDateRange As System.Windows.Forms.Panel
    Friend WithEvents lblDateSep As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pnlUser As System.Windows.Forms.Panel
    Friend WithEvents pnlGo As System.Windows.Forms.Panel
    Friend WithEvents cboDepartment As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents StatusDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents User As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LoginTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LogoutTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WorkingDuration As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BreakDuration As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
