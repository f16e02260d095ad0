<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IPRangeList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IPRangeList))
        Me.lstView = New System.Windows.Forms.ListView()
        Me.cmsIPRange = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuIPRangeNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIPRangeEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tstripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuIPRangeDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListViewSmallImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.chkNetworks = New QuadaLio.YesNoCheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkShowRemoteSession = New System.Windows.Forms.CheckBox()
        Me.lblAdd = New System.Windows.Forms.Label()
        Me.ListViewLargeImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.lblRemoteSessionIcon = New System.Windows.Forms.Label()
        Me.cmsIPRange.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstView
        '
        Me.lstView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstView.ContextMenuStrip = Me.cmsIPRange
        Me.lstView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstView.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstView.FullRowSelect = True
        Me.lstView.Location = New System.Drawing.Point(0, 142)
        Me.lstView.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.lstView.Name = "lstView"
        Me.lstView.Size = New System.Drawing.Size(648, 359)
        Me.lstView.SmallImageList = Me.ListViewSmallImageList
        Me.lstView.TabIndex = 8
        Me.lstView.UseCompatibleStateImageBehavior = False
        Me.lstView.View = System.Windows.Forms.View.Details
        '
        'cmsIPRange
        '
        Me.cmsIPRange.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuIPRangeNew, Me.mnuIPRangeEdit, Me.tstripSeparator, Me.mnuIPRangeDelete})
        Me.cmsIPRange.Name = "cmsUser"
        Me.cmsIPRange.Size = New System.Drawing.Size(157, 76)
        '
        'mnuIPRangeNew
        '
        Me.mnuIPRangeNew.Name = "mnuIPRangeNew"
        Me.mnuIPRangeNew.Size = New System.Drawing.Size(156, 22)
        Me.mnuIPRangeNew.Text = "&New IP Range"
        '
        'mnuIPRangeEdit
        '
        Me.mnuIPRangeEdit.Name = "mnuIPRangeEdit"
        Me.mnuIPRangeEdit.Size = New System.Drawing.Size(156, 22)
        Me.mnuIPRangeEdit.Text = "&Edit IP Range"
        '
        'tstripSeparator
        '
        Me.tstripSeparator.BackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(211, Byte), Integer))
        Me.tstripSeparator.Name = "tstripSeparator"
        Me.tstripSeparator.Size = New System.Drawing.Size(153, 6)
        '
        'mnuIPRangeDelete
        '
        Me.mnuIPRangeDelete.Name = "mnuIPRangeDelete"
        Me.mnuIPRangeDelete.Size = New System.Drawing.Size(156, 22)
        Me.mnuIPRangeDelete.Text = "&Delete IP Range"
        '
        'ListViewSmallImageList
        '
        Me.ListViewSmallImageList.ImageStream = CType(resources.GetObject("ListViewSmallImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ListViewSmallImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ListViewSmallImageList.Images.SetKeyName(0, "network1-16.png")
        Me.ListViewSmallImageList.Images.SetKeyName(1, "network2-16.png")
        Me.ListViewSmallImageList.Images.SetKeyName(2, "network3-16.png")
        Me.ListViewSmallImageList.Images.SetKeyName(3, "network4-16.png")
        Me.ListViewSmallImageList.Images.SetKeyName(4, "network5-16.png")
        Me.ListViewSmallImageList.Images.SetKeyName(5, "network6-16.png")
        Me.ListViewSmallImageList.Images.SetKeyName(6, "network7-16.png")
        Me.ListViewSmallImageList.Images.SetKeyName(7, "network8-16.png")
        Me.ListViewSmallImageList.Images.SetKeyName(8, "network9-16.png")
        Me.ListViewSmallImageList.Images.SetKeyName(9, "network10-16.png")
        Me.ListViewSmallImageList.Images.SetKeyName(10, "network11-16.png")
        Me.ListViewSmallImageList.Images.SetKeyName(11, "network12-16.png")
        Me.ListViewSmallImageList.Images.SetKeyName(12, "network13-16.png")
        Me.ListViewSmallImageList.Images.SetKeyName(13, "network14-16.png")
        Me.ListViewSmallImageList.Images.SetKeyName(14, "network15-16.png")
        Me.ListViewSmallImageList.Images.SetKeyName(15, "network16-16.png")
        Me.ListViewSmallImageList.Images.SetKeyName(16, "network17-16.png")
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.Label2)
        Me.pnlTop.Controls.Add(Me.Label13)
        Me.pnlTop.Controls.Add(Me.chkNetworks)
        Me.pnlTop.Controls.Add(Me.Label1)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(648, 142)
        Me.pnlTop.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Gray
        Me.Label2.Location = New System.Drawing.Point(5, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(394, 15)
        Me.Label2.TabIndex = 121
        Me.Label2.Text = "Need to restart the server service for the changes made here to take effect"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(3, 14)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(91, 25)
        Me.Label13.TabIndex = 120
        Me.Label13.Text = "Networks"
        '
        'chkNetworks
        '
        Me.chkNetworks.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(202, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.chkNetworks.IsChecked = False
        Me.chkNetworks.Location = New System.Drawing.Point(127, 15)
        Me.chkNetworks.Name = "chkNetworks"
        Me.chkNetworks.Padding = New System.Windows.Forms.Padding(2)
        Me.chkNetworks.Size = New System.Drawing.Size(84, 25)
        Me.chkNetworks.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(590, 59)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'chkShowRemoteSession
        '
        Me.chkShowRemoteSession.AutoSize = True
        Me.chkShowRemoteSession.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowRemoteSession.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowRemoteSession.Location = New System.Drawing.Point(100, 294)
        Me.chkShowRemoteSession.Name = "chkShowRemoteSession"
        Me.chkShowRemoteSession.Size = New System.Drawing.Size(284, 19)
        Me.chkShowRemoteSession.TabIndex = 122
        Me.chkShowRemoteSession.Text = "     Display indicator for Remote Desktop Sessions"
        Me.chkShowRemoteSession.UseVisualStyleBackColor = True
        '
        'lblAdd
        '
        Me.lblAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAdd.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdd.Image = My.Resources.Resources.addIP
        Me.lblAdd.Location = New System.Drawing.Point(252, 239)
        Me.lblAdd.Name = "lblAdd"
        Me.lblAdd.Size = New System.Drawing.Size(19, 19)
        Me.lblAdd.TabIndex = 10
        Me.lblAdd.Visible = False
        '
        'ListViewLargeImageList
        '
        Me.ListViewLargeImageList.ImageStream = CType(resources.GetObject("ListViewLargeImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ListViewLargeImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ListViewLargeImageList.Images.SetKeyName(0, "network1.png")
        Me.ListViewLargeImageList.Images.SetKeyName(1, "network2.png")
        Me.ListViewLargeImageList.Images.SetKeyName(2, "network3.png")
        Me.ListViewLargeImageList.Images.SetKeyName(3, "network4.png")
        Me.ListViewLargeImageList.Images.SetKeyName(4, "network5.png")
        Me.ListViewLargeImageList.Images.SetKeyName(5, "network6.png")
        Me.ListViewLargeImageList.Images.SetKeyName(6, "network7.png")
        Me.ListViewLargeImageList.Images.SetKeyName(7, "network8.png")
        Me.ListViewLargeImageList.Images.SetKeyName(8, "network9.png")
        Me.ListViewLargeImageList.Images.SetKeyName(9, "network10.png")
        Me.ListViewLargeImageList.Images.SetKeyName(10, "network11.png")
        Me.ListViewLargeImageList.Images.SetKeyName(11, "network12.png")
        Me.ListViewLargeImageList.Images.SetKeyName(12, "network13.png")
        Me.ListViewLargeImageList.Images.SetKeyName(13, "network14.png")
        Me.ListViewLargeImageList.Images.SetKeyName(14, "network15.png")
        Me.ListViewLargeImageList.Images.SetKeyName(15, "network16.png")
        Me.ListViewLargeImageList.Images.SetKeyName(16, "network17.png")
        '
        'lblRemoteSessionIcon
        '
        Me.lblRemoteSessionIcon.Image = My.Resources.Resources.terminal_client_16_n
        Me.lblRemoteSessionIcon.Location = New System.Drawing.Point(116, 295)
        Me.lblRemoteSessionIcon.Name = "lblRemoteSessionIcon"
        Me.lblRemoteSessionIcon.Size = New System.Drawing.Size(16, 14)
        Me.lblRemoteSessionIcon.TabIndex = 123
        '
        'IPRangeList
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(648, 501)
        Me.Controls.Add(Me.lblRemoteSessionIcon)
        Me.Controls.Add(Me.chkShowRemoteSession)
        Me.Controls.Add(Me.lblAdd)
        Me.Controls.Add(Me.lstView)
        Me.Controls.Add(Me.pnlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "IPRangeList"
        Me.Text = "IPRangeList"
        Me.cmsIPRange.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlTop.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lstView As System.Windows.Forms.ListView
    Friend WithEvents ListViewSmallImageList As System.Windows.Forms.ImageList
    Friend WithEvents cmsIPRange As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuIPRangeNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIPRangeEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tstripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuIPRangeDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlTop As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents chkNetworks As YesNoCheckBox
    Friend WithEvents Label13 As Label
    Friend WithEvents lblAdd As Label
    Friend WithEvents ListViewLargeImageList As ImageList
    Friend WithEvents Label2 As Label
    Friend WithEvents chkShowRemoteSession As CheckBox
    Friend WithEvents lblRemoteSessionIcon As Label
End Class
