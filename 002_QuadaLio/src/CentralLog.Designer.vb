<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CentralLog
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
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.cboUser = New System.Windows.Forms.ComboBox()
        Me.lblWith = New System.Windows.Forms.Label()
        Me.cboWith = New System.Windows.Forms.ComboBox()
        Me.dtpFrom = New System.Windows.Forms.DateTimePicker()
        Me.lblDateSep = New System.Windows.Forms.Label()
        Me.dtpTo = New System.Windows.Forms.DateTimePicker()
        Me.cboOrder = New System.Windows.Forms.ComboBox()
        Me.chkFilesOnly = New System.Windows.Forms.CheckBox()
        Me.btnGo = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.webChat = New System.Windows.Forms.WebBrowser()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlTop.Controls.Add(Me.btnPrint)
        Me.pnlTop.Controls.Add(Me.btnGo)
        Me.pnlTop.Controls.Add(Me.chkFilesOnly)
        Me.pnlTop.Controls.Add(Me.cboOrder)
        Me.pnlTop.Controls.Add(Me.dtpTo)
        Me.pnlTop.Controls.Add(Me.lblDateSep)
        Me.pnlTop.Controls.Add(Me.dtpFrom)
        Me.pnlTop.Controls.Add(Me.cboWith)
        Me.pnlTop.Controls.Add(Me.lblWith)
        Me.pnlTop.Controls.Add(Me.cboUser)
        Me.pnlTop.Controls.Add(Me.lblTitle)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(984, 74)
        Me.pnlTop.TabIndex = 0
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(12, 8)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(95, 21)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Chat History"
        '
        'cboUser
        '
        Me.cboUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUser.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboUser.Location = New System.Drawing.Point(16, 40)
        Me.cboUser.Name = "cboUser"
        Me.cboUser.Size = New System.Drawing.Size(190, 23)
        Me.cboUser.TabIndex = 1
        '
        'lblWith
        '
        Me.lblWith.AutoSize = True
        Me.lblWith.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWith.Location = New System.Drawing.Point(214, 44)
        Me.lblWith.Name = "lblWith"
        Me.lblWith.Size = New System.Drawing.Size(30, 15)
        Me.lblWith.TabIndex = 2
        Me.lblWith.Text = "with"
        '
        'cboWith
        '
        Me.cboWith.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWith.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboWith.Location = New System.Drawing.Point(250, 40)
        Me.cboWith.Name = "cboWith"
        Me.cboWith.Size = New System.Drawing.Size(190, 23)
        Me.cboWith.TabIndex = 3
        '
        'dtpFrom
        '
        Me.dtpFrom.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFrom.Location = New System.Drawing.Point(456, 40)
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.Size = New System.Drawing.Size(105, 23)
        Me.dtpFrom.TabIndex = 4
        '
        'lblDateSep
        '
        Me.lblDateSep.AutoSize = True
        Me.lblDateSep.Location = New System.Drawing.Point(566, 45)
        Me.lblDateSep.Name = "lblDateSep"
        Me.lblDateSep.Size = New System.Drawing.Size(10, 13)
        Me.lblDateSep.TabIndex = 5
        Me.lblDateSep.Text = "-"
        '
        'dtpTo
        '
        Me.dtpTo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpTo.Location = New System.Drawing.Point(580, 40)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.Size = New System.Drawing.Size(105, 23)
        Me.dtpTo.TabIndex = 6
        '
        'cboOrder
        '
        Me.cboOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOrder.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboOrder.Items.AddRange(New Object() {"Newest first", "Oldest first"})
        Me.cboOrder.Location = New System.Drawing.Point(456, 8)
        Me.cboOrder.Name = "cboOrder"
        Me.cboOrder.Size = New System.Drawing.Size(105, 23)
        Me.cboOrder.TabIndex = 7
        '
        'chkFilesOnly
        '
        Me.chkFilesOnly.AutoSize = True
        Me.chkFilesOnly.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFilesOnly.Location = New System.Drawing.Point(580, 10)
        Me.chkFilesOnly.Name = "chkFilesOnly"
        Me.chkFilesOnly.Size = New System.Drawing.Size(76, 19)
        Me.chkFilesOnly.TabIndex = 8
        Me.chkFilesOnly.Text = "Files only"
        Me.chkFilesOnly.UseVisualStyleBackColor = True
        '
        'btnGo
        '
        Me.btnGo.Location = New System.Drawing.Point(700, 40)
        Me.btnGo.Name = "btnGo"
        Me.btnGo.Size = New System.Drawing.Size(60, 24)
        Me.btnGo.TabIndex = 9
        Me.btnGo.Text = "Go"
        Me.btnGo.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.Location = New System.Drawing.Point(904, 8)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(68, 24)
        Me.btnPrint.TabIndex = 10
        Me.btnPrint.Text = "Print"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'webChat
        '
        Me.webChat.AllowWebBrowserDrop = False
        Me.webChat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.webChat.IsWebBrowserContextMenuEnabled = False
        Me.webChat.Location = New System.Drawing.Point(0, 74)
        Me.webChat.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webChat.Name = "webChat"
        Me.webChat.Size = New System.Drawing.Size(984, 487)
        Me.webChat.TabIndex = 11
        '
        'CentralLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(984, 561)
        Me.Controls.Add(Me.webChat)
        Me.Controls.Add(Me.pnlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "CentralLog"
        Me.Text = "Chat History"
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents cboUser As System.Windows.Forms.ComboBox
    Friend WithEvents lblWith As System.Windows.Forms.Label
    Friend WithEvents cboWith As System.Windows.Forms.ComboBox
    Friend WithEvents dtpFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDateSep As System.Windows.Forms.Label
    Friend WithEvents dtpTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboOrder As System.Windows.Forms.ComboBox
    Friend WithEvents chkFilesOnly As System.Windows.Forms.CheckBox
    Friend WithEvents btnGo As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents webChat As System.Windows.Forms.WebBrowser
End Class
