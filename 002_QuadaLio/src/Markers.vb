' Types the files name only in Imports statements (Main.4, Main.7, Main.8); nothing of them is used.

Public Class RESTfulClient
End Class

Public Class EncryptLegacyAccessKey
End Class

Public Class ClientCrashReportPopupForm
End Class

Public Class CentralAudit
End Class
