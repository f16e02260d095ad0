<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DeviceHistory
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
        Me.components = New System.ComponentModel.Container()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.btnGo = New System.Windows.Forms.Label()
        Me.pnlUserSearch = New System.Windows.Forms.Panel()
        Me.lblPrintLog = New LabelEx(Me.components)
        Me.cboDepartment = New System.Windows.Forms.ComboBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.cboUser = New System.Windows.Forms.ComboBox()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.pnlDevice = New System.Windows.Forms.Panel()
        Me.webDevices = New System.Windows.Forms.WebBrowser()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mnuDevice = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuClearToken = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlUserSearch.SuspendLayout()
        Me.pnlDevice.SuspendLayout()
        Me.mnuDevice.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(0, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(828, 36)
        Me.lblTitle.TabIndex = 79
        Me.lblTitle.Text = "Device History"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnGo
        '
        Me.btnGo.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.btnGo.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGo.Location = New System.Drawing.Point(711, 17)
        Me.btnGo.Name = "btnGo"
        Me.btnGo.Size = New System.Drawing.Size(61, 25)
        Me.btnGo.TabIndex = 73
        Me.btnGo.Text = "GO"
        Me.btnGo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnGo.Visible = False
        '
        'pnlUserSearch
        '
        Me.pnlUserSearch.Controls.Add(Me.lblPrintLog)
        Me.pnlUserSearch.Controls.Add(Me.cboDepartment)
        Me.pnlUserSearch.Controls.Add(Me.lblStatus)
        Me.pnlUserSearch.Controls.Add(Me.btnGo)
        Me.pnlUserSearch.Controls.Add(Me.cboUser)
        Me.pnlUserSearch.Controls.Add(Me.lblUser)
        Me.pnlUserSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlUserSearch.Location = New System.Drawing.Point(0, 44)
        Me.pnlUserSearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlUserSearch.Name = "pnlUserSearch"
        Me.pnlUserSearch.Size = New System.Drawing.Size(828, 55)
        Me.pnlUserSearch.TabIndex = 77
        '
        'lblPrintLog
        '
        Me.lblPrintLog.BackColor = System.Drawing.Color.Transparent
        Me.lblPrintLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPrintLog.Image = My.Resources.Resources.print_18
        Me.lblPrintLog.Location = New System.Drawing.Point(649, 16)
        Me.lblPrintLog.Name = "lblPrintLog"
        Me.lblPrintLog.Size = New System.Drawing.Size(30, 30)
        Me.lblPrintLog.TabIndex = 77
        Me.lblPrintLog.Visible = False
        '
        'cboDepartment
        '
        Me.cboDepartment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDepartment.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDepartment.FormattingEnabled = True
        Me.cboDepartment.Location = New System.Drawing.Point(86, 16)
        Me.cboDepartment.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cboDepartment.Name = "cboDepartment"
        Me.cboDepartment.Size = New System.Drawing.Size(247, 25)
        Me.cboDepartment.TabIndex = 76
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(3, 19)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(80, 17)
        Me.lblStatus.TabIndex = 75
        Me.lblStatus.Text = "Department:"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboUser
        '
        Me.cboUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUser.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUser.FormattingEnabled = True
        Me.cboUser.Location = New System.Drawing.Point(386, 17)
        Me.cboUser.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cboUser.Name = "cboUser"
        Me.cboUser.Size = New System.Drawing.Size(247, 25)
        Me.cboUser.TabIndex = 68
        '
        'lblUser
        '
        Me.lblUser.AutoSize = True
        Me.lblUser.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUser.Location = New System.Drawing.Point(345, 19)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(38, 17)
        Me.lblUser.TabIndex = 67
        Me.lblUser.Text = "User:"
        Me.lblUser.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlDevice
        '
        Me.pnlDevice.Controls.Add(Me.webDevices)
        Me.pnlDevice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDevice.Location = New System.Drawing.Point(0, 99)
        Me.pnlDevice.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlDevice.Name = "pnlDevice"
        Me.pnlDevice.Size = New System.Drawing.Size(828, 654)
        Me.pnlDevice.TabIndex = 78
        '
        'webDevices
        '
        Me.webDevices.Dock = System.Windows.Forms.DockStyle.Fill
        Me.webDevices.Location = New System.Drawing.Point(0, 0)
        Me.webDevices.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webDevices.Name = "webDevices"
        Me.webDevices.Size = New System.Drawing.Size(828, 654)
        Me.webDevices.TabIndex = 0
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
        'mnuDevice
        '
        Me.mnuDevice.BackColor = System.Drawing.Color.White
        Me.mnuDevice.DropShadowEnabled = False
        Me.mnuDevice.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClearToken})
        Me.mnuDevice.Name = "mnuGroupChat"
        Me.mnuDevice.ShowImageMargin = False
        Me.mnuDevice.Size = New System.Drawing.Size(129, 26)
        '
        'mnuClearToken
        '
        Me.mnuClearToken.BackColor = System.Drawing.Color.White
        Me.mnuClearToken.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.mnuClearToken.ForeColor = System.Drawing.Color.Black
        Me.mnuClearToken.Name = "mnuClearToken"
        Me.mnuClearToken.Size = New System.Drawing.Size(128, 22)
        Me.mnuClearToken.Text = "Clear Signed In"
        '
        'DeviceHistory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(828, 753)
        Me.Controls.Add(Me.pnlDevice)
        Me.Controls.Add(Me.pnlUserSearch)
        Me.Controls.Add(Me.lblTitle)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "DeviceHistory"
        Me.Padding = New System.Windows.Forms.Padding(0, 8, 0, 0)
        Me.Text = "StatusHistory"
        Me.pnlUserSearch.ResumeLayout(False)
        Me.pnlUserSearch.PerformLayout()
        Me.pnlDevice.ResumeLayout(False)
        Me.mnuDevice.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblTitle As Label
    Friend WithEvents btnGo As Label
    Friend WithEvents pnlUserSearch As Panel
    Friend WithEvents cboUser As ComboBox
    Friend WithEvents lblUser As Label
    Friend WithEvents pnlDevice As Panel
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents cboDepartment As ComboBox
    Friend WithEvents lblStatus As Label
    Friend WithEvents webDevices As WebBrowser
    Friend WithEvents mnuDevice As ContextMenuStrip
    Friend WithEvents mnuClearToken As ToolStripMenuItem
    Friend WithEvents lblPrintLog As LabelEx
End Class
