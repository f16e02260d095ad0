Imports System.Globalization

Public Module KeyValidationFunc

    ''' <summary>
    ''' Key of the date encryption; dates kept in the registry (trial start SST, last access EAT)
    ''' are not readable or editable as plain text.
    ''' </summary>
    Private Const DATE_KEY As String = "KVF-Sste-DEat"

    ''' <summary>
    ''' Encrypts the date's ticks; Decode gives the same date back.
    ''' </summary>
    Public Function Encode(ByVal d As Date) As String
        Return EncryptStr(d.Ticks.ToString(CultureInfo.InvariantCulture), DATE_KEY)
    End Function

    ''' <summary>
    ''' Text that was not made by Encode (empty, edited, foreign) gives Date.MinValue, which the
    ''' trial check treats as inconsistent stored dates.
    ''' </summary>
    Public Function Decode(ByVal s As String) As Date
        Dim ticks As Long
        If Long.TryParse(DecryptStr(s, DATE_KEY), NumberStyles.None, CultureInfo.InvariantCulture, ticks) AndAlso ticks <= Date.MaxValue.Ticks Then
            Return New Date(ticks)
        End If
        Return Date.MinValue
    End Function

    ''' <summary>
    ''' Pre-check of a paid key (OUMS/OUMP) before OMNewPerpetual/AnnualKeyValidation rebuild it.
    ''' The key scheme's own check is not part of the program's files, so no key can be verified
    ''' here and every key is refused: the licence check stays in force.
    ''' </summary>
    Public Function IsValidKey(ByVal key As String) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Pre-check of an "OM-TRIAL" key before OMNewTrialKeyValidation rebuilds it. As with
    ''' IsValidKey, the scheme's check is not available, so every key is refused.
    ''' </summary>
    Public Function IsValidTrialKey(ByVal key As String) As Boolean
        Return False
    End Function

End Module
