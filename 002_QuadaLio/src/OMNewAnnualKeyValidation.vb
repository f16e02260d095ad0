Imports System.Text
Imports OM
Imports OM.PublicFunctions

''' <summary>
''' Builds and checks licence keys whose body spells the start date, end date, licence count,
''' version and purchase id in symbol tables loaded by the constructor, followed by a checksum over
''' the company name, that body and a token. GetKey produces the display form with prefix and
''' dashes. IsRegistrationValid decodes a key with GetdateSettings, rebuilds the checksum through
''' GenRegistrationKey and compares it. The constructor must have loaded the tables before any other
''' member is used, since every encode and decode step indexes them.
''' </summary>
Public Class OMNewAnnualKeyValidation

    Implements ILSKeyValidation

    ''' <summary>
    ''' mDays holds the ten digit symbols, with the index being the digit. mMonths holds month
    ''' symbols, and decoding looks only at indexes 1 to 12. New replaces both arrays with Split
    ''' results, so their real size follows the resource.
    ''' </summary>
    Private mDays(9), mMonths(12) As String
    ''' <summary>
    ''' A key may span at most this many years from its start date, plus one day of tolerance, as
    ''' checked in IsRegistrationValid.
    ''' </summary>
    Private _maxLimitInYears As Short = 5
    ''' <summary>
    ''' Mixed into the checksum input only; it never appears in the key text.
    ''' </summary>
    Private _token As String
    ''' <summary>
    ''' Added to the licence count when GenRegistrationKey builds the checksum multiplier.
    ''' </summary>
    Private _licenseExtra As Short
    ''' <summary>
    ''' Put in front of the body in the display key. Every decoder skips the first four characters,
    ''' so this lines up only when the prefix has four characters.
    ''' </summary>
    Private _prefix As String
    ''' <summary>
    ''' Start position of the checksum tail in a dash-free key, before the digit lengths of
    ''' licences, version and purchase id are added.
    ''' </summary>
    Private _startIndx As Short
    Private _errorMessage As String = String.Empty
    Private _alertMessage As String = String.Empty
    ''' <summary>
    ''' Days from today to the end date. It is written only when IsRegistrationValid reaches its
    ''' success path.
    ''' </summary>
    Private _remainingDays As Long
    Private _isExpired As Boolean

#Region "ILSkeyGen"

    Public Property ErrorMessage As String Implements ILSKeyValidation.ErrorMessage
        Get
            Return _errorMessage
        End Get
        Set(value As String)
            _errorMessage = value
        End Set
    End Property

    Public Property AlertMessage As String Implements ILSKeyValidation.AlertMessage
        Get
            Return _alertMessage
        End Get
        Set(value As String)
            _alertMessage = value
        End Set
    End Property

    Public Property RemainingDays As Long Implements ILSKeyValidation.RemainingDays
        Get
            Return _remainingDays
        End Get
        Set(value As Long)
            _remainingDays = value
        End Set
    End Property

    Public Property BuildDate As Date Implements ILSKeyValidation.BuildDate

    Public Property IsExpired As Boolean Implements ILSKeyValidation.IsExpired
        Get
            Return _isExpired
        End Get
        Set(value As Boolean)
            _isExpired = value
        End Set
    End Property

    Public Property StartDate As Date Implements ILSKeyValidation.StartDate

    Public Property EndDate As Date Implements ILSKeyValidation.EndDate

    Public Property Licences As Long Implements ILSKeyValidation.Licences

    Public Property PurchaseID As Long Implements ILSKeyValidation.PurchaseID

    Public Property Version As Integer Implements ILSKeyValidation.Version

    ''' <summary>
    ''' The trimmed company name length mod 6 picks one of six table groups. For example, a name of
    ''' 8 characters gives 8 Mod 6 = 2, the third group. The same name must be used when generating
    ''' and when validating. A Nothing name throws once the resource is present.
    ''' </summary>
    Public Sub New(ByVal pCompanyName As String)

        Dim vInt32 As Short
        Dim vStrAr As String()
        Dim vStrTypeAr As String()
        Dim vStrCountAr As String()

        ' The key table is hidden content and may be empty: then no key can be checked, and
        ' IsRegistrationValid refuses every key.
        If String.IsNullOrEmpty(My.Resources.Annual) Then Return

        'choose Token by using name length

        vInt32 = pCompanyName.Trim().Length Mod 6I

        'Get Values from the resource
        vStrAr = Split(My.Resources.Annual, "^^")

        ' The first section carries the prefix, the licence extra and the tail start index, in
        ' that order.
        vStrTypeAr = Split(vStrAr(0), "||")

        ' The second section is split on ";" into groups; the chosen group is split on "||" into
        ' digit symbols, month symbols and token.
        vStrCountAr = Split(Split(vStrAr(1), ";")(vInt32), "||")

        '****************************************************************
        mDays = Split(vStrCountAr(0), ",")

        mMonths = Split(vStrCountAr(1), ",")

        _prefix = vStrTypeAr(0)
        ' If parsing fails, the field stays 0.
        Int16.TryParse(vStrTypeAr(1), _licenseExtra)
        Int16.TryParse(vStrTypeAr(2), _startIndx)
        _token = vStrCountAr(2)

    End Sub

    ''' <summary>
    ''' Returns only the checksum when bolDisplay is False, which is the form IsRegistrationValid
    ''' compares. With bolDisplay True it returns the prefix, body and checksum, split by dashes.
    ''' The date strings must be eight digits each, as GetDateAndLicenceKey expects.
    ''' </summary>
    Private Function GenRegistrationKey(ByVal pCompanyName As String, pStartDate As String, pEndDate As String, pLicences As Long, pPurchaseid As Long, pVersion As Integer, Optional bolDisplay As Boolean = False) As String

        Dim vCnt As Integer
        Dim vTotal As Double
        Dim vMultTotal As String
        Dim vRegistrationKey As String = ""
        Dim vRegistrationKeyDisplayFormat As String = String.Empty

        Try

            vRegistrationKey = GetDateAndLicenceKey(pStartDate, pEndDate, pLicences, pPurchaseid, pVersion)

            ' Keeps the plain body aside before the checksum input overwrites vRegistrationKey.
            If bolDisplay Then vRegistrationKeyDisplayFormat = vRegistrationKey

            ' Upper-casing makes the checksum independent of the letter case of the name and
            ' symbols.
            vRegistrationKey = (CTrim(pCompanyName) & vRegistrationKey & _token).ToUpperInvariant()

            For vCnt = 1 To Len(vRegistrationKey)
                ' Each character adds a number made by writing its position in front of its
                ' character code. For example, position 3 holding "A" (code 65) gives "365",
                ' adding 365.
                vTotal = vTotal + Val(vCnt & Microsoft.VisualBasic.Asc(Mid(vRegistrationKey, vCnt, 1)))
            Next vCnt

            vRegistrationKey = ""

            ' The multiplier makes the checksum depend on the licence count and purchase id. A
            ' purchase id of 0 makes the total 0, so the checksum becomes the single symbol
            ' mDays(0).
            vTotal = vTotal * (pLicences + _licenseExtra) * pPurchaseid
            ' Str puts a leading space before a non-negative number; Trim removes it so that every
            ' character left is a digit.
            vMultTotal = Trim(Str(vTotal))
            For vCnt = 1 To Len(vMultTotal)
                ' Each decimal digit of the total becomes its digit symbol.
                vRegistrationKey = vRegistrationKey & mDays(CInt(Mid(vMultTotal, vCnt, 1)))
            Next vCnt

        Catch ex As Exception
            ' Only the inner message is kept in the new exception.
            Throw New Exception("*** Error in LSPartialKeyValidation: " & ex.Message)
        End Try

        If bolDisplay Then
            vRegistrationKeyDisplayFormat = _prefix & vRegistrationKeyDisplayFormat & vRegistrationKey
            ' Dashes go after the 4th and the 14th character. For example, a 30-character key
            ' becomes 4, 10 and 16 characters joined by "-".
            vRegistrationKeyDisplayFormat = Mid(vRegistrationKeyDisplayFormat, 1, 4) & "-" & Mid(vRegistrationKeyDisplayFormat, 5, 10) & "-" & Mid(vRegistrationKeyDisplayFormat, 15)
        Else
            ' Validation compares only this checksum against the tail of the entered key.
            vRegistrationKeyDisplayFormat = vRegistrationKey
        End If

        GenRegistrationKey = vRegistrationKeyDisplayFormat

    End Function

    ''' <summary>
    ''' On failure the exception is logged and the implicit return value, Nothing, is returned.
    ''' </summary>
    Public Function GetKey(pCompanyName As String, pStartDate As String, pEndDate As String, pLicences As Long, pPurchaseid As Long, pVersion As Integer) As String Implements ILSKeyValidation.GetKey
        'genrate key :
        Try
            GetKey = GenRegistrationKey(CTrim(pCompanyName), pStartDate, pEndDate, pLicences, pPurchaseid, pVersion, True)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
        Return GetKey
    End Function

    ''' <summary>
    ''' Decodes the key, regenerates its checksum and compares the two. It then enforces the maximum
    ''' span, the stored last-success time and the date window. On success it sets StartDate,
    ''' EndDate, Licences, PurchaseID, Version, RemainingDays and AlertMessage. Every failure ends
    ''' in False with ErrorMessage set.
    ''' </summary>
    Public Function IsRegistrationValid(ByVal pCompanyName As String, pRegId As String) As Boolean Implements ILSKeyValidation.IsRegistrationValid

        Dim vtmpStartDay As String = String.Empty
        Dim vStartMonth As String = String.Empty
        Dim vStartYear As String = String.Empty
        Dim vEndDay As String = String.Empty
        Dim vEndMonth As String = String.Empty
        Dim vEndYear As String = String.Empty
        Dim vLicences, vPurchaseid As Long
        Dim vVersion As Integer
        Dim strKey As String = String.Empty
        Dim strLic As String = String.Empty
        Dim strkeyOrg As String = String.Empty
        Dim bolret As Boolean = False

        Try
            ' Cleared on each call so that a message from an earlier key does not carry over.
            ErrorMessage = String.Empty
            AlertMessage = String.Empty

            'check규칙에러 코드에러
            If Not KeyValidationFunc.IsValidKey(pRegId) Then
                Exit Try
            End If

            ' Dashes are removed so the positions match the dash-free layout that
            ' GenRegistrationKey built before inserting them.
            pRegId = CTrim(Replace(pRegId, "-", "")) ' Removes all dashes

            'this Line is Most Important
            GetdateSettings(Mid(pRegId, 5), vtmpStartDay, vStartMonth, vStartYear, vEndDay, vEndMonth, vEndYear, vLicences, vPurchaseid, vVersion)

            ' vLicences and vPurchaseid are Long, so only the six date strings can fail this test,
            ' for example when a symbol was not found and a field came out short.
            If IsNumeric(vtmpStartDay) And IsNumeric(vStartMonth) And IsNumeric(vStartYear) And IsNumeric(vEndDay) And IsNumeric(vEndMonth) And IsNumeric(vEndYear) And IsNumeric(vLicences) And IsNumeric(vPurchaseid) Then

                ' The digit length of the purchase id moves the start of the checksum tail.
                strLic = Trim(Str(vPurchaseid))

                '// validate the reg key with the key generated
                strKey = GenRegistrationKey(CTrim(pCompanyName), vtmpStartDay & vStartMonth & vStartYear, vEndDay & vEndMonth & vEndYear, vLicences, vPurchaseid, vVersion)

                If strKey <> "" Then

                    ' Takes everything after the body. The start is _startIndx plus the digit
                    ' lengths of licences, version and purchase id, which together with the three
                    ' length symbols make up the variable part of the body.
                    strkeyOrg = UCase(Mid(pRegId, _startIndx + Len(CStr(vLicences)) + Len(CStr(vVersion)) + Len(strLic)))

                    ' Both sides are upper-cased, so letter case in the entered key does not
                    ' matter.
                    If UCase(strKey) = strkeyOrg Then
                        bolret = True
                        ' The strings convert implicitly. An impossible date such as day 31 in a
                        ' 30-day month throws, and the catch turns that into False.
                        Dim vedt1 = New Date(vStartYear, vStartMonth, vtmpStartDay)
                        Dim vedt2 = New Date(vEndYear, vEndMonth, vEndDay)
                        Dim objReg As Microsoft.Win32.RegistryKey
                        Dim EAT As String = ""

                        'set in Module Master Level or Control Panel level
                        StartDate = vedt1
                        EndDate = vedt2
                        Licences = vLicences
                        PurchaseID = vPurchaseid
                        Version = vVersion

                        ' The end date may pass start plus five years by at most one day. One day
                        ' past the mark passes; two days past is rejected.
                        Dim maxStartDate = DateAdd(DateInterval.Year, _maxLimitInYears, vedt1.Date)
                        If DateDiff(DateInterval.Day, maxStartDate, vedt2.Date) > 1 Then
                            ErrorMessage = "Invalid Server Registration Key !"
                            bolret = False
                        End If

                        If bolret Then
                            objReg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Este")
                            If objReg IsNot Nothing Then
                                objReg = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Este")
                                objReg.SetValue("EST", "")
                            End If
                            ' A stored time from an earlier successful check that lies later than
                            ' now makes the key invalid.
                            objReg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\DEat")
                            If objReg IsNot Nothing Then
                                EAT = objReg.GetValue("EAT", "")
                                If Not String.IsNullOrEmpty(EAT) AndAlso KeyValidationFunc.Decode(EAT) > Now Then
                                    bolret = False
                                End If
                            End If

                            ' Start and end days are both inclusive. Outside the window the method
                            ' stops at once and skips the registry write and the alert.
                            If bolret AndAlso vedt1 <= Now.Date AndAlso vedt2 >= Now.Date Then
                            Else
                                bolret = False
                                IsExpired = True
                                ' Setting ErrorMessage here stops the default message at the end
                                ' from replacing it.
                                ErrorMessage = "Free Plan"
                                Exit Try
                            End If

                            ' Records the time of this success for the next call's comparison.
                            ' This writes under LocalMachine; if the write throws, the catch
                            ' returns False.
                            objReg = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\Microsoft\DEat")
                            objReg.SetValue("EAT", KeyValidationFunc.Encode(Now))

                            ' Counts the day boundaries from today to the end date, so an end date
                            ' of today gives 0.
                            Dim remainingdayss = DateDiff(DateInterval.Day, Now.Date, vedt2)

                            _remainingDays = remainingdayss

                            ' Above five days no alert is set, and AlertMessage stays empty from
                            ' the start of the call.
                            Select Case remainingdayss
                                Case 0
                                    AlertMessage = "Expires Today"
                                Case 1
                                    AlertMessage = "Expires Tomorrow"
                                Case 2 To 5
                                    AlertMessage = $"{remainingdayss} Days Remaining."
                            End Select

                        End If

                    End If
                End If
            End If

        Catch ex As Exception
            ' Any exception, including bad dates or registry access, yields False and is logged.
            bolret = False
            Func.AppendFile(ex)
        End Try

        ' Any failure that did not set its own message gets this default.
        If Not bolret AndAlso String.IsNullOrEmpty(_errorMessage) Then
            _errorMessage = "Invalid Server Registration Key!"
        End If

        Return bolret

    End Function

    ''' <summary>
    ''' Decodes a dash-free key with its first four characters already removed. Positions 1-2 hold
    ''' the start day, 3 the start month, 4-7 the start year, 8-9 the end day, 10 the end month and
    ''' 11-14 the end year. From 15 come licences, version and purchase id, each as a length symbol
    ''' followed by that many digit symbols. Results are appended to the ByRef strings, so callers
    ''' must pass them empty.
    ''' </summary>
    Private Sub GetdateSettings(ByVal pstrDateKey As String,
                                       ByRef pStartDay As String,
                                       ByRef pStartMonth As String,
                                       ByRef pStartYear As String,
                                       ByRef pEndDay As String,
                                       ByRef pEndMonth As String,
                                       ByRef pEndYear As String,
                                       ByRef pLicences As Long,
                                       ByRef pPurchaseid As Long,
                                       ByRef pVersion As Integer)

        Try

            Dim vCnt As Integer
            Dim vDayValue As Integer

            ' A character matching no digit symbol is skipped, which leaves the field shorter
            ' rather than failing.
            For vCnt = 1 To 2
                For vDayValue = 0 To 9
                    If mDays(vDayValue) = UCase(Mid(pstrDateKey, vCnt, 1)) Then
                        pStartDay = pStartDay & vDayValue
                        Exit For
                    End If
                Next
            Next vCnt

            ' The matching index is the month number, padded to two digits so it lines up with the
            ' eight-digit date form.
            For vMonthValue As Integer = 1 To 12
                If mMonths(vMonthValue) = UCase(Mid(pstrDateKey, 3, 1)) Then
                    pStartMonth = Format(vMonthValue, "00")
                    Exit For
                End If
            Next

            For vCnt = 4 To 7
                For vDayValue = 0 To 9
                    If mDays(vDayValue) = UCase(Mid(pstrDateKey, vCnt, 1)) Then
                        pStartYear = pStartYear & vDayValue
                        Exit For
                    End If
                Next vDayValue
            Next vCnt

            For vCnt = 8 To 9
                For vDayValue = 0 To 9
                    If mDays(vDayValue) = UCase(Mid(pstrDateKey, vCnt, 1)) Then
                        pEndDay = pEndDay & vDayValue
                        Exit For
                    End If
                Next vDayValue
            Next vCnt

            For vMonthValue As Integer = 1 To 12
                If mMonths(vMonthValue) = UCase(Mid(pstrDateKey, 10, 1)) Then
                    pEndMonth = Format(vMonthValue, "00")
                    Exit For
                End If
            Next vMonthValue

            For vCnt = 11 To 14
                For vDayValue = 0 To 9
                    If mDays(vDayValue) = UCase(Mid(pstrDateKey, vCnt, 1)) Then
                        pEndYear = pEndYear & vDayValue
                        Exit For
                    End If
                Next vDayValue
            Next vCnt

            Dim vDayValueStr As String
            Dim valOut As Long
            ' Position 15 is the first after the 14 date symbols.
            Dim vIndex As Integer = 15

            vDayValueStr = String.Empty
            For vDayValue = 0 To 9
                If mDays(vDayValue) = UCase(Mid(pstrDateKey, vIndex, 1)) Then
                    vDayValueStr = vDayValue
                    Exit For
                End If
            Next vDayValue

            valOut = Val(vDayValueStr)
            ' A missing or zero length stops decoding here, so licences, version and purchase id
            ' keep the values the caller passed.
            If valOut = 0 Then Exit Sub

            vIndex = vIndex + 1
            vDayValueStr = String.Empty

            ' Reads exactly as many symbols as the length symbol gave.
            For vCnt = vIndex To vIndex + valOut - 1
                For vDayValue = 0 To 9
                    If mDays(vDayValue) = UCase(Mid(pstrDateKey, vCnt, 1)) Then
                        vDayValueStr = vDayValueStr & vDayValue
                        Exit For
                    End If
                Next vDayValue
            Next vCnt
            ' If no symbol matched, CLng of an empty string throws, and the catch wraps the error.
            pLicences = CLng(vDayValueStr)

            'version
            vIndex = vIndex + valOut
            ' The version's length symbol sits right after the licence digits.
            vDayValueStr = ""
            For vDayValue = 0 To 9
                If mDays(vDayValue) = Mid(pstrDateKey, vIndex, 1).ToUpperInvariant() Then
                    vDayValueStr = vDayValue
                    Exit For
                End If
            Next vDayValue

            valOut = Val(vDayValueStr)
            If valOut = 0 Then Exit Sub

            vIndex = vIndex + 1

            vDayValueStr = ""
            For vCnt = vIndex To vIndex + valOut - 1
                For vDayValue = 0 To 9
                    If mDays(vDayValue) = Mid(pstrDateKey, vCnt, 1).ToUpperInvariant() Then
                        vDayValueStr = vDayValueStr & vDayValue
                        Exit For
                    End If
                Next vDayValue
            Next vCnt
            ' The Long result is narrowed into the Integer parameter, which fails for values
            ' beyond the Integer range.
            pVersion = CLng(vDayValueStr)

            '///////////////////

            'purchaseID
            vIndex = vIndex + valOut
            ' The purchase id field follows the version digits in the same length-then-digits
            ' form.
            vDayValueStr = String.Empty
            For vDayValue = 0 To 9
                If mDays(vDayValue) = UCase(Mid(pstrDateKey, vIndex, 1)) Then
                    vDayValueStr = vDayValue
                    Exit For
                End If
            Next vDayValue

            valOut = Val(vDayValueStr)
            If valOut = 0 Then Exit Sub

            vIndex = vIndex + 1

            vDayValueStr = String.Empty
            For vCnt = vIndex To vIndex + valOut - 1
                For vDayValue = 0 To 9
                    If mDays(vDayValue) = UCase(Mid(pstrDateKey, vCnt, 1)) Then
                        vDayValueStr = vDayValueStr & vDayValue
                        Exit For
                    End If
                Next vDayValue
            Next vCnt
            pPurchaseid = CLng(vDayValueStr)
        Catch ex As Exception
            ' Callers see only this wrapped message; IsRegistrationValid and CheckExpired catch
            ' it, while GetRegistrationInfo and GetExpireDate let it pass on.
            Throw New Exception("*** Error in LSPartialGetDateSettings: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Both dates must be eight-digit day-month-year strings. For example, day 05, month 11 and a
    ''' four-digit year give 2 day symbols, 1 month symbol and 4 year symbols, so 14 symbols for
    ''' both dates together. A non-digit character makes CInt throw.
    ''' </summary>
    Private Function GetDateAndLicenceKey(pStartDate As String, pEndDate As String, pLicences As Long, pPurchaseid As Long, pVersion As Integer) As String

        Dim vRegistrationKey As String
        Dim vStartDate As String
        Dim vEndDate As String
        Dim vCnt As Integer
        Dim vCntStr As String

        vStartDate = pStartDate
        vEndDate = pEndDate

        vRegistrationKey = mDays(CInt(Mid(vStartDate, 1, 1)))
        vRegistrationKey = vRegistrationKey & mDays(CInt(Mid(vStartDate, 2, 1)))                    'Start Day
        ' The two month digits are read as one number, which selects the month symbol at that
        ' index.
        vRegistrationKey = vRegistrationKey & mMonths(CInt(Mid(vStartDate, 3, 2)))                  'Start Month
        vRegistrationKey = vRegistrationKey & mDays(CInt(Mid(vStartDate, 5, 1)))                    'Start Year (1)
        vRegistrationKey = vRegistrationKey & mDays(CInt(Mid(vStartDate, 6, 1)))                    'Start Year (2)
        vRegistrationKey = vRegistrationKey & mDays(CInt(Mid(vStartDate, 7, 1)))                    'Start Year (3)
        vRegistrationKey = vRegistrationKey & mDays(CInt(Mid(vStartDate, 8, 1)))                    'Start Year (4)
        vRegistrationKey = vRegistrationKey & mDays(CInt(Mid(vEndDate, 1, 1)))
        vRegistrationKey = vRegistrationKey & mDays(CInt(Mid(vEndDate, 2, 1)))                      'End Day
        vRegistrationKey = vRegistrationKey & mMonths(CInt(Mid(vEndDate, 3, 2)))                    'End Month
        vRegistrationKey = vRegistrationKey & mDays(CInt(Mid(vEndDate, 5, 1)))                      'End Year (1)
        vRegistrationKey = vRegistrationKey & mDays(CInt(Mid(vEndDate, 6, 1)))                      'End Year (2)
        vRegistrationKey = vRegistrationKey & mDays(CInt(Mid(vEndDate, 7, 1)))                      'End Year (3)
        vRegistrationKey = vRegistrationKey & mDays(CInt(Mid(vEndDate, 8, 1)))                      'End Year (4)

        vCntStr = Trim(CStr(pLicences))
        ' Writes the digit count first so the decoder knows how many symbols to read. For example,
        ' 25 licences give mDays(2), mDays(2), mDays(5). Because the count is a single index, each
        ' number may have at most nine digits.
        vRegistrationKey = vRegistrationKey & mDays(Len(vCntStr))

        For vCnt = 1 To Len(vCntStr)
            vRegistrationKey = vRegistrationKey & mDays(CInt(Mid(vCntStr, vCnt, 1)))
        Next vCnt

        vCntStr = Trim(CStr(pVersion))
        vRegistrationKey = vRegistrationKey & mDays(Len(vCntStr))

        For vCnt = 1 To Len(vCntStr)
            vRegistrationKey = vRegistrationKey & mDays(CInt(Mid(vCntStr, vCnt, 1)))
        Next vCnt

        ' A purchase id of 0 is left out entirely, and GetdateSettings then finds no length symbol
        ' for it.
        If pPurchaseid <> 0 Then

            vCntStr = Trim(CStr(pPurchaseid))
            vRegistrationKey = vRegistrationKey & mDays(Len(vCntStr))

            For vCnt = 1 To Len(vCntStr)
                vRegistrationKey = vRegistrationKey & mDays(CInt(Mid(vCntStr, vCnt, 1)))
            Next vCnt
        End If
        GetDateAndLicenceKey = vRegistrationKey

    End Function

    ''' <summary>
    ''' Expects the same input as GetdateSettings: a dash-free key with its first four characters
    ''' removed. It returns 0 when the length symbol is missing or zero.
    ''' </summary>
    Public Function GetLicense(ByVal pDateKey As String) As Long Implements ILSKeyValidation.GetLicense

        Try

            Dim vCnt As Integer
            Dim vStartIndex As Integer
            Dim vEndIndex As Long
            Dim vTemp As String
            Dim vDayValue As Integer
            Dim vLicences As String

            vStartIndex = 15
            vTemp = String.Empty
            For vDayValue = 0 To 9
                If mDays(vDayValue) = Mid(pDateKey, vStartIndex, 1).ToUpperInvariant() Then
                    vTemp = vDayValue
                    Exit For
                End If
            Next vDayValue

            vEndIndex = Val(vTemp)
            If vEndIndex = 0 Then Exit Function

            vTemp = String.Empty
            vStartIndex = vStartIndex + 1

            For vCnt = vStartIndex To vStartIndex + vEndIndex - 1     'EndIndex is a count so -1
                For vDayValue = 0 To 9
                    If mDays(vDayValue) = Mid(pDateKey, vCnt, 1).ToUpperInvariant() Then
                        vTemp = vTemp & vDayValue
                        Exit For
                    End If
                Next vDayValue
            Next vCnt

            vLicences = vTemp

            ' Throws, wrapped by the catch, when no digit symbol matched in the field.
            GetLicense = CLng(vLicences)

        Catch ex As Exception
            Throw New Exception("*** Error in GetLicense: " & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Skips the licence field to reach the version. For example, a licence count of 2 digits puts
    ''' the version length symbol at 15 + 1 + 2 = 18. It returns 0 when that length is missing or
    ''' zero.
    ''' </summary>
    Public Function GetVersion(ByVal pDateKey As String) As Integer Implements ILSKeyValidation.GetVersion

        Dim vCnt As Integer
        Dim vStartIndex As Integer
        Dim vEndIndex As Long
        Dim vTemp As String = ""
        Dim vDayValue As Integer

        Try
            vStartIndex = 15
            vTemp = ""

            For vDayValue = 0 To 9
                If mDays(vDayValue) = Mid(pDateKey, vStartIndex, 1).ToUpperInvariant() Then
                    vTemp = vDayValue
                    Exit For
                End If
            Next vDayValue

            vEndIndex = Val(vTemp)
            ' An unmatched licence length symbol counts as 0, so the version length is then read
            ' at position 16.
            vStartIndex += 1 + vEndIndex
            vTemp = ""

            For vDayValue = 0 To 9
                If mDays(vDayValue) = Mid(pDateKey, vStartIndex, 1).ToUpperInvariant() Then
                    vTemp = vDayValue
                    Exit For
                End If
            Next vDayValue

            vEndIndex = Val(vTemp)

            If vEndIndex = 0 Then Exit Function

            vStartIndex = vStartIndex + 1
            vTemp = ""

            For vCnt = vStartIndex To vStartIndex + vEndIndex - 1     'EndIndex is a count so -1
                For vDayValue = 0 To 9
                    If mDays(vDayValue) = Mid(pDateKey, vCnt, 1).ToUpperInvariant() Then
                        vTemp = vTemp & vDayValue
                        Exit For
                    End If
                Next vDayValue
            Next vCnt

            GetVersion = CLng(vTemp)

        Catch ex As Exception
            Throw New Exception("*** Error in GetVersion: " & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Builds a two-line summary of the licence count and the date range without checking the
    ''' checksum. It has no handler, so decode errors and impossible dates reach the caller.
    ''' </summary>
    Public Function GetRegistrationInfo(ByVal pRegID As String) As String Implements ILSKeyValidation.GetRegistrationInfo

        Dim vStartDateStr As String
        Dim vStartDay, vStartMonth, vStartYear As String
        Dim vEndDay, vEndMonth, vEndYear As String
        Dim vLicences, vPurchaseid As Long
        Dim vVersion As Integer
        Dim sb As StringBuilder = New StringBuilder

        vStartDateStr = Mid(CTrim(Replace(pRegID, "-", "")), 5)
        vStartDay = String.Empty
        vStartMonth = String.Empty
        vStartYear = String.Empty
        vEndDay = String.Empty
        vEndMonth = String.Empty
        vEndYear = String.Empty

        Call GetdateSettings(vStartDateStr, vStartDay, vStartMonth, vStartYear, vEndDay, vEndMonth, vEndYear, vLicences, vPurchaseid, vVersion)

        ' If any date part fails to decode, the result is an empty string.
        If IsNumeric(vStartDay) And IsNumeric(vStartMonth) And IsNumeric(vStartYear) And IsNumeric(vEndDay) And IsNumeric(vEndMonth) And IsNumeric(vEndYear) And IsNumeric(vLicences) Then
            sb.AppendFormat("{0} User License {1}", vLicences, vbCrLf)
            Dim datStart As Date = New Date(vStartYear, vStartMonth, vStartDay)
            Dim datEnd As Date = New Date(vEndYear, vEndMonth, vEndDay)
            ' Short date strings follow the current culture's format.
            sb.AppendFormat("{0} - {1}", datStart.ToShortDateString, datEnd.ToShortDateString)
        End If

        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Returns the decoded end date without checking the checksum. The initial date is returned
    ''' when the date parts do not decode, and decode errors reach the caller.
    ''' </summary>
    Public Function GetExpireDate(ByVal pRegId As String) As Date Implements ILSKeyValidation.GetExpireDate
        Dim vStartDateStr As String
        Dim vStartDay, vStartMonth, vStartYear As String
        Dim vEndDay, vEndMonth, vEndYear As String
        Dim vLicences, vPurchaseid As Long
        Dim vversion As Integer
        Dim vExpireDate As New Date(1900, 1, 1)

        vStartDateStr = Mid(CTrim(Replace(pRegId, "-", "")), 5) 'This checks for the particular at position 5 on
        vStartDay = ""
        vStartMonth = ""
        vStartYear = ""
        vEndDay = ""
        vEndMonth = ""
        vEndYear = ""

        Call GetdateSettings(vStartDateStr, vStartDay, vStartMonth, vStartYear, vEndDay, vEndMonth, vEndYear, vLicences, vPurchaseid, vversion)

        If IsNumeric(vStartDay) And IsNumeric(vStartMonth) And IsNumeric(vStartYear) And IsNumeric(vEndDay) And IsNumeric(vEndMonth) And IsNumeric(vEndYear) And IsNumeric(vLicences) Then

            vExpireDate = New Date(vEndYear, vEndMonth, vEndDay)

        End If

        Return vExpireDate

    End Function

    ''' <summary>
    ''' Reports True when today is outside the decoded start-to-end window, with both ends still
    ''' valid. It reads only the dates and does not check the checksum.
    ''' </summary>
    Public Function CheckExpired(ByVal pRegID As String) As Boolean Implements ILSKeyValidation.CheckExpired

        Try
            Dim vStartDateStr As String = Mid(CTrim(Replace(pRegID, "-", "")), 5)
            Dim vStartDay As String = String.Empty
            Dim vStartMonth As String = String.Empty
            Dim vStartYear As String = String.Empty
            Dim vEndDay As String = String.Empty
            Dim vEndMonth As String = String.Empty
            Dim vEndYear As String = String.Empty
            Dim vLicences As Long
            Dim vPurchaseid As Long
            Dim vversion As Integer

            Call GetdateSettings(vStartDateStr, vStartDay, vStartMonth, vStartYear, vEndDay, vEndMonth, vEndYear, vLicences, vPurchaseid, vversion)

            If IsNumeric(vStartDay) And IsNumeric(vStartMonth) And IsNumeric(vStartYear) And IsNumeric(vEndDay) And IsNumeric(vEndMonth) And IsNumeric(vEndYear) And IsNumeric(vLicences) Then
                Dim vedt1 = New Date(vStartYear, vStartMonth, vStartDay)
                Dim vedt2 = New Date(vEndYear, vEndMonth, vEndDay)

                If vedt1 > Now.Date OrElse vedt2 < Now.Date Then
                    Return True
                End If

            End If

            ' Undecodable dates count as not expired.
            Return False

        Catch ex As Exception
            ' After logging, the method falls through and returns False.
            Func.AppendFile(ex)
        End Try

        Return False

    End Function

#End Region

End Class
