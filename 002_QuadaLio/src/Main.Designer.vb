Partial Class Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tStrip = New System.Windows.Forms.ToolStrip()
        Me.tsbRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbRun = New System.Windows.Forms.ToolStripButton()
        Me.tsbStop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLSProStatus = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLSStatus = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripCSStatus = New System.Windows.Forms.ToolStripLabel()
        Me.lblExport = New System.Windows.Forms.Label()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileNewGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileNewUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileNewChatroom = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.UserImportExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClearPasswordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ServicesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UsersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChatRoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PluginsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinkServerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CentralLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusHistoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeviceHistoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UserLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChatLogReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WorkTimeReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.picLast = New System.Windows.Forms.PictureBox()
        Me.picPrevious = New System.Windows.Forms.PictureBox()
        Me.picNext = New System.Windows.Forms.PictureBox()
        Me.picFirst = New System.Windows.Forms.PictureBox()
        Me.btnArchive = New System.Windows.Forms.Label()
        Me.ToolStripContainer = New System.Windows.Forms.ToolStripContainer()
        Me.SplitContainer = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.lblClusterLinkservers = New System.Windows.Forms.Label()
        Me.picClusterLinkservers = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.pnlIPRange = New System.Windows.Forms.Panel()
        Me.lblIPRange = New System.Windows.Forms.Label()
        Me.picIPRange = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PnlAPI = New System.Windows.Forms.Panel()
        Me.picPluginNotification = New System.Windows.Forms.PictureBox()
        Me.lblbtnAPI = New System.Windows.Forms.Label()
        Me.btnAPI = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.pnlServer = New System.Windows.Forms.Panel()
        Me.lblBtnLinkServer = New System.Windows.Forms.Label()
        Me.btnLinkServer = New System.Windows.Forms.PictureBox()
        Me.Pnlchatroom = New System.Windows.Forms.Panel()
        Me.btnChatRoom = New System.Windows.Forms.PictureBox()
        Me.lblbtnChatroom = New System.Windows.Forms.Label()
        Me.pnlusers1 = New System.Windows.Forms.Panel()
        Me.lblBtnUsers = New System.Windows.Forms.Label()
        Me.btnUsers = New System.Windows.Forms.PictureBox()
        Me.pnlGroups = New System.Windows.Forms.Panel()
        Me.lblBtnGroups = New System.Windows.Forms.Label()
        Me.btnGroups = New System.Windows.Forms.PictureBox()
        Me.pnlServices = New System.Windows.Forms.Panel()
        Me.lblBtnServices = New System.Windows.Forms.Label()
        Me.btnServices = New System.Windows.Forms.PictureBox()
        Me.pnlLS = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkNewDeviceNotification = New System.Windows.Forms.CheckBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtFileSizeLimit = New System.Windows.Forms.TextBox()
        Me.chkLimitFileSize = New System.Windows.Forms.CheckBox()
        Me.cboTwoWayAuthentication = New System.Windows.Forms.ComboBox()
        Me.chkTwoWayAuthentication = New System.Windows.Forms.CheckBox()
        Me.btnADSettings = New System.Windows.Forms.Label()
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.lblTitleAdd = New System.Windows.Forms.Label()
        Me.lblMenuTitle = New System.Windows.Forms.Label()
        Me.lnkSyncAD = New System.Windows.Forms.LinkLabel()
        Me.cboEmailCronTime = New System.Windows.Forms.ComboBox()
        Me.lblBottomGap = New System.Windows.Forms.Label()
        Me.chkSendOfflineMessageEmail = New System.Windows.Forms.CheckBox()
        Me.CustomLine9 = New QuadaLio.CustomLine()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lblEmailSettings = New System.Windows.Forms.Label()
        Me.lnkUpgrade = New System.Windows.Forms.LinkLabel()
        Me.lnkPurchase = New System.Windows.Forms.LinkLabel()
        Me.CustomLine8 = New QuadaLio.CustomLine()
        Me.CustomLine7 = New QuadaLio.CustomLine()
        Me.CustomLine6 = New QuadaLio.CustomLine()
        Me.CustomLine5 = New QuadaLio.CustomLine()
        Me.CustomLine4 = New QuadaLio.CustomLine()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lnkSecurityAdvanced = New System.Windows.Forms.LinkLabel()
        Me.rdoDefaultCertificate = New System.Windows.Forms.RadioButton()
        Me.lblCustomCertificateBrowse = New System.Windows.Forms.Label()
        Me.txtCustomCertificate = New System.Windows.Forms.TextBox()
        Me.rdoCustomCertificate = New System.Windows.Forms.RadioButton()
        Me.chkBrowserVersion = New System.Windows.Forms.CheckBox()
        Me.picSSL = New System.Windows.Forms.PictureBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSSLConfigure = New System.Windows.Forms.LinkLabel()
        Me.lblSSLStatus = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lnkADMIN = New System.Windows.Forms.LinkLabel()
        Me.lnkOMBRO = New System.Windows.Forms.LinkLabel()
        Me.chkLog = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtCompanyName = New System.Windows.Forms.TextBox()
        Me.rdoFileServer = New System.Windows.Forms.RadioButton()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.rdoFileP2P = New System.Windows.Forms.RadioButton()
        Me.txtLSRegID = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnFileLogBrowse = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtFileLogPath = New System.Windows.Forms.TextBox()
        Me.lnkSwitchDatabase = New System.Windows.Forms.LinkLabel()
        Me.lblRegistrationInfo = New System.Windows.Forms.Label()
        Me.lblDatabase = New System.Windows.Forms.Label()
        Me.txtLogPath = New System.Windows.Forms.TextBox()
        Me.txtLDAPHostName = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnClientSettings = New System.Windows.Forms.Label()
        Me.chkADAuthentication = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnLogBrowse = New System.Windows.Forms.Label()
        Me.pnlLSFooter = New System.Windows.Forms.Panel()
        Me.btnLSSave = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Label()
        Me.pnlUsers = New System.Windows.Forms.Panel()
        Me.pnlSearchUsers = New System.Windows.Forms.Panel()
        Me.pnlNameSearch = New System.Windows.Forms.Panel()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtUserDisplayName = New System.Windows.Forms.TextBox()
        Me.btnSearch = New System.Windows.Forms.Label()
        Me.pnlDepartmentSearch = New System.Windows.Forms.Panel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cboGroupName = New System.Windows.Forms.ComboBox()
        Me.lblUsersPage = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboUserRows = New System.Windows.Forms.ComboBox()
        Me.TabAPI = New System.Windows.Forms.TabControl()
        Me.Plugins = New System.Windows.Forms.TabPage()
        Me.lblAddNew = New QuadaLio.AddLabel(Me.components)
        Me.pnlPluginUpdateTop = New System.Windows.Forms.Panel()
        Me.picCheckPluginUpdates = New System.Windows.Forms.PictureBox()
        Me.lnkPluginUpdate = New System.Windows.Forms.LinkLabel()
        Me.API = New System.Windows.Forms.TabPage()
        Me.lstView = New System.Windows.Forms.ListView()
        Me.ListViewSmallImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlMobileAppNotification = New System.Windows.Forms.Panel()
        Me.lstMobileAppNotification = New System.Windows.Forms.ListView()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.CustomLine10 = New QuadaLio.CustomLine()
        Me.pnlClientUpdate = New System.Windows.Forms.Panel()
        Me.lnkWhatsNewClient = New System.Windows.Forms.LinkLabel()
        Me.lnkWhatsNewServer = New System.Windows.Forms.LinkLabel()
        Me.lblVersionCompatibleStatus = New System.Windows.Forms.Label()
        Me.lblUpdatePurchase = New System.Windows.Forms.LinkLabel()
        Me.chkUpdateNotification = New System.Windows.Forms.CheckBox()
        Me.CustomLine3 = New QuadaLio.CustomLine()
        Me.pnlServiceHeader = New System.Windows.Forms.Panel()
        Me.CustomLine1 = New QuadaLio.CustomLine()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.picCheckUpdates = New System.Windows.Forms.PictureBox()
        Me.lblClientVersionValue = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.pnlClientManualUpdate = New System.Windows.Forms.Panel()
        Me.CustomLine2 = New QuadaLio.CustomLine()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnUpdateClient = New System.Windows.Forms.Label()
        Me.btnUpdateClientBrowse = New System.Windows.Forms.Label()
        Me.txtUpdateClientPath = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnDownloadClient = New System.Windows.Forms.Button()
        Me.lblClientFeatures = New System.Windows.Forms.Label()
        Me.btnDownloadServer = New System.Windows.Forms.Button()
        Me.lblServerVersionValue = New System.Windows.Forms.Label()
        Me.lblServerFeatures = New System.Windows.Forms.Label()
        Me.lnkUpdate = New System.Windows.Forms.LinkLabel()
        Me.lblServerVersionText = New System.Windows.Forms.Label()
        Me.pnlExtension = New System.Windows.Forms.Panel()
        Me.pnlRange = New System.Windows.Forms.Panel()
        Me.pnlPluginlist = New System.Windows.Forms.Panel()
        Me.pnlServiceStatus = New System.Windows.Forms.Panel()
        Me.ListViewLargeImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.cmsUser = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuUserNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUserEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuUserDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUserLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsLS = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuLSNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLsEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLsDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsGroup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuGroupNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGroupEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuGroupDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsServices = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuServiceStart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuServiceStop = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuServiceProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsPlugin = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPluginOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPluginDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsClusterLinkserver = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuClusterLinkserverNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClusterLinkserverEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuClusterLinkserverDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuClusterLinkserverRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsChatRoom = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuChaRoomNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChatRoomEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuChatRoomDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChatRoomViewLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsAPI = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAPINew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAPIEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAPIDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsActiveDirectory = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuADAutoAddUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip.SuspendLayout()
        Me.tStrip.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        CType(Me.picLast, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPrevious, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFirst, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStripContainer.BottomToolStripPanel.SuspendLayout()
        Me.ToolStripContainer.ContentPanel.SuspendLayout()
        Me.ToolStripContainer.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer.SuspendLayout()
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel1.SuspendLayout()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picClusterLinkservers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlIPRange.SuspendLayout()
        CType(Me.picIPRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlAPI.SuspendLayout()
        CType(Me.picPluginNotification, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAPI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlServer.SuspendLayout()
        CType(Me.btnLinkServer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Pnlchatroom.SuspendLayout()
        CType(Me.btnChatRoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlusers1.SuspendLayout()
        CType(Me.btnUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGroups.SuspendLayout()
        CType(Me.btnGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlServices.SuspendLayout()
        CType(Me.btnServices, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLS.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.picSSL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLSFooter.SuspendLayout()
        Me.pnlUsers.SuspendLayout()
        Me.pnlSearchUsers.SuspendLayout()
        Me.pnlNameSearch.SuspendLayout()
        Me.pnlDepartmentSearch.SuspendLayout()
        Me.TabAPI.SuspendLayout()
        Me.Plugins.SuspendLayout()
        CType(Me.picCheckPluginUpdates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMobileAppNotification.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.pnlClientUpdate.SuspendLayout()
        Me.pnlServiceHeader.SuspendLayout()
        CType(Me.picCheckUpdates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlClientManualUpdate.SuspendLayout()
        Me.pnlServiceStatus.SuspendLayout()
        Me.cmsUser.SuspendLayout()
        Me.cmsLS.SuspendLayout()
        Me.cmsGroup.SuspendLayout()
        Me.cmsServices.SuspendLayout()
        Me.cmsPlugin.SuspendLayout()
        Me.cmsClusterLinkserver.SuspendLayout()
        Me.cmsChatRoom.SuspendLayout()
        Me.cmsAPI.SuspendLayout()
        Me.cmsActiveDirectory.SuspendLayout()
        Me.SuspendLayout()
        'StatusStrip
        Me.StatusStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 0)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(924, 22)
        Me.StatusStrip.TabIndex = 6
        Me.StatusStrip.Text = "StatusStrip"
        'ToolStripStatusLabel
        Me.ToolStripStatusLabel.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(0, 17)
        'tStrip
        Me.tStrip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbRefresh, Me.ToolStripSeparator2, Me.tsbRun, Me.tsbStop, Me.ToolStripSeparator3, Me.ToolStripLSProStatus, Me.ToolStripSeparator1, Me.ToolStripLSStatus, Me.ToolStripSeparator5, Me.ToolStripCSStatus})
        Me.tStrip.Location = New System.Drawing.Point(0, 0)
        Me.tStrip.Name = "tStrip"
        Me.tStrip.Size = New System.Drawing.Size(808, 45)
        Me.tStrip.TabIndex = 0
        Me.tStrip.Text = "ToolStrip1"
        'tsbRefresh
        Me.tsbRefresh.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbRefresh.Image = Global.QuadaLio.My.Resources.Resources.sync_32
        Me.tsbRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRefresh.Name = "tsbRefresh"
        Me.tsbRefresh.Size = New System.Drawing.Size(72, 42)
        Me.tsbRefresh.Text = "Refresh"
        'ToolStripSeparator2
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 45)
        'tsbRun
        Me.tsbRun.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRun.Enabled = False
        Me.tsbRun.Image = CType(resources.GetObject("tsbRun.Image"), System.Drawing.Image)
        Me.tsbRun.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRun.Name = "tsbRun"
        Me.tsbRun.Size = New System.Drawing.Size(23, 42)
        Me.tsbRun.Text = "Start Service"
        'tsbStop
        Me.tsbStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbStop.Enabled = False
        Me.tsbStop.Image = CType(resources.GetObject("tsbStop.Image"), System.Drawing.Image)
        Me.tsbStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbStop.Name = "tsbStop"
        Me.tsbStop.Size = New System.Drawing.Size(23, 42)
        Me.tsbStop.Text = "Stop Service"
        'ToolStripSeparator3
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 45)
        'ToolStripLSProStatus
        Me.ToolStripLSProStatus.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLSProStatus.ForeColor = System.Drawing.Color.Red
        Me.ToolStripLSProStatus.Name = "ToolStripLSProStatus"
        Me.ToolStripLSProStatus.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripLSProStatus.Size = New System.Drawing.Size(98, 42)
        Me.ToolStripLSProStatus.Text = "ToolStripLabel1"
        Me.ToolStripLSProStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'ToolStripSeparator1
        Me.ToolStripSeparator1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 45)
        'ToolStripLSStatus
        Me.ToolStripLSStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ToolStripLSStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripLSStatus.Name = "ToolStripLSStatus"
        Me.ToolStripLSStatus.Size = New System.Drawing.Size(0, 42)
        'ToolStripSeparator5
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 45)
        'ToolStripCSStatus
        Me.ToolStripCSStatus.Name = "ToolStripCSStatus"
        Me.ToolStripCSStatus.Size = New System.Drawing.Size(0, 42)
        'lblExport
        Me.lblExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblExport.BackColor = System.Drawing.Color.Transparent
        Me.lblExport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblExport.Image = Global.QuadaLio.My.Resources.Resources.download_12
        Me.lblExport.Location = New System.Drawing.Point(710, 20)
        Me.lblExport.Name = "lblExport"
        Me.lblExport.Size = New System.Drawing.Size(12, 12)
        Me.lblExport.TabIndex = 74
        Me.ToolTip.SetToolTip(Me.lblExport, "Export to csv")
        Me.lblExport.Visible = False
        'MenuStrip
        Me.MenuStrip.BackColor = System.Drawing.SystemColors.Control
        Me.MenuStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.LogToolStripMenuItem, Me.ReportToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(924, 25)
        Me.MenuStrip.TabIndex = 0
        Me.MenuStrip.Text = "MenuStrip1"
        'FileToolStripMenuItem
        Me.FileToolStripMenuItem.BackColor = System.Drawing.Color.Transparent
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.ToolStripSeparator10, Me.UserImportExportToolStripMenuItem, Me.ToolStripSeparator11, Me.ClearPasswordToolStripMenuItem, Me.ToolStripSeparator8, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FileToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(39, 21)
        Me.FileToolStripMenuItem.Text = "&File"
        'NewToolStripMenuItem
        Me.NewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileNewGroup, Me.mnuFileNewUser, Me.mnuFileNewChatroom})
        Me.NewToolStripMenuItem.Image = Global.QuadaLio.My.Resources.Resources.file_32
        Me.NewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        ' Shown only: Ctrl+N goes to Main_KeyDown (Mono's menu would take it for this submenu item and do nothing).
        Me.NewToolStripMenuItem.ShortcutKeyDisplayString = "Ctrl+N"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.NewToolStripMenuItem.Text = "&New"
        'mnuFileNewGroup
        Me.mnuFileNewGroup.Name = "mnuFileNewGroup"
        Me.mnuFileNewGroup.Size = New System.Drawing.Size(145, 22)
        Me.mnuFileNewGroup.Text = "&Department"
        'mnuFileNewUser
        Me.mnuFileNewUser.Name = "mnuFileNewUser"
        Me.mnuFileNewUser.Size = New System.Drawing.Size(145, 22)
        Me.mnuFileNewUser.Text = "&User"
        'mnuFileNewChatroom
        Me.mnuFileNewChatroom.Name = "mnuFileNewChatroom"
        Me.mnuFileNewChatroom.Size = New System.Drawing.Size(145, 22)
        Me.mnuFileNewChatroom.Text = "&Chat Room"
        'ToolStripSeparator10
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(220, 6)
        'UserImportExportToolStripMenuItem
        Me.UserImportExportToolStripMenuItem.Image = Global.QuadaLio.My.Resources.Resources.folder_user_32
        Me.UserImportExportToolStripMenuItem.Name = "UserImportExportToolStripMenuItem"
        Me.UserImportExportToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.UserImportExportToolStripMenuItem.Text = "User Import and Export..."
        'ToolStripSeparator11
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(220, 6)
        'ClearPasswordToolStripMenuItem
        Me.ClearPasswordToolStripMenuItem.Image = Global.QuadaLio.My.Resources.Resources.clear
        Me.ClearPasswordToolStripMenuItem.Name = "ClearPasswordToolStripMenuItem"
        Me.ClearPasswordToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.ClearPasswordToolStripMenuItem.Text = "Clear Password"
        'ToolStripSeparator8
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(220, 6)
        'ExitToolStripMenuItem
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        'ToolsToolStripMenuItem
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ServicesToolStripMenuItem, Me.GroupsToolStripMenuItem, Me.UsersToolStripMenuItem, Me.ChatRoomToolStripMenuItem, Me.PluginsToolStripMenuItem, Me.LinkServerToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolsToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolsToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(51, 21)
        Me.ToolsToolStripMenuItem.Text = "&Tools"
        'ServicesToolStripMenuItem
        Me.ServicesToolStripMenuItem.Image = Global.QuadaLio.My.Resources.Resources.services_g
        Me.ServicesToolStripMenuItem.Name = "ServicesToolStripMenuItem"
        Me.ServicesToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.ServicesToolStripMenuItem.Text = "&General"
        'GroupsToolStripMenuItem
        Me.GroupsToolStripMenuItem.BackColor = System.Drawing.SystemColors.Control
        Me.GroupsToolStripMenuItem.Image = Global.QuadaLio.My.Resources.Resources.groups_g
        Me.GroupsToolStripMenuItem.Name = "GroupsToolStripMenuItem"
        Me.GroupsToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.GroupsToolStripMenuItem.Text = "&Departments"
        'UsersToolStripMenuItem
        Me.UsersToolStripMenuItem.BackColor = System.Drawing.SystemColors.Control
        Me.UsersToolStripMenuItem.Image = Global.QuadaLio.My.Resources.Resources.user_g
        Me.UsersToolStripMenuItem.Name = "UsersToolStripMenuItem"
        Me.UsersToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.UsersToolStripMenuItem.Text = "&Users"
        'ChatRoomToolStripMenuItem
        Me.ChatRoomToolStripMenuItem.Image = Global.QuadaLio.My.Resources.Resources.hash
        Me.ChatRoomToolStripMenuItem.Name = "ChatRoomToolStripMenuItem"
        Me.ChatRoomToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.ChatRoomToolStripMenuItem.Text = "&Chat Room"
        'PluginsToolStripMenuItem
        Me.PluginsToolStripMenuItem.Image = Global.QuadaLio.My.Resources.Resources.API_B
        Me.PluginsToolStripMenuItem.Name = "PluginsToolStripMenuItem"
        Me.PluginsToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.PluginsToolStripMenuItem.Text = "&Plugins"
        'LinkServerToolStripMenuItem
        Me.LinkServerToolStripMenuItem.Image = Global.QuadaLio.My.Resources.Resources.configuration_g1
        Me.LinkServerToolStripMenuItem.Name = "LinkServerToolStripMenuItem"
        Me.LinkServerToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.LinkServerToolStripMenuItem.Text = "C&onfiguration"
        'LogToolStripMenuItem
        Me.LogToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CentralLogToolStripMenuItem, Me.StatusHistoryToolStripMenuItem, Me.DeviceHistoryToolStripMenuItem, Me.UserLogToolStripMenuItem, Me.NotesToolStripMenuItem})
        Me.LogToolStripMenuItem.Name = "LogToolStripMenuItem"
        Me.LogToolStripMenuItem.Size = New System.Drawing.Size(39, 21)
        Me.LogToolStripMenuItem.Text = "Log"
        'CentralLogToolStripMenuItem
        Me.CentralLogToolStripMenuItem.Image = Global.QuadaLio.My.Resources.Resources.history_32
        Me.CentralLogToolStripMenuItem.Name = "CentralLogToolStripMenuItem"
        Me.CentralLogToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.CentralLogToolStripMenuItem.Text = "Chat History"
        'StatusHistoryToolStripMenuItem
        Me.StatusHistoryToolStripMenuItem.Image = Global.QuadaLio.My.Resources.Resources.history24_g
        Me.StatusHistoryToolStripMenuItem.Name = "StatusHistoryToolStripMenuItem"
        Me.StatusHistoryToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.StatusHistoryToolStripMenuItem.Text = "Status History"
        'DeviceHistoryToolStripMenuItem
        Me.DeviceHistoryToolStripMenuItem.Image = Global.QuadaLio.My.Resources.Resources.device_16
        Me.DeviceHistoryToolStripMenuItem.Name = "DeviceHistoryToolStripMenuItem"
        Me.DeviceHistoryToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.DeviceHistoryToolStripMenuItem.Text = "Device History"
        'UserLogToolStripMenuItem
        Me.UserLogToolStripMenuItem.Image = Global.QuadaLio.My.Resources.Resources.user_info_32
        Me.UserLogToolStripMenuItem.Name = "UserLogToolStripMenuItem"
        Me.UserLogToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.UserLogToolStripMenuItem.Text = "Online Users' Information..."
        'NotesToolStripMenuItem
        Me.NotesToolStripMenuItem.Image = Global.QuadaLio.My.Resources.Resources.notes_181
        Me.NotesToolStripMenuItem.Name = "NotesToolStripMenuItem"
        Me.NotesToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.NotesToolStripMenuItem.Text = "Notes"
        'ReportToolStripMenuItem
        Me.ReportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChatLogReportToolStripMenuItem, Me.WorkTimeReportToolStripMenuItem})
        Me.ReportToolStripMenuItem.Name = "ReportToolStripMenuItem"
        Me.ReportToolStripMenuItem.Size = New System.Drawing.Size(54, 21)
        Me.ReportToolStripMenuItem.Text = "Report"
        'ChatLogReportToolStripMenuItem
        Me.ChatLogReportToolStripMenuItem.Image = Global.QuadaLio.My.Resources.Resources.chatlog_report
        Me.ChatLogReportToolStripMenuItem.Name = "ChatLogReportToolStripMenuItem"
        Me.ChatLogReportToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.ChatLogReportToolStripMenuItem.Text = "Chat Log Summary"
        'WorkTimeReportToolStripMenuItem
        Me.WorkTimeReportToolStripMenuItem.Image = Global.QuadaLio.My.Resources.Resources.daily_report
        Me.WorkTimeReportToolStripMenuItem.Name = "WorkTimeReportToolStripMenuItem"
        Me.WorkTimeReportToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.WorkTimeReportToolStripMenuItem.Text = "WorkTime Report"
        'HelpToolStripMenuItem
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.IndexToolStripMenuItem, Me.SearchToolStripMenuItem, Me.ToolStripSeparator6, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(47, 21)
        Me.HelpToolStripMenuItem.Text = "&Help"
        'ContentsToolStripMenuItem
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.ContentsToolStripMenuItem.Text = "&Contents"
        'IndexToolStripMenuItem
        Me.IndexToolStripMenuItem.Image = CType(resources.GetObject("IndexToolStripMenuItem.Image"), System.Drawing.Image)
        Me.IndexToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.IndexToolStripMenuItem.Name = "IndexToolStripMenuItem"
        Me.IndexToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.IndexToolStripMenuItem.Text = "&Index"
        Me.IndexToolStripMenuItem.Visible = False
        'SearchToolStripMenuItem
        Me.SearchToolStripMenuItem.Image = CType(resources.GetObject("SearchToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SearchToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.SearchToolStripMenuItem.Name = "SearchToolStripMenuItem"
        Me.SearchToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.SearchToolStripMenuItem.Text = "&Search"
        Me.SearchToolStripMenuItem.Visible = False
        'ToolStripSeparator6
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(145, 6)
        Me.ToolStripSeparator6.Visible = False
        'AboutToolStripMenuItem
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.AboutToolStripMenuItem.Text = "&About ..."
        'picLast
        Me.picLast.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picLast.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picLast.Image = CType(resources.GetObject("picLast.Image"), System.Drawing.Image)
        Me.picLast.Location = New System.Drawing.Point(767, 20)
        Me.picLast.Name = "picLast"
        Me.picLast.Size = New System.Drawing.Size(12, 12)
        Me.picLast.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picLast.TabIndex = 26
        Me.picLast.TabStop = False
        Me.ToolTip.SetToolTip(Me.picLast, "Last")
        'picPrevious
        Me.picPrevious.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picPrevious.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picPrevious.Image = CType(resources.GetObject("picPrevious.Image"), System.Drawing.Image)
        Me.picPrevious.Location = New System.Drawing.Point(711, 18)
        Me.picPrevious.Name = "picPrevious"
        Me.picPrevious.Size = New System.Drawing.Size(16, 16)
        Me.picPrevious.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picPrevious.TabIndex = 25
        Me.picPrevious.TabStop = False
        Me.ToolTip.SetToolTip(Me.picPrevious, "Previous")
        'picNext
        Me.picNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picNext.Image = CType(resources.GetObject("picNext.Image"), System.Drawing.Image)
        Me.picNext.Location = New System.Drawing.Point(740, 18)
        Me.picNext.Name = "picNext"
        Me.picNext.Size = New System.Drawing.Size(16, 16)
        Me.picNext.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picNext.TabIndex = 24
        Me.picNext.TabStop = False
        Me.ToolTip.SetToolTip(Me.picNext, "Next")
        'picFirst
        Me.picFirst.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picFirst.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picFirst.Image = CType(resources.GetObject("picFirst.Image"), System.Drawing.Image)
        Me.picFirst.Location = New System.Drawing.Point(683, 20)
        Me.picFirst.Name = "picFirst"
        Me.picFirst.Size = New System.Drawing.Size(12, 12)
        Me.picFirst.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picFirst.TabIndex = 23
        Me.picFirst.TabStop = False
        Me.ToolTip.SetToolTip(Me.picFirst, "First")
        'btnArchive
        Me.btnArchive.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnArchive.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnArchive.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArchive.Image = Global.QuadaLio.My.Resources.Resources.archive
        Me.btnArchive.Location = New System.Drawing.Point(581, 134)
        Me.btnArchive.Name = "btnArchive"
        Me.btnArchive.Size = New System.Drawing.Size(26, 24)
        Me.btnArchive.TabIndex = 141
        Me.btnArchive.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip.SetToolTip(Me.btnArchive, "Archive")
        'ToolStripContainer
        'ToolStripContainer.BottomToolStripPanel
        Me.ToolStripContainer.BottomToolStripPanel.Controls.Add(Me.StatusStrip)
        'ToolStripContainer.ContentPanel
        Me.ToolStripContainer.ContentPanel.Controls.Add(Me.SplitContainer)
        Me.ToolStripContainer.ContentPanel.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ToolStripContainer.ContentPanel.Size = New System.Drawing.Size(924, 708)
        Me.ToolStripContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.ToolStripContainer.Name = "ToolStripContainer"
        Me.ToolStripContainer.Size = New System.Drawing.Size(924, 755)
        Me.ToolStripContainer.TabIndex = 7
        Me.ToolStripContainer.Text = "ToolStripContainer1"
        'ToolStripContainer.TopToolStripPanel
        Me.ToolStripContainer.TopToolStripPanel.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripContainer.TopToolStripPanel.Controls.Add(Me.MenuStrip)
        'SplitContainer
        Me.SplitContainer.BackColor = System.Drawing.Color.White
        Me.SplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer.IsSplitterFixed = True
        Me.SplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.SplitContainer.Name = "SplitContainer"
        'SplitContainer.Panel1
        Me.SplitContainer.Panel1.Controls.Add(Me.Panel1)
        'SplitContainer.Panel2
        Me.SplitContainer.Panel2.Controls.Add(Me.pnlLS)
        Me.SplitContainer.Panel2.Controls.Add(Me.pnlUsers)
        Me.SplitContainer.Panel2.Controls.Add(Me.pnlExtension)
        Me.SplitContainer.Panel2.Controls.Add(Me.pnlRange)
        Me.SplitContainer.Panel2.Controls.Add(Me.pnlPluginlist)
        Me.SplitContainer.Panel2.Controls.Add(Me.pnlServiceStatus)
        Me.SplitContainer.Size = New System.Drawing.Size(924, 708)
        Me.SplitContainer.SplitterDistance = 112
        Me.SplitContainer.TabIndex = 0
        Me.SplitContainer.TabStop = False
        Me.SplitContainer.Text = "SplitContainer1"
        'Panel1
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(59, Byte), Integer), CType(CType(62, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Panel1.Controls.Add(Me.PictureBox7)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.PictureBox6)
        Me.Panel1.Controls.Add(Me.pnlIPRange)
        Me.Panel1.Controls.Add(Me.PictureBox5)
        Me.Panel1.Controls.Add(Me.PnlAPI)
        Me.Panel1.Controls.Add(Me.PictureBox4)
        Me.Panel1.Controls.Add(Me.PictureBox3)
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.pnlServer)
        Me.Panel1.Controls.Add(Me.Pnlchatroom)
        Me.Panel1.Controls.Add(Me.pnlusers1)
        Me.Panel1.Controls.Add(Me.pnlGroups)
        Me.Panel1.Controls.Add(Me.pnlServices)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(112, 708)
        Me.Panel1.TabIndex = 1
        'PictureBox7
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(2, 677)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(109, 3)
        Me.PictureBox7.TabIndex = 34
        Me.PictureBox7.TabStop = False
        Me.PictureBox7.Visible = False
        'Panel4
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.Controls.Add(Me.PictureBox8)
        Me.Panel4.Controls.Add(Me.lblClusterLinkservers)
        Me.Panel4.Controls.Add(Me.picClusterLinkservers)
        Me.Panel4.Location = New System.Drawing.Point(12, 685)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(86, 86)
        Me.Panel4.TabIndex = 33
        Me.Panel4.Visible = False
        'PictureBox8
        Me.PictureBox8.Image = Global.QuadaLio.My.Resources.Resources.notification
        Me.PictureBox8.Location = New System.Drawing.Point(59, 11)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(8, 8)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox8.TabIndex = 13
        Me.PictureBox8.TabStop = False
        Me.PictureBox8.Visible = False
        'lblClusterLinkservers
        Me.lblClusterLinkservers.AutoSize = True
        Me.lblClusterLinkservers.BackColor = System.Drawing.Color.Transparent
        Me.lblClusterLinkservers.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClusterLinkservers.ForeColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.lblClusterLinkservers.Location = New System.Drawing.Point(-4, 55)
        Me.lblClusterLinkservers.Name = "lblClusterLinkservers"
        Me.lblClusterLinkservers.Size = New System.Drawing.Size(95, 17)
        Me.lblClusterLinkservers.TabIndex = 11
        Me.lblClusterLinkservers.Text = "Cluster Servers"
        Me.lblClusterLinkservers.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'picClusterLinkservers
        Me.picClusterLinkservers.BackColor = System.Drawing.Color.Transparent
        Me.picClusterLinkservers.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picClusterLinkservers.Image = CType(resources.GetObject("picClusterLinkservers.Image"), System.Drawing.Image)
        Me.picClusterLinkservers.Location = New System.Drawing.Point(26, 15)
        Me.picClusterLinkservers.Name = "picClusterLinkservers"
        Me.picClusterLinkservers.Size = New System.Drawing.Size(32, 32)
        Me.picClusterLinkservers.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picClusterLinkservers.TabIndex = 10
        Me.picClusterLinkservers.TabStop = False
        'PictureBox6
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(2, 574)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(109, 3)
        Me.PictureBox6.TabIndex = 32
        Me.PictureBox6.TabStop = False
        'pnlIPRange
        Me.pnlIPRange.BackColor = System.Drawing.Color.Transparent
        Me.pnlIPRange.Controls.Add(Me.lblIPRange)
        Me.pnlIPRange.Controls.Add(Me.picIPRange)
        Me.pnlIPRange.Location = New System.Drawing.Point(12, 582)
        Me.pnlIPRange.Name = "pnlIPRange"
        Me.pnlIPRange.Size = New System.Drawing.Size(86, 86)
        Me.pnlIPRange.TabIndex = 31
        'lblIPRange
        Me.lblIPRange.AutoSize = True
        Me.lblIPRange.BackColor = System.Drawing.Color.Transparent
        Me.lblIPRange.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIPRange.ForeColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.lblIPRange.Location = New System.Drawing.Point(11, 55)
        Me.lblIPRange.Name = "lblIPRange"
        Me.lblIPRange.Size = New System.Drawing.Size(63, 17)
        Me.lblIPRange.TabIndex = 11
        Me.lblIPRange.Text = "Networks"
        Me.lblIPRange.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'picIPRange
        Me.picIPRange.BackColor = System.Drawing.Color.Transparent
        Me.picIPRange.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picIPRange.Image = Global.QuadaLio.My.Resources.Resources.ip_range_g
        Me.picIPRange.Location = New System.Drawing.Point(23, 15)
        Me.picIPRange.Name = "picIPRange"
        Me.picIPRange.Size = New System.Drawing.Size(32, 32)
        Me.picIPRange.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picIPRange.TabIndex = 10
        Me.picIPRange.TabStop = False
        'PictureBox5
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(3, 465)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(109, 3)
        Me.PictureBox5.TabIndex = 30
        Me.PictureBox5.TabStop = False
        'PnlAPI
        Me.PnlAPI.BackColor = System.Drawing.Color.Transparent
        Me.PnlAPI.Controls.Add(Me.picPluginNotification)
        Me.PnlAPI.Controls.Add(Me.lblbtnAPI)
        Me.PnlAPI.Controls.Add(Me.btnAPI)
        Me.PnlAPI.Location = New System.Drawing.Point(12, 478)
        Me.PnlAPI.Name = "PnlAPI"
        Me.PnlAPI.Size = New System.Drawing.Size(86, 86)
        Me.PnlAPI.TabIndex = 29
        'picPluginNotification
        Me.picPluginNotification.Image = Global.QuadaLio.My.Resources.Resources.notification
        Me.picPluginNotification.Location = New System.Drawing.Point(63, 11)
        Me.picPluginNotification.Name = "picPluginNotification"
        Me.picPluginNotification.Size = New System.Drawing.Size(8, 8)
        Me.picPluginNotification.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picPluginNotification.TabIndex = 12
        Me.picPluginNotification.TabStop = False
        Me.picPluginNotification.Visible = False
        'lblbtnAPI
        Me.lblbtnAPI.AutoSize = True
        Me.lblbtnAPI.BackColor = System.Drawing.Color.Transparent
        Me.lblbtnAPI.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbtnAPI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.lblbtnAPI.Location = New System.Drawing.Point(17, 55)
        Me.lblbtnAPI.Name = "lblbtnAPI"
        Me.lblbtnAPI.Size = New System.Drawing.Size(49, 17)
        Me.lblbtnAPI.TabIndex = 11
        Me.lblbtnAPI.Text = "Plugins"
        Me.lblbtnAPI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'btnAPI
        Me.btnAPI.BackColor = System.Drawing.Color.Transparent
        Me.btnAPI.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAPI.Image = CType(resources.GetObject("btnAPI.Image"), System.Drawing.Image)
        Me.btnAPI.Location = New System.Drawing.Point(23, 15)
        Me.btnAPI.Name = "btnAPI"
        Me.btnAPI.Size = New System.Drawing.Size(34, 32)
        Me.btnAPI.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnAPI.TabIndex = 10
        Me.btnAPI.TabStop = False
        'PictureBox4
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(3, 360)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(109, 3)
        Me.PictureBox4.TabIndex = 28
        Me.PictureBox4.TabStop = False
        'PictureBox3
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(3, 180)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(109, 3)
        Me.PictureBox3.TabIndex = 27
        Me.PictureBox3.TabStop = False
        'PictureBox2
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(3, 272)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(109, 3)
        Me.PictureBox2.TabIndex = 26
        Me.PictureBox2.TabStop = False
        'PictureBox1
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(2, 93)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(109, 3)
        Me.PictureBox1.TabIndex = 18
        Me.PictureBox1.TabStop = False
        'pnlServer
        Me.pnlServer.BackColor = System.Drawing.Color.Transparent
        Me.pnlServer.Controls.Add(Me.lblBtnLinkServer)
        Me.pnlServer.Controls.Add(Me.btnLinkServer)
        Me.pnlServer.Location = New System.Drawing.Point(12, 369)
        Me.pnlServer.Name = "pnlServer"
        Me.pnlServer.Size = New System.Drawing.Size(86, 86)
        Me.pnlServer.TabIndex = 25
        'lblBtnLinkServer
        Me.lblBtnLinkServer.AutoSize = True
        Me.lblBtnLinkServer.BackColor = System.Drawing.Color.Transparent
        Me.lblBtnLinkServer.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBtnLinkServer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.lblBtnLinkServer.Location = New System.Drawing.Point(-1, 56)
        Me.lblBtnLinkServer.Name = "lblBtnLinkServer"
        Me.lblBtnLinkServer.Size = New System.Drawing.Size(87, 17)
        Me.lblBtnLinkServer.TabIndex = 11
        Me.lblBtnLinkServer.Text = "Configuration"
        Me.lblBtnLinkServer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'btnLinkServer
        Me.btnLinkServer.BackColor = System.Drawing.Color.Transparent
        Me.btnLinkServer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLinkServer.Image = CType(resources.GetObject("btnLinkServer.Image"), System.Drawing.Image)
        Me.btnLinkServer.Location = New System.Drawing.Point(23, 11)
        Me.btnLinkServer.Name = "btnLinkServer"
        Me.btnLinkServer.Size = New System.Drawing.Size(34, 35)
        Me.btnLinkServer.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnLinkServer.TabIndex = 10
        Me.btnLinkServer.TabStop = False
        'Pnlchatroom
        Me.Pnlchatroom.BackColor = System.Drawing.Color.Transparent
        Me.Pnlchatroom.Controls.Add(Me.btnChatRoom)
        Me.Pnlchatroom.Controls.Add(Me.lblbtnChatroom)
        Me.Pnlchatroom.Location = New System.Drawing.Point(11, 281)
        Me.Pnlchatroom.Name = "Pnlchatroom"
        Me.Pnlchatroom.Size = New System.Drawing.Size(86, 71)
        Me.Pnlchatroom.TabIndex = 24
        'btnChatRoom
        Me.btnChatRoom.BackColor = System.Drawing.Color.Transparent
        Me.btnChatRoom.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChatRoom.Image = CType(resources.GetObject("btnChatRoom.Image"), System.Drawing.Image)
        Me.btnChatRoom.Location = New System.Drawing.Point(28, 7)
        Me.btnChatRoom.Name = "btnChatRoom"
        Me.btnChatRoom.Size = New System.Drawing.Size(28, 32)
        Me.btnChatRoom.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnChatRoom.TabIndex = 22
        Me.btnChatRoom.TabStop = False
        'lblbtnChatroom
        Me.lblbtnChatroom.AutoSize = True
        Me.lblbtnChatroom.BackColor = System.Drawing.Color.Transparent
        Me.lblbtnChatroom.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblbtnChatroom.ForeColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.lblbtnChatroom.Location = New System.Drawing.Point(4, 49)
        Me.lblbtnChatroom.Name = "lblbtnChatroom"
        Me.lblbtnChatroom.Size = New System.Drawing.Size(79, 17)
        Me.lblbtnChatroom.TabIndex = 21
        Me.lblbtnChatroom.Text = "Chat Rooms"
        Me.lblbtnChatroom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'pnlusers1
        Me.pnlusers1.BackColor = System.Drawing.Color.Transparent
        Me.pnlusers1.Controls.Add(Me.lblBtnUsers)
        Me.pnlusers1.Controls.Add(Me.btnUsers)
        Me.pnlusers1.Location = New System.Drawing.Point(12, 194)
        Me.pnlusers1.Name = "pnlusers1"
        Me.pnlusers1.Size = New System.Drawing.Size(86, 72)
        Me.pnlusers1.TabIndex = 23
        'lblBtnUsers
        Me.lblBtnUsers.AutoSize = True
        Me.lblBtnUsers.BackColor = System.Drawing.Color.Transparent
        Me.lblBtnUsers.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBtnUsers.ForeColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.lblBtnUsers.Location = New System.Drawing.Point(20, 47)
        Me.lblBtnUsers.Name = "lblBtnUsers"
        Me.lblBtnUsers.Size = New System.Drawing.Size(41, 17)
        Me.lblBtnUsers.TabIndex = 19
        Me.lblBtnUsers.Text = "Users"
        'btnUsers
        Me.btnUsers.BackColor = System.Drawing.Color.Transparent
        Me.btnUsers.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUsers.Image = CType(resources.GetObject("btnUsers.Image"), System.Drawing.Image)
        Me.btnUsers.Location = New System.Drawing.Point(23, 7)
        Me.btnUsers.Name = "btnUsers"
        Me.btnUsers.Size = New System.Drawing.Size(34, 32)
        Me.btnUsers.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnUsers.TabIndex = 18
        Me.btnUsers.TabStop = False
        'pnlGroups
        Me.pnlGroups.BackColor = System.Drawing.Color.Transparent
        Me.pnlGroups.Controls.Add(Me.lblBtnGroups)
        Me.pnlGroups.Controls.Add(Me.btnGroups)
        Me.pnlGroups.Location = New System.Drawing.Point(12, 102)
        Me.pnlGroups.Name = "pnlGroups"
        Me.pnlGroups.Padding = New System.Windows.Forms.Padding(0, 0, 1, 1)
        Me.pnlGroups.Size = New System.Drawing.Size(86, 72)
        Me.pnlGroups.TabIndex = 22
        'lblBtnGroups
        Me.lblBtnGroups.AutoSize = True
        Me.lblBtnGroups.BackColor = System.Drawing.Color.Transparent
        Me.lblBtnGroups.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBtnGroups.ForeColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.lblBtnGroups.Location = New System.Drawing.Point(0, 45)
        Me.lblBtnGroups.Name = "lblBtnGroups"
        Me.lblBtnGroups.Size = New System.Drawing.Size(83, 17)
        Me.lblBtnGroups.TabIndex = 17
        Me.lblBtnGroups.Text = "Departments"
        'btnGroups
        Me.btnGroups.BackColor = System.Drawing.Color.Transparent
        Me.btnGroups.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnGroups.Image = CType(resources.GetObject("btnGroups.Image"), System.Drawing.Image)
        Me.btnGroups.Location = New System.Drawing.Point(23, 7)
        Me.btnGroups.Name = "btnGroups"
        Me.btnGroups.Size = New System.Drawing.Size(38, 29)
        Me.btnGroups.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnGroups.TabIndex = 16
        Me.btnGroups.TabStop = False
        'pnlServices
        Me.pnlServices.BackColor = System.Drawing.Color.Transparent
        Me.pnlServices.Controls.Add(Me.lblBtnServices)
        Me.pnlServices.Controls.Add(Me.btnServices)
        Me.pnlServices.Location = New System.Drawing.Point(12, 8)
        Me.pnlServices.Name = "pnlServices"
        Me.pnlServices.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlServices.Size = New System.Drawing.Size(86, 74)
        Me.pnlServices.TabIndex = 21
        'lblBtnServices
        Me.lblBtnServices.AutoSize = True
        Me.lblBtnServices.BackColor = System.Drawing.Color.Transparent
        Me.lblBtnServices.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBtnServices.ForeColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.lblBtnServices.Location = New System.Drawing.Point(14, 52)
        Me.lblBtnServices.Name = "lblBtnServices"
        Me.lblBtnServices.Size = New System.Drawing.Size(53, 17)
        Me.lblBtnServices.TabIndex = 18
        Me.lblBtnServices.Text = "General"
        'btnServices
        Me.btnServices.BackColor = System.Drawing.Color.Transparent
        Me.btnServices.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnServices.Image = CType(resources.GetObject("btnServices.Image"), System.Drawing.Image)
        Me.btnServices.Location = New System.Drawing.Point(23, 8)
        Me.btnServices.Name = "btnServices"
        Me.btnServices.Size = New System.Drawing.Size(34, 34)
        Me.btnServices.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.btnServices.TabIndex = 12
        Me.btnServices.TabStop = False
        'pnlLS
        Me.pnlLS.AutoScroll = True
        Me.pnlLS.BackColor = System.Drawing.Color.White
        Me.pnlLS.Controls.Add(Me.Panel2)
        Me.pnlLS.Controls.Add(Me.pnlLSFooter)
        Me.pnlLS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLS.Location = New System.Drawing.Point(0, 45)
        Me.pnlLS.Name = "pnlLS"
        Me.pnlLS.Size = New System.Drawing.Size(808, 663)
        Me.pnlLS.TabIndex = 1
        Me.pnlLS.Visible = False
        'Panel2
        Me.Panel2.AutoScroll = True
        Me.Panel2.Controls.Add(Me.chkNewDeviceNotification)
        Me.Panel2.Controls.Add(Me.btnArchive)
        Me.Panel2.Controls.Add(Me.Label22)
        Me.Panel2.Controls.Add(Me.txtFileSizeLimit)
        Me.Panel2.Controls.Add(Me.chkLimitFileSize)
        Me.Panel2.Controls.Add(Me.cboTwoWayAuthentication)
        Me.Panel2.Controls.Add(Me.chkTwoWayAuthentication)
        Me.Panel2.Controls.Add(Me.btnADSettings)
        Me.Panel2.Controls.Add(Me.pnlHeader)
        Me.Panel2.Controls.Add(Me.cboEmailCronTime)
        Me.Panel2.Controls.Add(Me.lblBottomGap)
        Me.Panel2.Controls.Add(Me.chkSendOfflineMessageEmail)
        Me.Panel2.Controls.Add(Me.CustomLine9)
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Controls.Add(Me.Label20)
        Me.Panel2.Controls.Add(Me.lblEmailSettings)
        Me.Panel2.Controls.Add(Me.lnkUpgrade)
        Me.Panel2.Controls.Add(Me.lnkPurchase)
        Me.Panel2.Controls.Add(Me.CustomLine8)
        Me.Panel2.Controls.Add(Me.CustomLine7)
        Me.Panel2.Controls.Add(Me.CustomLine6)
        Me.Panel2.Controls.Add(Me.CustomLine5)
        Me.Panel2.Controls.Add(Me.CustomLine4)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.chkBrowserVersion)
        Me.Panel2.Controls.Add(Me.picSSL)
        Me.Panel2.Controls.Add(Me.Label18)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.btnSSLConfigure)
        Me.Panel2.Controls.Add(Me.lblSSLStatus)
        Me.Panel2.Controls.Add(Me.Label13)
        Me.Panel2.Controls.Add(Me.lnkADMIN)
        Me.Panel2.Controls.Add(Me.lnkOMBRO)
        Me.Panel2.Controls.Add(Me.chkLog)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Controls.Add(Me.txtCompanyName)
        Me.Panel2.Controls.Add(Me.rdoFileServer)
        Me.Panel2.Controls.Add(Me.Label28)
        Me.Panel2.Controls.Add(Me.rdoFileP2P)
        Me.Panel2.Controls.Add(Me.txtLSRegID)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.btnFileLogBrowse)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.txtFileLogPath)
        Me.Panel2.Controls.Add(Me.lnkSwitchDatabase)
        Me.Panel2.Controls.Add(Me.lblRegistrationInfo)
        Me.Panel2.Controls.Add(Me.lblDatabase)
        Me.Panel2.Controls.Add(Me.txtLogPath)
        Me.Panel2.Controls.Add(Me.txtLDAPHostName)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Controls.Add(Me.btnClientSettings)
        Me.Panel2.Controls.Add(Me.chkADAuthentication)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.btnLogBrowse)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.Panel2.Size = New System.Drawing.Size(808, 603)
        Me.Panel2.TabIndex = 116
        'chkNewDeviceNotification
        Me.chkNewDeviceNotification.AutoSize = True
        Me.chkNewDeviceNotification.Location = New System.Drawing.Point(37, 839)
        Me.chkNewDeviceNotification.Name = "chkNewDeviceNotification"
        Me.chkNewDeviceNotification.Size = New System.Drawing.Size(246, 21)
        Me.chkNewDeviceNotification.TabIndex = 142
        Me.chkNewDeviceNotification.Text = "Notify User about New Device Access"
        Me.chkNewDeviceNotification.UseVisualStyleBackColor = True
        'Label22
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(244, 546)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(27, 17)
        Me.Label22.TabIndex = 140
        Me.Label22.Text = "mb"
        'txtFileSizeLimit
        Me.txtFileSizeLimit.Enabled = False
        Me.txtFileSizeLimit.Location = New System.Drawing.Point(186, 543)
        Me.txtFileSizeLimit.Name = "txtFileSizeLimit"
        Me.txtFileSizeLimit.Size = New System.Drawing.Size(57, 25)
        Me.txtFileSizeLimit.TabIndex = 139
        'chkLimitFileSize
        Me.chkLimitFileSize.AutoSize = True
        Me.chkLimitFileSize.Location = New System.Drawing.Point(37, 545)
        Me.chkLimitFileSize.Name = "chkLimitFileSize"
        Me.chkLimitFileSize.Size = New System.Drawing.Size(148, 21)
        Me.chkLimitFileSize.TabIndex = 138
        Me.chkLimitFileSize.Text = "Max file transfer size"
        Me.chkLimitFileSize.UseVisualStyleBackColor = True
        'cboTwoWayAuthentication
        Me.cboTwoWayAuthentication.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTwoWayAuthentication.Enabled = False
        Me.cboTwoWayAuthentication.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTwoWayAuthentication.FormattingEnabled = True
        Me.cboTwoWayAuthentication.Location = New System.Drawing.Point(210, 807)
        Me.cboTwoWayAuthentication.Name = "cboTwoWayAuthentication"
        Me.cboTwoWayAuthentication.Size = New System.Drawing.Size(149, 23)
        Me.cboTwoWayAuthentication.TabIndex = 137
        'chkTwoWayAuthentication
        Me.chkTwoWayAuthentication.AutoSize = True
        Me.chkTwoWayAuthentication.Location = New System.Drawing.Point(37, 809)
        Me.chkTwoWayAuthentication.Name = "chkTwoWayAuthentication"
        Me.chkTwoWayAuthentication.Size = New System.Drawing.Size(164, 21)
        Me.chkTwoWayAuthentication.TabIndex = 136
        Me.chkTwoWayAuthentication.Text = "Two Way Authentication"
        Me.chkTwoWayAuthentication.UseVisualStyleBackColor = True
        'btnADSettings
        Me.btnADSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnADSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnADSettings.Enabled = False
        Me.btnADSettings.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnADSettings.Image = Global.QuadaLio.My.Resources.Resources.settings_16
        Me.btnADSettings.Location = New System.Drawing.Point(613, 178)
        Me.btnADSettings.Name = "btnADSettings"
        Me.btnADSettings.Size = New System.Drawing.Size(26, 24)
        Me.btnADSettings.TabIndex = 135
        Me.btnADSettings.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'pnlHeader
        Me.pnlHeader.Controls.Add(Me.lblTitleAdd)
        Me.pnlHeader.Controls.Add(Me.lblMenuTitle)
        Me.pnlHeader.Controls.Add(Me.lblExport)
        Me.pnlHeader.Controls.Add(Me.lnkSyncAD)
        Me.pnlHeader.Location = New System.Drawing.Point(13, 218)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(731, 50)
        Me.pnlHeader.TabIndex = 133
        Me.pnlHeader.Visible = False
        'lblTitleAdd
        Me.lblTitleAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTitleAdd.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitleAdd.Image = Global.QuadaLio.My.Resources.Resources.addIP
        Me.lblTitleAdd.Location = New System.Drawing.Point(98, 18)
        Me.lblTitleAdd.Name = "lblTitleAdd"
        Me.lblTitleAdd.Size = New System.Drawing.Size(19, 19)
        Me.lblTitleAdd.TabIndex = 121
        'lblMenuTitle
        Me.lblMenuTitle.AutoSize = True
        Me.lblMenuTitle.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMenuTitle.Location = New System.Drawing.Point(0, 13)
        Me.lblMenuTitle.Name = "lblMenuTitle"
        Me.lblMenuTitle.Size = New System.Drawing.Size(120, 25)
        Me.lblMenuTitle.TabIndex = 120
        Me.lblMenuTitle.Text = "Departments"
        'lnkSyncAD
        Me.lnkSyncAD.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkSyncAD.AutoSize = True
        Me.lnkSyncAD.Location = New System.Drawing.Point(561, 18)
        Me.lnkSyncAD.Name = "lnkSyncAD"
        Me.lnkSyncAD.Size = New System.Drawing.Size(156, 17)
        Me.lnkSyncAD.TabIndex = 130
        Me.lnkSyncAD.TabStop = True
        Me.lnkSyncAD.Text = "Sync with Active Directory"
        'cboEmailCronTime
        Me.cboEmailCronTime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEmailCronTime.Enabled = False
        Me.cboEmailCronTime.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboEmailCronTime.FormattingEnabled = True
        Me.cboEmailCronTime.Location = New System.Drawing.Point(403, 777)
        Me.cboEmailCronTime.Name = "cboEmailCronTime"
        Me.cboEmailCronTime.Size = New System.Drawing.Size(105, 23)
        Me.cboEmailCronTime.TabIndex = 132
        'lblBottomGap
        Me.lblBottomGap.AutoSize = True
        Me.lblBottomGap.Location = New System.Drawing.Point(31, 836)
        Me.lblBottomGap.Name = "lblBottomGap"
        Me.lblBottomGap.Padding = New System.Windows.Forms.Padding(0, 0, 0, 40)
        Me.lblBottomGap.Size = New System.Drawing.Size(96, 57)
        Me.lblBottomGap.TabIndex = 131
        Me.lblBottomGap.Text = "                      "
        'chkSendOfflineMessageEmail
        Me.chkSendOfflineMessageEmail.AutoSize = True
        Me.chkSendOfflineMessageEmail.Location = New System.Drawing.Point(37, 779)
        Me.chkSendOfflineMessageEmail.Name = "chkSendOfflineMessageEmail"
        Me.chkSendOfflineMessageEmail.Size = New System.Drawing.Size(364, 21)
        Me.chkSendOfflineMessageEmail.TabIndex = 130
        Me.chkSendOfflineMessageEmail.Text = "Send Offline message notification email to users for every"
        Me.chkSendOfflineMessageEmail.UseVisualStyleBackColor = True
        'CustomLine9
        Me.CustomLine9.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.CustomLine9.Location = New System.Drawing.Point(212, 731)
        Me.CustomLine9.Margin = New System.Windows.Forms.Padding(3, 16, 3, 16)
        Me.CustomLine9.Name = "CustomLine9"
        Me.CustomLine9.Size = New System.Drawing.Size(495, 1)
        Me.CustomLine9.TabIndex = 129
        'Label19
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(22, 715)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(183, 25)
        Me.Label19.TabIndex = 127
        Me.Label19.Text = "Notification Settings"
        'Label20
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(34, 747)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(126, 17)
        Me.Label20.TabIndex = 128
        Me.Label20.Text = "SMTP Email Settings"
        'lblEmailSettings
        Me.lblEmailSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.lblEmailSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblEmailSettings.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmailSettings.Image = Global.QuadaLio.My.Resources.Resources.email_settings_20
        Me.lblEmailSettings.Location = New System.Drawing.Point(166, 744)
        Me.lblEmailSettings.Name = "lblEmailSettings"
        Me.lblEmailSettings.Size = New System.Drawing.Size(26, 24)
        Me.lblEmailSettings.TabIndex = 126
        Me.lblEmailSettings.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'lnkUpgrade
        Me.lnkUpgrade.AutoSize = True
        Me.lnkUpgrade.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkUpgrade.Location = New System.Drawing.Point(615, 134)
        Me.lnkUpgrade.Name = "lnkUpgrade"
        Me.lnkUpgrade.Size = New System.Drawing.Size(97, 13)
        Me.lnkUpgrade.TabIndex = 125
        Me.lnkUpgrade.TabStop = True
        Me.lnkUpgrade.Text = "Upgrade / Renew"
        'lnkPurchase
        Me.lnkPurchase.AutoSize = True
        Me.lnkPurchase.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkPurchase.Location = New System.Drawing.Point(614, 114)
        Me.lnkPurchase.Name = "lnkPurchase"
        Me.lnkPurchase.Size = New System.Drawing.Size(53, 13)
        Me.lnkPurchase.TabIndex = 124
        Me.lnkPurchase.TabStop = True
        Me.lnkPurchase.Text = "Purchase"
        'CustomLine8
        Me.CustomLine8.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.CustomLine8.Location = New System.Drawing.Point(160, 379)
        Me.CustomLine8.Margin = New System.Windows.Forms.Padding(3, 12, 3, 12)
        Me.CustomLine8.Name = "CustomLine8"
        Me.CustomLine8.Size = New System.Drawing.Size(547, 1)
        Me.CustomLine8.TabIndex = 123
        'CustomLine7
        Me.CustomLine7.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.CustomLine7.Location = New System.Drawing.Point(197, 448)
        Me.CustomLine7.Margin = New System.Windows.Forms.Padding(3, 9, 3, 9)
        Me.CustomLine7.Name = "CustomLine7"
        Me.CustomLine7.Size = New System.Drawing.Size(510, 1)
        Me.CustomLine7.TabIndex = 122
        'CustomLine6
        Me.CustomLine6.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.CustomLine6.Location = New System.Drawing.Point(177, 598)
        Me.CustomLine6.Margin = New System.Windows.Forms.Padding(3, 7, 3, 7)
        Me.CustomLine6.Name = "CustomLine6"
        Me.CustomLine6.Size = New System.Drawing.Size(530, 1)
        Me.CustomLine6.TabIndex = 121
        'CustomLine5
        Me.CustomLine5.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.CustomLine5.Location = New System.Drawing.Point(157, 262)
        Me.CustomLine5.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.CustomLine5.Name = "CustomLine5"
        Me.CustomLine5.Size = New System.Drawing.Size(551, 1)
        Me.CustomLine5.TabIndex = 120
        'CustomLine4
        Me.CustomLine4.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.CustomLine4.Location = New System.Drawing.Point(215, 29)
        Me.CustomLine4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CustomLine4.Name = "CustomLine4"
        Me.CustomLine4.Size = New System.Drawing.Size(492, 1)
        Me.CustomLine4.TabIndex = 119
        'Panel3
        Me.Panel3.Controls.Add(Me.lnkSecurityAdvanced)
        Me.Panel3.Controls.Add(Me.rdoDefaultCertificate)
        Me.Panel3.Controls.Add(Me.lblCustomCertificateBrowse)
        Me.Panel3.Controls.Add(Me.txtCustomCertificate)
        Me.Panel3.Controls.Add(Me.rdoCustomCertificate)
        Me.Panel3.Location = New System.Drawing.Point(25, 275)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(676, 75)
        Me.Panel3.TabIndex = 118
        'lnkSecurityAdvanced
        Me.lnkSecurityAdvanced.AutoSize = True
        Me.lnkSecurityAdvanced.Location = New System.Drawing.Point(522, 11)
        Me.lnkSecurityAdvanced.Name = "lnkSecurityAdvanced"
        Me.lnkSecurityAdvanced.Size = New System.Drawing.Size(65, 17)
        Me.lnkSecurityAdvanced.TabIndex = 116
        Me.lnkSecurityAdvanced.TabStop = True
        Me.lnkSecurityAdvanced.Text = "Advanced"
        Me.lnkSecurityAdvanced.Visible = False
        'rdoDefaultCertificate
        Me.rdoDefaultCertificate.AutoSize = True
        Me.rdoDefaultCertificate.Location = New System.Drawing.Point(12, 9)
        Me.rdoDefaultCertificate.Name = "rdoDefaultCertificate"
        Me.rdoDefaultCertificate.Size = New System.Drawing.Size(129, 21)
        Me.rdoDefaultCertificate.TabIndex = 115
        Me.rdoDefaultCertificate.TabStop = True
        Me.rdoDefaultCertificate.Text = "Default Certificate"
        Me.rdoDefaultCertificate.UseVisualStyleBackColor = True
        'lblCustomCertificateBrowse
        Me.lblCustomCertificateBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.lblCustomCertificateBrowse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCustomCertificateBrowse.Enabled = False
        Me.lblCustomCertificateBrowse.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustomCertificateBrowse.Location = New System.Drawing.Point(327, 40)
        Me.lblCustomCertificateBrowse.Name = "lblCustomCertificateBrowse"
        Me.lblCustomCertificateBrowse.Size = New System.Drawing.Size(26, 24)
        Me.lblCustomCertificateBrowse.TabIndex = 108
        Me.lblCustomCertificateBrowse.Text = "..."
        Me.lblCustomCertificateBrowse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'txtCustomCertificate
        Me.txtCustomCertificate.Enabled = False
        Me.txtCustomCertificate.Location = New System.Drawing.Point(151, 40)
        Me.txtCustomCertificate.Name = "txtCustomCertificate"
        Me.txtCustomCertificate.Size = New System.Drawing.Size(170, 25)
        Me.txtCustomCertificate.TabIndex = 113
        'rdoCustomCertificate
        Me.rdoCustomCertificate.AutoSize = True
        Me.rdoCustomCertificate.Location = New System.Drawing.Point(12, 42)
        Me.rdoCustomCertificate.Name = "rdoCustomCertificate"
        Me.rdoCustomCertificate.Size = New System.Drawing.Size(132, 21)
        Me.rdoCustomCertificate.TabIndex = 114
        Me.rdoCustomCertificate.TabStop = True
        Me.rdoCustomCertificate.Text = "Custom Certificate"
        Me.rdoCustomCertificate.UseVisualStyleBackColor = True
        'chkBrowserVersion
        Me.chkBrowserVersion.AutoSize = True
        Me.chkBrowserVersion.Location = New System.Drawing.Point(37, 615)
        Me.chkBrowserVersion.Name = "chkBrowserVersion"
        Me.chkBrowserVersion.Size = New System.Drawing.Size(164, 21)
        Me.chkBrowserVersion.TabIndex = 30
        Me.chkBrowserVersion.Text = "Enable Browser Version"
        Me.chkBrowserVersion.UseVisualStyleBackColor = True
        'picSSL
        Me.picSSL.Image = Global.QuadaLio.My.Resources.Resources.lock_open
        Me.picSSL.Location = New System.Drawing.Point(511, 652)
        Me.picSSL.Name = "picSSL"
        Me.picSSL.Size = New System.Drawing.Size(32, 32)
        Me.picSSL.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picSSL.TabIndex = 96
        Me.picSSL.TabStop = False
        'Label18
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(22, 583)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(148, 25)
        Me.Label18.TabIndex = 117
        Me.Label18.Text = "Browser Version"
        'Label6
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(53, 677)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 17)
        Me.Label6.TabIndex = 98
        Me.Label6.Text = "Client"
        'Label17
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(22, 247)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(132, 25)
        Me.Label17.TabIndex = 116
        Me.Label17.Text = "SSL Certificate"
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(53, 643)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 17)
        Me.Label1.TabIndex = 97
        Me.Label1.Text = "Manager"
        'btnSSLConfigure
        Me.btnSSLConfigure.AutoSize = True
        Me.btnSSLConfigure.Location = New System.Drawing.Point(550, 663)
        Me.btnSSLConfigure.Name = "btnSSLConfigure"
        Me.btnSSLConfigure.Size = New System.Drawing.Size(59, 17)
        Me.btnSSLConfigure.TabIndex = 33
        Me.btnSSLConfigure.TabStop = True
        Me.btnSSLConfigure.Text = "Disabled"
        'lblSSLStatus
        Me.lblSSLStatus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(92, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.lblSSLStatus.Location = New System.Drawing.Point(419, 663)
        Me.lblSSLStatus.Name = "lblSSLStatus"
        Me.lblSSLStatus.Size = New System.Drawing.Size(89, 17)
        Me.lblSSLStatus.TabIndex = 95
        Me.lblSSLStatus.Text = "SSL Enabled"
        Me.lblSSLStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'Label13
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(22, 14)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(187, 25)
        Me.Label13.TabIndex = 9
        Me.Label13.Text = "Server Configuration"
        'lnkADMIN
        Me.lnkADMIN.AutoSize = True
        Me.lnkADMIN.Location = New System.Drawing.Point(113, 643)
        Me.lnkADMIN.Name = "lnkADMIN"
        Me.lnkADMIN.Size = New System.Drawing.Size(265, 17)
        Me.lnkADMIN.TabIndex = 31
        Me.lnkADMIN.TabStop = True
        Me.lnkADMIN.Text = "http://{servername}/14123/admin/index.html"
        'lnkOMBRO
        Me.lnkOMBRO.AutoSize = True
        Me.lnkOMBRO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lnkOMBRO.Location = New System.Drawing.Point(112, 677)
        Me.lnkOMBRO.Name = "lnkOMBRO"
        Me.lnkOMBRO.Size = New System.Drawing.Size(269, 17)
        Me.lnkOMBRO.TabIndex = 32
        Me.lnkOMBRO.TabStop = True
        Me.lnkOMBRO.Text = "http://{servername}/14123/ombro/index.html"
        'chkLog
        Me.chkLog.AutoSize = True
        Me.chkLog.Location = New System.Drawing.Point(37, 136)
        Me.chkLog.Name = "chkLog"
        Me.chkLog.Size = New System.Drawing.Size(174, 21)
        Me.chkLog.TabIndex = 25
        Me.chkLog.Text = "Chat History Log Storage"
        Me.chkLog.UseVisualStyleBackColor = True
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(34, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(102, 17)
        Me.Label2.TabIndex = 49
        Me.Label2.Text = "Company Name"
        'Label11
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Gray
        Me.Label11.Location = New System.Drawing.Point(52, 521)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(218, 13)
        Me.Label11.TabIndex = 105
        Me.Label11.Text = "(May consume time && network resources)"
        'txtCompanyName
        Me.txtCompanyName.Location = New System.Drawing.Point(157, 55)
        Me.txtCompanyName.MaxLength = 100
        Me.txtCompanyName.Name = "txtCompanyName"
        Me.txtCompanyName.Size = New System.Drawing.Size(451, 25)
        Me.txtCompanyName.TabIndex = 23
        'rdoFileServer
        Me.rdoFileServer.AutoSize = True
        Me.rdoFileServer.Location = New System.Drawing.Point(37, 500)
        Me.rdoFileServer.Name = "rdoFileServer"
        Me.rdoFileServer.Size = New System.Drawing.Size(279, 21)
        Me.rdoFileServer.TabIndex = 104
        Me.rdoFileServer.TabStop = True
        Me.rdoFileServer.Text = "Transfer through Server && Archive in Folder"
        Me.rdoFileServer.UseVisualStyleBackColor = True
        'Label28
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(34, 96)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(94, 17)
        Me.Label28.TabIndex = 50
        Me.Label28.Text = "Registration ID"
        'rdoFileP2P
        Me.rdoFileP2P.AutoSize = True
        Me.rdoFileP2P.Checked = True
        Me.rdoFileP2P.Location = New System.Drawing.Point(37, 470)
        Me.rdoFileP2P.Name = "rdoFileP2P"
        Me.rdoFileP2P.Size = New System.Drawing.Size(414, 21)
        Me.rdoFileP2P.TabIndex = 103
        Me.rdoFileP2P.TabStop = True
        Me.rdoFileP2P.Text = "Transfer directly between Clients (P2P).  If failed, transfer via Server"
        Me.rdoFileP2P.UseVisualStyleBackColor = True
        'txtLSRegID
        Me.txtLSRegID.Location = New System.Drawing.Point(157, 94)
        Me.txtLSRegID.MaxLength = 50
        Me.txtLSRegID.Name = "txtLSRegID"
        Me.txtLSRegID.Size = New System.Drawing.Size(451, 25)
        Me.txtLSRegID.TabIndex = 24
        'Label9
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(22, 434)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(167, 25)
        Me.Label9.TabIndex = 101
        Me.Label9.Text = "File Transfer Mode"
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(22, 364)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(133, 25)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = "Client Settings"
        'btnFileLogBrowse
        Me.btnFileLogBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnFileLogBrowse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFileLogBrowse.Enabled = False
        Me.btnFileLogBrowse.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFileLogBrowse.Location = New System.Drawing.Point(583, 499)
        Me.btnFileLogBrowse.Name = "btnFileLogBrowse"
        Me.btnFileLogBrowse.Size = New System.Drawing.Size(26, 24)
        Me.btnFileLogBrowse.TabIndex = 99
        Me.btnFileLogBrowse.Text = "..."
        Me.btnFileLogBrowse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Label7
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(34, 396)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(203, 17)
        Me.Label7.TabIndex = 61
        Me.Label7.Text = "Output Messenger Client Settings"
        'txtFileLogPath
        Me.txtFileLogPath.Enabled = False
        Me.txtFileLogPath.Location = New System.Drawing.Point(321, 499)
        Me.txtFileLogPath.Name = "txtFileLogPath"
        Me.txtFileLogPath.Size = New System.Drawing.Size(256, 25)
        Me.txtFileLogPath.TabIndex = 98
        'lnkSwitchDatabase
        Me.lnkSwitchDatabase.AutoSize = True
        Me.lnkSwitchDatabase.Location = New System.Drawing.Point(146, 211)
        Me.lnkSwitchDatabase.Name = "lnkSwitchDatabase"
        Me.lnkSwitchDatabase.Size = New System.Drawing.Size(103, 17)
        Me.lnkSwitchDatabase.TabIndex = 29
        Me.lnkSwitchDatabase.TabStop = True
        Me.lnkSwitchDatabase.Text = "Switch Database"
        'lblRegistrationInfo
        Me.lblRegistrationInfo.AutoSize = True
        Me.lblRegistrationInfo.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegistrationInfo.ForeColor = System.Drawing.Color.DimGray
        Me.lblRegistrationInfo.Location = New System.Drawing.Point(614, 94)
        Me.lblRegistrationInfo.Name = "lblRegistrationInfo"
        Me.lblRegistrationInfo.Size = New System.Drawing.Size(70, 13)
        Me.lblRegistrationInfo.TabIndex = 96
        Me.lblRegistrationInfo.Text = "User License"
        Me.lblRegistrationInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRegistrationInfo.Visible = False
        'lblDatabase
        Me.lblDatabase.AutoSize = True
        Me.lblDatabase.Location = New System.Drawing.Point(34, 211)
        Me.lblDatabase.Name = "lblDatabase"
        Me.lblDatabase.Size = New System.Drawing.Size(113, 17)
        Me.lblDatabase.TabIndex = 53
        Me.lblDatabase.Text = "Current Database:"
        'txtLogPath
        Me.txtLogPath.Enabled = False
        Me.txtLogPath.Location = New System.Drawing.Point(247, 134)
        Me.txtLogPath.Name = "txtLogPath"
        Me.txtLogPath.Size = New System.Drawing.Size(296, 25)
        Me.txtLogPath.TabIndex = 26
        'txtLDAPHostName
        Me.txtLDAPHostName.Enabled = False
        Me.txtLDAPHostName.Location = New System.Drawing.Point(419, 177)
        Me.txtLDAPHostName.Name = "txtLDAPHostName"
        Me.txtLDAPHostName.Size = New System.Drawing.Size(189, 25)
        Me.txtLDAPHostName.TabIndex = 28
        'Label14
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(214, 138)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(33, 17)
        Me.Label14.TabIndex = 66
        Me.Label14.Text = "Path"
        'btnClientSettings
        Me.btnClientSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnClientSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClientSettings.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClientSettings.Image = Global.QuadaLio.My.Resources.Resources.user_settings_20
        Me.btnClientSettings.Location = New System.Drawing.Point(242, 394)
        Me.btnClientSettings.Name = "btnClientSettings"
        Me.btnClientSettings.Size = New System.Drawing.Size(26, 24)
        Me.btnClientSettings.TabIndex = 34
        Me.btnClientSettings.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'chkADAuthentication
        Me.chkADAuthentication.AutoSize = True
        Me.chkADAuthentication.Location = New System.Drawing.Point(37, 179)
        Me.chkADAuthentication.Name = "chkADAuthentication"
        Me.chkADAuthentication.Size = New System.Drawing.Size(260, 21)
        Me.chkADAuthentication.TabIndex = 27
        Me.chkADAuthentication.Text = "Integrate Active Directory Authentication"
        Me.chkADAuthentication.UseVisualStyleBackColor = True
        'Label5
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(313, 180)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(108, 17)
        Me.Label5.TabIndex = 52
        Me.Label5.Text = "LDAP Host Name"
        'btnLogBrowse
        Me.btnLogBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnLogBrowse.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLogBrowse.Enabled = False
        Me.btnLogBrowse.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLogBrowse.Location = New System.Drawing.Point(549, 134)
        Me.btnLogBrowse.Name = "btnLogBrowse"
        Me.btnLogBrowse.Size = New System.Drawing.Size(26, 24)
        Me.btnLogBrowse.TabIndex = 27
        Me.btnLogBrowse.Text = "..."
        Me.btnLogBrowse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'pnlLSFooter
        Me.pnlLSFooter.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlLSFooter.Controls.Add(Me.btnLSSave)
        Me.pnlLSFooter.Controls.Add(Me.btnSave)
        Me.pnlLSFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlLSFooter.Location = New System.Drawing.Point(0, 603)
        Me.pnlLSFooter.Name = "pnlLSFooter"
        Me.pnlLSFooter.Size = New System.Drawing.Size(808, 60)
        Me.pnlLSFooter.TabIndex = 115
        'btnLSSave
        Me.btnLSSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(139, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnLSSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLSSave.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLSSave.ForeColor = System.Drawing.Color.White
        Me.btnLSSave.Location = New System.Drawing.Point(104, 15)
        Me.btnLSSave.Name = "btnLSSave"
        Me.btnLSSave.Size = New System.Drawing.Size(160, 31)
        Me.btnLSSave.TabIndex = 36
        Me.btnLSSave.Text = "Save && Restart Server"
        Me.btnLSSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'btnSave
        Me.btnSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(139, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.btnSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSave.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.ForeColor = System.Drawing.Color.White
        Me.btnSave.Location = New System.Drawing.Point(27, 15)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(70, 31)
        Me.btnSave.TabIndex = 35
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'pnlUsers
        Me.pnlUsers.Controls.Add(Me.pnlSearchUsers)
        Me.pnlUsers.Controls.Add(Me.TabAPI)
        Me.pnlUsers.Controls.Add(Me.lstView)
        Me.pnlUsers.Controls.Add(Me.pnlMobileAppNotification)
        Me.pnlUsers.Controls.Add(Me.pnlClientUpdate)
        Me.pnlUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlUsers.Location = New System.Drawing.Point(0, 45)
        Me.pnlUsers.Name = "pnlUsers"
        Me.pnlUsers.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.pnlUsers.Size = New System.Drawing.Size(808, 663)
        Me.pnlUsers.TabIndex = 8
        'pnlSearchUsers
        Me.pnlSearchUsers.BackColor = System.Drawing.Color.White
        Me.pnlSearchUsers.Controls.Add(Me.pnlNameSearch)
        Me.pnlSearchUsers.Controls.Add(Me.pnlDepartmentSearch)
        Me.pnlSearchUsers.Controls.Add(Me.picLast)
        Me.pnlSearchUsers.Controls.Add(Me.picPrevious)
        Me.pnlSearchUsers.Controls.Add(Me.picNext)
        Me.pnlSearchUsers.Controls.Add(Me.picFirst)
        Me.pnlSearchUsers.Controls.Add(Me.lblUsersPage)
        Me.pnlSearchUsers.Controls.Add(Me.Label10)
        Me.pnlSearchUsers.Controls.Add(Me.cboUserRows)
        Me.pnlSearchUsers.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSearchUsers.Location = New System.Drawing.Point(10, 0)
        Me.pnlSearchUsers.Name = "pnlSearchUsers"
        Me.pnlSearchUsers.Size = New System.Drawing.Size(798, 51)
        Me.pnlSearchUsers.TabIndex = 5
        'pnlNameSearch
        Me.pnlNameSearch.Controls.Add(Me.Label31)
        Me.pnlNameSearch.Controls.Add(Me.txtUserDisplayName)
        Me.pnlNameSearch.Controls.Add(Me.btnSearch)
        Me.pnlNameSearch.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlNameSearch.Location = New System.Drawing.Point(215, 0)
        Me.pnlNameSearch.Name = "pnlNameSearch"
        Me.pnlNameSearch.Size = New System.Drawing.Size(258, 51)
        Me.pnlNameSearch.TabIndex = 41
        'Label31
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(2, 17)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(43, 17)
        Me.Label31.TabIndex = 17
        Me.Label31.Text = "Name"
        'txtUserDisplayName
        Me.txtUserDisplayName.Location = New System.Drawing.Point(45, 13)
        Me.txtUserDisplayName.Name = "txtUserDisplayName"
        Me.txtUserDisplayName.Size = New System.Drawing.Size(130, 25)
        Me.txtUserDisplayName.TabIndex = 20
        'btnSearch
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnSearch.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSearch.Location = New System.Drawing.Point(181, 12)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(72, 27)
        Me.btnSearch.TabIndex = 39
        Me.btnSearch.Text = "Search"
        Me.btnSearch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'pnlDepartmentSearch
        Me.pnlDepartmentSearch.Controls.Add(Me.Label25)
        Me.pnlDepartmentSearch.Controls.Add(Me.cboGroupName)
        Me.pnlDepartmentSearch.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlDepartmentSearch.Location = New System.Drawing.Point(0, 0)
        Me.pnlDepartmentSearch.Name = "pnlDepartmentSearch"
        Me.pnlDepartmentSearch.Size = New System.Drawing.Size(215, 51)
        Me.pnlDepartmentSearch.TabIndex = 40
        'Label25
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(1, 16)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(77, 17)
        Me.Label25.TabIndex = 19
        Me.Label25.Text = "Department"
        'cboGroupName
        Me.cboGroupName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroupName.FormattingEnabled = True
        Me.cboGroupName.Items.AddRange(New Object() {"10", "100", "200", "500"})
        Me.cboGroupName.Location = New System.Drawing.Point(84, 13)
        Me.cboGroupName.Name = "cboGroupName"
        Me.cboGroupName.Size = New System.Drawing.Size(126, 25)
        Me.cboGroupName.TabIndex = 18
        'lblUsersPage
        Me.lblUsersPage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUsersPage.AutoSize = True
        Me.lblUsersPage.Location = New System.Drawing.Point(601, 18)
        Me.lblUsersPage.Name = "lblUsersPage"
        Me.lblUsersPage.Size = New System.Drawing.Size(75, 17)
        Me.lblUsersPage.TabIndex = 22
        Me.lblUsersPage.Text = "Page 1 of 1"
        'Label10
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(504, 17)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 17)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Rows"
        'cboUserRows
        Me.cboUserRows.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboUserRows.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUserRows.FormattingEnabled = True
        Me.cboUserRows.Items.AddRange(New Object() {"10", "25", "50", "100"})
        Me.cboUserRows.Location = New System.Drawing.Point(544, 13)
        Me.cboUserRows.Name = "cboUserRows"
        Me.cboUserRows.Size = New System.Drawing.Size(50, 25)
        Me.cboUserRows.TabIndex = 15
        'TabAPI
        Me.TabAPI.Controls.Add(Me.Plugins)
        Me.TabAPI.Controls.Add(Me.API)
        Me.TabAPI.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabAPI.Location = New System.Drawing.Point(10, 0)
        Me.TabAPI.Multiline = True
        Me.TabAPI.Name = "TabAPI"
        Me.TabAPI.SelectedIndex = 0
        Me.TabAPI.Size = New System.Drawing.Size(798, 150)
        Me.TabAPI.TabIndex = 9
        Me.TabAPI.Visible = False
        'Plugins
        Me.Plugins.Controls.Add(Me.lblAddNew)
        Me.Plugins.Controls.Add(Me.pnlPluginUpdateTop)
        Me.Plugins.Controls.Add(Me.picCheckPluginUpdates)
        Me.Plugins.Controls.Add(Me.lnkPluginUpdate)
        Me.Plugins.Location = New System.Drawing.Point(4, 26)
        Me.Plugins.Name = "Plugins"
        Me.Plugins.Padding = New System.Windows.Forms.Padding(3)
        Me.Plugins.Size = New System.Drawing.Size(790, 120)
        Me.Plugins.TabIndex = 1
        Me.Plugins.Text = "Plugins"
        Me.Plugins.UseVisualStyleBackColor = True
        'lblAddNew
        Me.lblAddNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAddNew.AutoSize = True
        Me.lblAddNew.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAddNew.Font = New System.Drawing.Font("Segoe UI", 36.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddNew.ForeColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(188, Byte), Integer))
        Me.lblAddNew.Location = New System.Drawing.Point(721, 75)
        Me.lblAddNew.Name = "lblAddNew"
        Me.lblAddNew.Size = New System.Drawing.Size(61, 65)
        Me.lblAddNew.TabIndex = 10
        Me.lblAddNew.Text = "+"
        'pnlPluginUpdateTop
        Me.pnlPluginUpdateTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(207, Byte), Integer), CType(CType(207, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.pnlPluginUpdateTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPluginUpdateTop.Location = New System.Drawing.Point(3, 25)
        Me.pnlPluginUpdateTop.Name = "pnlPluginUpdateTop"
        Me.pnlPluginUpdateTop.Size = New System.Drawing.Size(784, 1)
        Me.pnlPluginUpdateTop.TabIndex = 109
        'picCheckPluginUpdates
        Me.picCheckPluginUpdates.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picCheckPluginUpdates.Image = Global.QuadaLio.My.Resources.Resources.load_20
        Me.picCheckPluginUpdates.Location = New System.Drawing.Point(648, 1)
        Me.picCheckPluginUpdates.Name = "picCheckPluginUpdates"
        Me.picCheckPluginUpdates.Size = New System.Drawing.Size(20, 20)
        Me.picCheckPluginUpdates.TabIndex = 108
        Me.picCheckPluginUpdates.TabStop = False
        Me.picCheckPluginUpdates.Visible = False
        'lnkPluginUpdate
        Me.lnkPluginUpdate.BackColor = System.Drawing.Color.White
        Me.lnkPluginUpdate.Dock = System.Windows.Forms.DockStyle.Top
        Me.lnkPluginUpdate.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkPluginUpdate.Location = New System.Drawing.Point(3, 3)
        Me.lnkPluginUpdate.Name = "lnkPluginUpdate"
        Me.lnkPluginUpdate.Padding = New System.Windows.Forms.Padding(0, 0, 9, 5)
        Me.lnkPluginUpdate.Size = New System.Drawing.Size(784, 22)
        Me.lnkPluginUpdate.TabIndex = 95
        Me.lnkPluginUpdate.TabStop = True
        Me.lnkPluginUpdate.Text = "Check for updates"
        Me.lnkPluginUpdate.TextAlign = System.Drawing.ContentAlignment.TopRight
        'API
        Me.API.Location = New System.Drawing.Point(4, 22)
        Me.API.Name = "API"
        Me.API.Padding = New System.Windows.Forms.Padding(3)
        Me.API.Size = New System.Drawing.Size(790, 124)
        Me.API.TabIndex = 0
        Me.API.Text = "   API"
        Me.API.UseVisualStyleBackColor = True
        'lstView
        Me.lstView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstView.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstView.FullRowSelect = True
        Me.lstView.LargeImageList = Me.ListViewSmallImageList
        Me.lstView.Location = New System.Drawing.Point(10, 0)
        Me.lstView.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.lstView.MultiSelect = False
        Me.lstView.Name = "lstView"
        Me.lstView.Size = New System.Drawing.Size(798, 150)
        Me.lstView.SmallImageList = Me.ListViewSmallImageList
        Me.lstView.TabIndex = 6
        Me.lstView.UseCompatibleStateImageBehavior = False
        Me.lstView.View = System.Windows.Forms.View.Details
        'ListViewSmallImageList
        Me.ListViewSmallImageList.ImageStream = CType(resources.GetObject("ListViewSmallImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ListViewSmallImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ListViewSmallImageList.Images.SetKeyName(0, "LS")
        Me.ListViewSmallImageList.Images.SetKeyName(1, "SERVICE")
        Me.ListViewSmallImageList.Images.SetKeyName(2, "SERVICE_S")
        Me.ListViewSmallImageList.Images.SetKeyName(3, "PLUGIN")
        Me.ListViewSmallImageList.Images.SetKeyName(4, "CONNECT_LS")
        Me.ListViewSmallImageList.Images.SetKeyName(5, "DISCONNECT_LS")
        Me.ListViewSmallImageList.Images.SetKeyName(6, "CONNECT_LS_NEW")
        Me.ListViewSmallImageList.Images.SetKeyName(7, "DISCONNECT_LS_NEW")
        Me.ListViewSmallImageList.Images.SetKeyName(8, "GROUP")
        Me.ListViewSmallImageList.Images.SetKeyName(9, "MALE")
        Me.ListViewSmallImageList.Images.SetKeyName(10, "FEMALE")
        Me.ListViewSmallImageList.Images.SetKeyName(11, "CHATROOM")
        Me.ListViewSmallImageList.Images.SetKeyName(12, "MALE_MANAGER")
        Me.ListViewSmallImageList.Images.SetKeyName(13, "FEMALE_MANAGER")
        Me.ListViewSmallImageList.Images.SetKeyName(14, "ADMIN")
        Me.ListViewSmallImageList.Images.SetKeyName(15, "API")
        Me.ListViewSmallImageList.Images.SetKeyName(16, "REMOTE_MALE")
        Me.ListViewSmallImageList.Images.SetKeyName(17, "REMOTE_MALE_MANAGER")
        'pnlMobileAppNotification
        Me.pnlMobileAppNotification.AutoScroll = True
        Me.pnlMobileAppNotification.BackColor = System.Drawing.Color.White
        Me.pnlMobileAppNotification.Controls.Add(Me.lstMobileAppNotification)
        Me.pnlMobileAppNotification.Controls.Add(Me.Panel5)
        Me.pnlMobileAppNotification.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlMobileAppNotification.Location = New System.Drawing.Point(10, 150)
        Me.pnlMobileAppNotification.Name = "pnlMobileAppNotification"
        Me.pnlMobileAppNotification.Size = New System.Drawing.Size(798, 136)
        Me.pnlMobileAppNotification.TabIndex = 130
        Me.pnlMobileAppNotification.Visible = False
        'lstMobileAppNotification
        Me.lstMobileAppNotification.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstMobileAppNotification.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstMobileAppNotification.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstMobileAppNotification.FullRowSelect = True
        Me.lstMobileAppNotification.LargeImageList = Me.ListViewSmallImageList
        Me.lstMobileAppNotification.Location = New System.Drawing.Point(0, 38)
        Me.lstMobileAppNotification.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.lstMobileAppNotification.MultiSelect = False
        Me.lstMobileAppNotification.Name = "lstMobileAppNotification"
        Me.lstMobileAppNotification.Size = New System.Drawing.Size(798, 98)
        Me.lstMobileAppNotification.SmallImageList = Me.ListViewSmallImageList
        Me.lstMobileAppNotification.TabIndex = 116
        Me.lstMobileAppNotification.UseCompatibleStateImageBehavior = False
        Me.lstMobileAppNotification.View = System.Windows.Forms.View.Details
        'Panel5
        Me.Panel5.Controls.Add(Me.Label24)
        Me.Panel5.Controls.Add(Me.CustomLine10)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(798, 38)
        Me.Panel5.TabIndex = 117
        'Label24
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(9, 8)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(252, 17)
        Me.Label24.TabIndex = 110
        Me.Label24.Text = "Mobile App Push Notification Connectivity"
        'CustomLine10
        Me.CustomLine10.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.CustomLine10.Location = New System.Drawing.Point(264, 20)
        Me.CustomLine10.Margin = New System.Windows.Forms.Padding(3, 9, 3, 9)
        Me.CustomLine10.Name = "CustomLine10"
        Me.CustomLine10.Size = New System.Drawing.Size(479, 1)
        Me.CustomLine10.TabIndex = 115
        'pnlClientUpdate
        Me.pnlClientUpdate.AutoScroll = True
        Me.pnlClientUpdate.BackColor = System.Drawing.Color.White
        Me.pnlClientUpdate.Controls.Add(Me.lnkWhatsNewClient)
        Me.pnlClientUpdate.Controls.Add(Me.lnkWhatsNewServer)
        Me.pnlClientUpdate.Controls.Add(Me.lblVersionCompatibleStatus)
        Me.pnlClientUpdate.Controls.Add(Me.lblUpdatePurchase)
        Me.pnlClientUpdate.Controls.Add(Me.chkUpdateNotification)
        Me.pnlClientUpdate.Controls.Add(Me.CustomLine3)
        Me.pnlClientUpdate.Controls.Add(Me.pnlServiceHeader)
        Me.pnlClientUpdate.Controls.Add(Me.Label15)
        Me.pnlClientUpdate.Controls.Add(Me.picCheckUpdates)
        Me.pnlClientUpdate.Controls.Add(Me.lblClientVersionValue)
        Me.pnlClientUpdate.Controls.Add(Me.Label16)
        Me.pnlClientUpdate.Controls.Add(Me.pnlClientManualUpdate)
        Me.pnlClientUpdate.Controls.Add(Me.btnDownloadClient)
        Me.pnlClientUpdate.Controls.Add(Me.lblClientFeatures)
        Me.pnlClientUpdate.Controls.Add(Me.btnDownloadServer)
        Me.pnlClientUpdate.Controls.Add(Me.lblServerVersionValue)
        Me.pnlClientUpdate.Controls.Add(Me.lblServerFeatures)
        Me.pnlClientUpdate.Controls.Add(Me.lnkUpdate)
        Me.pnlClientUpdate.Controls.Add(Me.lblServerVersionText)
        Me.pnlClientUpdate.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlClientUpdate.Location = New System.Drawing.Point(10, 286)
        Me.pnlClientUpdate.Name = "pnlClientUpdate"
        Me.pnlClientUpdate.Size = New System.Drawing.Size(798, 377)
        Me.pnlClientUpdate.TabIndex = 8
        'lnkWhatsNewClient
        Me.lnkWhatsNewClient.AutoSize = True
        Me.lnkWhatsNewClient.Location = New System.Drawing.Point(575, 83)
        Me.lnkWhatsNewClient.Name = "lnkWhatsNewClient"
        Me.lnkWhatsNewClient.Size = New System.Drawing.Size(74, 17)
        Me.lnkWhatsNewClient.TabIndex = 129
        Me.lnkWhatsNewClient.TabStop = True
        Me.lnkWhatsNewClient.Text = "What's new"
        Me.lnkWhatsNewClient.Visible = False
        'lnkWhatsNewServer
        Me.lnkWhatsNewServer.AutoSize = True
        Me.lnkWhatsNewServer.Location = New System.Drawing.Point(575, 48)
        Me.lnkWhatsNewServer.Name = "lnkWhatsNewServer"
        Me.lnkWhatsNewServer.Size = New System.Drawing.Size(74, 17)
        Me.lnkWhatsNewServer.TabIndex = 128
        Me.lnkWhatsNewServer.TabStop = True
        Me.lnkWhatsNewServer.Text = "What's new"
        Me.lnkWhatsNewServer.Visible = False
        'lblVersionCompatibleStatus
        Me.lblVersionCompatibleStatus.ForeColor = System.Drawing.Color.Red
        Me.lblVersionCompatibleStatus.Location = New System.Drawing.Point(198, 116)
        Me.lblVersionCompatibleStatus.Name = "lblVersionCompatibleStatus"
        Me.lblVersionCompatibleStatus.Size = New System.Drawing.Size(474, 38)
        Me.lblVersionCompatibleStatus.TabIndex = 127
        Me.lblVersionCompatibleStatus.Text = "Output Messenger version 1.9.8 is not compatible with your license details. You m" & _
    "ay have to renew your license for updates."
        Me.lblVersionCompatibleStatus.Visible = False
        'lblUpdatePurchase
        Me.lblUpdatePurchase.AutoSize = True
        Me.lblUpdatePurchase.Font = New System.Drawing.Font("Segoe UI", 9.75!)
        Me.lblUpdatePurchase.Location = New System.Drawing.Point(30, 189)
        Me.lblUpdatePurchase.Name = "lblUpdatePurchase"
        Me.lblUpdatePurchase.Size = New System.Drawing.Size(106, 17)
        Me.lblUpdatePurchase.TabIndex = 126
        Me.lblUpdatePurchase.TabStop = True
        Me.lblUpdatePurchase.Text = "Purchase License"
        'chkUpdateNotification
        Me.chkUpdateNotification.AutoSize = True
        Me.chkUpdateNotification.Location = New System.Drawing.Point(33, 154)
        Me.chkUpdateNotification.Name = "chkUpdateNotification"
        Me.chkUpdateNotification.Size = New System.Drawing.Size(273, 21)
        Me.chkUpdateNotification.TabIndex = 116
        Me.chkUpdateNotification.Text = "Notify Administrator/Manager on updates"
        Me.chkUpdateNotification.UseVisualStyleBackColor = True
        'CustomLine3
        Me.CustomLine3.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.CustomLine3.Location = New System.Drawing.Point(83, 18)
        Me.CustomLine3.Margin = New System.Windows.Forms.Padding(3, 7, 3, 7)
        Me.CustomLine3.Name = "CustomLine3"
        Me.CustomLine3.Size = New System.Drawing.Size(660, 1)
        Me.CustomLine3.TabIndex = 115
        'pnlServiceHeader
        Me.pnlServiceHeader.Controls.Add(Me.CustomLine1)
        Me.pnlServiceHeader.Controls.Add(Me.Label8)
        Me.pnlServiceHeader.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlServiceHeader.Location = New System.Drawing.Point(0, 222)
        Me.pnlServiceHeader.Name = "pnlServiceHeader"
        Me.pnlServiceHeader.Size = New System.Drawing.Size(798, 44)
        Me.pnlServiceHeader.TabIndex = 10
        'CustomLine1
        Me.CustomLine1.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.CustomLine1.Location = New System.Drawing.Point(64, 24)
        Me.CustomLine1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.CustomLine1.Name = "CustomLine1"
        Me.CustomLine1.Size = New System.Drawing.Size(679, 1)
        Me.CustomLine1.TabIndex = 113
        'Label8
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(9, 14)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 17)
        Me.Label8.TabIndex = 111
        Me.Label8.Text = "Services"
        'Label15
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(9, 8)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(75, 17)
        Me.Label15.TabIndex = 110
        Me.Label15.Text = "Information"
        'picCheckUpdates
        Me.picCheckUpdates.Image = Global.QuadaLio.My.Resources.Resources.load_20
        Me.picCheckUpdates.Location = New System.Drawing.Point(155, 116)
        Me.picCheckUpdates.Name = "picCheckUpdates"
        Me.picCheckUpdates.Size = New System.Drawing.Size(20, 20)
        Me.picCheckUpdates.TabIndex = 107
        Me.picCheckUpdates.TabStop = False
        Me.picCheckUpdates.Visible = False
        'lblClientVersionValue
        Me.lblClientVersionValue.AutoSize = True
        Me.lblClientVersionValue.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClientVersionValue.Location = New System.Drawing.Point(136, 83)
        Me.lblClientVersionValue.Name = "lblClientVersionValue"
        Me.lblClientVersionValue.Size = New System.Drawing.Size(44, 17)
        Me.lblClientVersionValue.TabIndex = 105
        Me.lblClientVersionValue.Text = "1.0.98"
        'Label16
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(30, 83)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(94, 17)
        Me.Label16.TabIndex = 104
        Me.Label16.Text = "Client Version: "
        'pnlClientManualUpdate
        Me.pnlClientManualUpdate.Controls.Add(Me.CustomLine2)
        Me.pnlClientManualUpdate.Controls.Add(Me.Label12)
        Me.pnlClientManualUpdate.Controls.Add(Me.btnUpdateClient)
        Me.pnlClientManualUpdate.Controls.Add(Me.btnUpdateClientBrowse)
        Me.pnlClientManualUpdate.Controls.Add(Me.txtUpdateClientPath)
        Me.pnlClientManualUpdate.Controls.Add(Me.Label4)
        Me.pnlClientManualUpdate.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlClientManualUpdate.Location = New System.Drawing.Point(0, 266)
        Me.pnlClientManualUpdate.Name = "pnlClientManualUpdate"
        Me.pnlClientManualUpdate.Size = New System.Drawing.Size(798, 111)
        Me.pnlClientManualUpdate.TabIndex = 103
        Me.pnlClientManualUpdate.Visible = False
        'CustomLine2
        Me.CustomLine2.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.CustomLine2.Location = New System.Drawing.Point(102, 28)
        Me.CustomLine2.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.CustomLine2.Name = "CustomLine2"
        Me.CustomLine2.Size = New System.Drawing.Size(641, 1)
        Me.CustomLine2.TabIndex = 114
        'Label12
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(9, 18)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(93, 17)
        Me.Label12.TabIndex = 111
        Me.Label12.Text = "Client Updates"
        'btnUpdateClient
        Me.btnUpdateClient.BackColor = System.Drawing.Color.FromArgb(CType(CType(92, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(92, Byte), Integer))
        Me.btnUpdateClient.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpdateClient.ForeColor = System.Drawing.Color.White
        Me.btnUpdateClient.Location = New System.Drawing.Point(416, 53)
        Me.btnUpdateClient.Name = "btnUpdateClient"
        Me.btnUpdateClient.Size = New System.Drawing.Size(70, 31)
        Me.btnUpdateClient.TabIndex = 91
        Me.btnUpdateClient.Text = "Update"
        Me.btnUpdateClient.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'btnUpdateClientBrowse
        Me.btnUpdateClientBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.btnUpdateClientBrowse.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpdateClientBrowse.Location = New System.Drawing.Point(340, 53)
        Me.btnUpdateClientBrowse.Name = "btnUpdateClientBrowse"
        Me.btnUpdateClientBrowse.Size = New System.Drawing.Size(70, 31)
        Me.btnUpdateClientBrowse.TabIndex = 90
        Me.btnUpdateClientBrowse.Text = "Browse"
        Me.btnUpdateClientBrowse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'txtUpdateClientPath
        Me.txtUpdateClientPath.Location = New System.Drawing.Point(98, 57)
        Me.txtUpdateClientPath.Name = "txtUpdateClientPath"
        Me.txtUpdateClientPath.Size = New System.Drawing.Size(231, 25)
        Me.txtUpdateClientPath.TabIndex = 63
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(30, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 17)
        Me.Label4.TabIndex = 62
        Me.Label4.Text = "Patch File"
        'btnDownloadClient
        Me.btnDownloadClient.Location = New System.Drawing.Point(399, 78)
        Me.btnDownloadClient.Name = "btnDownloadClient"
        Me.btnDownloadClient.Size = New System.Drawing.Size(169, 27)
        Me.btnDownloadClient.TabIndex = 102
        Me.btnDownloadClient.Text = "Download && Push Client"
        Me.btnDownloadClient.UseVisualStyleBackColor = True
        Me.btnDownloadClient.Visible = False
        'lblClientFeatures
        Me.lblClientFeatures.AutoSize = True
        Me.lblClientFeatures.ForeColor = System.Drawing.Color.Gray
        Me.lblClientFeatures.Location = New System.Drawing.Point(198, 83)
        Me.lblClientFeatures.Name = "lblClientFeatures"
        Me.lblClientFeatures.Size = New System.Drawing.Size(180, 17)
        Me.lblClientFeatures.TabIndex = 101
        Me.lblClientFeatures.Text = "Client Version 1.0.98 available"
        Me.lblClientFeatures.Visible = False
        'btnDownloadServer
        Me.btnDownloadServer.Location = New System.Drawing.Point(399, 43)
        Me.btnDownloadServer.Name = "btnDownloadServer"
        Me.btnDownloadServer.Size = New System.Drawing.Size(169, 27)
        Me.btnDownloadServer.TabIndex = 100
        Me.btnDownloadServer.Text = "Download && Install Server"
        Me.btnDownloadServer.UseVisualStyleBackColor = True
        Me.btnDownloadServer.Visible = False
        'lblServerVersionValue
        Me.lblServerVersionValue.AutoSize = True
        Me.lblServerVersionValue.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServerVersionValue.Location = New System.Drawing.Point(136, 52)
        Me.lblServerVersionValue.Name = "lblServerVersionValue"
        Me.lblServerVersionValue.Size = New System.Drawing.Size(44, 17)
        Me.lblServerVersionValue.TabIndex = 99
        Me.lblServerVersionValue.Text = "1.0.98"
        'lblServerFeatures
        Me.lblServerFeatures.AutoSize = True
        Me.lblServerFeatures.ForeColor = System.Drawing.Color.Gray
        Me.lblServerFeatures.Location = New System.Drawing.Point(198, 52)
        Me.lblServerFeatures.Name = "lblServerFeatures"
        Me.lblServerFeatures.Size = New System.Drawing.Size(185, 17)
        Me.lblServerFeatures.TabIndex = 96
        Me.lblServerFeatures.Text = "Server Version 1.0.98 available"
        Me.lblServerFeatures.Visible = False
        'lnkUpdate
        Me.lnkUpdate.AutoSize = True
        Me.lnkUpdate.Location = New System.Drawing.Point(30, 116)
        Me.lnkUpdate.Name = "lnkUpdate"
        Me.lnkUpdate.Size = New System.Drawing.Size(114, 17)
        Me.lnkUpdate.TabIndex = 94
        Me.lnkUpdate.TabStop = True
        Me.lnkUpdate.Text = "Check for updates"
        'lblServerVersionText
        Me.lblServerVersionText.AutoSize = True
        Me.lblServerVersionText.Location = New System.Drawing.Point(30, 52)
        Me.lblServerVersionText.Name = "lblServerVersionText"
        Me.lblServerVersionText.Size = New System.Drawing.Size(99, 17)
        Me.lblServerVersionText.TabIndex = 93
        Me.lblServerVersionText.Text = "Server Version: "
        'pnlExtension
        Me.pnlExtension.BackColor = System.Drawing.Color.White
        Me.pnlExtension.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlExtension.Location = New System.Drawing.Point(0, 45)
        Me.pnlExtension.Name = "pnlExtension"
        Me.pnlExtension.Size = New System.Drawing.Size(808, 663)
        Me.pnlExtension.TabIndex = 22
        'pnlRange
        Me.pnlRange.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRange.Location = New System.Drawing.Point(0, 45)
        Me.pnlRange.Name = "pnlRange"
        Me.pnlRange.Size = New System.Drawing.Size(808, 663)
        Me.pnlRange.TabIndex = 8
        'pnlPluginlist
        Me.pnlPluginlist.BackColor = System.Drawing.Color.White
        Me.pnlPluginlist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPluginlist.Location = New System.Drawing.Point(0, 45)
        Me.pnlPluginlist.Name = "pnlPluginlist"
        Me.pnlPluginlist.Size = New System.Drawing.Size(808, 663)
        Me.pnlPluginlist.TabIndex = 22
        'pnlServiceStatus
        Me.pnlServiceStatus.Controls.Add(Me.tStrip)
        Me.pnlServiceStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlServiceStatus.Location = New System.Drawing.Point(0, 0)
        Me.pnlServiceStatus.Name = "pnlServiceStatus"
        Me.pnlServiceStatus.Size = New System.Drawing.Size(808, 45)
        Me.pnlServiceStatus.TabIndex = 7
        'ListViewLargeImageList
        Me.ListViewLargeImageList.ImageStream = CType(resources.GetObject("ListViewLargeImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ListViewLargeImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ListViewLargeImageList.Images.SetKeyName(0, "GROUP")
        Me.ListViewLargeImageList.Images.SetKeyName(1, "LS")
        Me.ListViewLargeImageList.Images.SetKeyName(2, "SERVICE")
        Me.ListViewLargeImageList.Images.SetKeyName(3, "SERVICE_S")
        'cmsUser
        Me.cmsUser.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUserNew, Me.mnuUserEdit, Me.ToolStripMenuItem1, Me.mnuUserDelete, Me.mnuUserLog})
        Me.cmsUser.Name = "cmsUser"
        Me.cmsUser.Size = New System.Drawing.Size(134, 98)
        'mnuUserNew
        Me.mnuUserNew.Name = "mnuUserNew"
        Me.mnuUserNew.Size = New System.Drawing.Size(133, 22)
        Me.mnuUserNew.Text = "New User"
        'mnuUserEdit
        Me.mnuUserEdit.Name = "mnuUserEdit"
        Me.mnuUserEdit.Size = New System.Drawing.Size(133, 22)
        Me.mnuUserEdit.Text = "Edit User"
        'ToolStripMenuItem1
        Me.ToolStripMenuItem1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(130, 6)
        'mnuUserDelete
        Me.mnuUserDelete.Name = "mnuUserDelete"
        Me.mnuUserDelete.Size = New System.Drawing.Size(133, 22)
        Me.mnuUserDelete.Text = "Delete User"
        'mnuUserLog
        Me.mnuUserLog.Name = "mnuUserLog"
        Me.mnuUserLog.Size = New System.Drawing.Size(133, 22)
        Me.mnuUserLog.Text = "View Log"
        'cmsLS
        Me.cmsLS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLSNew, Me.mnuLsEdit, Me.ToolStripMenuItem2, Me.mnuLsDelete})
        Me.cmsLS.Name = "cmsLS"
        Me.cmsLS.Size = New System.Drawing.Size(216, 76)
        'mnuLSNew
        Me.mnuLSNew.Name = "mnuLSNew"
        Me.mnuLSNew.Size = New System.Drawing.Size(215, 22)
        Me.mnuLSNew.Text = "New Link Server Account"
        'mnuLsEdit
        Me.mnuLsEdit.Name = "mnuLsEdit"
        Me.mnuLsEdit.Size = New System.Drawing.Size(215, 22)
        Me.mnuLsEdit.Text = "Edit Link Server Account"
        'ToolStripMenuItem2
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(212, 6)
        'mnuLsDelete
        Me.mnuLsDelete.Name = "mnuLsDelete"
        Me.mnuLsDelete.Size = New System.Drawing.Size(215, 22)
        Me.mnuLsDelete.Text = "Delete Link Server Account"
        'cmsGroup
        Me.cmsGroup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGroupNew, Me.mnuGroupEdit, Me.ToolStripSeparator9, Me.mnuGroupDelete})
        Me.cmsGroup.Name = "cmsUser"
        Me.cmsGroup.Size = New System.Drawing.Size(144, 76)
        'mnuGroupNew
        Me.mnuGroupNew.Name = "mnuGroupNew"
        Me.mnuGroupNew.Size = New System.Drawing.Size(143, 22)
        Me.mnuGroupNew.Text = "&New Group"
        'mnuGroupEdit
        Me.mnuGroupEdit.Name = "mnuGroupEdit"
        Me.mnuGroupEdit.Size = New System.Drawing.Size(143, 22)
        Me.mnuGroupEdit.Text = "&Edit Group"
        'ToolStripSeparator9
        Me.ToolStripSeparator9.BackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(211, Byte), Integer))
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(140, 6)
        'mnuGroupDelete
        Me.mnuGroupDelete.Name = "mnuGroupDelete"
        Me.mnuGroupDelete.Size = New System.Drawing.Size(143, 22)
        Me.mnuGroupDelete.Text = "&Delete Group"
        'cmsServices
        Me.cmsServices.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuServiceStart, Me.mnuServiceStop, Me.ToolStripSeparator4, Me.mnuServiceProperties})
        Me.cmsServices.Name = "cmsUser"
        Me.cmsServices.Size = New System.Drawing.Size(134, 76)
        'mnuServiceStart
        Me.mnuServiceStart.Name = "mnuServiceStart"
        Me.mnuServiceStart.Size = New System.Drawing.Size(133, 22)
        Me.mnuServiceStart.Text = "&Start"
        'mnuServiceStop
        Me.mnuServiceStop.Name = "mnuServiceStop"
        Me.mnuServiceStop.Size = New System.Drawing.Size(133, 22)
        Me.mnuServiceStop.Text = "St&op"
        'ToolStripSeparator4
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(130, 6)
        'mnuServiceProperties
        Me.mnuServiceProperties.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.mnuServiceProperties.Name = "mnuServiceProperties"
        Me.mnuServiceProperties.Size = New System.Drawing.Size(133, 22)
        Me.mnuServiceProperties.Text = "P&roperties"
        'cmsPlugin
        Me.cmsPlugin.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPluginOpen, Me.mnuPluginDelete})
        Me.cmsPlugin.Name = "cmsPlugin"
        Me.cmsPlugin.Size = New System.Drawing.Size(121, 48)
        'mnuPluginOpen
        Me.mnuPluginOpen.Name = "mnuPluginOpen"
        Me.mnuPluginOpen.Size = New System.Drawing.Size(120, 22)
        Me.mnuPluginOpen.Text = "&Open"
        'mnuPluginDelete
        Me.mnuPluginDelete.Name = "mnuPluginDelete"
        Me.mnuPluginDelete.Size = New System.Drawing.Size(120, 22)
        Me.mnuPluginDelete.Text = "&Uninstall"
        'cmsClusterLinkserver
        Me.cmsClusterLinkserver.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClusterLinkserverNew, Me.mnuClusterLinkserverEdit, Me.ToolStripSeparator12, Me.mnuClusterLinkserverDelete, Me.ToolStripSeparator13, Me.mnuClusterLinkserverRefresh})
        Me.cmsClusterLinkserver.Name = "cmsClusterLinkserver"
        Me.cmsClusterLinkserver.Size = New System.Drawing.Size(215, 104)
        'mnuClusterLinkserverNew
        Me.mnuClusterLinkserverNew.Name = "mnuClusterLinkserverNew"
        Me.mnuClusterLinkserverNew.Size = New System.Drawing.Size(214, 22)
        Me.mnuClusterLinkserverNew.Text = "New Cluster Linkserver"
        'mnuClusterLinkserverEdit
        Me.mnuClusterLinkserverEdit.Name = "mnuClusterLinkserverEdit"
        Me.mnuClusterLinkserverEdit.Size = New System.Drawing.Size(214, 22)
        Me.mnuClusterLinkserverEdit.Text = "Edit Cluster Linkserver"
        'ToolStripSeparator12
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(211, 6)
        'mnuClusterLinkserverDelete
        Me.mnuClusterLinkserverDelete.Name = "mnuClusterLinkserverDelete"
        Me.mnuClusterLinkserverDelete.Size = New System.Drawing.Size(214, 22)
        Me.mnuClusterLinkserverDelete.Text = "Delete Cluster Linkserver"
        'ToolStripSeparator13
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(211, 6)
        'mnuClusterLinkserverRefresh
        Me.mnuClusterLinkserverRefresh.Name = "mnuClusterLinkserverRefresh"
        Me.mnuClusterLinkserverRefresh.Size = New System.Drawing.Size(214, 22)
        Me.mnuClusterLinkserverRefresh.Text = "Refresh Cluster Linkservers"
        'cmsChatRoom
        Me.cmsChatRoom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuChaRoomNew, Me.mnuChatRoomEdit, Me.ToolStripSeparator14, Me.mnuChatRoomDelete, Me.mnuChatRoomViewLog})
        Me.cmsChatRoom.Name = "cmsUser"
        Me.cmsChatRoom.Size = New System.Drawing.Size(171, 98)
        'mnuChaRoomNew
        Me.mnuChaRoomNew.Name = "mnuChaRoomNew"
        Me.mnuChaRoomNew.Size = New System.Drawing.Size(170, 22)
        Me.mnuChaRoomNew.Text = "&New Chat Room"
        'mnuChatRoomEdit
        Me.mnuChatRoomEdit.Name = "mnuChatRoomEdit"
        Me.mnuChatRoomEdit.Size = New System.Drawing.Size(170, 22)
        Me.mnuChatRoomEdit.Text = "&Edit Chat Room"
        'ToolStripSeparator14
        Me.ToolStripSeparator14.BackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(211, Byte), Integer))
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(167, 6)
        'mnuChatRoomDelete
        Me.mnuChatRoomDelete.Name = "mnuChatRoomDelete"
        Me.mnuChatRoomDelete.Size = New System.Drawing.Size(170, 22)
        Me.mnuChatRoomDelete.Text = "&Delete Chat Room"
        'mnuChatRoomViewLog
        Me.mnuChatRoomViewLog.Name = "mnuChatRoomViewLog"
        Me.mnuChatRoomViewLog.Size = New System.Drawing.Size(170, 22)
        Me.mnuChatRoomViewLog.Text = "View Log"
        'cmsAPI
        Me.cmsAPI.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAPINew, Me.mnuAPIEdit, Me.ToolStripSeparator7, Me.mnuAPIDelete})
        Me.cmsAPI.Name = "cmsUser"
        Me.cmsAPI.Size = New System.Drawing.Size(129, 76)
        'mnuAPINew
        Me.mnuAPINew.Name = "mnuAPINew"
        Me.mnuAPINew.Size = New System.Drawing.Size(128, 22)
        Me.mnuAPINew.Text = "&New API "
        'mnuAPIEdit
        Me.mnuAPIEdit.Name = "mnuAPIEdit"
        Me.mnuAPIEdit.Size = New System.Drawing.Size(128, 22)
        Me.mnuAPIEdit.Text = "&Edit API"
        'ToolStripSeparator7
        Me.ToolStripSeparator7.BackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(211, Byte), Integer))
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(125, 6)
        'mnuAPIDelete
        Me.mnuAPIDelete.Name = "mnuAPIDelete"
        Me.mnuAPIDelete.Size = New System.Drawing.Size(128, 22)
        Me.mnuAPIDelete.Text = "&Delete API"
        'cmsActiveDirectory
        Me.cmsActiveDirectory.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuADAutoAddUser})
        Me.cmsActiveDirectory.Name = "cmsLS"
        Me.cmsActiveDirectory.Size = New System.Drawing.Size(280, 26)
        'mnuADAutoAddUser
        Me.mnuADAutoAddUser.Checked = True
        Me.mnuADAutoAddUser.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuADAutoAddUser.Name = "mnuADAutoAddUser"
        Me.mnuADAutoAddUser.Size = New System.Drawing.Size(279, 22)
        Me.mnuADAutoAddUser.Text = "Auto import non existing user on login"
        'Main
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(924, 755)
        Me.Controls.Add(Me.ToolStripContainer)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "Main"
        Me.Text = "Output Messenger - Server Manager"
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.tStrip.ResumeLayout(False)
        Me.tStrip.PerformLayout()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        CType(Me.picLast, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPrevious, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFirst, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStripContainer.BottomToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer.BottomToolStripPanel.PerformLayout()
        Me.ToolStripContainer.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer.ResumeLayout(False)
        Me.ToolStripContainer.PerformLayout()
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picClusterLinkservers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlIPRange.ResumeLayout(False)
        Me.pnlIPRange.PerformLayout()
        CType(Me.picIPRange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlAPI.ResumeLayout(False)
        Me.PnlAPI.PerformLayout()
        CType(Me.picPluginNotification, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAPI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlServer.ResumeLayout(False)
        Me.pnlServer.PerformLayout()
        CType(Me.btnLinkServer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Pnlchatroom.ResumeLayout(False)
        Me.Pnlchatroom.PerformLayout()
        CType(Me.btnChatRoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlusers1.ResumeLayout(False)
        Me.pnlusers1.PerformLayout()
        CType(Me.btnUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGroups.ResumeLayout(False)
        Me.pnlGroups.PerformLayout()
        CType(Me.btnGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlServices.ResumeLayout(False)
        Me.pnlServices.PerformLayout()
        CType(Me.btnServices, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLS.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.picSSL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLSFooter.ResumeLayout(False)
        Me.pnlUsers.ResumeLayout(False)
        Me.pnlSearchUsers.ResumeLayout(False)
        Me.pnlSearchUsers.PerformLayout()
        Me.pnlNameSearch.ResumeLayout(False)
        Me.pnlNameSearch.PerformLayout()
        Me.pnlDepartmentSearch.ResumeLayout(False)
        Me.pnlDepartmentSearch.PerformLayout()
        Me.TabAPI.ResumeLayout(False)
        Me.Plugins.ResumeLayout(False)
        Me.Plugins.PerformLayout()
        CType(Me.picCheckPluginUpdates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMobileAppNotification.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.pnlClientUpdate.ResumeLayout(False)
        Me.pnlClientUpdate.PerformLayout()
        Me.pnlServiceHeader.ResumeLayout(False)
        Me.pnlServiceHeader.PerformLayout()
        CType(Me.picCheckUpdates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlClientManualUpdate.ResumeLayout(False)
        Me.pnlClientManualUpdate.PerformLayout()
        Me.pnlServiceStatus.ResumeLayout(False)
        Me.pnlServiceStatus.PerformLayout()
        Me.cmsUser.ResumeLayout(False)
        Me.cmsLS.ResumeLayout(False)
        Me.cmsGroup.ResumeLayout(False)
        Me.cmsServices.ResumeLayout(False)
        Me.cmsPlugin.ResumeLayout(False)
        Me.cmsClusterLinkserver.ResumeLayout(False)
        Me.cmsChatRoom.ResumeLayout(False)
        Me.cmsAPI.ResumeLayout(False)
        Me.cmsActiveDirectory.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
