''' <summary>
''' Validator of the older trial keys starting with "TRIAL" (Main.6/Main.8). Its key scheme is not in the
''' files, so it refuses every key as OMProKeyValidation does, with the trial key's message.
''' </summary>
Public Class OMTrialKeyValidation
    Inherits OMProKeyValidation

    Protected Overrides ReadOnly Property RefusalMessage As String
        Get
            Return "Invalid Server Trial Registration Key!"
        End Get
    End Property

End Class
