' Types the files name only in Imports statements (Main.ServiceControlAndChatRooms, Main.SaveConfiguration, Main.LicenseAndNavigation); nothing of them is used.

Public Class RESTfulClient
End Class

Public Class EncryptLegacyAccessKey
End Class

Public Class ClientCrashReportPopupForm
End Class

Public Class CentralAudit
End Class
