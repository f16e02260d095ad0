''' <summary>
''' Holds one device's details as display strings, with flags for kept sign-in and current activity,
''' plus the numeric DeviceInfoID.
''' </summary>
Public Class DeviceInfoDetails
    Public Device As String = String.Empty
    Public UserName As String = String.Empty
    Public HostName As String = String.Empty
    Public OS As String = String.Empty
    Public Processor As String = String.Empty
    Public Version As String = String.Empty
    Public IP As String = String.Empty
    Public LastLoggedIn As String = String.Empty
    Public IsKeepMeSignedIn As Boolean
    Public IsActiveNow As Boolean
    Public DeviceInfoID As Long
End Class
