Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Reflection.Emit
Imports System.Threading
Imports ICSharpCode.SharpZipLib.Zip
Imports Microsoft.Win32
Imports OM.OMLSDB.DTO
Imports QuadaLio
Imports ServiceControl

''' <summary>
''' Registration, the licence check and updates, from the manager's start. The vendor's web service is
''' the stand-in stubs/UpdateServer, started here on a free loopback port over a releases folder made
''' by the test; every key is refused (the key tables are hidden content and stay empty).
''' </summary>
Public Class RegistrationUpdateTests
    Implements IDisposable

    Private Const Server As String = "OutputMessengerServer"
    ''' <summary>The message boxes a test met: each is answered, so none is left waiting.</summary>
    Private ReadOnly _boxes As New MessageBoxes()

    Public Sub Dispose() Implements IDisposable.Dispose
        _boxes.Dispose()
    End Sub

    ''' <summary>A zip in the folder holding the given files (name, content).</summary>
    Private Shared Sub Zip(ByVal zipPath As String, ByVal ParamArray files As Tuple(Of String, Byte())())
        Using z As New ZipOutputStream(File.Create(zipPath))
            For Each f In files
                z.PutNextEntry(New ZipEntry(f.Item1))
                z.Write(f.Item2, 0, f.Item2.Length)
            Next
        End Using
    End Sub

    ''' <summary>The link server (001's main) in this process on free loopback ports; its log is OMServerService.log.</summary>
    Private Shared Function StartLinkServer() As main
        UseLoopbackPorts()
        StartLinkServer = New main()
        StartLinkServer.Start()
    End Function

    Private Shared Function Setting(ByVal type As String) As String
        Dim s = gLS.GetSettings(COMPANY_ID, type)
        Return If(s Is Nothing, Nothing, s.Value)
    End Function

    ''' <summary>The manager on its General page, gMain set as the program does.</summary>
    Private Shared Function OpenGeneral(Optional ByVal manualUpdate As Boolean = False) As QuadaLio.Main
        Dim f = OpenManager()
        ' "QuadaLio.exe cu" marks the manual client update panel this way at load.
        If manualUpdate Then f.pnlClientManualUpdate.Tag = "cu"
        f.ServicesToolStripMenuItem.PerformClick()
        Pump()
        Return f
    End Function

    ''' <summary>Clicks "Check for updates" and waits until the check has ended.</summary>
    Private Shared Sub CheckForUpdates(ByVal f As QuadaLio.Main)
        Click(f.lnkUpdate)
        WaitFor(Function() f.lnkUpdate.Enabled, "the update check")
        Pump()
    End Sub

    ''' <summary>The versions the update check keeps, back as a fresh installation has them.</summary>
    Private Shared Sub ResetVersions()
        For Each t In {"SV", "OV", "CV"}
            gLS.SaveSettings(New Settings With {.CompanyID = COMPANY_ID, .Type = t, .Value = ToVersionString(GetType(QuadaLio.Main).Assembly.GetName().Version)})
        Next
    End Sub

    ''' <summary>Stored trial dates: SST the first start, EAT the last check; Nothing removes the value.</summary>
    Private Shared Sub SetTrialDates(ByVal sst As Date?, ByVal eat As Date?)
        For Each v In {Tuple.Create("Software\Sste", "SST", sst), Tuple.Create("Software\Microsoft\DEat", "EAT", eat)}
            Using k = Registry.LocalMachine.CreateSubKey(v.Item1)
                If v.Item3.HasValue Then k.SetValue(v.Item2, KeyValidationFunc.Encode(v.Item3.Value)) Else k.DeleteValue(v.Item2, False)
            End Using
        Next
    End Sub

    Private Shared Function LicenceStatus(ByVal f As QuadaLio.Main) As String
        Return f.tStrip.Items("ToolStripLSProStatus").Text
    End Function

    <Fact>
    Public Sub EveryKeyIsRefusedWithItsMessageAndAPaidKeyUninstallsTheService()
        ServiceControlManager.Remove(Server)
        UseLoopbackPorts()
        Dim f = OpenGeneral()
        Try
            f.tsbRun.PerformClick()
            Assert.True(ServiceControlManager.IsInstalled(Server))
            f.LinkServerToolStripMenuItem.PerformClick()
            f.txtLSRegID.Text = "OMS-1234-5678"
            Click(f.btnSave)
            Assert.Contains("Company Name is required!", _boxes.Texts)
            Assert.True(ServiceControlManager.IsInstalled(Server))

            f.txtCompanyName.Text = "Refused " & Guid.NewGuid().ToString("N")
            For Each k In {"TRIAL-1234-5678", "OM-TRIAL-1234-5678"}
                f.txtLSRegID.Text = k
                Click(f.btnSave)
                Assert.Equal("Invalid Server Trial Registration Key!", LicenceStatus(f))
            Next
            ' A trial key only shows its message; a paid key also stops and uninstalls the service.
            Assert.True(ServiceControlManager.IsInstalled(Server))
            For Each k In {"OUMS-1234-5678", "OUMP-1234-5678", "OMP-1234-5678", "OMS-1234-5678", "XYZ-1234-5678"}
                ServiceControlManager.Install(Server, Server, "", """" & Path.Combine(ProgramDir, "OMServerService.exe") & """", "")
                f.txtLSRegID.Text = k
                Click(f.btnSave)
                Assert.Equal("Invalid Server Registration Key!", LicenceStatus(f))
                Assert.False(ServiceControlManager.IsInstalled(Server), k)
            Next
            ' Nothing refused is kept.
            Assert.Equal("", DecryptStr(CStr(Registry.LocalMachine.OpenSubKey("Software\Microsoft\KiSL")?.GetValue("KSL", "")), "OM"))
            Assert.Equal("", QuadaLio.ConfigOpt.GetOption("CompanyName", ""))
        Finally
            CloseManager(f)
            ServiceControlManager.Remove(Server)
        End Try
    End Sub

    <Fact>
    Public Sub CompanyNameWithoutKeyIsStoredAndKeptAfterRestart()
        Dim name = "Company " & Guid.NewGuid().ToString("N")
        Dim f = OpenGeneral()
        Try
            f.LinkServerToolStripMenuItem.PerformClick()
            f.txtCompanyName.Text = name
            Click(f.btnSave)
            Assert.Contains(RestartLinkServerMsg, _boxes.Texts)
            CloseManager(f)
            Assert.Equal(0, COMPANY_ID)
            Assert.Equal(name, gLS.GetDefaultCompany(COMPANY_ID).CompanyName)
            Assert.Equal("", gLS.GetDefaultCompany(COMPANY_ID).LinkserverRegistrationID)
            f = OpenGeneral()
            f.LinkServerToolStripMenuItem.PerformClick()
            Assert.Equal(name, f.txtCompanyName.Text)
            Assert.Equal("", f.txtLSRegID.Text)
            Assert.StartsWith("Trial Plan", LicenceStatus(f))
        Finally
            CloseManager(f)
            ConfigOpt.SetOption("CompanyName", "")
            ConfigOpt.Store()
        End Try
    End Sub

    <Fact>
    Public Sub TrialCountsDaysFromTheStoredStartAndFallsToFreePlan()
        Try
            Dim cases = {Tuple.Create(CType(Nothing, Date?), CType(Nothing, Date?), "Trial Plan, 30 Days Remaining."),
                         Tuple.Create(CType(Now.AddDays(-10), Date?), CType(Now.AddDays(-1), Date?), "Trial Plan, 20 Days Remaining."),
                         Tuple.Create(CType(Now.AddDays(-29), Date?), CType(Now.AddDays(-1), Date?), "Trial Plan, Expires Tomorrow"),
                         Tuple.Create(CType(Now.AddDays(-31), Date?), CType(Now.AddDays(-1), Date?), "Free Plan"),
                         Tuple.Create(CType(Now.AddDays(-5), Date?), CType(Now.AddDays(2), Date?), "Free Plan")}
            For Each c In cases
                SetTrialDates(c.Item1, c.Item2)
                Dim f = OpenGeneral()
                Assert.Equal(c.Item3, LicenceStatus(f))
                ' Free Plan keeps the manager usable, and buying is offered in both plans.
                Assert.True(f.lblUpdatePurchase.Visible)
                Assert.Equal("Purchase License", f.lblUpdatePurchase.Text)
                CloseManager(f)
            Next
        Finally
            SetTrialDates(Nothing, Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub PurchaseLinksOpenThePurchaseAddress()
        Dim log = FakeOpener()
        Dim f = OpenGeneral()
        Try
            Click(f.lblUpdatePurchase)
            Assert.Equal("https://www.vendor.example/office-chat-purchase/", Opened(log, 1))
            f.LinkServerToolStripMenuItem.PerformClick()
            Assert.True(f.lnkPurchase.Visible)
            Assert.False(f.lnkUpgrade.Visible)
            Click(f.lnkPurchase)
            Assert.Equal("https://www.vendor.example/office-chat-purchase/", Opened(log, 2))
        Finally
            CloseManager(f)
        End Try
    End Sub

    <Fact>
    Public Sub CheckForUpdatesShowsNewerVersionsKeepsThemAndLinksTheirNotes()
        Dim rel = NewDir("reg-")
        Zip(Path.Combine(rel, "OMTest_server_9.0.0.zip"), Tuple.Create("OMTest_server_9.0.0.exe", New Byte() {0}))
        Zip(Path.Combine(rel, "OMTest_wpatch_9.0.1.zip"), Tuple.Create("client.txt", New Byte() {0}))
        File.WriteAllText(Path.Combine(rel, "OMTest_server_9.0.0.html"), "notes")
        Dim log = FakeOpener()
        Dim f As QuadaLio.Main = Nothing
        Try
            Using srv As New UpdateServer(rel)
                f = OpenGeneral()
                CheckForUpdates(f)
                Assert.Equal("Server Version 9.0.0 available", f.lblServerFeatures.Text)
                Assert.Equal("Client Version 9.0.1 available", f.lblClientFeatures.Text)
                Assert.True(f.btnDownloadServer.Visible)
                Assert.False(f.btnDownloadClient.Enabled)
                Dim base = ConfigOpt.GetOption("UpdateServer", "") & "files/"
                Assert.Equal({"9.0.0", base & "OMTest_server_9.0.0.zip", base & "OMTest_server_9.0.0.zip", base & "OMTest_server_9.0.0.html", "9.0.1", base & "OMTest_wpatch_9.0.1.zip", "", ""},
                             {"SV", "SD", "S2", "SN", "OV", "CP", "C2", "CN"}.Select(Function(t) Setting(t)).ToArray())
                CloseManager(f)
            End Using
            f = OpenGeneral()
            Assert.Equal("Server Version 9.0.0 available", f.lblServerFeatures.Text)
            Assert.Equal("Client Version 9.0.1 available", f.lblClientFeatures.Text)
            Click(f.lnkWhatsNewServer)
            Assert.EndsWith("OMTest_server_9.0.0.html?newversion=9.0.0&oldversion=1.0.0", Opened(log, 1))
            Click(f.lnkWhatsNewClient)
            Assert.Equal("https://www.vendor.example/release-notes/windows/?newversion=9.0.1&oldversion=1.0.0", Opened(log, 2))
        Finally
            If f IsNot Nothing Then CloseManager(f)
            ResetVersions()
        End Try
    End Sub

    <Fact>
    Public Sub NoNewerVersionShowsNothingNewAndLicenceQuestionsAreRefused()
        Dim rel = NewDir("reg-")
        Zip(Path.Combine(rel, "OMTest_server_0.9.0.zip"), Tuple.Create("OMTest_server_0.9.0.exe", New Byte() {0}))
        Dim f = OpenGeneral()
        Try
            Using srv As New UpdateServer(rel)
                CheckForUpdates(f)
                Assert.Equal("You are using the latest version", f.lblServerFeatures.Text)
                Assert.False(f.btnDownloadServer.Visible OrElse f.btnDownloadClient.Visible OrElse f.lnkWhatsNewServer.Visible)
                Assert.Equal("1.0.0", Setting("SV"))
                ' The online licence check and the push certificate get no answer.
                Assert.Null(OnlineServerClientVersion.GetLicenseDetails("Company", "OMS-1234-5678"))
                Assert.False(File.Exists(Path.Combine(ProgramDir, CertificateHelper.APPLE_CERTIFICATE_FILE)))
            End Using
        Finally
            CloseManager(f)
        End Try
    End Sub

    ''' <summary>A program that writes "started" to the marker file, as the server's installer in a release.</summary>
    Private Shared Function Installer(ByVal name As String, ByVal marker As String) As Byte()
        Dim dir = NewDir("reg-")
        Dim ab = AppDomain.CurrentDomain.DefineDynamicAssembly(New AssemblyName(Path.GetFileNameWithoutExtension(name)), AssemblyBuilderAccess.Save, dir)
        Dim t = ab.DefineDynamicModule("Setup", name).DefineType("Setup", TypeAttributes.Public)
        Dim m = t.DefineMethod("Main", MethodAttributes.Public Or MethodAttributes.Static, GetType(Void), Type.EmptyTypes)
        Dim il = m.GetILGenerator()
        il.Emit(OpCodes.Ldstr, marker)
        il.Emit(OpCodes.Ldstr, "started")
        il.Emit(OpCodes.Call, GetType(File).GetMethod("WriteAllText", {GetType(String), GetType(String)}))
        il.Emit(OpCodes.Ret)
        t.CreateType()
        ab.SetEntryPoint(m)
        ab.Save(name)
        Return File.ReadAllBytes(Path.Combine(dir, name))
    End Function

    <Fact>
    Public Sub DownloadAndInstallServerUnpacksAndStartsTheInstallerAndCloses()
        Dim rel = NewDir("reg-"), marker = Path.Combine(NewDir("reg-"), "started.txt")
        Zip(Path.Combine(rel, "OMTest_server_9.1.0.zip"), Tuple.Create("OMTest_server_9.1.0.exe", Installer("OMTest_server_9.1.0.exe", marker)))
        Dim temp = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Output Messenger Server", "Temp")
        Dim f = OpenGeneral()
        Try
            Using srv As New UpdateServer(rel)
                CheckForUpdates(f)
                f.btnDownloadServer.PerformClick()
            End Using
            Assert.True(File.Exists(Path.Combine(temp, "OMTest_server_9.1.0.zip")))
            WaitFor(Function() File.Exists(marker), "the installer")
            Assert.True(f.IsDisposed)
        Finally
            CloseManager(f)
            File.Delete(Path.Combine(temp, "OMTest_server_9.1.0.zip"))
            File.Delete(Path.Combine(temp, "OMTest_server_9.1.0.exe"))
            ResetVersions()
        End Try
    End Sub

    <Fact>
    Public Sub DownloadAndPushClientStoresTheVersionAndNotifiesTheServer()
        Dim rel = NewDir("reg-")
        For Each n In {"OMTest_wpatch_9.2.0.zip", "OMTest_wpatch_9.2.0_x64.zip"}
            Zip(Path.Combine(rel, n), Tuple.Create("client.txt", New Byte() {0}))
        Next
        Dim updates = Path.Combine(ProgramDir, "ClientUpdates")
        Dim srv = StartLinkServer()
        Dim f = OpenGeneral()
        Try
            Using us As New UpdateServer(rel)
                CheckForUpdates(f)
                Assert.Equal("Download && Push Client", f.btnDownloadClient.Text)
                Assert.True(f.btnDownloadClient.Enabled)
                f.btnDownloadClient.PerformClick()
            End Using
            Assert.True(File.Exists(Path.Combine(updates, "OMTest_wpatch_9.2.0.zip")) AndAlso File.Exists(Path.Combine(updates, "OMTest_wpatch_9.2.0_x64.zip")))
            Assert.Equal("9.2.0", Setting("CV"))
            Assert.Equal("9.2.0", f.lblClientVersionValue.Text)
            Assert.False(f.btnDownloadClient.Visible)
            WaitFor(Function() ServerLog().Contains(String.Format("notice updateclient ({0}|OMTest_wpatch_9.2.0|0)", COMPANY_ID)), "the notice")
        Finally
            srv.StopServer()
            CloseManager(f)
            ResetVersions()
        End Try
    End Sub

    <Fact>
    Public Sub PushClientToAllSendsTheDownloadedPatchAgain()
        Dim rel = NewDir("reg-")
        Zip(Path.Combine(rel, "OMTest_wpatch_9.4.0.zip"), Tuple.Create("client.txt", New Byte() {0}))
        Dim updates = Directory.CreateDirectory(Path.Combine(ProgramDir, "ClientUpdates")).FullName
        File.WriteAllText(Path.Combine(updates, "OMTest_wpatch_9.4.0.zip"), "downloaded before")
        Dim srv = StartLinkServer()
        Dim f = OpenGeneral()
        Try
            Using us As New UpdateServer(rel)
                CheckForUpdates(f)
                Assert.Equal("Push Client To All", f.btnDownloadClient.Text)
                f.btnDownloadClient.PerformClick()
            End Using
            Assert.Equal("downloaded before", File.ReadAllText(Path.Combine(updates, "OMTest_wpatch_9.4.0.zip")))
            Assert.Equal("9.4.0", Setting("CV"))
            WaitFor(Function() ServerLog().Contains(String.Format("notice updateclient ({0}|OMTest_wpatch_9.4.0|0)", COMPANY_ID)), "the notice")
        Finally
            srv.StopServer()
            CloseManager(f)
            ResetVersions()
        End Try
    End Sub

    <Fact>
    Public Sub ManualClientUpdateCopiesThePatchRemovesOlderOnesAndNotifiesTheServer()
        Dim updates = Directory.CreateDirectory(Path.Combine(ProgramDir, "ClientUpdates")).FullName
        File.WriteAllText(Path.Combine(updates, "OMTest_wpatch_9.3.0.zip"), "older")
        Dim patch = Path.Combine(NewDir("reg-"), "OMTest_wpatch_9.3.1.zip")
        Zip(patch, Tuple.Create("client.txt", New Byte() {0}))
        Dim srv = StartLinkServer()
        Dim f = OpenGeneral(manualUpdate:=True)
        Try
            Assert.True(f.pnlClientManualUpdate.Visible)
            OnNextFileDialog(patch)
            Click(f.btnUpdateClientBrowse)
            Assert.Equal(patch, f.txtUpdateClientPath.Text)
            Click(f.btnUpdateClient)
            Assert.True(File.Exists(Path.Combine(updates, "OMTest_wpatch_9.3.1.zip")))
            Assert.False(File.Exists(Path.Combine(updates, "OMTest_wpatch_9.3.0.zip")))
            Assert.Equal("9.3.1", Setting("CV"))
            Assert.Equal("", f.txtUpdateClientPath.Text)
            WaitFor(Function() ServerLog().Contains(String.Format("notice updateclient ({0}|OMTest_wpatch_9.3.1|1)", COMPANY_ID)), "the notice")
        Finally
            srv.StopServer()
            CloseManager(f)
            ResetVersions()
        End Try
    End Sub

End Class
