''' <summary>
''' Validator of the older keys starting with "OMS" and of keys with no known prefix (Main.6/8/10).
''' The key scheme of this format is not part of the program's files, so no key can be
''' verified: every key is refused (IsRegistrationValid False, CheckExpired True), no key is made
''' and nothing is decoded from a key.
''' </summary>
Public Class OMProKeyValidation
    Implements ILSKeyValidation

    Public Property ErrorMessage As String = String.Empty Implements ILSKeyValidation.ErrorMessage
    Public Property AlertMessage As String = String.Empty Implements ILSKeyValidation.AlertMessage
    Public Property RemainingDays As Long Implements ILSKeyValidation.RemainingDays
    Public Property BuildDate As Date Implements ILSKeyValidation.BuildDate
    Public Property IsExpired As Boolean Implements ILSKeyValidation.IsExpired
    Public Property StartDate As Date Implements ILSKeyValidation.StartDate
    Public Property EndDate As Date Implements ILSKeyValidation.EndDate
    Public Property Licences As Long Implements ILSKeyValidation.Licences
    Public Property PurchaseID As Long Implements ILSKeyValidation.PurchaseID
    Public Property Version As Integer Implements ILSKeyValidation.Version

    Public Sub New()
    End Sub

    ''' <summary>The message its callers show for a refused key.</summary>
    Protected Overridable ReadOnly Property RefusalMessage As String
        Get
            Return "Invalid Server Registration Key!"
        End Get
    End Property

    Public Function GetKey(pCompanyName As String, pStartDate As String, pEndDate As String, pLicences As Long, pPurchaseid As Long, pVersion As Integer) As String Implements ILSKeyValidation.GetKey
        Return String.Empty
    End Function

    Public Function IsRegistrationValid(pCompanyName As String, pRegId As String) As Boolean Implements ILSKeyValidation.IsRegistrationValid
        AlertMessage = String.Empty
        ErrorMessage = RefusalMessage
        Return False
    End Function

    Public Function GetLicense(pDateKey As String) As Long Implements ILSKeyValidation.GetLicense
        Return 0
    End Function

    Public Function GetVersion(pDateKey As String) As Integer Implements ILSKeyValidation.GetVersion
        Return 0
    End Function

    ''' <summary>
    ''' No date can be read from the key: 1900-01-01, a date long past.
    ''' </summary>
    Public Function GetExpireDate(pRegId As String) As Date Implements ILSKeyValidation.GetExpireDate
        Return New Date(1900, 1, 1)
    End Function

    Public Function CheckExpired(pRegID As String) As Boolean Implements ILSKeyValidation.CheckExpired
        Return True
    End Function

    Public Function GetRegistrationInfo(pRegID As String) As String Implements ILSKeyValidation.GetRegistrationInfo
        Return String.Empty
    End Function

End Class
