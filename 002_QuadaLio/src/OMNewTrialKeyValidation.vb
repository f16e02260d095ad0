''' <summary>
''' Builds and checks trial registration keys by turning the digits of a start date, an ID and a
''' version into symbols from table sets read out of a resource string. The constructor picks one
''' table set from the eighth character of the given key, with dashes removed, and every other
''' method depends on that choice. GetKey encodes the fields through GetDateAndLicenceKey and adds a
''' checksum in GenRegistrationKey. IsRegistrationValid decodes the same fields with
''' GetdateSettings, rebuilds the checksum and compares it, then stores dates under
''' HKEY_LOCAL_MACHINE. CheckExpired decodes the date again and tests a 30-day window.
''' </summary>
Public Class OMNewTrialKeyValidation
    Implements ILSKeyValidation

#Region "Variables/Attribute etc.............................."

    ''' <summary>
    ''' Symbols for the digits 0 to 9, indexed by digit; the constructor replaces the array with the
    ''' split list, so its length comes from the resource.
    ''' </summary>
    Dim mDays(9) As String
    ''' <summary>
    ''' Month symbols, looked up by month number 1 to 12 in both encoding and decoding, so element 0
    ''' is never read for a valid month.
    ''' </summary>
    Dim mMonths(12) As String
    ''' <summary>
    ''' Selector symbols: a symbol's position picks the table set in the constructor, and
    ''' GetDateAndLicenceKey puts mIndx(day Mod 6) at the front of each date key.
    ''' </summary>
    Dim mIndx() As String

    ''' <summary>
    ''' Appended to the date key before the checksum is summed, so a different table set gives a
    ''' different checksum for the same fields.
    ''' </summary>
    Private _token As String
    ''' <summary>
    ''' Multiplier for the checksum; it stays 0 when its field does not parse, and then every
    ''' product is zero.
    ''' </summary>
    Private _licenseExtra As Short
    Private _prefix As String
    ''' <summary>
    ''' Position in the dashless key where the checksum starts, before the digit lengths of the ID
    ''' and the version are added to it.
    ''' </summary>
    Private _startIndx As Short

#End Region

#Region "Property ..."

    Public Property ErrorMessage As String = String.Empty Implements ILSKeyValidation.ErrorMessage
    Public Property AlertMessage As String = String.Empty Implements ILSKeyValidation.AlertMessage

    Public Property RemainingDays As Long Implements ILSKeyValidation.RemainingDays

    Public Property BuildDate As DateTime Implements ILSKeyValidation.BuildDate

    Public Property IsExpired As Boolean Implements ILSKeyValidation.IsExpired
        Get
        End Get
        Set(value As Boolean)
        End Set
    End Property

    Public Property StartDate As DateTime Implements ILSKeyValidation.StartDate
    Public Property EndDate As DateTime Implements ILSKeyValidation.EndDate
    Public Property Licences As Long Implements ILSKeyValidation.Licences
    Public Property PurchaseID As Long Implements ILSKeyValidation.PurchaseID
    Public Property Version As Integer Implements ILSKeyValidation.Version
#End Region
    Sub New(ByVal pRegId As String)
        ' The key table is hidden content and may be empty: then no key can be checked, and
        ' IsRegistrationValid refuses every key.
        If String.IsNullOrEmpty(My.Resources.Resources.Trial) Then Return

        ' The resource has two parts separated by "^^": a header of "||" fields (prefix,
        ' multiplier, start index, comma list of selectors), then ";"-separated table sets.
        Dim t = Split(My.Resources.Resources.Trial, "^^")

        Dim arrDescrypt() As String = Split(t(0), "||")
        Dim arrList() As String = Split(t(1), ";")

        _prefix = arrDescrypt(0)
        Short.TryParse(arrDescrypt(1), _licenseExtra)
        Short.TryParse(arrDescrypt(2), _startIndx)

        mIndx = Split(arrDescrypt(3), ",")

        Dim arrSki As String
        Dim arrSingle() As String

        'find desc&token&version
        arrSki = Mid(CTrim(Replace(pRegId, "-", "")), 8, 1)
        Dim i As Short
        ' idx starts at 0, so an eighth character that is not found in mIndx falls back to the
        ' first table set.
        Dim idx As Short = 0

        For i = 0 To mIndx.Length - 1
            If mIndx(i) = arrSki Then
                idx = i
                Exit For
            End If
        Next i

        'get based on day, month, token info
        arrSingle = Split(arrList(idx), "||")
        ' Each table set has the form days||months||token, and days and months are comma lists.
        mDays = Split(arrSingle(0), ",")
        mMonths = Split(arrSingle(1), ",")
        _token = arrSingle(2)
    End Sub

    ''' <summary>
    ''' With bolDisplay it returns the full dashed key; without it, only the checksum symbols, which
    ''' is what IsRegistrationValid compares.
    ''' </summary>
    Private Function GenRegistrationKey(ByVal pDate As String, ByVal pRandomID As Long, ByVal pVersion As Integer, Optional ByVal bolDisplay As Boolean = False) As String
        Dim strKey As String = String.Empty
        Dim i As Integer

        Dim dblVal As Double 'Numeric value of reg ID
        Dim strVal As String 'String Version of reg ID number
        Dim strMis As String = String.Empty

        Try
            'Get the date portion and License portion
            strKey = GetDateAndLicenceKey(pDate, pRandomID, pVersion)

            If bolDisplay Then strMis = strKey

            ' Uppercasing before the sum makes the checksum ignore the case of the token and the
            ' date symbols.
            strKey = UCase$(strKey & _token)

            For i = 1 To Len(strKey)
                ' Each character adds Val of its position followed by its ASCII code; for example
                ' "A" at position 2 adds Val("265") = 265.
                dblVal = dblVal + Val(CStr(i) & CStr(Asc(Mid$(strKey, i, 1))))
            Next i

            strKey = String.Empty

            ' The sum is scaled by the ID and the multiplier, so keys with the same date but
            ' different IDs get different checksums.
            dblVal = dblVal * pRandomID * _licenseExtra

            ' Str$ puts a leading space before positive numbers, so Trim$ is needed; each decimal
            ' digit is then mapped through mDays, and any non-digit makes CInt throw into the
            ' handler below.
            strVal = Trim$(Str$(dblVal))
            For i = 1 To Len(strVal)
                strKey = strKey & mDays(CInt(Mid$(strVal, i, 1)))
            Next i

        Catch ex As Exception

            ' Rethrown with a prefix, so GetKey logs the error and IsRegistrationValid returns
            ' False.
            Throw New Exception("*** Error in LSTrialGenRegistrationKey: " & ex.Message)

        End Try

        If bolDisplay Then
            ' Prefix, date key and checksum are joined, and dashes go after the 8th and 13th
            ' characters; a 20-character string becomes 8-5-7.
            strMis = _prefix & strMis & strKey
            strMis =
            Mid$(strMis, 1, 8) & "-" & Mid$(strMis, 9, 5) & "-" & Mid$(strMis, 14)
        Else
            strMis = strKey
        End If

        Return strMis
    End Function

    ''' <summary>
    ''' API is used for generating the registration key
    ''' </summary>
    ''' <param name="pStartDate"></param>
    ''' <param name="pPurchaseid"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetKey(pCompanyName As String, pStartDate As String, pEndDate As String, pLicences As Long, pPurchaseid As Long, pVersion As Integer) As String Implements ILSKeyValidation.GetKey
        Dim str As String
        Try
            ' Only the start date, ID and version are encoded; the company name, end date and
            ' licence count do not affect the key.
            str = GenRegistrationKey(pStartDate, pPurchaseid, pVersion, True)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
        ' If generation throws, str was never assigned, so Nothing is returned after logging.
        Return str
    End Function


    ''' <summary>
    ''' API is used for validating the license key 
    ''' </summary>
    ''' <param name="pRegId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsRegistrationValid(pCompanyName As String, ByVal pRegId As String) As Boolean Implements ILSKeyValidation.IsRegistrationValid
        Dim strKey As String
        Dim strDate As String = String.Empty
        Dim strMonth As String = String.Empty
        Dim strYear As String = String.Empty
        Dim strRegId As String = String.Empty
        Dim lngRand As Long
        Dim intVer As Integer
        Dim strRegKey As String = String.Empty
        Dim strRtnVal As Boolean = False

        Try
            ErrorMessage = String.Empty
            AlertMessage = String.Empty

            ' The format check runs before the dashes are removed and before any decoding.
            If KeyValidationFunc.IsValidTrialKey(pRegId) = False Then Exit Try

            'Remove all the "-"
            pRegId = CTrim(Replace(pRegId, "-", ""))

            'Get the Reg key and date
            Dim strDateKey As String
            ' Position 8 is the selector character read by the constructor; GetdateSettings drops
            ' it before decoding.
            strDateKey = Mid$(pRegId, 8)

            'The following code will return the Date and RandomID embedded within the Reg Key
            GetdateSettings(strDateKey, strDate, strMonth, strYear, lngRand, intVer)

            'Ensure we have numeric values for the Date and Random fields.
            If IsNumeric(strDate) And IsNumeric(strMonth) And IsNumeric(strYear) And IsNumeric(lngRand) Then
                ' The checksum is rebuilt from the decoded fields. The user's checksum is taken
                ' from _startIndx plus the digit counts of ID and version, because those digits
                ' widen the date key.
                strKey = GenRegistrationKey(strDate & strMonth & strYear, lngRand, intVer)

                'Valid key passes back a non-empty string
                If strKey <> "" Then

                    'Get the User entered Reg ID from the string supplied to us
                    strRegId = UCase$(Mid$(pRegId, _startIndx + Len(CStr(lngRand)) + Len(CStr(intVer))))

                    'Compare The two keys...
                    If UCase$(strKey) = strRegId Then
                        ' A match alone is not enough; the start date must also fall inside the
                        ' trial window below.
                        strRtnVal = True

                        Dim rk As Microsoft.Win32.RegistryKey
                        Dim strEat As String = String.Empty
                        Dim blnInsertEat As Boolean = True

                        ' The decoded strings are converted to integers here; an impossible date
                        ' such as day 31 of month 02 throws and ends in the catch with False.
                        Dim dtStartDate As Date = New Date(strYear, strMonth, strDate)
                        Dim dtDateDiff = DateAdd(DateInterval.Day, 31, dtStartDate)

                        ' The key is refused only when today is more than one day past start plus
                        ' 31; with a start of Jan 1 the limit is Feb 1, Feb 2 passes and Feb 3
                        ' fails.
                        If DateDiff(DateInterval.Day, dtDateDiff, Now.Date) > 1 Then
                            ErrorMessage = "Invalid Server Trial Registration Key !"
                            strRtnVal = False
                        End If

                        If strRtnVal Then
                            ' Writing under HKEY_LOCAL_MACHINE needs write rights; a failure
                            ' throws and turns the result into False.
                            rk = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Sste")
                            rk.SetValue("SST", KeyValidationFunc.Encode(dtStartDate))

                            rk = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\DEat")
                            If Not rk Is Nothing Then
                                strEat = rk.GetValue("EAT", "")
                                ' An existing EAT value is kept only while its decoded time is
                                ' still in the future; otherwise, or when it is missing, it is
                                ' overwritten with Now.
                                If Not String.IsNullOrEmpty(strEat) AndAlso KeyValidationFunc.Decode(strEat) > Now Then
                                    blnInsertEat = False
                                End If
                            End If

                            If blnInsertEat Then
                                rk = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Microsoft\DEat")
                                rk.SetValue("EAT", KeyValidationFunc.Encode(Now))
                            End If

                            ' At this point rk is the DEat key, either the one opened for reading
                            ' or the one just created.
                            rk.Close()
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Func.AppendFile(ex)
            strRtnVal = False
        End Try

        ' Every failing path without its own message gets the generic message, so callers always
        ' see text when False is returned.
        If Not strRtnVal Then

            If String.IsNullOrEmpty(ErrorMessage) Then
                ErrorMessage = "Invalid Server Trial Registration Key!"
            End If

        End If

        Return strRtnVal

    End Function

    ''' <summary>
    ''' Decoded digits are appended to the ByRef strings, so callers must pass empty strings. A
    ''' symbol that matches no entry adds no digit.
    ''' </summary>
    Private Sub GetdateSettings(ByVal pstrDateKey As String, ByRef pDate As String, ByRef pMonth As String, ByRef pYear As String, ByRef pRandomID As Long, ByRef pVersion As Integer)

        ' Any error jumps to the exit and leaves the partial results, which the callers then test
        ' with IsNumeric.
        On Error GoTo LSTrialGetDateSettingsError

        Dim i As Integer
        Dim digit As Integer
        Dim varidmissing As String


        ' Drops the selector character, so the day symbols start at position 1.
        pstrDateKey = Mid$(pstrDateKey, 2)

        'Get the Date
        For i = 1 To 2
            For digit = 0 To 9
                If mDays(digit) = UCase$(Mid$(pstrDateKey, i, 1)) Then
                    pDate = pDate & CStr(digit)
                    Exit For
                End If
            Next digit
        Next i

        'Get the Month
        For digit = 1 To 12
            ' Only one symbol encodes the month; if none matches, pMonth stays empty and the
            ' caller's IsNumeric test fails.
            If mMonths(digit) = UCase$(Mid$(pstrDateKey, 3, 1)) Then
                pMonth = Format$(digit, "00")
                Exit For
            End If
        Next digit


        'Get the Year
        'Skip first three Characters
        For i = 4 To 7
            For digit = 0 To 9
                If mDays(digit) = UCase$(Mid$(pstrDateKey, i, 1)) Then
                    pYear = pYear & CStr(digit)
                    Exit For
                End If
            Next digit
        Next i

        Dim lngCnt As Long
        ' After the two day and four year symbols, position 8 holds the count of ID digits,
        ' followed by that many digit symbols; ID 457 is encoded as the symbols for 3, 4, 5 and 7.
        Dim intIndx As Integer = 8

        'Get the Random ID
        varidmissing = ""
        For digit = 0 To 9
            If mDays(digit) = UCase$(Mid$(pstrDateKey, intIndx, 1)) Then
                varidmissing = CStr(digit)
                Exit For
            End If
        Next digit
        lngCnt = Val(varidmissing)

        ' A count of 0 leaves pRandomID and pVersion at the caller's values.
        If lngCnt <> 0 Then
            intIndx = intIndx + 1
            varidmissing = ""

            For i = intIndx To intIndx + lngCnt - 1
                For digit = 0 To 9
                    If mDays(digit) = UCase$(Mid$(pstrDateKey, i, 1)) Then
                        varidmissing = varidmissing & CStr(digit)
                        Exit For
                    End If
                Next digit
            Next i

            ' CLng of an empty string throws if no ID symbol matched, and the error handler exits.
            pRandomID = CLng(varidmissing)

            'Get the Random log version number

            intIndx = intIndx + CInt(lngCnt)
            varidmissing = ""

            For digit = 0 To 9
                If mDays(digit) = UCase$(Mid$(pstrDateKey, intIndx, 1).ToUpperInvariant) Then
                    varidmissing = CStr(digit)
                    Exit For
                End If
            Next

            lngCnt = Val(varidmissing)
            If lngCnt <> 0 Then
                intIndx = intIndx + 1
                varidmissing = ""

                For i = intIndx To intIndx + lngCnt - 1
                    For digit = 0 To 9
                        If mDays(digit) = UCase$(Mid$(pstrDateKey, i, 1).ToUpperInvariant) Then
                            varidmissing = varidmissing & CStr(digit)
                            Exit For
                        End If
                    Next digit
                Next i

                pVersion = CLng(varidmissing)
            End If
        End If


LSTrialGetDateSettingsError:
        Exit Sub

    End Sub

    ''' <summary>
    ''' pDate must be eight digits as ddMMyyyy, for example "05032024"; Mid and CInt throw on
    ''' anything shorter or non-numeric.
    ''' </summary>
    Private Function GetDateAndLicenceKey(ByVal pDate As String, ByVal pRandomID As Long, ByVal pVersion As Integer) As String
        Dim strTemp As String
        Dim strRetVal As String
        Dim str As String
        Dim i As Integer
        Dim idx As Short

        ' The two-digit day also chooses the leading selector, so day 14 uses mIndx(14 Mod 6) =
        ' mIndx(2).
        Short.TryParse(Mid(pDate, 1, 2), idx)

        'Get the Day
        strTemp = mDays(CInt(Mid$(pDate, 1, 1)))
        strTemp = strTemp & mDays(CInt(Mid$(pDate, 2, 1)))

        'Get the Month
        strTemp = strTemp & mMonths(CInt(Mid$(pDate, 3, 2)))

        'Get the Year
        strTemp = strTemp & mDays(CInt(Mid$(pDate, 5, 1)))
        strTemp = strTemp & mDays(CInt(Mid$(pDate, 6, 1)))
        strTemp = strTemp & mDays(CInt(Mid$(pDate, 7, 1)))
        strTemp = strTemp & mDays(CInt(Mid$(pDate, 8, 1)))

        'Get the Random ID
        str = Trim$(CStr(pRandomID))

        'Get Number of Random ID Digits
        strTemp = strTemp & mDays(Len(str))

        'Get Random Id
        For i = 1 To Len(str)
            strTemp = strTemp & mDays(CInt(Mid$(str, i, 1)))
        Next i

        'Get the random version number
        str = Trim$(CStr(pVersion))

        strTemp = strTemp & mDays(Len(str))

        For i = 1 To Len(str)
            strTemp = strTemp & mDays(CInt(Mid$(str, i, 1)))
        Next i

        'Get numerator
        strTemp = mIndx(idx Mod 6) & strTemp
        strRetVal = strTemp

        Return strRetVal

    End Function

    Public Function GetLicense(pDateKey As String) As Long Implements ILSKeyValidation.GetLicense
        ' Always returns -1; this key type carries no licence count.
        Return -1
    End Function

    ''' <summary>
    ''' API used for get the version
    ''' </summary>
    ''' <param name="pDateKey"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetVersion(pDateKey As String) As Integer Implements ILSKeyValidation.GetVersion

        Dim i As Integer
        Dim digit As Integer
        Dim varidmissing As String = ""
        Dim lngCnt As Long
        ' Reads the same layout as GetdateSettings after the selector is dropped: the ID count at
        ' position 8, then the ID digits, then the version count and digits.
        Dim intIndx As Integer = 8

        Try

            'Get the Random log version number
            varidmissing = ""
            For digit = 0 To 9
                If mDays(digit) = Mid$(pDateKey, intIndx, 1).ToUpperInvariant Then
                    varidmissing = CStr(digit)
                    Exit For
                End If
            Next digit
            lngCnt = Val(varidmissing)

            ' Jumps past the count symbol and the ID digits to reach the version count.
            intIndx = intIndx + 1 + CInt(lngCnt)
            varidmissing = ""

            For digit = 0 To 9
                If mDays(digit) = Mid$(pDateKey, intIndx, 1).ToUpperInvariant Then
                    varidmissing = CStr(digit)
                    Exit For
                End If
            Next digit

            lngCnt = Val(varidmissing)

            ' When the version count is 0, no Return runs, so the function returns the default 0.
            If lngCnt <> 0 Then
                intIndx = intIndx + 1
                varidmissing = ""

                For i = intIndx To intIndx + lngCnt - 1
                    For digit = 0 To 9
                        If mDays(digit) = Mid$(pDateKey, i, 1).ToUpperInvariant Then
                            varidmissing = varidmissing & CStr(digit)
                            Exit For
                        End If
                    Next digit
                Next i
                Return CLng(varidmissing)
            End If

        Catch ex As Exception
            Throw New Exception("*** Error in GetVersion: " & ex.Message)
        End Try
    End Function


    Public Function GetRegistrationInfo(pRegID As String) As String Implements ILSKeyValidation.GetRegistrationInfo
        Return String.Empty
    End Function

    Public Function GetExpireDate(pRegId As String) As Date Implements ILSKeyValidation.GetExpireDate
        ' Always returns the fixed date 1900-01-01, whatever key is given.
        Dim dt = New Date(1900, 1, 1)
        Return dt
    End Function

    Public Function CheckExpired(pRegID As String) As Boolean Implements ILSKeyValidation.CheckExpired

        Dim strRtnVal As Boolean
        Dim strKey As String
        Dim strDate As String = String.Empty
        Dim strMonth As String = String.Empty
        Dim strYear As String = String.Empty
        Dim strRegId As String = String.Empty
        Dim lngRand As Long
        Dim intVer As Integer

        Try

            Dim strDateKey As String
            strDateKey = Mid$(pRegID, 6)

            'Remove all the "-"
            pRegID = CTrim(Replace(pRegID, "-", ""))

            'Get the Reg key and date
            strDateKey = Mid$(pRegID, 6)

            'The following code will return the Date and RandomID embedded within the Reg Key
            GetdateSettings(strDateKey, strDate, strMonth, strYear, lngRand, intVer)
            'Ensure we have numeric values for the Date and Random field.
            If IsNumeric(strDate) And IsNumeric(strMonth) And IsNumeric(strYear) And IsNumeric(lngRand) Then
                ' Counts as expired when the start date is in the future or more than 30 days
                ' past; with a start of Jan 1 the limit is Jan 31, so Feb 1 is expired.
                Dim dtStartDate As Date = New Date(strYear, strMonth, strDate)
                Dim dtDateDiff = DateAdd(DateInterval.Day, 30, dtStartDate)

                If dtStartDate > Now.Date OrElse dtDateDiff < Now.Date Then
                    strRtnVal = True

                End If

            End If

            ' If anything throws, the error is logged and the function falls through and returns
            ' False.
            Return strRtnVal
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Function

End Class
