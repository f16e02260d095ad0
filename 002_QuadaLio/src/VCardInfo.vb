''' <summary>
''' Machine details from one vCard. Every field is text as received, and missing fields are empty.
''' </summary>
Public Class VCardInfo
  Public Displayname As String
  Public UserDomainname As String
  Public Username As String
  Public HostIP As String
  Public OS As String
  Public RAM As String
  Public Processor As String
  Public SystemDrive As String
  Public NoOfRunningProcess As String
  Public Version As String
  Public OSBit As String
  Public Role As String
End Class

''' <summary>
''' Vcard element names read by ReadVCardElement; they must match the names the sender uses.
''' </summary>
Public Class VCardKeys
  Public Const NICKNAME As String = "NICKNAME"
  Public Const USERNAME As String = "USERNAME"
  Public Const HOSTNAME As String = "HOSTNAME"
  Public Const HOSTIP As String = "HOSTIP"
  Public Const OS As String = "OS"
  Public Const RAM As String = "RAM"
  Public Const PROCESSOR As String = "PROCESSOR"
  Public Const OSBIT As String = "OSBIT"
  Public Const SYSTEMDRIVE As String = "SYSTEMDRIVE"
  Public Const RUNNINGPROCESS As String = "RUNNINGPROCESS"
  Public Const VERSION As String = "VERSION"
  Public Const ROLE As String = "ROLE"
End Class
