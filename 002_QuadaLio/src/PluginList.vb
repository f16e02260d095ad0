' Lists the installed plugins and starts each plugin's module. On load, LoadPlugins reads the
' plugin folder and creates each plugin's information and module classes. Each module is
' initialised with the main plugin host and an ID taken from its file name. Each information
' object is matched by title against the plugins that gLS returns, and AddPlugin turns it into a
' sized PluginBox. gLS must already be assigned when the form loads, for example by
' OpenDBConnection, which picks the database provider from configuration.
Imports System.IO
Imports OM
Imports OM.Plugin
Imports OM.PluginService
Imports OM.OMLSDB
Imports OM.OMLSDB.DTO

Public Class PluginList

    Private Sub PluginList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' KeyPreview lets the form receive key events before its child controls do.
        Me.KeyPreview = True
        LoadPlugins()
    End Sub

    Private Sub LoadPlugins()
        ' One Try covers the whole loop, so an exception from any plugin skips every plugin after
        ' it and is only logged.
        Try
            Dim lst As List(Of PluginPathInfo) = PluginServices.ReadPlugins(PLUGIN_PATH)
            Dim iInfo As IPluginInformation
            Dim dbPlugins As List(Of Plugins) = gLS.GetPlugins()

            For Each pInfo As PluginPathInfo In lst
                iInfo = Nothing
                ' TryCast yields Nothing when the created object is not an IPluginInformation, and
                ' that plugin then gets no box in the list.
                iInfo = TryCast(PluginServices.CreateInstance(pInfo.AssemblyPath, pInfo.IInformationClassName), IPluginInformation)

                Dim filename As String = Path.GetFileNameWithoutExtension(pInfo.AssemblyPath)
                Dim iModule As IModule = Nothing
                ' The module is handled apart from the information object, so a plugin can start
                ' without being listed, or be listed without starting.
                iModule = TryCast(PluginServices.CreateInstance(pInfo.AssemblyPath, pInfo.IModuleClassName), IModule)
                If iModule IsNot Nothing Then
                    ' The ID comes from the assembly name without its extension, so "Sample.dll"
                    ' is looked up as "Sample".
                    iModule.Init(gMain.MAIN_PLUGIN_HOST, PluginHelper.GetPluginID(filename))
                    iModule.AddHandlers()
                    iModule = Nothing
                End If
                If iInfo IsNot Nothing Then
                    Dim pluginID As Long = 0
                    ' The first database row with an equal Title wins. With no match, pluginID
                    ' stays 0.
                    Dim p As Plugins = dbPlugins.Where(Function(u) u.Title = iInfo.Title).FirstOrDefault()
                    If p IsNot Nothing Then
                        pluginID = p.PluginID
                    End If
                    AddPlugin(pInfo, iInfo, pluginID)
                    iInfo = Nothing
                End If
            Next

        Catch ex As Exception
            AppendFile("LoadPlugins", ex)
        End Try
    End Sub

    Private Sub AddPlugin(ByVal pInfo As PluginPathInfo, ByVal iInfo As IPluginInformation, ByVal pluginID As Long)
        Try
            Dim pluginBox As New PluginBox

            pluginBox.PluginPathInfo = pInfo
            pluginBox.PluginInfo = iInfo
            pluginBox.PluginID = pluginID
            pluginBox.picLogo.Image = iInfo.Logo
            pluginBox.lblTitle.Text = iInfo.TitleWithCaption
            If Not String.IsNullOrEmpty(iInfo.Version) Then
                pluginBox.lblVersion.Text = (String.Format("(V{0})", iInfo.Version))
            End If

            ' Each label's height must be set here before it is added into the box height below.
            MeasureString(pluginBox.lblDescription, iInfo.Description)
            MeasureString(pluginBox.lnkURL, iInfo.URL)
            Dim urlHeight As Short = pluginBox.lnkURL.Height

            ' A plugin without a URL hides its link, which then adds nothing to the height.
            If String.IsNullOrEmpty(iInfo.URL) Then
                pluginBox.lnkURL.Visible = False
                urlHeight = 0
            End If

            ' With pnlTop 30, pnlBottom 20, title 20, description 40 and URL 15, the height is
            ' 30+20+20+40+15+10+5 = 140.
            Dim h As Short = pluginBox.pnlTop.Height + pluginBox.pnlBottom.Height + pluginBox.lblTitle.Height + pluginBox.lblDescription.Height + urlHeight + 10 + 5
            pluginBox.Height = h
            pluginBox.Dock = DockStyle.Top
            pnlPlugins.Controls.Add(pluginBox)
        Catch ex As Exception
            AppendFile("AddPlugin", ex)
        End Try
    End Sub

    Public Sub OpenDBConnection()
        Try
            Dim setup As New Provider.InstallService()
            ' A missing DatabaseType gives "D" (SQLite). Any value other than D, C or M falls
            ' through to MSSql.
            Select Case ConfigOpt.GetOption("DatabaseType", "D")
                Case "D"
                    'SQLite
                    setup.Initialize(Provider.ProviderEnum.SQLite)
                    gLS = New LSDb(Config.GetSQLitePath())
                Case "C"
                    'SQLCe
                    setup.Initialize(Provider.ProviderEnum.SQLCe)
                    gLS = New LSDb(Config.GetSqlCePath())
                Case "M"
                    'MySQL
                    setup.Initialize(Provider.ProviderEnum.MySql)
                    Dim conn As String = ConfigOpt.GetOption("MySQLConnection", "")
                    Dim db As String = ConfigOpt.GetOption("MySQLDatabase", "")
                    Dim uid As String = ConfigOpt.GetOption("MySQLUsername", "")
                    Dim pwd As String = DecryptStr(ConfigOpt.GetOption("MySQLPassw", ""), "OM")
                    ' "host:3306" gives host "host" and port "3306". "host" alone leaves the port
                    ' empty. Parts after a second colon are ignored.
                    Dim ip As String() = conn.Split(":"c)
                    Dim port As String = String.Empty
                    If ip.Length > 1 Then
                        port = ip(1)
                    End If
                    gLS = New LSDb(ip(0), port, db, uid, pwd)
                Case Else
                    'MSSql
                    setup.Initialize(Provider.ProviderEnum.MSSql)
                    Dim conn As String = ConfigOpt.GetOption("SQLConnection", "")
                    Dim db As String = ConfigOpt.GetOption("Database", "")
                    Dim uid As String = ConfigOpt.GetOption("Username", "")
                    Dim pwd As String = DecryptStr(ConfigOpt.GetOption("Passw", ""), "OM")
                    gLS = New LSDb(conn, db, uid, pwd)
            End Select
        Catch ex As Exception
            ' On failure, gLS keeps whatever value it had before.
            MsgBox("OpenDBConnection: " & ex.Message, MsgBoxStyle.Critical, "Server Manager")
        End Try
    End Sub

    ''' <summary>
    ''' Wraps the text at 495 pixels and rounds the height up to whole pixels. If anything fails,
    ''' the label is left unchanged.
    ''' </summary>
    Private Sub MeasureString(ByVal lbl As Label, ByVal s As String)
        Try
            Using g As Graphics = Me.CreateGraphics()
                Dim size As SizeF = g.MeasureString(s, lbl.Font, 495)
                lbl.Height = CInt(Math.Ceiling(size.Height))
                lbl.Text = s
            End Using
        Catch ex As Exception

        End Try
    End Sub

End Class
