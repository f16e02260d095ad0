Imports Microsoft.Win32

''' <summary>
''' Makes the WebBrowser control of this program render in the mode of the installed Internet
''' Explorer instead of IE7: the per-user FEATURE_BROWSER_EMULATION value named after the exe.
''' </summary>
Public Class InternetExplorerBrowserEmulation

    Private Const BROWSER_EMULATION_KEY As String = "Software\Microsoft\Internet Explorer\Main\FeatureControl\FEATURE_BROWSER_EMULATION"
    Private Const IE_KEY As String = "Software\Microsoft\Internet Explorer"

    Public Shared Sub SetBrowserEmulationVersion()
        Try
            Dim value As Integer
            Select Case GetBrowserVersion()
                Case BrowserVersionEnum.Seven
                    value = 7000
                Case BrowserVersionEnum.Eight
                    value = 8000
                Case BrowserVersionEnum.Nine
                    value = 9000
                Case BrowserVersionEnum.Ten
                    value = 10000
                Case Else
                    value = 11001
            End Select

            Dim programName As String = IO.Path.GetFileName(Application.ExecutablePath)
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(BROWSER_EMULATION_KEY)
                If Not Object.Equals(key.GetValue(programName), value) Then
                    key.SetValue(programName, value, RegistryValueKind.DWord)
                End If
            End Using
        Catch ex As Exception
            Func.AppendFile("SetBrowserEmulationVersion", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The installed version from svcVersion (IE10 and later) or Version; 11 when none is recorded.
    ''' </summary>
    Private Shared Function GetBrowserVersion() As BrowserVersionEnum
        Try
            Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(IE_KEY)
                If key IsNot Nothing Then
                    Dim ver As String = CStr(key.GetValue("svcVersion", key.GetValue("Version", "")))
                    Dim major As Integer
                    If Integer.TryParse(ver.Split("."c)(0), major) AndAlso major >= 7 Then
                        Return CType(Math.Min(major, 11), BrowserVersionEnum)
                    End If
                End If
            End Using
        Catch ex As Exception
        End Try
        Return BrowserVersionEnum.EqualOrGreaterThanEleven
    End Function

End Class
