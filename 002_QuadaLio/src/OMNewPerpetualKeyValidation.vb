Imports System.Text
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

''' <summary>
''' Builds and checks registration keys that carry a start date, a licence count, a version and an
''' optional purchase ID, each digit written with a per-company symbol alphabet and followed by a
''' checksum symbol string. The constructor picks the alphabet, prefix and token from an embedded
''' resource, so it must run before any key is made or read. GetDateAndLicenceKey writes the data
''' fields, GenRegistrationKey adds the checksum, and GetDateSettings, GetLicense and GetVersion
''' read the fields back by position. IsRegistrationValid rebuilds the checksum from the decoded
''' fields, compares it with the key's tail, and then applies date, registry and build-date checks.
''' </summary>
Public Class OMNewPerpetualKeyValidation
    Implements ILSKeyValidation

    ''' <summary>
    ''' Symbols for the digits 0 to 9, indexed by the digit; the decoders match one key character
    ''' per digit, so only one-character entries can be found.
    ''' </summary>
    Private mDays() As String = New String(9) {}
    ''' <summary>
    ''' Month symbols; only indexes 1 to 12 are read or written, as the month number.
    ''' </summary>
    Private mMonths() As String = New String(12) {}
    ''' <summary>
    ''' Largest number of years ahead of today that a key's start date may be before
    ''' IsRegistrationValid rejects it.
    ''' </summary>
    Private _maxLimitInYears As Short = 5
    ''' <summary>
    ''' Appended to the company name and data fields before the checksum is summed, so the same
    ''' fields give different checksums under different tokens.
    ''' </summary>
    Private _token As String
    ''' <summary>
    ''' Added to the licence count when the checksum is scaled in GenRegistrationKey.
    ''' </summary>
    Private _licenseExtra As Short
    ''' <summary>
    ''' Put in front of displayed keys by GenRegistrationKey.
    ''' </summary>
    Private _prefix As String
    ''' <summary>
    ''' Base position of the checksum inside a dash-free key; IsRegistrationValid adds the digit
    ''' counts of the licence, version and purchase ID to it.
    ''' </summary>
    Private _startIndx As Short

    Private _errorMessage As String = String.Empty
    Private _alertMessage As String = String.Empty

    Public Property ErrorMessage As String Implements QuadaLio.ILSKeyValidation.ErrorMessage
        Get
            Return _errorMessage
        End Get
        Set(ByVal value As String)

            _errorMessage = value
        End Set
    End Property

    Public Property AlertMessage As String Implements QuadaLio.ILSKeyValidation.AlertMessage
        Get
            Return _alertMessage
        End Get
        Set(ByVal value As String)
            _alertMessage = value
        End Set
    End Property

    Private _remainingDays As Long
    Private _isExpired As Boolean

    Public Property RemainingDays As Long Implements ILSKeyValidation.RemainingDays
        Get
            Return _remainingDays
        End Get
        Set(ByVal value As Long)
            _remainingDays = value
        End Set
    End Property

    Public Property BuildDate As Date Implements ILSKeyValidation.BuildDate

    Public Property IsExpired As Boolean Implements ILSKeyValidation.IsExpired
        Get
            Return _isExpired
        End Get
        Set(ByVal value As Boolean)
            _isExpired = value
        End Set
    End Property
    ''' <summary>
    ''' Registration Start Date
    ''' </summary>
    Public Property StartDate As Date Implements ILSKeyValidation.StartDate

    ''' <summary>
    ''' Registration End Date
    ''' </summary>
    Public Property EndDate As Date Implements ILSKeyValidation.EndDate
    Public Property Licences As Long Implements ILSKeyValidation.Licences

    Public Property PurchaseID As Long Implements ILSKeyValidation.PurchaseID

    Public Property Version As Integer Implements ILSKeyValidation.Version


    ''' <summary>
    ''' Trims the company name and takes its length modulo 6 to choose one of the
    ''' semicolon-separated key sets in the resource. For example, a 14-character name picks set 2.
    ''' On any failure the error is logged and the fields stay at their defaults, so later encoding
    ''' or decoding fails or matches nothing.
    ''' </summary>
    Public Sub New(ByVal pCompanyName As String)
        Try
            Dim pKeyIndx As Short = pCompanyName.Trim.Length Mod 6

            Dim mainDetails() As String = Split(My.Resources.Perpetual, "^^")
            Dim prfDetails() As String = Split(mainDetails(0), "||")
            ' The key set supplies the digit symbols, the month symbols and the token, separated
            ' by "||".
            Dim keyDetails() As String = Split(Split(mainDetails(1), ";")(pKeyIndx), "||")
            mDays = Split(keyDetails(0), ",")
            mMonths = Split(keyDetails(1), ",")
            _prefix = prfDetails(0)
            ' A non-numeric entry leaves the value at 0, because TryParse stores 0 when it fails.
            Short.TryParse(prfDetails(1), _licenseExtra)
            Short.TryParse(prfDetails(2), _startIndx)
            _token = keyDetails(2)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns either the full displayable key, with prefix, data fields, checksum and dashes, or,
    ''' when pDisplay is False, the checksum symbols alone for comparison. Any error is rethrown
    ''' with this method's tag.
    ''' </summary>
    Private Function GenRegistrationKey(ByVal pCompanyName As String _
                                  , ByVal pDate As String _
                                  , ByVal pLicences As Long _
                                  , ByVal pPurchaseid As Long _
                                  , ByVal pVersion As Integer _
                                  , Optional ByVal pDisplay As Boolean = True) As String

        Dim mOutPutKey As String = String.Empty

        Dim i As Integer
        Dim mDigit As Double
        Dim mEncrWord As String
        Dim mTempKey As String = String.Empty

        Try

            mTempKey = GetDateAndLicenceKey(pDate, pLicences, pPurchaseid, pVersion)

            ' The data fields are kept before mTempKey is reused for the checksum text.
            If pDisplay Then
                mOutPutKey = mTempKey
            End If

            'Convert all characters to upper case
            mTempKey = (CTrim(pCompanyName) & mTempKey & _token).ToUpperInvariant()

            'Asc()      :   Returns an Integer representing the character code 
            '               corresponding to the first letter in the string  
            For i = 1 To Len(mTempKey)
                ' Position and character code are joined as text and not added; for example, "A"
                ' (code 65) at position 3 adds 365. Uppercasing first makes the sum ignore case.
                mDigit = mDigit + Val(i & Asc(Mid(mTempKey, i, 1)))
            Next
            'Reinitialize the key to a blank string
            mTempKey = ""
            ' Scaling by licences plus the extra and by version ties the checksum to those fields.
            ' A version of 0 makes the product 0.
            mDigit = mDigit * (pLicences + _licenseExtra) * pVersion

            ' Str puts a leading space before positive numbers, so Trim leaves only the digit
            ' characters that the loop maps through mDays.
            mEncrWord = Trim(Str(mDigit))
            ' Encode each digit of the checksum
            For i = 1 To Len(mEncrWord)
                mTempKey = mTempKey & mDays(CInt(Mid(mEncrWord, i, 1)))
            Next

        Catch ex As Exception
            Throw New Exception("*** Error in LSProGenRegistrationKey: " & ex.Message)
        End Try

        If pDisplay Then
            ' The result is split after the 4th and 9th characters; for example, "ABCDEFGHIJK"
            ' becomes "ABCD-EFGHI-JK".
            mOutPutKey = _prefix & mOutPutKey & mTempKey
            ' 1234-12345-67890
            mOutPutKey = Mid(mOutPutKey, 1, 4) & "-" & Mid(mOutPutKey, 5, 5) & "-" & Mid(mOutPutKey, 10)
        Else
            ' The checksum alone lets IsRegistrationValid compare it with the tail of a key the
            ' user entered.
            mOutPutKey = mTempKey
        End If

        Return mOutPutKey

    End Function

    ''' <summary>
    ''' Only the start date is encoded; pEndDate is not read. pStartDate must be eight digits in
    ''' ddMMyyyy order. Errors are logged and Nothing is returned.
    ''' </summary>
    Public Function GetKey(pCompanyName As String, pStartDate As String, pEndDate As String, pLicences As Long, pPurchaseid As Long, pVersion As Integer) As String Implements QuadaLio.ILSKeyValidation.GetKey
        Dim pGResKey As String = Nothing
        Try
            pGResKey = GenRegistrationKey(CTrim(pCompanyName), pStartDate, pLicences, pPurchaseid, pVersion)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
        Return pGResKey
    End Function

    ''' <summary>
    ''' Decodes the fields from the key, rebuilds the checksum for this company, and accepts the key
    ''' only if the checksum matches and the later checks pass. Failures leave a reason in
    ''' ErrorMessage, or a generic one is set at the end.
    ''' </summary>
    Public Function IsRegistrationValid(ByVal pCompanyName As String, ByVal pRegId As String) As Boolean Implements ILSKeyValidation.IsRegistrationValid
        Dim pDay As String = String.Empty

        Dim pMonth As String = String.Empty

        Dim pLicences As Long
        Dim pPurchaseID As Long
        Dim pVersion As Integer

        Dim pOrgRegKey As String
        Dim pLics As String
        Dim pCmpKey As String
        Dim pIsValid As Boolean = False
        Dim pYear As String = String.Empty

        Try
            _errorMessage = String.Empty
            _alertMessage = String.Empty

            ' Both messages are cleared first so that the fallback message at the end only appears
            ' when no check set its own.
            If KeyValidationFunc.IsValidKey(pRegId) Then

                ' Dashes are removed so that character positions match those written by
                ' GenRegistrationKey; Mid from 5 skips the first four characters before decoding.
                pRegId = CTrim(Replace(pRegId, "-", ""))

                ' GetDateSettings appends to the strings passed in, so they must start empty.
                GetDateSettings(Mid(pRegId, 5), pDay, pMonth, pLicences, pPurchaseID, pVersion, pYear)

                If IsNumeric(pDay) AndAlso IsNumeric(pMonth) AndAlso IsNumeric(pLicences) AndAlso IsNumeric(pPurchaseID) AndAlso IsNumeric(pVersion) AndAlso IsNumeric(pYear) Then


                    pLics = Trim(Str(pPurchaseID))

                    ' Day, month and year are rejoined in the same ddMMyyyy order that
                    ' GetDateAndLicenceKey reads.
                    pOrgRegKey = GenRegistrationKey(CTrim(pCompanyName), pDay & pMonth & pYear, pLicences, pPurchaseID, pVersion, False)


                    If pOrgRegKey <> "" Then
                        ' Everything from this position onward is treated as the checksum. For
                        ' example, with 25 licences, version 3 and purchase ID 1001, the offset
                        ' grows by 2 + 1 + 4.
                        pCmpKey = Mid(pRegId, _startIndx + CStr(pLicences).Length + CStr(pVersion).Length + pLics.Length)
                        If pOrgRegKey.ToUpperInvariant = pCmpKey.ToUpperInvariant Then
                            pIsValid = True
                            Dim Rk As RegistryKey
                            Dim sLastAccessTime As String = String.Empty
                            Dim lValidToUseSTF As Boolean = True
                            ' The decoded start date is used for both StartDate and EndDate.
                            Dim lAllowedDt As Date = New DateTime(CInt(pYear), CInt(pMonth), CInt(pDay))
                            Dim lExpriyDt As Date = DateAdd(DateInterval.Year, _maxLimitInYears, Now.Date)
                            StartDate = lAllowedDt
                            EndDate = lAllowedDt
                            Licences = pLicences
                            PurchaseID = pPurchaseID
                            Version = pVersion

                            ' The result is positive when the start date lies beyond today plus
                            ' the allowed years. For example, a start date two days past that
                            ' limit gives 2 and is rejected, while one day past gives 1 and is
                            ' still accepted.
                            Dim Days As Long = DateDiff(DateInterval.Day, lExpriyDt, lAllowedDt.Date)

                            If Days > 1 Then
                                ErrorMessage = "Invalid Server Registration Key !"
                                pIsValid = False
                            End If

                            If pIsValid Then

                                ' Writing under HKLM can fail without admin rights; the exception
                                ' goes to the catch below and the key is reported invalid.
                                Rk = Registry.LocalMachine.CreateSubKey("Software\Este")
                                Rk.SetValue("EST", lAllowedDt.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture))

                                Rk = Registry.LocalMachine.OpenSubKey("Software\Microsoft\DEat")
                                If Rk IsNot Nothing Then
                                    sLastAccessTime = Rk.GetValue("EAT", "")
                                    If Not String.IsNullOrEmpty(sLastAccessTime) Then
                                        ' A stored access time later than now means the clock is
                                        ' behind the last recorded use.
                                        If KeyValidationFunc.Decode(sLastAccessTime) > Now Then
                                            lValidToUseSTF = False 'If last accessed time is greater then today then licecnse is invalid
                                        End If
                                    End If
                                End If

                                If lValidToUseSTF Then
                                    Rk = Registry.LocalMachine.CreateSubKey("Software\Microsoft\DEat")
                                    ' The stamp is only refreshed, and the build-date check only
                                    ' run, when the stored time is not in the future.
                                    Rk.SetValue("EAT", KeyValidationFunc.Encode(Now))

                                    'Check build version is older then licence date.
                                    If BuildDate.Date > lAllowedDt.Date Then
                                        pIsValid = False
                                        ErrorMessage = $"Output Messenger version {My.Application.Info.Version.ToString()} is not compatible with your license details. {vbCrLf}You may have to renew your license for updates."
                                    End If
                                End If

                                ' Closes whichever key Rk refers to last.
                                Rk.Close()
                            End If



                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any error during decoding or the registry steps makes the key invalid and is logged.
            pIsValid = False
            Func.AppendFile(ex)
        End Try

        ' A specific message set by an earlier check is kept; otherwise a generic one is supplied.
        If Not pIsValid AndAlso String.IsNullOrEmpty(_errorMessage) Then
            ErrorMessage = "Invalid Server Registration Key!"
        End If
        Return pIsValid

    End Function


    ''' <summary>
    ''' Reads fields by fixed position in the key after its first four characters: the day is at 1
    ''' to 2, the month at 3 and the year at 4 to 7. Each numeric field starts at 8 with a one-digit
    ''' length followed by that many digit symbols. A length of 0, or a symbol not found, ends
    ''' decoding early and leaves the later outputs unchanged. Characters not found are skipped,
    ''' which shortens the result.
    ''' </summary>
    Private Sub GetDateSettings(ByVal pDateKey As String, ByRef pdate As String, ByRef pMonth As String, ByRef pLicences As Long, ByRef pPurchaseid As Long, ByRef pVersion As Integer, ByRef pYear As String)

        Dim i As Integer
        Dim x As Integer

        'pDateKey   :   Encrypted key
        Dim lOver As String = ""

        Try
            ' Get encrypted day key
            For i = 1 To 2
                For x = 0 To 9
                    ' Each key character is compared with the digit symbols in order, and the
                    ' first match gives the digit.
                    If mDays(x) = Mid(pDateKey, i, 1).ToUpperInvariant() Then
                        pdate = pdate & x
                        Exit For
                    End If
                Next
            Next

            ' Get encrypted month key
            For x = 1 To 12
                ' A month symbol that matches none of 1 to 12 leaves pMonth empty, and IsNumeric
                ' then fails in the caller.
                If mMonths(x) = Mid(pDateKey, 3, 1).ToUpperInvariant() Then
                    ' return month as a 2 digit number
                    pMonth = Format(x, "00")
                    Exit For
                End If
            Next

            ' Get encrypted year key
            For i = 4 To 7
                For x = 0 To 9
                    If mDays(x) = UCase(Mid(pDateKey, i, 1)) Then
                        pYear = pYear & x
                        Exit For
                    End If
                Next
            Next

            ' get licences
            Dim lenProd As Long
            Dim lCount As Integer
            lCount = 8
            lOver = ""

            ' Get length of Licence
            For x = 0 To 9
                If mDays(x) = UCase(Mid(pDateKey, lCount, 1)) Then
                    lOver = x
                    Exit For
                End If
            Next x

            lenProd = Val(lOver)
            ' Val of an empty string is 0, so an unknown length symbol also stops here.
            If lenProd = 0 Then
                Exit Sub
            Else
                ' Get licences
                lCount = lCount + 1 ' advance to start of licences
                lOver = ""
                For i = lCount To (lCount + lenProd - 1)
                    For x = 0 To 9
                        If mDays(x) = UCase(Mid(pDateKey, i, 1)) Then
                            lOver = lOver & x
                            Exit For
                        End If
                    Next x
                Next i
                ' Version follows directly after the last licence digit.
                pLicences = CLng(lOver) 'Long licences value
            End If

            ' get version value
            lCount = lCount + lenProd ' advance past Licence
            lOver = ""

            ' Get length of version
            For x = 0 To 9
                If mDays(x) = Mid(pDateKey, lCount, 1).ToUpperInvariant() Then
                    lOver = x
                    Exit For
                End If
            Next x

            lenProd = Val(lOver)
            ' Purchase ID follows the version segment in the same length-then-digits form.
            If lenProd = 0 Then
                Exit Sub
            Else
                ' Get version
                lCount = lCount + 1 ' advance to start of version
                lOver = ""
                For i = lCount To (lCount + lenProd - 1)
                    For x = 0 To 9
                        If mDays(x) = Mid(pDateKey, i, 1).ToUpperInvariant() Then
                            lOver = lOver & x
                            Exit For
                        End If
                    Next x
                Next i
                pVersion = CLng(lOver) 'Long version value
            End If

            ' get purchaseid
            lCount = lCount + lenProd ' advance past version
            lOver = ""

            ' Get length of purchaseid
            For x = 0 To 9
                If mDays(x) = Mid(pDateKey, lCount, 1).ToUpperInvariant() Then
                    lOver = x
                    Exit For
                End If
            Next x

            lenProd = Val(lOver)
            ' A key built with purchase ID 0 has no segment here, so decoding stops with the value
            ' unchanged.
            If lenProd = 0 Then
                Exit Sub
            Else
                ' Get purchaseid
                lCount = lCount + 1 ' advance to start of purchaseid
                lOver = ""
                For i = lCount To (lCount + lenProd - 1)
                    For x = 0 To 9
                        If mDays(x) = Mid(pDateKey, i, 1).ToUpperInvariant() Then
                            lOver = lOver & x
                            Exit For
                        End If
                    Next x
                Next i
                pPurchaseid = CLng(lOver) 'Long purchaseid value
            End If
        Catch ex As Exception
            Throw New Exception("*** Error in LSProGetDateSettings: " & ex.Message)
        End Try

    End Sub

    ' GetDateAndLicenceKey
    ' Creates date, licence, version and purchaseid key
    ' Inputs: date, Licence, purchaseid and version
    ' Returns: encrypted key
    Private Function GetDateAndLicenceKey(ByVal pDate As String, ByVal pLicences As Long _
                                  , ByVal pPurchaseid As Long _
                                  , ByVal pVersion As Integer) As String

        Dim pGetDateVal As String
        Dim i As Integer
        Dim lOut As String
        'pDate format: ddMMyyyy
        pGetDateVal = mDays(CInt(Mid(pDate, 1, 1)))
        pGetDateVal = pGetDateVal & mDays(CInt(Mid(pDate, 2, 1)))
        pGetDateVal = pGetDateVal & mMonths(CInt(Mid(pDate, 3, 2)))
        pGetDateVal = pGetDateVal & mDays(CInt(Mid(pDate, 5, 1)))
        pGetDateVal = pGetDateVal & mDays(CInt(Mid(pDate, 6, 1)))
        pGetDateVal = pGetDateVal & mDays(CInt(Mid(pDate, 7, 1)))
        pGetDateVal = pGetDateVal & mDays(CInt(Mid(pDate, 8, 1)))

        ' Encode the length of the Licence value
        lOut = Trim(CStr(pLicences))
        ' A length symbol goes before the digits; for example, 25 licences give mDays(2),
        ' mDays(2), mDays(5).
        pGetDateVal = pGetDateVal & mDays(Len(lOut))
        ' Now get and encrypt Licence    
        For i = 1 To Len(lOut)
            pGetDateVal = pGetDateVal & mDays(CInt(Mid(lOut, i, 1)))
        Next i

        ' Encode the length of the version value
        lOut = Trim(CStr(pVersion))
        pGetDateVal = pGetDateVal & mDays(Len(lOut))
        ' Now get and encrypt version   
        For i = 1 To Len(lOut)
            pGetDateVal = pGetDateVal & mDays(CInt(Mid(lOut, i, 1)))
        Next i

        ' Encode the length of the purchaseid value
        If pPurchaseid <> 0 Then
            ' A zero purchase ID writes no segment at all, not even a length, and the decoders
            ' read that as a stop.
            lOut = Trim(CStr(pPurchaseid))
            pGetDateVal = pGetDateVal & mDays(Len(lOut))
            ' Now get and encrypt purchaseid   
            For i = 1 To Len(lOut)
                pGetDateVal = pGetDateVal & mDays(CInt(Mid(lOut, i, 1)))
            Next i
        End If

        Return pGetDateVal
    End Function

    ''' <summary>
    ''' pDateKey is the key without dashes and without its first four characters. Returns 0 when the
    ''' length symbol is 0 or not recognised.
    ''' </summary>
    Public Function GetLicense(ByVal pDateKey As String) As Long Implements ILSKeyValidation.GetLicense
        Dim lOver As String = String.Empty
        Dim lenProd As Long
        Dim x As Integer
        Dim lCount As Integer
        Dim i As Integer
        Dim lKey As Long
        Try
            ' Position 8 follows the seven date symbols.
            lCount = 8
            lOver = ""

            ' Get length of licences
            For x = 0 To 9
                If mDays(x) = Mid(pDateKey, lCount, 1).ToUpperInvariant() Then
                    lOver = x
                    Exit For
                End If
            Next x

            lenProd = Val(lOver)
            If lenProd = 0 Then
                Exit Function
            Else
                ' Get licences
                lOver = ""
                lCount = lCount + 1 ' advance to start of licences
                For i = lCount To (lCount + lenProd - 1)
                    For x = 0 To 9
                        If mDays(x) = Mid(pDateKey, i, 1).ToUpperInvariant() Then
                            lOver = lOver & x
                            Exit For
                        End If
                    Next x
                Next i
                lKey = CLng(lOver) 'Long licences value
            End If

        Catch ex As Exception
            Throw New Exception("*** Error in GetLicense: " & ex.Message)
        End Try

        Return lKey
    End Function

    ''' <summary>
    ''' Skips the licence segment using its length symbol and then reads the version the same way.
    ''' Returns 0 when the version length is 0 or unrecognised.
    ''' </summary>
    Public Function GetVersion(ByVal pDateKey As String) As Integer Implements ILSKeyValidation.GetVersion
        Dim lOver As String = String.Empty
        Dim lenProd As Long
        Dim x As Integer
        Dim lCount As Integer
        Dim i As Integer
        Dim lKey As Integer
        Try
            lCount = 8
            lOver = ""

            ' Get length of licences
            For x = 0 To 9
                If mDays(x) = Mid(pDateKey, lCount, 1).ToUpperInvariant() Then
                    lOver = x
                    Exit For
                End If
            Next x


            lenProd = Val(lOver)
            ' Moves past the licence length symbol and its digits; for example, a length of 2
            ' moves from 8 to 11.
            lCount = lCount + 1 + lenProd
            lOver = ""

            ' Get length of version
            For x = 0 To 9
                If mDays(x) = Mid(pDateKey, lCount, 1).ToUpperInvariant() Then
                    lOver = x
                    Exit For
                End If
            Next x

            lenProd = Val(lOver)
            If lenProd = 0 Then
                Exit Function
            Else
                ' Get version
                lCount = lCount + 1 ' advance to start of Version
                lOver = ""
                For i = lCount To (lCount + lenProd - 1)
                    For x = 0 To 9
                        If mDays(x) = Mid(pDateKey, i, 1).ToUpperInvariant() Then
                            lOver = lOver & x
                            Exit For
                        End If
                    Next x
                Next i
                lKey = CLng(lOver) 'Long version value
            End If


        Catch ex As Exception
            Throw New Exception("*** Error in GetVersion: " & ex.Message)
        End Try


        Return lKey
    End Function


    Public Function GetRegistrationInfo(pRegID As String) As String Implements ILSKeyValidation.GetRegistrationInfo

        ' Takes off dashes and the first four characters so that GetLicense sees the same
        ' positions as GetDateSettings. For example, 25 licences gives "25 User License".
        Dim pDateKey As String = Mid(CTrim(Replace(pRegID, "-", "")), 5)
        Dim s As New StringBuilder
        s.AppendFormat("{0} User License", GetLicense(pDateKey))
        Return s.ToString
    End Function

    ''' <summary>
    ''' Returns the decoded start date of the key without checking the checksum; if decoding or date
    ''' construction throws, the preset fallback date is returned.
    ''' </summary>
    Public Function GetExpireDate(ByVal pRegId As String) As Date Implements ILSKeyValidation.GetExpireDate
        Dim pDay As String = String.Empty

        Dim pMonth As String = String.Empty

        Dim pLicences As Long
        Dim pPurchaseID As Long
        Dim pVersion As Integer
        Dim pYear As String = String.Empty
        Dim lExpireDt As Date = New Date(2017, 3, 31)
        Try
            pRegId = CTrim(Replace(pRegId, "-", ""))

            GetDateSettings(Mid(pRegId, 5), pDay, pMonth, pLicences, pPurchaseID, pVersion, pYear)
            ' An empty or invalid day, month or year makes this throw, and the empty catch keeps
            ' the fallback.
            lExpireDt = New DateTime(CInt(pYear), CInt(pMonth), CInt(pDay))
        Catch ex As Exception

        End Try

        Return lExpireDt

    End Function

    ''' <summary>
    ''' Returns False for every key; expiry is not judged here.
    ''' </summary>
    Public Function CheckExpired(pRegID As String) As Boolean Implements ILSKeyValidation.CheckExpired
        Return False
    End Function


End Class
