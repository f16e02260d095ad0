' Scans the plugin directory, matches each plugin assembly to the plugins registered in the
' database by title, and asks the matched plugins' modules about required services, available
' updates and the drive URL. Each scan reads plugin paths through PluginServices.ReadPlugins and
' loads the plugin information class. It keeps that plugin only if gLS.GetPlugins holds an entry
' with the same title, and then creates further module instances from the same assembly. Before a
' module is queried, the plugin's IModule class is initialized with the main plugin host and an ID
' that GetPluginID derives from the assembly file name. Exceptions are logged through AppendFile
' and swallowed, so callers receive whatever was gathered or the type's default value.
Imports OM.OMLS.DL
Imports OM.OMLSDB.DTO
Imports OM.OMCommon.Func
Imports OM.PluginService
Imports OM.Plugin
Imports OM.OMLS.BL
Imports OM.OMLSDB.DAO
Imports OM.OMCommon
Public Class PluginHelper
    ''' <summary>
    ''' The ByRef flags are only ever set to True, never reset, so callers must pass them in as
    ''' False. A flag ends True if any matched download module needs that service.
    ''' </summary>
    Public Shared Sub NeededPluginsServices(ByRef isApache As Boolean, ByRef isMySQL As Boolean, ByRef isObo As Boolean)
        Try

            ''boľ nájsť pluginy z adresáru s pluginmi
            Dim pluginPaths = PluginServices.ReadPlugins(modCommon.PLUGIN_PATH)

            ' These are the plugins recorded in the database. A directory plugin counts only if
            ' its information title equals one of their titles.
            Dim plugins = gLS.GetPlugins

            Dim pluginInfo As IPluginInformation
            ' Only plugins that declare a download module class are considered here, so
            ' notification-only plugins are skipped.
            For Each pluginPath As PluginPathInfo In pluginPaths
                ' downloader and notificator
                If Not String.IsNullOrEmpty(pluginPath.IDownloadModuleClassName) Then

                    ''získame informácNe o module
                    pluginInfo = Nothing
                    pluginInfo = TryCast(PluginServices.CreateInstance(pluginPath.AssemblyPath, pluginPath.IInformationClassName), IPluginInformation)
                    If pluginInfo IsNot Nothing Then

                        ''pozrieme sa či je pre daný modul alespoň jedno jeho zapnutie v DB
                        ''downloader, notificator
                        If (From p As Plugins In plugins Where p.Title = pluginInfo.Title).FirstOrDefault IsNot Nothing Then
                            Dim IModule As OM.Plugin.IModule = Nothing
                            IModule = TryCast(PluginServices.CreateInstance(pluginPath.AssemblyPath, pluginPath.IModuleClassName), OM.Plugin.IModule)
                            If IModule IsNot Nothing Then
                                ' The ID comes from the assembly file name without its extension,
                                ' the same derivation IsPluginEnabled applies to database paths.
                                IModule.Init(modCommon.gMain.MAIN_PLUGIN_HOST, GetPluginID(IO.Path.GetFileNameWithoutExtension(pluginPath.AssemblyPath)))
                                IModule = Nothing
                            End If

                            ''downloader, notificator
                            If Not String.IsNullOrEmpty(pluginPath.IDownloadModuleClassName) Then
                                Dim dModule As IDownloadModule = Nothing
                                dModule = TryCast(PluginServices.CreateInstance(pluginPath.AssemblyPath, pluginPath.IDownloadModuleClassName), IDownloadModule)
                                ' When the download module class cannot be created or cast, the
                                ' loop moves on to the next plugin and leaves the flags unchanged.
                                If dModule Is Nothing Then Continue For
                                If dModule.NeedApache Then isApache = True
                                If dModule.NeedMySQL Then isMySQL = True
                                If dModule.NeedObo Then isObo = True
                            End If
                        End If

                        pluginInfo = Nothing
                    End If
                End If


            Next
        Catch ex As Exception
            ' Flags already set to True before the exception stay set for the caller.
            AppendFile("NeededPluginsServices", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True as soon as one matched download or notification module reports a newer version,
    ''' so later plugins are neither initialized nor checked. Reaching the end of the loop, or an
    ''' exception, yields the Boolean default False.
    ''' </summary>
    Public Shared Function CheckNewVersionAvailable() As Boolean
        Try

            ''boľ nájsť pluginy z adresáru s pluginmi
            Dim pluginPaths = PluginServices.ReadPlugins(modCommon.PLUGIN_PATH)

            Dim plugins = gLS.GetPlugins
            Dim pluginInfo As IPluginInformation
            For Each pluginPath As PluginPathInfo In pluginPaths
                ' downloader and notificator
                If Not String.IsNullOrEmpty(pluginPath.IDownloadModuleClassName) OrElse Not String.IsNullOrEmpty(pluginPath.INotificationModuleClassName) Then

                    ''získame informácNe o module
                    pluginInfo = Nothing
                    pluginInfo = TryCast(PluginServices.CreateInstance(pluginPath.AssemblyPath, pluginPath.IInformationClassName), IPluginInformation)
                    If pluginInfo IsNot Nothing Then

                        ''pozrieme sa či je pre daný modul alespoň jedno jeho zapnutie v DB
                        ''downloader, notificator
                        If (From p As Plugins In plugins Where p.Title = pluginInfo.Title).FirstOrDefault IsNot Nothing Then

                            Dim IModule As OM.Plugin.IModule = Nothing
                            IModule = TryCast(PluginServices.CreateInstance(pluginPath.AssemblyPath, pluginPath.IModuleClassName), OM.Plugin.IModule)
                            If IModule IsNot Nothing Then
                                IModule.Init(modCommon.gMain.MAIN_PLUGIN_HOST, GetPluginID(IO.Path.GetFileNameWithoutExtension(pluginPath.AssemblyPath)))
                                IModule = Nothing
                            End If

                            ''stiahnuť info download
                            Dim dModule As IDownloadModule = Nothing
                            dModule = TryCast(PluginServices.CreateInstance(pluginPath.AssemblyPath, pluginPath.IDownloadModuleClassName), IDownloadModule)
                            If dModule IsNot Nothing Then
                                ' The download module of a plugin is asked before its notification
                                ' module.
                                If dModule.NewVersionAvailable Then Return True
                            End If

                            ''ak treba stiahnuť verziu
                            Dim nModule As INotificationModule = Nothing
                            nModule = TryCast(PluginServices.CreateInstance(pluginPath.AssemblyPath, pluginPath.INotificationModuleClassName), INotificationModule)
                            If nModule IsNot Nothing Then
                                If nModule.NewVersionAvailable Then Return True
                            End If
                        End If

                        pluginInfo = Nothing
                    End If
                End If


            Next
        Catch ex As Exception
            AppendFile("CheckNewVersionAvailable", ex)
        End Try
    End Function


    ''' <summary>
    ''' Returns the URL from the display module of the first registered plugin whose assembly file
    ''' is named OM.Drive. The result is an empty string when none matches and Nothing if an
    ''' exception occurs.
    ''' </summary>
    Public Shared Function GetDrivePath() As String
        Try

            ''boľ nájsť pluginy z adresáru s pluginmi
            Dim pluginPaths = PluginServices.ReadPlugins(modCommon.PLUGIN_PATH)


            Dim pluginInfo As IPluginInformation
            Dim url = String.Empty
            Dim plugins = gLS.GetPlugins
            For Each pluginPath As PluginPathInfo In pluginPaths
                pluginInfo = Nothing
                pluginInfo = TryCast(PluginServices.CreateInstance(pluginPath.AssemblyPath, pluginPath.IInformationClassName), IPluginInformation)
                If pluginInfo IsNot Nothing Then
                    If (From p As Plugins In plugins Where p.Title = pluginInfo.Title).FirstOrDefault IsNot Nothing Then
                        Dim assemblyName = IO.Path.GetFileNameWithoutExtension(pluginPath.AssemblyPath)
                        ' Matches on the file name without extension, e.g. OM.Drive.dll passes
                        ' while OM.DriveX.dll is skipped before any display module is created.
                        If assemblyName <> "OM.Drive" Then Continue For
                        Dim pluginID = GetPluginID(assemblyName)
                        Dim dModule As IDisplayModule = Nothing
                        dModule = TryCast(PluginServices.CreateInstance(pluginPath.AssemblyPath, pluginPath.IDisplayModuleClassName), IDisplayModule)
                        If dModule IsNot Nothing Then
                            url = dModule.GetDetails.URL
                            dModule = Nothing
                            ' Stops at the first display module that could be created, so only one
                            ' URL is ever returned.
                            Exit For
                        End If
                    End If
                    pluginInfo = Nothing
                End If

            Next
            Return url
        Catch ex As Exception
            AppendFile("GetDrivePath", ex)
        End Try
    End Function
    ''' <summary>
    ''' Works only from database entries, without loading any assembly. For example, a PhysicalPath
    ''' ending in OM.Drive.dll gives "OM.Drive", and its GetPluginID result is compared with pID.
    ''' Returns False when nothing matches and also after an exception.
    ''' </summary>
    Public Shared Function IsPluginEnabled(pID As String) As Boolean
        Try


            Dim plugins = gLS.GetPlugins
            For Each pl In plugins
                If GetPluginID(IO.Path.GetFileNameWithoutExtension(pl.PhysicalPath)) = pID Then Return True
            Next
            Return False
        Catch ex As Exception
            OM.OMCommon.Func.AppendFile(ex)
        End Try
    End Function

    ''' <summary>
    ''' Each of these three wrappers runs a full scan through NeededPluginsServices, initializing
    ''' the matched modules again, and discards two of the three flags. A caller needing several
    ''' flags can call NeededPluginsServices once instead.
    ''' </summary>
    Public Shared Function NeedApacheService() As Boolean
        Dim isApache As Boolean = False
        Dim isMySQL As Boolean = False
        Dim isObo As Boolean = False
        ' The locals start as False, as NeededPluginsServices requires, because it only ever sets
        ' them to True.
        Call NeededPluginsServices(isApache, isMySQL, isObo)
        Return isApache
    End Function

    Public Shared Function NeedMySQLService() As Boolean
        Dim isApache As Boolean = False
        Dim isMySQL As Boolean = False
        Dim isObo As Boolean = False
        Call NeededPluginsServices(isApache, isMySQL, isObo)
        Return isMySQL
    End Function

    Public Shared Function NeedOboService() As Boolean
        Dim isApache As Boolean = False
        Dim isMySQL As Boolean = False
        Dim isObo As Boolean = False
        Call NeededPluginsServices(isApache, isMySQL, isObo)
        Return isObo
    End Function

    ''' <summary>
    ''' The plugin ID is the assembly name encrypted with a fixed key. IsPluginEnabled and module
    ''' initialization rely on the same name producing IDs that compare equal.
    ''' </summary>
    Public Shared Function GetPluginID(pluginName As String) As String
Return OM.OMCommon.Func.Encrypt(pluginName, "ENCRYPTION_KEY_PLACEHOLDER")
    End Function
End Class
