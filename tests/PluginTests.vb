Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports OM.OMLSDB.DTO
Imports QuadaLio
Imports ServiceControl

''' <summary>
''' Plugins, from the manager's start: the sample plugins the build puts in Plugins/OM.Sample and
''' Plugins/OM.SampleNotice (stubs/SamplePlugin, stubs/SampleNoticePlugin) and the stand-in update
''' server (stubs/UpdateServer), started here on a free loopback port.
''' </summary>
Public Class PluginTests

    Private Const Sample As String = "Sample Plugin"
    Private Const Notice As String = "Sample Notice Plugin"
    Private Shared ReadOnly SampleDir As String = Path.Combine(ProgramDir, "Plugins", "OM.Sample")
    Private Shared ReadOnly NoticeDir As String = Path.Combine(ProgramDir, "Plugins", "OM.SampleNotice")
    Private Shared ReadOnly SampleIni As String = Path.Combine(SampleDir, "sample.ini")

    ''' <summary>The stand-in update server over a new releases folder with OM.Sample packages of the given versions.</summary>
    Private Shared Function PluginServer(ByVal ParamArray versions As String()) As UpdateServer
        Dim releases = NewDir("plugins-")
        Array.ForEach(versions, Sub(v) AddPackage(releases, v))
        Return New UpdateServer(releases)
    End Function

    Private Shared Sub AddPackage(ByVal releases As String, ByVal version As String)
        File.WriteAllBytes(Path.Combine(releases, "OM.Sample_plugin_" & version & ".zip"), New Byte(199999) {})
    End Sub

    ''' <summary>
    ''' Both sample plugins as freshly installed, neither enabled; the sample downloaded in the given
    ''' version and enabled when asked.
    ''' </summary>
    Private Shared Sub ResetPlugins(Optional ByVal downloaded As String = Nothing, Optional ByVal enabled As Boolean = False)
        If gLS Is Nothing Then OpenDBConnection()
        For Each p In gLS.GetPlugins().Where(Function(x) x.Title = Sample OrElse x.Title = Notice OrElse If(x.PhysicalPath, "").Contains("OM.Obo"))
            gLS.DeletePlugin(CInt(p.PluginID))
        Next
        If Directory.Exists(Path.Combine(SampleDir, "Program")) Then Directory.Delete(Path.Combine(SampleDir, "Program"), True)
        File.Delete(SampleIni)
        File.Delete(Path.Combine(NoticeDir, "notice.txt"))
        If downloaded IsNot Nothing Then
            Directory.CreateDirectory(Path.Combine(SampleDir, "Program"))
            File.WriteAllText(Path.Combine(SampleDir, "Program", "version.txt"), downloaded)
        End If
        If enabled Then gLS.AddPlugin(New Plugins With {.Title = Sample, .PhysicalPath = Path.Combine(SampleDir, "OM.Sample.dll")})
    End Sub

    Private Shared Function SampleRow() As Plugins
        Return gLS.GetPlugins().FirstOrDefault(Function(x) x.Title = Sample)
    End Function

    ''' <summary>Opens the manager as the program does (gMain set first), on Tools, Plugins when asked, runs test and closes it.</summary>
    Private Shared Sub WithManager(ByVal onPlugins As Boolean, ByVal test As Action(Of QuadaLio.Main))
        Dim f = OpenManager()
        Try
            If onPlugins Then f.PluginsToolStripMenuItem.PerformClick()
            Pump()
            test(f)
        Finally
            CloseManager(f)
        End Try
    End Sub

    Private Shared Function Row(ByVal f As QuadaLio.Main, ByVal title As String) As PluginBox
        Return f.pnlPluginlist.Controls.OfType(Of PluginList)().Single().pnlPlugins.Controls.OfType(Of PluginBox)().Single(Function(b) b.PluginInfo.Title = title)
    End Function

    Private Shared Sub ClickLink(ByVal l As LinkLabel)
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(l, {New LinkLabelLinkClickedEventArgs(l.Links(0))})
    End Sub

    Private Shared Function ButtonOf(ByVal f As Form, ByVal text As String) As Button
        Return f.Controls.OfType(Of Button)().Single(Function(b) b.Text = text)
    End Function

    <Fact>
    Public Sub PluginsListsEachInstalledPluginWithItsDetails()
        ResetPlugins()
        ' A folder whose .dll is no assembly is passed over.
        Dim junk = Directory.CreateDirectory(Path.Combine(ProgramDir, "Plugins", "NotAPlugin")).FullName
        File.WriteAllText(Path.Combine(junk, "readme.dll"), "no assembly")
        Try
            WithManager(True, Sub(f)
                                  Dim r = Row(f, Sample)
                                  Assert.Equal("Sample Plugin - stands in for third-party plugins", r.lblTitle.Text)
                                  Assert.Equal("(V1.0)", r.lblVersion.Text)
                                  Assert.StartsWith("Downloads its program", r.lblDescription.Text)
                                  Assert.EndsWith("/api/pluginversions", r.lnkURL.Text)
                                  Assert.NotNull(r.picLogo.Image)
                                  Assert.True(r.pnlDownload.Visible, "not downloaded yet: Download only")
                                  Dim n = Row(f, Notice)
                                  Assert.False(n.lnkURL.Visible, "no address, no link")
                                  Assert.True(n.pnlEnable.Visible)
                              End Sub)
        Finally
            Directory.Delete(junk, True)
        End Try
    End Sub

    <Fact>
    Public Sub EnableAndDisableAreStoredAndKeptAfterARestart()
        ResetPlugins("1.0")
        gLS.SaveSettings(COMPANY_ID, "", "", "PluginLastUpdatedDate", "")
        WithManager(True, Sub(f)
                              Dim r = Row(f, Sample)
                              r.btnEnable.PerformClick()
                              WaitFor(Function() r.pnlDisable.Visible, "the plugin enabled")
                              Assert.Equal(r.PluginID, SampleRow().PluginID)
                              Assert.Contains("Enabled=True", File.ReadAllLines(SampleIni))
                              Assert.NotEqual("", gLS.GetSettingsByBigType(COMPANY_ID, "PluginLastUpdatedDate").Value)
                              r.btnDisable.PerformClick()
                              WaitFor(Function() r.pnlEnable.Visible, "the plugin disabled")
                              Assert.Null(SampleRow())
                              Assert.Contains("Enabled=False", File.ReadAllLines(SampleIni))
                              r.btnEnable.PerformClick()
                              WaitFor(Function() r.pnlDisable.Visible, "the plugin enabled again")
                          End Sub)
        WithManager(True, Sub(f) Assert.True(Row(f, Sample).pnlDisable.Visible, "still enabled after a restart"))
    End Sub

    <Fact>
    Public Sub DownloadFetchesTheNewestPackageWithItsProgressAndEnablesThePlugin()
        ResetPlugins()
        Using srv = PluginServer("1.0", "1.1")
            WithManager(True, Sub(f)
                                  Dim r = Row(f, Sample)
                                  r.btnDownload.PerformClick()
                                  WaitFor(Function() r.lblStatus.Text = "Done!", "the download")
                                  Assert.Equal("(V1.1)", r.lblVersion.Text)
                                  Assert.Equal(100, r.pbarPluginUpdates.Value)
                                  Assert.True(r.pnlDisable.Visible)
                                  Assert.NotNull(SampleRow())
                              End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub DownloadWithoutAPackageShowsTheErrorAndOffersDownloadAgain()
        ResetPlugins()
        Using srv = PluginServer()
            WithManager(True, Sub(f)
                                  Dim r = Row(f, Sample)
                                  r.btnDownload.PerformClick()
                                  WaitFor(Function() r.lblStatus.ForeColor = Drawing.Color.Red, "the error")
                                  Assert.Equal("The update server has no package of this plugin.", r.lblStatus.Text)
                                  Assert.True(r.pnlDownload.Visible AndAlso r.btnDownload.Enabled)
                                  Assert.Null(SampleRow())
                              End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub CheckForUpdatesShowsTheNoticeAndTheRedDotAndUpdateNowInstallsIt()
        ResetPlugins("1.1", True)
        Using srv = PluginServer("1.1")
            WithManager(True, Sub(f)
                                  Dim r = Row(f, Sample)
                                  ClickLink(f.lnkPluginUpdate)
                                  Pump()
                                  Assert.False(r.lnkUpdateNow.Visible Or f.picPluginNotification.Visible, "the installed version is the newest")
                                  AddPackage(srv.Releases, "1.2")
                                  ClickLink(f.lnkPluginUpdate)
                                  WaitFor(Function() r.lblStatus.Text.Contains("1.2"), "the notice")
                                  Assert.True(r.lnkUpdateNow.Visible AndAlso r.picPluginNotification.Visible)
                                  Assert.True(f.picPluginNotification.Visible, "the red dot")
                                  ClickLink(r.lnkUpdateNow)
                                  WaitFor(Function() r.lblStatus.Text = "Done!", "the update")
                                  Assert.Equal("(V1.2)", r.lblVersion.Text)
                                  Assert.Equal(100, r.pbarPluginUpdates.Value)
                                  Assert.False(f.picPluginNotification.Visible, "no red dot after the update")
                              End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub NoticePluginShowsItsServersNoticeAndTheRedDot()
        ResetPlugins()
        File.WriteAllText(Path.Combine(NoticeDir, "notice.txt"), "Version 2 is out")
        gLS.AddPlugin(New Plugins With {.Title = Notice, .PhysicalPath = Path.Combine(NoticeDir, "OM.SampleNotice.dll")})
        Try
            WithManager(True, Sub(f)
                                  Assert.True(f.picPluginNotification.Visible, "the red dot")
                                  Dim n = Row(f, Notice)
                                  WaitFor(Function() n.lblStatus.Text = "Version 2 is out", "the notice")
                                  Assert.True(n.picPluginNotification.Visible)
                                  Assert.False(n.lnkUpdateNow.Visible, "its server updates it")
                              End Sub)
        Finally
            ResetPlugins()
        End Try
    End Sub

    <Fact>
    Public Sub ConfigStoresThePluginsSettingsAndItsDisableDisablesThePlugin()
        ResetPlugins("1.0", True)
        WithManager(True, Sub(f)
                              Dim r = Row(f, Sample)
                              OnNextDialog(Of OM.Plugin.Configuration)(Sub(d)
                                                                           DirectCast(d.Controls("NeedObo"), CheckBox).Checked = True
                                                                           ButtonOf(d, "OK").PerformClick()
                                                                       End Sub)
                              r.btnConfiguration.PerformClick()
                              Assert.Contains("NeedObo=True", File.ReadAllLines(SampleIni))
                              OnNextDialog(Of OM.Plugin.Configuration)(Sub(d) ButtonOf(d, "Disable plugin").PerformClick())
                              r.btnConfiguration.PerformClick()
                              WaitFor(Function() r.pnlEnable.Visible, "the plugin disabled")
                              Assert.Null(SampleRow())
                          End Sub)
    End Sub

    <Fact>
    Public Sub PluginOpensTheDefaultApi()
        ResetPlugins("1.0", True)
        Dim api = gLS.AddAPI(New API With {.CompanyID = COMPANY_ID, .Name = "Plugin API " & Guid.NewGuid().ToString("N"), .Apikey = Guid.NewGuid().ToString("N"), .Permissions = "", .IsDefault = True})
        Dim shown As String = Nothing
        Try
            WithManager(True, Sub(f)
                                  OnNextDialog(Of OM.Plugin.Configuration)(Sub(d)
                                                                               OnNextDialog(Of frmAPI)(Sub(a)
                                                                                                           shown = a.txtName.Text
                                                                                                           a.btnCancel.PerformClick()
                                                                                                       End Sub)
                                                                               ButtonOf(d, "API settings").PerformClick()
                                                                               ButtonOf(d, "Cancel").PerformClick()
                                                                           End Sub)
                                  Row(f, Sample).btnConfiguration.PerformClick()
                              End Sub)
            Assert.Equal(gLS.GetAPIByID(gLS.GetDefaultApiId(COMPANY_ID)).Name, shown)
        Finally
            gLS.DeleteAPI(api.ApikeyID)
        End Try
    End Sub

    <Fact>
    Public Sub WebPageLinkOpensThePluginsAddress()
        ResetPlugins()
        Dim log = FakeOpener()
        WithManager(True, Sub(f)
                              Dim r = Row(f, Sample)
                              ClickLink(r.lnkURL)
                              Assert.Equal(r.lnkURL.Text, Opened(log, 1))
                          End Sub)
    End Sub

    <Fact>
    Public Sub StartServiceStartsWhatEnabledPluginsNeedAndTheOboRowFollowsTheOboPlugin()
        Const Server As String = "OutputMessengerServer", Obo As String = "OutputMessengerOBO"
        ResetPlugins("1.0", True)
        File.WriteAllLines(SampleIni, {"NeedObo=True"})
        Dim output = Path.Combine(ProgramDir, "Plugins", "Output")
        Directory.CreateDirectory(Path.Combine(output, "Obo"))
        File.WriteAllText(Path.Combine(output, "Obo", "oboservice.exe"), "stands in for the Obo program")
        Try
            WithManager(False, Sub(f)
                                   f.ServicesToolStripMenuItem.PerformClick()
                                   Pump()
                                   f.tsbRun.PerformClick()
                                   Assert.True(ServiceControlManager.IsInstalled(Obo), "the service the sample needs")
                                   f.ServicesToolStripMenuItem.PerformClick()
                                   Assert.False(f.lstView.Items.ContainsKey(Obo), "not running and no Obo plugin")
                                   gLS.AddPlugin(New Plugins With {.Title = "Obo", .PhysicalPath = Path.Combine(ProgramDir, "Plugins", "OM.Obo", "OM.Obo.dll")})
                                   f.ServicesToolStripMenuItem.PerformClick()
                                   Assert.True(f.lstView.Items.ContainsKey(Obo), "listed while the Obo plugin is enabled")
                               End Sub)
        Finally
            ServiceControlManager.Remove(Server)
            ServiceControlManager.Remove(Obo)
            Directory.Delete(output, True)
            ResetPlugins()
        End Try
    End Sub

End Class
