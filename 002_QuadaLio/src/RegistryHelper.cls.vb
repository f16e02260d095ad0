Imports System.Data
Imports LANSnifferCommands
Imports System.Web
Imports Microsoft.Win32
Imports OM.PC
Imports OM.Model
Imports OM.IEWebBrowser
Imports OM.OMCommon
Imports System.Data.SqlClient
Imports OM.EMConfigOptClient

Friend NotInheritable Class RegistrySection

    Public Const Screen As String = "Screen"
    Public Const Settings As String = "Settings"

End Class

Friend NotInheritable Class RegistryKeyword

    Public Shared Property OUTPUTMESSENGER As String = "OUTPUTMESSENGERSERVERMANAGER"


    Public Shared Property MainWidth As String = "WIDTH" ' MAIN_WIDTH
    Public Shared Property MainHeight As String = "HEIGHt" ' MAIN_HEIGHt
    Public Shared Property MainLocationX As String = "LOCATIONX" 'MAIN_LOCATIONX
    Public Shared Property MainLocationY As String = "LOCATIONY" 'MAIN_LOCATIONY

    Public Shared Property IS_MAXIMIZED As String = "MAXIMIZED"
    Public Shared Property ROWS As String = "ROWS"

End Class

Friend NotInheritable Class RegistryHelper

    Private Shared _currentUserRegKey As String = "SOFTWARE\vb and vba program settings"

    Private Shared _outputmessengerRegKey As String = "SOFTWARE\vb and vba program settings\" & RegistryKeyword.OUTPUTMESSENGER


    Public Shared Sub Init()
        Try

            MoveToSectionRegistry()

        Catch ex As Exception
            AppendFile("RegistryHelper-Init: " & ex.Message)
        End Try
    End Sub

    Private Shared Sub MoveToSectionRegistry()
        Try

            Dim width As String = GetValue(RegistryKeyword.MainWidth)
            Dim height As String = GetValue(RegistryKeyword.MainHeight)
            Dim mainLocationX As String = GetValue(RegistryKeyword.MainLocationX)
            Dim mainLocationY As String = GetValue(RegistryKeyword.MainLocationY)


            If String.IsNullOrEmpty(width) = False Then
                SetValue(RegistrySection.Screen, RegistryKeyword.MainWidth, width)
            End If

            If String.IsNullOrEmpty(height) = False Then
                SetValue(RegistrySection.Screen, RegistryKeyword.MainHeight, height)
            End If

            If String.IsNullOrEmpty(mainLocationX) = False Then
                SetValue(RegistrySection.Screen, RegistryKeyword.MainLocationX, mainLocationX)
            End If

            If String.IsNullOrEmpty(mainLocationY) = False Then
                SetValue(RegistrySection.Screen, RegistryKeyword.MainLocationY, mainLocationY)
            End If


            DeleteValue(RegistryKeyword.MainWidth)
            DeleteValue(RegistryKeyword.MainHeight)
            DeleteValue(RegistryKeyword.MainLocationX)
            DeleteValue(RegistryKeyword.MainLocationY)

        Catch ex As Exception
            AppendFile("RegistryHelper-Init: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Retrieves the given value from the Registry
    ''' </summary>
    ''' <param name="registryEnum">Specifies the registry table to be used.</param>
    ''' <param name="name">Specifies the key name.</param>
    ''' <returns>Returns the key name's value. Returns NULL if error.</returns>
    Public Shared Function [GetValue](registryEnum As RegistryEnum, name As [String]) As [Object]
        Try

            Dim regKey As String = GetRegistryKey(registryEnum)

            Using registry As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(regKey, True)

                Return registry.GetValue(name)
            End Using

        Catch ex As Exception
        End Try

    End Function

    Public Shared Function [GetValue](name As [String]) As [Object]
        Try

            Using registry As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(_outputmessengerRegKey, True)

                Return registry.GetValue(name)
            End Using

        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Retrieves the given value from the Registry
    ''' </summary>
    ''' <param name="regSection">Specifies the registry table to be used.</param>
    ''' <param name="name">Specifies the key name.</param>
    ''' <returns>Returns the key name's value. Returns NULL if error.</returns>
    Public Shared Function [GetValue](ByVal regSection As String, name As [String]) As [Object]
        Try

            Return GetSetting(RegistryKeyword.OUTPUTMESSENGER, regSection, name, "").ToString()

        Catch Ex As Exception
        End Try
    End Function

    Public Shared Function ExGetValue(name As [String], defaultValue As [Object]) As [Object]
        Try

            Using registry As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(_outputmessengerRegKey, True)

                Return registry.GetValue(name, defaultValue)
            End Using

        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Retrieves the given value from the Registry
    ''' </summary>
    ''' <param name="regSection">Specifies the registry table to be used.</param>
    ''' <param name="name">Specifies the key name.</param>
    ''' <returns>Returns the key name's value. Returns NULL if error.</returns>
    Public Shared Function [GetValue](ByVal regSection As String, name As [String], defaultValue As Object) As [Object]
        Try

            Return GetSetting(RegistryKeyword.OUTPUTMESSENGER, regSection, name, defaultValue).ToString()
        Catch Ex As Exception
        End Try
    End Function

    Public Shared Function [SetValue](registryEnum As RegistryEnum, name As [String], value As [Object]) As [Object]
        Try

            Dim regKey As String = GetRegistryKey(registryEnum)
            Using registry As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(regKey, True)

                registry.SetValue(name, value)
            End Using
        Catch ex As Exception
        End Try

    End Function

    Public Shared Sub [SetValue](ByVal regSection As String, name As [String], value As [Object])
        Try

            SaveSetting(RegistryKeyword.OUTPUTMESSENGER, regSection, name, value)
        Catch Ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the given value from the Registry
    ''' </summary>
    ''' <param name="registryEnum">Specifies the registry table to be used.</param>
    ''' <param name="name">Specifies the key name.</param>
    Public Shared Sub DeleteValue(registryEnum As RegistryEnum, name As String, Optional throwOnMissingValue As Boolean = False)
        Try

            Dim regKey As String = GetRegistryKey(registryEnum)
            Using registry As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(regKey, True)

                registry.DeleteValue(name, throwOnMissingValue)
            End Using
        Catch
        End Try
    End Sub

    Public Shared Sub DeleteValue(name As String)
        Try

            Using registry As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(_outputmessengerRegKey, True)

                registry.DeleteValue(name, False)
            End Using

        Catch
        End Try
    End Sub

    Public Shared Sub DeleteValue(ByVal regSection As String, name As String)
        Try

            DeleteSetting(RegistryKeyword.OUTPUTMESSENGER, regSection, name)
        Catch Ex As Exception
        End Try
    End Sub

    Private Shared Function GetRegistryKey(registryEnum As RegistryEnum) As String
        Try

            Return _outputmessengerRegKey
        Catch
        End Try
    End Function


    ''' <summary>
    ''' Reads the given value from the Registry
    ''' </summary>
    ''' <param name="Value">Specifies the key name and location.</param>
    ''' <returns>Returns the key value's data. Returns NULL if error.</returns>
    Public Shared Function ReadKey(ByVal Value As String) As String
        On Error Resume Next

        ReadKey = CreateObject("wscript.shell").regread(Value)

    End Function

    Public Overloads Shared Sub WebBrowserVersionEmulation()
        Try

            InternetExplorerBrowserEmulation.SetBrowserEmulationVersion()
        Catch Ex As Exception
        End Try
    End Sub

End Class
