<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PluginBox
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.pnlConfiguration = New System.Windows.Forms.Panel()
        Me.btnConfiguration = New System.Windows.Forms.Button()
        Me.pnlDisable = New System.Windows.Forms.Panel()
        Me.btnDisable = New System.Windows.Forms.Button()
        Me.pnlEnable = New System.Windows.Forms.Panel()
        Me.btnEnable = New System.Windows.Forms.Button()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lnkURL = New System.Windows.Forms.LinkLabel()
        Me.pnlDetails = New System.Windows.Forms.Panel()
        Me.tlpTitle = New System.Windows.Forms.TableLayoutPanel()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.pnlDownload = New System.Windows.Forms.Panel()
        Me.btnDownload = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlStatus = New System.Windows.Forms.Panel()
        Me.tlpPluginStatus = New System.Windows.Forms.TableLayoutPanel()
        Me.picPluginNotification = New System.Windows.Forms.PictureBox()
        Me.lnkUpdateNow = New System.Windows.Forms.LinkLabel()
        Me.pnlProgress = New System.Windows.Forms.Panel()
        Me.pbarPluginUpdates = New System.Windows.Forms.ProgressBar()
        Me.lblDecrator2 = New System.Windows.Forms.Label()
        Me.pnlConfiguration.SuspendLayout()
        Me.pnlDisable.SuspendLayout()
        Me.pnlEnable.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDetails.SuspendLayout()
        Me.tlpTitle.SuspendLayout()
        Me.pnlDownload.SuspendLayout()
        Me.pnlStatus.SuspendLayout()
        Me.tlpPluginStatus.SuspendLayout()
        CType(Me.picPluginNotification, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProgress.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BackColor = System.Drawing.Color.White
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitle.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(3, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(97, 22)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Output Desk"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.Color.White
        Me.lblDescription.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDescription.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.Location = New System.Drawing.Point(0, 22)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.lblDescription.Size = New System.Drawing.Size(264, 13)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "Answer your customers in real-time and make them happyAnswer your customers in re" & _
    "al-time and make them happy"
        '
        'pnlConfiguration
        '
        Me.pnlConfiguration.Controls.Add(Me.btnConfiguration)
        Me.pnlConfiguration.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlConfiguration.Location = New System.Drawing.Point(397, 10)
        Me.pnlConfiguration.Name = "pnlConfiguration"
        Me.pnlConfiguration.Size = New System.Drawing.Size(85, 67)
        Me.pnlConfiguration.TabIndex = 5
        '
        'btnConfiguration
        '
        Me.btnConfiguration.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConfiguration.Location = New System.Drawing.Point(0, 12)
        Me.btnConfiguration.Name = "btnConfiguration"
        Me.btnConfiguration.Size = New System.Drawing.Size(75, 23)
        Me.btnConfiguration.TabIndex = 2
        Me.btnConfiguration.Text = "Config"
        Me.btnConfiguration.UseVisualStyleBackColor = True
        '
        'pnlDisable
        '
        Me.pnlDisable.Controls.Add(Me.btnDisable)
        Me.pnlDisable.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlDisable.Location = New System.Drawing.Point(482, 10)
        Me.pnlDisable.Name = "pnlDisable"
        Me.pnlDisable.Size = New System.Drawing.Size(85, 67)
        Me.pnlDisable.TabIndex = 4
        '
        'btnDisable
        '
        Me.btnDisable.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDisable.Location = New System.Drawing.Point(0, 12)
        Me.btnDisable.Name = "btnDisable"
        Me.btnDisable.Size = New System.Drawing.Size(75, 23)
        Me.btnDisable.TabIndex = 1
        Me.btnDisable.Text = "Disable"
        Me.btnDisable.UseVisualStyleBackColor = True
        '
        'pnlEnable
        '
        Me.pnlEnable.Controls.Add(Me.btnEnable)
        Me.pnlEnable.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlEnable.Location = New System.Drawing.Point(567, 10)
        Me.pnlEnable.Name = "pnlEnable"
        Me.pnlEnable.Size = New System.Drawing.Size(85, 67)
        Me.pnlEnable.TabIndex = 3
        '
        'btnEnable
        '
        Me.btnEnable.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEnable.Location = New System.Drawing.Point(0, 12)
        Me.btnEnable.Name = "btnEnable"
        Me.btnEnable.Size = New System.Drawing.Size(75, 23)
        Me.btnEnable.TabIndex = 0
        Me.btnEnable.Text = "Enable"
        Me.btnEnable.UseVisualStyleBackColor = True
        '
        'picLogo
        '
        Me.picLogo.BackColor = System.Drawing.Color.White
        Me.picLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picLogo.Dock = System.Windows.Forms.DockStyle.Left
        Me.picLogo.Image = My.Resources.Resources.API_B
        Me.picLogo.ImageLocation = ""
        Me.picLogo.Location = New System.Drawing.Point(0, 10)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Padding = New System.Windows.Forms.Padding(7, 5, 0, 0)
        Me.picLogo.Size = New System.Drawing.Size(48, 83)
        Me.picLogo.TabIndex = 0
        Me.picLogo.TabStop = False
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 93)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(652, 1)
        Me.pnlBottom.TabIndex = 4
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(652, 10)
        Me.pnlTop.TabIndex = 5
        '
        'lnkURL
        '
        Me.lnkURL.Dock = System.Windows.Forms.DockStyle.Top
        Me.lnkURL.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.lnkURL.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkURL.Location = New System.Drawing.Point(0, 35)
        Me.lnkURL.Name = "lnkURL"
        Me.lnkURL.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.lnkURL.Size = New System.Drawing.Size(264, 30)
        Me.lnkURL.TabIndex = 7
        Me.lnkURL.TabStop = True
        Me.lnkURL.Text = "LinkLabel1"
        '
        'pnlDetails
        '
        Me.pnlDetails.Controls.Add(Me.lnkURL)
        Me.pnlDetails.Controls.Add(Me.lblDescription)
        Me.pnlDetails.Controls.Add(Me.tlpTitle)
        Me.pnlDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDetails.Location = New System.Drawing.Point(48, 10)
        Me.pnlDetails.Name = "pnlDetails"
        Me.pnlDetails.Size = New System.Drawing.Size(264, 67)
        Me.pnlDetails.TabIndex = 8
        '
        'tlpTitle
        '
        Me.tlpTitle.ColumnCount = 2
        Me.tlpTitle.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpTitle.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpTitle.Controls.Add(Me.lblTitle, 0, 0)
        Me.tlpTitle.Controls.Add(Me.lblVersion, 1, 0)
        Me.tlpTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpTitle.Location = New System.Drawing.Point(0, 0)
        Me.tlpTitle.Name = "tlpTitle"
        Me.tlpTitle.RowCount = 1
        Me.tlpTitle.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpTitle.Size = New System.Drawing.Size(264, 22)
        Me.tlpTitle.TabIndex = 8
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVersion.Location = New System.Drawing.Point(106, 0)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(155, 22)
        Me.lblVersion.TabIndex = 2
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStatus
        '
        Me.lblStatus.AutoEllipsis = True
        Me.lblStatus.AutoSize = True
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStatus.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Gray
        Me.lblStatus.Location = New System.Drawing.Point(390, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Padding = New System.Windows.Forms.Padding(0, 0, 8, 0)
        Me.lblStatus.Size = New System.Drawing.Size(8, 16)
        Me.lblStatus.TabIndex = 8
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlDownload
        '
        Me.pnlDownload.Controls.Add(Me.btnDownload)
        Me.pnlDownload.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlDownload.Location = New System.Drawing.Point(312, 10)
        Me.pnlDownload.Name = "pnlDownload"
        Me.pnlDownload.Size = New System.Drawing.Size(85, 67)
        Me.pnlDownload.TabIndex = 9
        '
        'btnDownload
        '
        Me.btnDownload.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDownload.Location = New System.Drawing.Point(0, 12)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(75, 23)
        Me.btnDownload.TabIndex = 2
        Me.btnDownload.Text = "Download"
        Me.btnDownload.UseVisualStyleBackColor = True
        '
        'pnlStatus
        '
        Me.pnlStatus.BackColor = System.Drawing.Color.White
        Me.pnlStatus.Controls.Add(Me.tlpPluginStatus)
        Me.pnlStatus.Controls.Add(Me.lnkUpdateNow)
        Me.pnlStatus.Controls.Add(Me.pnlProgress)
        Me.pnlStatus.Controls.Add(Me.lblDecrator2)
        Me.pnlStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlStatus.Location = New System.Drawing.Point(48, 77)
        Me.pnlStatus.Name = "pnlStatus"
        Me.pnlStatus.Size = New System.Drawing.Size(604, 16)
        Me.pnlStatus.TabIndex = 10
        Me.pnlStatus.Visible = False
        '
        'tlpPluginStatus
        '
        Me.tlpPluginStatus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpPluginStatus.ColumnCount = 2
        Me.tlpPluginStatus.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpPluginStatus.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpPluginStatus.Controls.Add(Me.lblStatus, 1, 0)
        Me.tlpPluginStatus.Controls.Add(Me.picPluginNotification, 0, 0)
        Me.tlpPluginStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpPluginStatus.Location = New System.Drawing.Point(4, 0)
        Me.tlpPluginStatus.Name = "tlpPluginStatus"
        Me.tlpPluginStatus.RowCount = 1
        Me.tlpPluginStatus.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpPluginStatus.Size = New System.Drawing.Size(401, 16)
        Me.tlpPluginStatus.TabIndex = 14
        '
        'picPluginNotification
        '
        Me.picPluginNotification.Dock = System.Windows.Forms.DockStyle.Right
        Me.picPluginNotification.Image = My.Resources.Resources.notification
        Me.picPluginNotification.Location = New System.Drawing.Point(376, 3)
        Me.picPluginNotification.Name = "picPluginNotification"
        Me.picPluginNotification.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.picPluginNotification.Size = New System.Drawing.Size(8, 10)
        Me.picPluginNotification.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picPluginNotification.TabIndex = 13
        Me.picPluginNotification.TabStop = False
        Me.picPluginNotification.Visible = False
        '
        'lnkUpdateNow
        '
        Me.lnkUpdateNow.Dock = System.Windows.Forms.DockStyle.Right
        Me.lnkUpdateNow.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkUpdateNow.Location = New System.Drawing.Point(405, 0)
        Me.lnkUpdateNow.Name = "lnkUpdateNow"
        Me.lnkUpdateNow.Size = New System.Drawing.Size(83, 16)
        Me.lnkUpdateNow.TabIndex = 11
        Me.lnkUpdateNow.TabStop = True
        Me.lnkUpdateNow.Text = "Update now"
        Me.lnkUpdateNow.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lnkUpdateNow.Visible = False
        '
        'pnlProgress
        '
        Me.pnlProgress.Controls.Add(Me.pbarPluginUpdates)
        Me.pnlProgress.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlProgress.Location = New System.Drawing.Point(488, 0)
        Me.pnlProgress.Name = "pnlProgress"
        Me.pnlProgress.Size = New System.Drawing.Size(116, 16)
        Me.pnlProgress.TabIndex = 10
        Me.pnlProgress.Visible = False
        '
        'pbarPluginUpdates
        '
        Me.pbarPluginUpdates.Location = New System.Drawing.Point(5, 5)
        Me.pbarPluginUpdates.Name = "pbarPluginUpdates"
        Me.pbarPluginUpdates.Size = New System.Drawing.Size(100, 8)
        Me.pbarPluginUpdates.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pbarPluginUpdates.TabIndex = 9
        '
        'lblDecrator2
        '
        Me.lblDecrator2.BackColor = System.Drawing.Color.White
        Me.lblDecrator2.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblDecrator2.Location = New System.Drawing.Point(0, 0)
        Me.lblDecrator2.Name = "lblDecrator2"
        Me.lblDecrator2.Size = New System.Drawing.Size(4, 16)
        Me.lblDecrator2.TabIndex = 13
        '
        'PluginBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pnlDetails)
        Me.Controls.Add(Me.pnlDownload)
        Me.Controls.Add(Me.pnlConfiguration)
        Me.Controls.Add(Me.pnlDisable)
        Me.Controls.Add(Me.pnlEnable)
        Me.Controls.Add(Me.pnlStatus)
        Me.Controls.Add(Me.picLogo)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "PluginBox"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.Size = New System.Drawing.Size(652, 96)
        Me.pnlConfiguration.ResumeLayout(False)
        Me.pnlDisable.ResumeLayout(False)
        Me.pnlEnable.ResumeLayout(False)
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDetails.ResumeLayout(False)
        Me.tlpTitle.ResumeLayout(False)
        Me.tlpTitle.PerformLayout()
        Me.pnlDownload.ResumeLayout(False)
        Me.pnlStatus.ResumeLayout(False)
        Me.tlpPluginStatus.ResumeLayout(False)
        Me.tlpPluginStatus.PerformLayout()
        CType(Me.picPluginNotification, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProgress.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents btnConfiguration As System.Windows.Forms.Button
    Friend WithEvents btnDisable As System.Windows.Forms.Button
    Friend WithEvents btnEnable As System.Windows.Forms.Button
    Friend WithEvents pnlEnable As System.Windows.Forms.Panel
    Friend WithEvents pnlDisable As System.Windows.Forms.Panel
    Friend WithEvents pnlConfiguration As System.Windows.Forms.Panel
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lnkURL As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlDetails As System.Windows.Forms.Panel
    Friend WithEvents pnlDownload As System.Windows.Forms.Panel
    Friend WithEvents btnDownload As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pnlStatus As System.Windows.Forms.Panel
    Friend WithEvents pbarPluginUpdates As System.Windows.Forms.ProgressBar
    Friend WithEvents pnlProgress As System.Windows.Forms.Panel
    Friend WithEvents lnkUpdateNow As System.Windows.Forms.LinkLabel
    Friend WithEvents lblDecrator2 As System.Windows.Forms.Label
    Friend WithEvents tlpPluginStatus As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents picPluginNotification As System.Windows.Forms.PictureBox
    Friend WithEvents tlpTitle As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblVersion As System.Windows.Forms.Label

End Class
