' Shows one plugin as a row of panels (download, enable, disable, configure, status, progress) and
' drives the plugin's optional download, config, notification and action modules. Each module is
' created fresh by PluginServices.CreateInstance from the assembly path and class names in
' PluginPathInfo. Enabling adds a database record through gLS and keeps its ID in PluginID;
' disabling deletes it and sets PluginID back to 0. ArrangeWidth reads PluginID, ShowDownload,
' NewVersionAvailable and _hideUpdateNowLink to decide which panels are visible. Module events can
' arrive off the UI thread, so every handler that touches controls goes through BeginInvoke. Load
' reads the initial state and subscribes to host events, and Disposed unsubscribes.
Imports OM.Plugin
Imports OM.PluginService
Imports OM.OMCommon
Imports OM.OMLSDB

Public Class PluginBox
    ''' <summary>
    ''' Supplies the assembly path and module class names used by every Create*Instance call and by
    ''' Load, so it must be assigned before the control loads.
    ''' </summary>
    Public PluginPathInfo As PluginPathInfo
    Public PluginInfo As IPluginInformation
    ''' <summary>
    ''' Record ID returned through gLS.AddPlugin; a value above zero means the plugin is enabled,
    ''' and ArrangeWidth then shows the disable panel instead of the enable panel.
    ''' </summary>
    Public PluginID As Int64
    ''' <summary>
    ''' Set from the download module's IsDownloaded result at Load; when True, ArrangeWidth shows
    ''' only the download panel, whatever PluginID holds.
    ''' </summary>
    Public ShowDownload As Boolean

    'this is used for plugins which have a notification channel
    Public NewVersionAvailable As Boolean

    ''' <summary>
    ''' Last message from the download or notification module; ArrangeWidth replays it into the
    ''' status label while a new version is pending.
    ''' </summary>
    Dim _newVersionMessage As String
    ''' <summary>
    ''' Set once a notification module answers in OnNotificationChange, and never cleared, so
    ''' ArrangeWidth keeps the update link hidden for this row from then on.
    ''' </summary>
    Dim _hideUpdateNowLink As Boolean

#Region "Config & Disable & Enable"

    ''' <summary>
    ''' Takes one of two routes: a config module's OpenConfig, or a Configuration form shown
    ''' modally. Any exception is only logged.
    ''' </summary>
    Private Sub btnConfiguration_Click(sender As Object, e As EventArgs) Handles btnConfiguration.Click
        'show the configuration form
        Dim pluginConfig As OM.Plugin.Configuration

        Try
            If PluginPathInfo Is Nothing Then Return
            If Not String.IsNullOrEmpty(PluginPathInfo.IConfigModuleClassName) Then
                Dim configModule As IConfigModule = CreateConfigModuleInstance()
                If configModule IsNot Nothing Then
                    ' OnConfigModuleDisablePlugin removes this handler when it fires, so each
                    ' subscription fires at most once; each click creates a new module instance
                    ' and subscribes again.
                    AddHandler configModule.OnDisablePlugin, AddressOf OnConfigModuleDisablePlugin

                    configModule.OpenConfig()
                End If

            Else
                pluginConfig = TryCast(PluginServices.CreateInstance(Me.PluginPathInfo.AssemblyPath, Me.PluginPathInfo.ConfigurationClassName), OM.Plugin.Configuration)
                If pluginConfig Is Nothing Then Return

                pluginConfig.StartPosition = FormStartPosition.CenterParent
                pluginConfig.ShowInTaskbar = False

                'show the configuration
                pluginConfig.ShowDialog()
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here explicitly.
                pluginConfig.Dispose()
            End If
        Catch ex As Exception
            Func.AppendFile("btnConfiguration_Click", ex)
        End Try

    End Sub

    ''' <summary>
    ''' The record is created first so PluginID is set before any path reaches ArrangeWidth. The
    ''' plugin's own enable step is then chosen in order: download module (finished later through
    ''' its Completed event), config module, or IPluginAction.
    ''' </summary>
    Private Sub btnEnable_Click(sender As Object, e As EventArgs) Handles btnEnable.Click
        btnEnable.Enabled = False
        Cursor = Cursors.WaitCursor

        Try
            If PluginInfo Is Nothing Then Return
            AddPlugin()

            If Not String.IsNullOrEmpty(PluginPathInfo.IDownloadModuleClassName) Then
                'call the enable method from the downloadmodule
                Dim downloadModule As IDownloadModule = CreateDownloadInstance()
                If downloadModule IsNot Nothing Then
                    AddHandler downloadModule.StatusChange, AddressOf OnStatusChange
                    AddHandler downloadModule.ErrorMessage, AddressOf OnErrorMessage
                    AddHandler downloadModule.Completed, AddressOf OnEnableComplete

                    downloadModule.EnablePlugin()
                End If

            ElseIf Not String.IsNullOrEmpty(PluginPathInfo.IConfigModuleClassName) Then
                'if there is configuration plugin and no notification  or download plugins run the necesarry methods enable plugin method
                Dim configModule As IConfigModule = CreateConfigModuleInstance()
                If configModule IsNot Nothing Then
                    AddHandler configModule.OnDisablePlugin, AddressOf OnConfigModuleDisablePlugin

                    ' OnEnableComplete only queues its work with BeginInvoke, so on this UI thread
                    ' the panel refresh runs after configModule.EnablePlugin has returned.
                    OnEnableComplete()
                    configModule.EnablePlugin()

                End If
            Else
                OnEnableComplete()
                RaiseEnablePlugin()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Func.AppendFile("btnEnable_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the DTO from the plugin title and assembly path, then reads the new ID back from that
    ''' same object after gLS.AddPlugin. If anything throws, the error is logged and PluginID keeps
    ''' its old value.
    ''' </summary>
    Private Sub AddPlugin()
        Try
            'if we are enabling this plugin, create it in the DB
            Dim plugin As New OM.OMLSDB.DTO.Plugins With {
                .Title = PluginInfo.Title,
                .PhysicalPath = PluginPathInfo.AssemblyPath
            }
            gLS.AddPlugin(plugin)
            PluginID = plugin.PluginID

            SavePluginLastUpdateDate()
        Catch ex As Exception
            Func.AppendFile("btnEnable_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Can be called from a module's worker thread, because all control access runs inside
    ''' BeginInvoke. It re-enables the button, restores the cursor and tells the host when a new
    ''' version is pending.
    ''' </summary>
    Private Sub OnEnableComplete()
        Try
            BeginInvoke(Sub()
                            ArrangeWidth()
                            btnEnable.Enabled = True
                            Cursor = Cursors.Default

                            If NewVersionAvailable Then
                                gMain.MAIN_PLUGIN_HOST.RaiseNewVersionNotification()
                            End If
                        End Sub)
        Catch ex As Exception
            Func.AppendFile("OnEnableComplete", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when a config module asks for the plugin to be disabled. It unsubscribes first, then
    ''' replays the disable click on the UI thread with no sender or event args.
    ''' </summary>
    Private Sub OnConfigModuleDisablePlugin(configModule As IConfigModule)
        Try
            RemoveHandler configModule.OnDisablePlugin, AddressOf OnConfigModuleDisablePlugin

            BeginInvoke(Sub() btnDisable_Click(Nothing, Nothing))

        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Hides the update notice first, because a disabled plugin offers no update. With a download
    ''' module, completion arrives later through Completed; otherwise the record is removed at once
    ''' and IPluginAction.DisablePlugin follows.
    ''' </summary>
    Private Sub btnDisable_Click(sender As Object, e As EventArgs) Handles btnDisable.Click
        btnDisable.Enabled = False
        Cursor = Cursors.WaitCursor

        Try
            If PluginInfo Is Nothing Then Return

            If picPluginNotification.Visible Then picPluginNotification.Visible = False
            If lnkUpdateNow.Visible Then lnkUpdateNow.Visible = False

            If Not String.IsNullOrEmpty(PluginPathInfo.IDownloadModuleClassName) Then
                Dim downloadModule As IDownloadModule = CreateDownloadInstance()
                If downloadModule IsNot Nothing Then
                    AddHandler downloadModule.StatusChange, AddressOf OnStatusChange
                    AddHandler downloadModule.ErrorMessage, AddressOf OnErrorMessage
                    AddHandler downloadModule.Completed, AddressOf OnBeginInvokeDisableComplete

                    downloadModule.DisablePlugin()
                End If
            Else
                OnDisableComplete()
                RaiseDisablePlugin()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Func.AppendFile("btnDisable_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Completed may be raised on another thread; OnDisableComplete touches controls directly, so
    ''' it is marshalled here instead of being subscribed itself.
    ''' </summary>
    Private Sub OnBeginInvokeDisableComplete()
        Try
            BeginInvoke(Sub() OnDisableComplete())
        Catch ex As Exception
            Func.AppendFile("OnBeginInvokeDisableComplete", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the record and sets PluginID to 0, which makes ArrangeWidth show the enable panel.
    ''' It must run on the UI thread because it touches controls without BeginInvoke.
    ''' </summary>
    Private Sub OnDisableComplete()
        Try

            gLS.DeletePlugin(CInt(PluginID))
            SavePluginLastUpdateDate()
            PluginID = 0
            ArrangeWidth()
            btnDisable.Enabled = True
            Cursor = Cursors.Default

            If NewVersionAvailable Then
                gMain.MAIN_PLUGIN_HOST.RaiseNewVersionNotification()
            End If

        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new action instance on every call; nothing happens when no action class is named
    ''' or creation fails.
    ''' </summary>
    Private Sub RaiseEnablePlugin()
        Try
            Dim pluginAction As IPluginAction = CreatePluginActionInstance()
            If pluginAction IsNot Nothing Then
                pluginAction.EnablePlugin()
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub RaiseDisablePlugin()
        Try
            Dim pluginAction As IPluginAction = CreatePluginActionInstance()
            If pluginAction IsNot Nothing Then
                pluginAction.DisablePlugin()
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the current time, converted to UTC, under "PluginLastUpdatedDate" for COMPANY_ID. It
    ''' is called after each add and each delete, and it is Shared because it uses no instance
    ''' state.
    ''' </summary>
    Private Shared Sub SavePluginLastUpdateDate()
        Try
            Dim utcNow = Microsoft.VisualBasic.DateAndTime.Now.ToUniversalTime()
            gLS.SaveSettings(COMPANY_ID, String.Empty, ToStandardDateString(utcNow), "PluginLastUpdatedDate", "")
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub
#End Region

#Region "Downloading and Upgrading"
    ''' <summary>
    ''' Progress events drive pbarPluginUpdates. Completed leads to OnDownloadCompleted, which
    ''' creates the record. The button disabled here is re-enabled by OnDownloadCompleted or
    ''' OnErrorMessage.
    ''' </summary>
    Private Sub btnDownload_Click(sender As Object, e As EventArgs) Handles btnDownload.Click
        btnDownload.Enabled = False
        Cursor = Cursors.WaitCursor

        Try
            Dim downloadModule As IDownloadModule = CreateDownloadInstance()
            If downloadModule IsNot Nothing Then
                AddHandler downloadModule.StatusChange, AddressOf OnStatusChange
                AddHandler downloadModule.ErrorMessage, AddressOf OnErrorMessage

                'hook into the progress events
                AddHandler downloadModule.SetMaxProgressValue, AddressOf OnMaxProgressValue
                AddHandler downloadModule.SetMinProgressValue, AddressOf OnMinProgressValue
                AddHandler downloadModule.SetProgressValue, AddressOf OnProgressValue
                AddHandler downloadModule.Completed, AddressOf OnDownloadCompleted

                'see if we need to change the security protocol
                SetSecurityProtocol()

                ' Connection settings are adjusted by SetSecurityProtocol before the download
                ' starts; the update path below does not call it.
                downloadModule.Download()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Func.AppendFile("btnDownload_Click", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same wiring as the download button, but Completed goes to OnCompleted, which adds no record.
    ''' The link is only shown while PluginID is above zero, so the plugin is already enabled here.
    ''' </summary>
    Private Sub lnkUpdateNow_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkUpdateNow.LinkClicked

        'hide the notice
        lnkUpdateNow.Visible = False
        Cursor = Cursors.WaitCursor

        Try
            picPluginNotification.Visible = False

            'instruct the downloader to download a new version
            Dim downloadModule As IDownloadModule = CreateDownloadInstance()

            If downloadModule IsNot Nothing Then

                AddHandler downloadModule.StatusChange, AddressOf OnStatusChange
                AddHandler downloadModule.ErrorMessage, AddressOf OnErrorMessage

                'hook into the progress events
                AddHandler downloadModule.SetMaxProgressValue, AddressOf OnMaxProgressValue
                AddHandler downloadModule.SetMinProgressValue, AddressOf OnMinProgressValue
                AddHandler downloadModule.SetProgressValue, AddressOf OnProgressValue
                AddHandler downloadModule.Completed, AddressOf OnCompleted

                downloadModule.UpdateNow()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Func.AppendFile("btnDownload_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing when no class name is set, when creation fails, or when the type does not
    ''' implement IDownloadModule. Exceptions are reported through OnErrorMessage, so callers only test for Nothing.
    ''' </summary>
    Private Function CreateDownloadInstance() As IDownloadModule
        Dim downloadModule As IDownloadModule = Nothing
        Try

            If Not String.IsNullOrEmpty(PluginPathInfo.IDownloadModuleClassName) Then
                downloadModule = TryCast(PluginServices.CreateInstance(Me.PluginPathInfo.AssemblyPath, Me.PluginPathInfo.IDownloadModuleClassName), IDownloadModule)
            End If

        Catch ex As Exception
            Func.AppendFile("CreateDownloadInstance", ex)
            OnErrorMessage(ex.Message)
        End Try

        Return downloadModule

    End Function

    ''' <summary>
    ''' Returns Nothing when no class name is set, when creation throws, or when the type does not
    ''' implement IConfigModule; callers only test for Nothing.
    ''' </summary>
    Private Function CreateConfigModuleInstance() As IConfigModule
        Dim configModule As IConfigModule = Nothing
        Try

            If Not String.IsNullOrEmpty(PluginPathInfo.IConfigModuleClassName) Then
                configModule = TryCast(PluginServices.CreateInstance(Me.PluginPathInfo.AssemblyPath, Me.PluginPathInfo.IConfigModuleClassName), IConfigModule)
            End If

        Catch ex As Exception

        End Try

        Return configModule

    End Function

    ''' <summary>
    ''' Returns Nothing under the same three conditions as CreateConfigModuleInstance, for the
    ''' IPluginAction class name.
    ''' </summary>
    Private Function CreatePluginActionInstance() As IPluginAction
        Dim pluginAction As IPluginAction = Nothing

        Try
            If Not String.IsNullOrEmpty(PluginPathInfo.IPluginActionClassName) Then
                pluginAction = TryCast(PluginServices.CreateInstance(Me.PluginPathInfo.AssemblyPath, Me.PluginPathInfo.IPluginActionClassName), IPluginAction)
            End If
        Catch ex As Exception

        End Try


        Return pluginAction

    End Function

#End Region

    ''' <summary>
    ''' Hides every panel so that ArrangeWidth can switch on just the ones the current state needs.
    ''' </summary>
    Private Sub Reset()
        pnlDownload.Visible = False
        pnlEnable.Visible = False
        pnlDisable.Visible = False
        pnlConfiguration.Visible = False
        lnkUpdateNow.Visible = False
        pnlStatus.Visible = False
        picPluginNotification.Visible = False
    End Sub

    ''' <summary>
    ''' Example: ShowDownload False, PluginID 5, NewVersionAvailable True and _hideUpdateNowLink
    ''' True. That gives the disable panel, the config panel (subject to ShowConfig), the status
    ''' panel and the notification icon, but no update link, and the stored message is replayed.
    ''' With PluginID 0, only the enable panel shows.
    ''' </summary>
    Private Sub ArrangeWidth()
        Reset()

        If ShowDownload Then
            pnlDownload.Visible = True
        Else
            If PluginID > 0 Then
                pnlDisable.Visible = True

                ' Stays visible by default when PluginInfo is Nothing; otherwise the plugin's
                ' ShowConfig decides.
                pnlConfiguration.Visible = True
                If PluginInfo IsNot Nothing Then
                    pnlConfiguration.Visible = PluginInfo.ShowConfig
                End If

                If NewVersionAvailable Then
                    pnlStatus.Visible = True
                    If Not _hideUpdateNowLink Then
                        lnkUpdateNow.Visible = True
                    End If
                    TogglePluginNoitification()
                    If Not String.IsNullOrEmpty(_newVersionMessage) Then
                        OnStatusChange(_newVersionMessage)
                    End If
                End If
            Else
                pnlEnable.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles the host's broadcast for all rows. It filters to this assembly and acts only when
    ''' the plugin is enabled and not awaiting download. IsNewVersion must equal the exact string
    ''' "True".
    ''' </summary>
    Private Sub OnNewVersionAvailable(pluginVersionDetails As PluginDetailsResponse)
        Try
            If pluginVersionDetails.AssemblyPath <> PluginPathInfo.AssemblyPath Then Return
            If PluginID = 0 Then Return

            If ShowDownload Then Return
            If Not String.IsNullOrEmpty(pluginVersionDetails.IsNewVersion) Then
                If pluginVersionDetails.IsNewVersion = "True" Then

                    ' For "OM.RemoteServer" no update link and no message are needed. Any other
                    ' plugin must carry a non-empty Message; otherwise it returns before the
                    ' new-version flag is set.
                    Select Case pluginVersionDetails.PluginName
                        Case "OM.RemoteServer"
                            lnkUpdateNow.Visible = False
                            pnlProgress.Visible = False
                        Case Else
                            If Not String.IsNullOrEmpty(pluginVersionDetails.Message) Then
                                OnStatusChange(pluginVersionDetails.Message)
                            Else
                                Return
                            End If

                            lnkUpdateNow.Visible = True
                            pnlProgress.Visible = False
                    End Select

                    pnlStatus.Visible = True
                    NewVersionAvailable = True
                    TogglePluginNoitification()
                End If
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' State is read from modules only when the plugin has a download or notification module.
    ''' OnNotificationChange is called once with this row's own path so notification state is read
    ''' immediately rather than waiting for the event. PluginID must already be set, because both
    ''' replay checks test it.
    ''' </summary>
    Private Sub PluginBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            If Not String.IsNullOrEmpty(PluginPathInfo.IDownloadModuleClassName) OrElse Not String.IsNullOrEmpty(PluginPathInfo.INotificationModuleClassName) Then
                If Not String.IsNullOrEmpty(PluginPathInfo.IDownloadModuleClassName) Then
                    Dim plugin As IDownloadModule = TryCast(PluginServices.CreateInstance(Me.PluginPathInfo.AssemblyPath, Me.PluginPathInfo.IDownloadModuleClassName), IDownloadModule)

                    If plugin IsNot Nothing Then
                        ' IsDownloaded False means the assembly still needs fetching, so the
                        ' download panel takes precedence in ArrangeWidth.
                        ShowDownload = Not plugin.IsDownloaded()
                        NewVersionAvailable = plugin.NewVersionAvailable()
                        _newVersionMessage = plugin.NewVersionMessage()

                        If PluginID > 0 Then
                            If Not String.IsNullOrEmpty(_newVersionMessage) Then
                                OnStatusChange(_newVersionMessage)
                            End If
                        End If
                    End If
                End If

                AddHandler gMain.MAIN_PLUGIN_HOST.NewVersionAvailable, AddressOf OnNewVersionAvailable
                OnNotificationChange(PluginPathInfo.AssemblyPath)
            End If

            ArrangeWidth()
            AddHandlers()
        Catch ex As Exception
            Func.AppendFile(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Subscribes to NotificationChange only for plugins with a notification module; RemoveHandlers
    ''' removes both handlers unconditionally, and removing a handler that was never added has no
    ''' effect.
    ''' </summary>
    Private Sub AddHandlers()
        Try
            If Not String.IsNullOrEmpty(PluginPathInfo.INotificationModuleClassName) Then
                'hook into the notification events
                AddHandler EventHandlers.NotificationChange, AddressOf OnNotificationChange
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub RemoveHandlers()
        Try
            RemoveHandler EventHandlers.NotificationChange, AddressOf OnNotificationChange
            RemoveHandler gMain.MAIN_PLUGIN_HOST.NewVersionAvailable, AddressOf OnNewVersionAvailable
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Ignores changes for other assemblies. It refreshes the version flag and message from a newly
    ''' created notification module, hides the update controls and clears ShowDownload. Panels are
    ''' re-arranged only when no new version is pending; otherwise the status and link stay hidden
    ''' until the next ArrangeWidth.
    ''' </summary>
    Private Sub OnNotificationChange(assemblyPath As String)
        Try

            If assemblyPath <> PluginPathInfo.AssemblyPath Then Return
            If Not String.IsNullOrEmpty(PluginPathInfo.INotificationModuleClassName) Then
                Dim notificationModule As INotificationModule = TryCast(PluginServices.CreateInstance(Me.PluginPathInfo.AssemblyPath, Me.PluginPathInfo.INotificationModuleClassName), INotificationModule)
                If notificationModule IsNot Nothing Then
                    NewVersionAvailable = notificationModule.NewVersionAvailable()
                    _newVersionMessage = notificationModule.NewVersionMessage()
                    If PluginID > 0 Then
                        If Not String.IsNullOrEmpty(_newVersionMessage) Then
                            OnStatusChange(_newVersionMessage)
                        End If
                    End If
                    _hideUpdateNowLink = True
                    lnkUpdateNow.Visible = False
                    pnlProgress.Visible = False
                    pnlStatus.Visible = False

                    ShowDownload = False
                    If Not NewVersionAvailable Then

                        NewVersionAvailable = False
                        ArrangeWidth()
                        Cursor = Cursors.Default
                    End If
                End If
            End If

        Catch ex As Exception
            Func.AppendFile(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Writes the text in black and mirrors it in the tooltip, because long messages may be cut
    ''' off. Empty text hides the status panel, and any other text shows it.
    ''' </summary>
    Private Sub OnStatusChange(ByVal text As String)

        Try
            BeginInvoke(Sub()
                            lblStatus.ForeColor = Color.Black
                            lblStatus.Text = text
                            ToolTip1.SetToolTip(lblStatus, text)

                            If String.IsNullOrEmpty(text) Then
                                If pnlStatus.Visible Then pnlStatus.Visible = False
                            Else
                                If Not pnlStatus.Visible Then pnlStatus.Visible = True
                            End If
                        End Sub)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Besides showing the message in red, it hides the progress bar, re-enables the download
    ''' button if that panel is showing and restores the cursor, so a failed download can be
    ''' retried.
    ''' </summary>
    Private Sub OnErrorMessage(ByVal err As String)
        Try
            BeginInvoke(Sub()
                            lblStatus.ForeColor = Color.Red
                            lblStatus.Text = err
                            ToolTip1.SetToolTip(lblStatus, err)

                            If String.IsNullOrEmpty(err) Then
                                If pnlStatus.Visible Then pnlStatus.Visible = False
                            Else
                                If Not pnlStatus.Visible Then pnlStatus.Visible = True
                            End If

                            If pnlProgress.Visible Then pnlProgress.Visible = False

                            If pnlDownload.Visible Then
                                If Not btnDownload.Enabled Then btnDownload.Enabled = True
                            End If

                            Cursor = Cursors.Default

                        End Sub)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the progress maximum and reveals the progress panel on the first progress event.
    ''' </summary>
    Private Sub OnMaxProgressValue(ByVal val As Int16)
        Try
            BeginInvoke(Sub()
                            pbarPluginUpdates.Maximum = val

                            If Not pnlProgress.Visible Then
                                pnlProgress.Visible = True
                            End If
                        End Sub)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the minimum, restarts the bar at 0 and makes sure the status panel is visible.
    ''' </summary>
    Private Sub OnMinProgressValue(ByVal val As Int16)
        Try
            BeginInvoke(Sub()
                            pbarPluginUpdates.Minimum = val
                            pbarPluginUpdates.Value = 0

                            If Not pnlStatus.Visible Then
                                pnlStatus.Visible = True
                            End If
                        End Sub)

        Catch ex As Exception
            Func.AppendFile(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Shows one step ahead of the reported value, capped at Maximum. With Maximum 10, val 3 shows
    ''' 4, val 9 shows 10, and val 10 or more also shows 10.
    ''' </summary>
    Private Sub OnProgressValue(ByVal val As Int16)
        Try
            BeginInvoke(Sub()
                            If val < pbarPluginUpdates.Maximum Then
                                pbarPluginUpdates.Value = val + 1
                                Application.DoEvents()
                            Else
                                pbarPluginUpdates.Value = pbarPluginUpdates.Maximum
                            End If
                        End Sub)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Completion of UpdateNow: it clears both flags, re-arranges the panels, notifies the host and
    ''' refreshes the version label.
    ''' </summary>
    Private Sub OnCompleted()
        Try
            BeginInvoke(Sub()
                            ShowDownload = False
                            NewVersionAvailable = False

                            ArrangeWidth()

                            Cursor = Cursors.Default

                            lnkUpdateNow.Visible = False

                            If Not btnDownload.Enabled Then
                                btnDownload.Enabled = True
                            End If

                            pnlProgress.Visible = False

                            gMain.MAIN_PLUGIN_HOST.RaiseNewVersionNotification()

                            ' ArrangeWidth's Reset hid the status panel, so it is shown again for
                            ' the "Done!" text.
                            pnlStatus.Visible = True
                            lblStatus.Text = "Done!"

                            SetVersion()
                        End Sub)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' For Version "1.2" the label reads "(V1.2)"; an empty version leaves the label unchanged.
    ''' </summary>
    Private Sub SetVersion()
        Dim version = PluginInfo.Version

        If Not String.IsNullOrEmpty(version) Then
            lblVersion.Text = String.Format("(V{0})", version)
        End If
    End Sub

    ''' <summary>
    ''' Completion of a first download: AddPlugin sets PluginID, so the following ArrangeWidth shows
    ''' the disable panel instead of the download or enable panel.
    ''' </summary>
    Private Sub OnDownloadCompleted()
        Try
            BeginInvoke(Sub()
                            'create a new plugin in the DB
                            AddPlugin()
                            ShowDownload = False

                            NewVersionAvailable = False
                            ArrangeWidth()
                            Cursor = Cursors.Default
                            lnkUpdateNow.Visible = False
                            btnDownload.Enabled = True
                            pnlProgress.Visible = False
                            gMain.MAIN_PLUGIN_HOST.RaiseNewVersionNotification()
                            ' Shown again after ArrangeWidth's Reset so the "Done!" text is
                            ' visible.
                            pnlStatus.Visible = True
                            lblStatus.Text = "Done!"

                            SetVersion()
                        End Sub)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub


    ''' <summary>
    ''' The notification icon simply mirrors NewVersionAvailable, so callers must set the flag
    ''' before calling this.
    ''' </summary>
    Private Sub TogglePluginNoitification()
        picPluginNotification.Visible = NewVersionAvailable
    End Sub

    Private Sub lnkURL_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkURL.LinkClicked
        ' OpenLink hands the URL to the desktop's opener (Process.Start with a URL throws under Mono).
        OpenLink(PluginInfo.URL)
    End Sub

    Private Sub PluginBox_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            ' Unsubscribes from NotificationChange and NewVersionAvailable so a disposed row no longer receives their calls.
            RemoveHandlers()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub
End Class
