Imports System.IO
Imports System.Reflection
Imports OM.Plugin

Namespace OM.PluginService
    Public Class PluginServices

        ''' <summary>
        ''' The plugin folder of the program that runs: "Plugins" beside it, the same folder as the
        ''' manager's PLUGIN_PATH.
        ''' </summary>
        Friend Shared ReadOnly Property PluginFolder As String
            Get
                Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Plugins")
            End Get
        End Property

        ''' <summary>
        ''' Each plugin lives in its own sub-folder of path. Every .dll there is loaded, and each one
        ''' that has a class implementing IPluginInformation is returned with the names of its plugin
        ''' classes. A missing folder gives an empty list.
        ''' </summary>
        Public Shared Function ReadPlugins(ByVal path As String) As List(Of PluginPathInfo)
            Dim plugins As New List(Of PluginPathInfo)
            If Not Directory.Exists(path) Then Return plugins

            For Each folder As String In Directory.GetDirectories(path)
                For Each file As String In Directory.GetFiles(folder, "*.dll")
                    Dim types As Type()
                    Try
                        types = Assembly.LoadFrom(file).GetTypes()
                    Catch ex As Exception
                        ' Not a .NET assembly, or one whose types cannot be loaded: not a plugin.
                        Continue For
                    End Try

                    Dim info As New PluginPathInfo With {
                        .AssemblyPath = IO.Path.GetFullPath(file),
                        .IInformationClassName = FindClass(types, GetType(IPluginInformation)),
                        .IModuleClassName = FindClass(types, GetType(IModule)),
                        .IDownloadModuleClassName = FindClass(types, GetType(IDownloadModule)),
                        .INotificationModuleClassName = FindClass(types, GetType(INotificationModule)),
                        .IConfigModuleClassName = FindClass(types, GetType(IConfigModule)),
                        .IPluginActionClassName = FindClass(types, GetType(IPluginAction)),
                        .IDisplayModuleClassName = FindClass(types, GetType(IDisplayModule)),
                        .ConfigurationClassName = FindClass(types, GetType(Configuration))
                    }
                    If info.IInformationClassName IsNot Nothing Then plugins.Add(info)
                Next
            Next

            Return plugins
        End Function

        ''' <summary>The full name of the first creatable class that implements or derives from contract.</summary>
        Private Shared Function FindClass(ByVal types As Type(), ByVal contract As Type) As String
            Dim found As Type = types.FirstOrDefault(Function(t) t.IsClass AndAlso Not t.IsAbstract AndAlso t IsNot contract AndAlso contract.IsAssignableFrom(t))
            Return If(found Is Nothing, Nothing, found.FullName)
        End Function

        ''' <summary>
        ''' A new instance of className from the assembly. Nothing when className is empty or the
        ''' assembly has no such class; an error of the class's constructor goes to the caller.
        ''' </summary>
        Public Shared Function CreateInstance(ByVal assemblyPath As String, ByVal className As String) As Object
            If String.IsNullOrEmpty(className) Then Return Nothing
            Dim type As Type = Assembly.LoadFrom(assemblyPath).GetType(className)
            If type Is Nothing Then Return Nothing
            Return Activator.CreateInstance(type)
        End Function
    End Class
End Namespace
