' Runs the server manager's licence check, navigation and list paging, client-update uploads and a
' few settings toggles. CheckVersionLicense takes the key and company name from the text boxes or
' from stored values. Trial-prefixed keys go through IsValidTrialKey, and trials are timed with
' two encoded registry timestamps. Full keys are validated by an ILSKeyValidation implementation
' chosen by key prefix; an invalid result stops and uninstalls the service. The paging and filter
' handlers share _UsersPageIndex and all reload through LoadSelectedGrid, which dispatches on
' lstView.Tag. An uploaded client zip replaces earlier zips of the same version in the
' ClientUpdates folder before the server is told the new version.
Imports OM.DAL
Imports DMS.Methods
Imports OM.Plugin
Imports OM.OMLSDB
Imports System.IO
Imports Newtonsoft.Json.Linq
Imports Microsoft.Win32
Imports System.Data
Imports System.Diagnostics
Imports System.Threading
Imports OM.OMCommon
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Mail
Imports OM.Algorithms
Imports System.Net.Http
Imports System.Web
Imports Newtonsoft.Json
Imports System.Net.Http.Headers
Imports System.Text.RegularExpressions
Imports System.Globalization
Imports System.IO.Compression
Imports System.DirectoryServices.AccountManagement
Imports OM.OMLS
Imports System.DirectoryServices.AccountManagement.PrincipalContext
Imports System.DirectoryServices
Imports OM.PacketStructure
Imports System.Net.Sockets
Imports QuadaLio.ClientCrashReportPopupForm
Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Declarations"

    ''' <summary>
    ''' Upper bounds are inclusive in VB, so this is a 5 by 8 grid; element (1, 0) is the service
    ''' name passed to UninstallService when the licence check fails.
    ''' </summary>
    Public m_services(4, 7) As String
    Private _refreshInterval As Integer = 600000

    Public MAIN_PLUGIN_HOST As New PluginHost

    ''' <summary>
    ''' A named mutex is visible to every process that opens the same name, so logging code in other
    ''' processes can share it; it is created without initial ownership.
    ''' </summary>
    Private mutexFile As New Mutex(False, "LogMutex")
    ''' <summary>
    ''' Folder beside the executable that holds uploaded client update zips; DeletePrevUpdateFile,
    ''' GetExactFilename and btnUpdateClient_Click all work inside it.
    ''' </summary>
    Private _clientUpdatesPath As String = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "ClientUpdates")
    ''' <summary>
    ''' The rows and group combo handlers do nothing until this is True, so filling the combos
    ''' during load does not trigger reloads.
    ''' </summary>
    Private _meLoad As Boolean = False
    ''' <summary>
    ''' One-based page number shared by every grid; filter changes reset it to 1, the arrow buttons
    ''' move it by one and picLast sets it to _UsersTotalPages.
    ''' </summary>
    Private _UsersPageIndex As Integer = 1
    Private _UsersTotalPages As Integer = 0
    Private _UserSortName As String = "DisplayName"
    Private _UserSortOrder As String = "asc"
#End Region
#Region "License Ma Track"
    ''' <summary>
    ''' Returns True when the app may run: a valid full key, a running trial, an expired trial
    ''' ("Free Plan") or an expired full key. It also sets _isTrial and _isExpired. Any exception is
    ''' logged and the function returns the Boolean default, False.
    ''' </summary>
    Private Function CheckVersionLicense() As Boolean
        Try
            Dim objLSKeyValidation As ILSKeyValidation
            Dim strSST As String = ""
            Dim strEAT As String = ""
            Dim dtLSSst As Date
            Dim dtLSEat As Date
            ' Form values come first; stored values are used only when a box is blank.
            Dim strLSKey As String = CTrim(txtLSRegID.Text)
            Dim strCompanyName As String = CTrim(txtCompanyName.Text)
            Dim regKey As RegistryKey
            Dim blnValid As Boolean = False
            Dim isSSTResetToEatDate As Boolean
            Dim isTrial As Boolean
            Dim remainingDays As Long
            ' COMPANY_ID has to be loaded before the rest of the check runs.
            gLS.GetDefaultCompany(COMPANY_ID)
            ' The status text is cleared first so a message from an earlier check does not linger
            ' when this one passes silently.
            SetLSLicenseKeyStatus(Me, String.Empty)
            If strCompanyName = "" Then
                strCompanyName = GetCompanyName()
            End If
            If String.IsNullOrEmpty(strLSKey) Then
                strLSKey = GetLSKey()
            End If
            If Not String.IsNullOrEmpty(strLSKey) Then
                ' A trial key that validates is blanked, so the code below takes the
                ' registry-timed trial branch. For example, a valid "OM-TRIAL..." key leads to
                ' isTrial = True. An invalid trial key ends the check with False.
                If strLSKey.StartsWith("TRIAL") OrElse strLSKey.StartsWith("OM-TRIAL") Then
                    If Not IsValidTrialKey(strLSKey) Then
                        Return False
                    End If
                    strLSKey = String.Empty
                End If
            End If
            ' A missing key leaves strSST or strEAT as "", which the trial branch reads as first
            ' run or as an inconsistent state.
            regKey = Registry.LocalMachine.OpenSubKey("Software\Sste")
            If regKey IsNot Nothing Then
                strSST = regKey.GetValue("SST", "")
            End If
            regKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\DEat")
            If regKey IsNot Nothing Then
                strEAT = regKey.GetValue("EAT", "")
            End If
            If regKey IsNot Nothing Then
                regKey.Close()
            End If
            If strLSKey = "" Or strCompanyName = "" Then ' Trial version
                isTrial = True
                ' First run: both stamps are written with the current time, so the trial window
                ' starts now.
                If Len(strSST) = 0 Then
                    regKey = Registry.LocalMachine.CreateSubKey("Software\Sste")
                    regKey.SetValue("SST", KeyValidationFunc.Encode(Now))
                    regKey = Registry.LocalMachine.CreateSubKey("Software\Microsoft\DEat")
                    regKey.SetValue("EAT", KeyValidationFunc.Encode(Now))
                    dtLSSst = Now
                    dtLSEat = Now
                ElseIf strEAT = Nothing Or Len(strSST) = 0 Then
                    isSSTResetToEatDate = True
                Else
                    dtLSSst = KeyValidationFunc.Decode(strSST)
                    dtLSEat = KeyValidationFunc.Decode(strEAT)
                    ' Any stamp that cannot be used, an EAT earlier than SST, or an EAT later than
                    ' the current clock is treated as an expired trial.
                    If Not IsDate(dtLSEat) Or Not IsDate(dtLSSst) Then
                        isSSTResetToEatDate = True
                    Else
                        If dtLSEat < dtLSSst Then
                            isSSTResetToEatDate = True
                        End If
                        If dtLSEat > Now Then
                            isSSTResetToEatDate = True
                        End If
                    End If
                End If
                If Not isSSTResetToEatDate Then
                    ' EAT is rewritten with the current time on every passing check. If the clock
                    ' is later set back, the next run finds EAT > Now and expires the trial.
                    regKey = Registry.LocalMachine.CreateSubKey("Software\Microsoft\DEat")
                    regKey.SetValue("EAT", KeyValidationFunc.Encode(Now))
                    ' Days from today to SST + 30. If SST is day D and today is D+24, the result
                    ' is 6 ("6 Days Remaining"). D+30 gives 0 ("Expires Today") and D+31 gives -1,
                    ' which expires the trial.
                    remainingDays = DateDiff("d", Now.Date, DateAdd(DateInterval.Day, 30, dtLSSst.Date))
                    If remainingDays < 0 Then
                        isSSTResetToEatDate = True
                    End If
                End If
                ' An expired trial still returns True, but with the "Free Plan" status, and
                ' _isExpired is set from this flag.
                If isSSTResetToEatDate Then
                    SetLSLicenseKeyStatus(Me, "Free Plan")
                    blnValid = True
                Else
                    If isTrial Then
                        Dim strMessage As String
                        If remainingDays = 0 Then
                            strMessage = "Trial Plan, Expires Today"
                        ElseIf remainingDays = 1 Then
                            strMessage = "Trial Plan, Expires Tomorrow"
                        Else
                            strMessage = $"Trial Plan, {remainingDays} Days Remaining."
                        End If
                        SetLSLicenseKeyStatus(Me, strMessage)
                        blnValid = True
                    Else
                        SetLSLicenseKeyStatus(Me, "Invalid.")
                    End If
                End If
            Else
                Try
                    ' The prefix chooses the validator. Any key that is not OUMS, OUMP or OMP,
                    ' including "OMS" keys, uses OMProKeyValidation.
                    If strLSKey.StartsWith("OUMS") Then
                        objLSKeyValidation = New OMNewPerpetualKeyValidation(strCompanyName)
                    ElseIf strLSKey.StartsWith("OUMP") Then
                        objLSKeyValidation = New OMNewAnnualKeyValidation(strCompanyName)
                    ElseIf strLSKey.StartsWith("OMP") Then
                        objLSKeyValidation = New OMPartialKeyValidation()
                    Else
                        objLSKeyValidation = New OMProKeyValidation()
                    End If
                    ' The build date from resources is given to the validator before
                    ' IsRegistrationValid runs.
                    objLSKeyValidation.BuildDate = ConvertDateString(My.Resources.BuildDate.Trim)
                    Dim errMessage As String = String.Empty
                    ' ProcessTag2 must succeed before the key itself is checked; when it fails,
                    ' its errMessage becomes the status.
                    Dim tagConfig As Boolean = TagFunc.ProcessTag2(strCompanyName, strLSKey, errMessage)
                    If tagConfig Then
                        If objLSKeyValidation.IsRegistrationValid(strCompanyName, strLSKey) Then
                            Dim strStartDate As String
                            Dim strEndDate As String
                            ' Dates are rebuilt as ddMMyyyy strings, so day 5 and month 3 become
                            ' "0503" followed by the four-digit year; GetKey needs this form to
                            ' regenerate the key.
                            strStartDate = Format(objLSKeyValidation.StartDate.Day, "00") + Format(objLSKeyValidation.StartDate.Month, "00") + Format(objLSKeyValidation.StartDate.Year, "0000")
                            strEndDate = Format(objLSKeyValidation.EndDate.Day, "00") + Format(objLSKeyValidation.EndDate.Month, "00") + Format(objLSKeyValidation.EndDate.Year, "0000")
                            ' The key is regenerated from the fields the validator decoded. Only
                            ' an exact string match with the entered key counts as valid.
                            Dim sKey = objLSKeyValidation.GetKey(strCompanyName, strStartDate, strEndDate, objLSKeyValidation.Licences, objLSKeyValidation.PurchaseID, objLSKeyValidation.Version)
                            If sKey = strLSKey Then
                                ToolStripLSProStatus.Visible = False
                                ToolStripSeparator3.Visible = False
                                blnValid = True
                                If Not String.IsNullOrEmpty(objLSKeyValidation.AlertMessage) Then
                                    SetLSLicenseKeyStatus(Me, objLSKeyValidation.AlertMessage)
                                End If

                            Else
                                SetLSLicenseKeyStatus(Me, "Invalid Server Registration Key!!!")
                            End If
                            ' Runs after both a matching and a mismatching regenerated key, as
                            ' long as IsRegistrationValid passed.
                            CertificateHelper.UpdateAppleCertificate(strCompanyName, strLSKey)
                        Else
                            ' An expired full key still returns True but is flagged expired, which
                            ' shows ToolStripSeparator1 below.
                            If objLSKeyValidation.IsExpired Then
                                isSSTResetToEatDate = True
                                blnValid = True
                            Else
                                ' An "OMS" key that fails validation is accepted after all if the
                                ' online check says it has not expired; its error text is then
                                ' cleared so the status line is blank.
                                If strLSKey.StartsWith("OMS") Then
                                    If Not IsExpireLicenseToUpdateByOnline(strCompanyName, strLSKey) Then
                                        objLSKeyValidation.ErrorMessage = String.Empty
                                        blnValid = True
                                    End If
                                End If
                            End If
                            SetLSLicenseKeyStatus(Me, objLSKeyValidation.ErrorMessage)
                        End If
                    Else
                        SetLSLicenseKeyStatus(Me, errMessage)
                    End If
                Catch ex As Exception
                    SetLSLicenseKeyStatus(Me, ex.Message)
                End Try
            End If
            _isTrial = isTrial
            _isExpired = isSSTResetToEatDate
            ' On failure the licence warning is shown, the service is stopped through the menu
            ' handler and the service named in m_services(1, 0) is uninstalled.
            If Not blnValid Then
                ToolStripLSProStatus.Visible = True
                ToolStripSeparator1.Visible = True
                mnuServiceStop_Click(Nothing, Nothing)
                OM.Plugin.Service.UninstallService(m_services(1, 0))
            Else
                If isSSTResetToEatDate Then
                    ToolStripSeparator1.Visible = True
                End If
            End If
            Return blnValid
        Catch ex As Exception
            AppendFile("CheckVersionLicense", ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns False for keys that are not "OMS" keys. Returns True at once when the key's expire
    ''' date is anything other than the fixed date literal below. For that one date, it asks the
    ''' online server for a renew date: no response or no renew date means expired. Otherwise the
    ''' key is expired when the build date is later than the renew date. An exception makes the
    ''' function return False.
    ''' </summary>
    Private Function IsExpireLicenseToUpdateByOnline(companyName As String, lsKey As String) As Boolean
        Try
            Dim isLicenseExpire As Boolean = False
            If Not lsKey.StartsWith("OMS") Then
                Return isLicenseExpire
            End If

            Dim objLSKeyValidation = New OMProKeyValidation()
            Dim expireDate = objLSKeyValidation.GetExpireDate(lsKey)
            If expireDate <> #3/31/2017# Then
                Return True
            End If

            Dim response As LicenseDetailsResponse = OnlineServerClientVersion.GetLicenseDetails(companyName, lsKey)
            If response IsNot Nothing AndAlso Not String.IsNullOrEmpty(response.SRenewDate) Then
                Dim buildDate = ConvertDateString(My.Resources.BuildDate.Trim)
                Dim upgradedQMAFeatureDate As Date
                ConvertDateStringAndAssign(response.SRenewDate, upgradedQMAFeatureDate)
                ' The year check ignores a renew date that did not parse and stayed at the default
                ' Date (year 1), so such a value never marks the key expired.
                If upgradedQMAFeatureDate.Year > 1900 AndAlso buildDate.Date > upgradedQMAFeatureDate.Date Then
                    isLicenseExpire = True
                End If
            Else
                isLicenseExpire = True
            End If
            Return isLicenseExpire
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' "TRIAL" keys use OMTrialKeyValidation; other trial keys ("OM-TRIAL") use
    ''' OMNewTrialKeyValidation built from the key. The company name passed in is empty. A failed
    ''' check or an exception shows the error text and the licence status strip items, and returns
    ''' False.
    ''' </summary>
    Private Function IsValidTrialKey(trialKey As String) As Boolean
        Dim objLsKeyValidation As ILSKeyValidation
        Dim isValid As Boolean = True
        Try
            If trialKey.StartsWith("TRIAL") Then
                objLsKeyValidation = New OMTrialKeyValidation()
            Else
                objLsKeyValidation = New OMNewTrialKeyValidation(trialKey)
            End If

            If Not objLsKeyValidation.IsRegistrationValid("", trialKey) Then
                SetLSLicenseKeyStatus(Me, objLsKeyValidation.ErrorMessage)
                isValid = False
            End If
        Catch ex As Exception
            AppendFile("IsValidTrialKey", ex)
            SetLSLicenseKeyStatus(Me, ex.Message)
            isValid = False
        End Try

        If Not isValid Then
            ToolStripLSProStatus.Visible = True
            ToolStripSeparator1.Visible = True
        End If

        Return isValid
    End Function

#End Region
    Private Sub ClearPasswordToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearPasswordToolStripMenuItem.Click
        Try
            ' SaveSetting writes to the current user's VB and VBA Program Settings registry area;
            ' the menu item is disabled because no stored password remains.
            SaveSetting(Application.ProductName, "Screen", "Passw", String.Empty)
            ClearPasswordToolStripMenuItem.Enabled = False
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The caption is refreshed only when the dialog returns OK; the cursor is reset after the Try
    ''' block, so it is restored even after an error.
    ''' </summary>
    Private Sub lnkSwitchDatabase_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSwitchDatabase.LinkClicked
        Try
            Dim frmObj As New frmDatabaseSettings
            Cursor = Cursors.WaitCursor
            If frmObj.ShowDialog(Me) = DialogResult.OK Then
                SetDBCaption()
            End If
        Catch ex As Exception
            AppendFile(ex)
            MsgBox(ex.Message)
        End Try
        Cursor = Cursors.Default
    End Sub

    Private Sub ServicesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ServicesToolStripMenuItem.Click
        Try
            ' Menu items reuse the button handlers with Nothing for both arguments, so those
            ' handlers must not depend on sender or e.
            btnServices_Click(Nothing, Nothing)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub GroupsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GroupsToolStripMenuItem.Click
        Try
            btnGroups_Click(Nothing, Nothing)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub UsersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UsersToolStripMenuItem.Click
        Try
            btnUsers_Click(Nothing, Nothing)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub LinkServerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LinkServerToolStripMenuItem.Click
        Try
            btnLinkServer_Click(Nothing, Nothing)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub chkADAuthentication_CheckedChanged(sender As Object, e As EventArgs) Handles chkADAuthentication.CheckedChanged
        Try
            ' The LDAP host box and AD settings button are usable only while AD authentication is
            ' ticked.
            Dim isChecked = chkADAuthentication.Checked
            txtLDAPHostName.Enabled = isChecked
            btnADSettings.Enabled = isChecked
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Tries to bind and listen on the port on every IPv4 interface. Any failure means busy (True).
    ''' On success the socket is closed and the function returns the Boolean default, False.
    ''' </summary>
    Private Function CheckPortNumberBusy(portNumber As Integer) As Boolean
        Dim socketObj As Socket = Nothing
        Try
            socketObj = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)

            socketObj.Bind(New IPEndPoint(IPAddress.Any, portNumber))
            socketObj.Listen(1)
        Catch ex As Exception
            Return True
        Finally
            If socketObj IsNot Nothing Then
                socketObj.Close()
                socketObj.Dispose()
            End If
        End Try
    End Function


#Region "Constructors"
    Private Sub ContentsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ContentsToolStripMenuItem.Click
        OpenLink("https://help.example/configuring-server-using-server-manager/")
    End Sub
    ''' <summary>
    ''' InitializeComponent must run first, because every handler here uses the designer-created
    ''' controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#End Region


#Region "ListView Sorting"
    ''' <summary>
    ''' Changing the rows per page goes back to page 1, reloads the grid and saves the choice under
    ''' the Screen ROWS setting.
    ''' </summary>
    Private Sub cboUserRows_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboUserRows.SelectedValueChanged
        Try
            If _meLoad Then
                _UsersPageIndex = 1
                LoadSelectedGrid()
                RegistryHelper.SetValue("Screen", RegistryKeyword.ROWS, cboUserRows.Text)
            End If
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub cboGroupName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboGroupName.SelectedIndexChanged
        Try
            ' A Tag of "loading" marks the combo as being filled, and no reload happens then.
            If _meLoad AndAlso cboGroupName.Tag <> "loading" Then
                _UsersPageIndex = 1
                LoadUsers()
            End If
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub lstView_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lstView.ColumnClick
        Try
            SortingListView(lstView, e)
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the sorted header with "&gt; " for ascending or "&lt; " for descending. A second click
    ''' on an ascending column makes it descending. A click on a descending or different column
    ''' sorts ascending. Example: "Name" becomes "&gt; Name", then "&lt; Name", then "&gt; Name"
    ''' again.
    ''' </summary>
    Private Sub SortingListView(lst As ListView, e As ColumnClickEventArgs)
        Try
            Dim new_sorting_column As ColumnHeader = lst.Columns(e.Column)

            Dim sort_order As System.Windows.Forms.SortOrder
            If m_SortingColumn Is Nothing Then
                sort_order = SortOrder.Ascending
            Else
                If new_sorting_column.Equals(m_SortingColumn) Then
                    If m_SortingColumn.Text.StartsWith("> ") Then
                        sort_order = SortOrder.Descending
                    Else
                        sort_order = SortOrder.Ascending
                    End If
                Else
                    sort_order = SortOrder.Ascending
                End If
                ' Removes the two-character prefix this method added to the previous header before
                ' a new one is marked.
                m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
            End If
            m_SortingColumn = new_sorting_column

            If sort_order = SortOrder.Ascending Then
                m_SortingColumn.Text = "> " & m_SortingColumn.Text
            Else
                m_SortingColumn.Text = "< " & m_SortingColumn.Text
            End If

            lst.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)
            lst.Sort()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
    Private Sub txtUserDisplayName_KeyDown(sender As Object, e As KeyEventArgs) Handles txtUserDisplayName.KeyDown
        Try
            ' Enter reloads the current grid with the current page index; the search button resets
            ' to page 1 instead.
            If e.KeyCode = Keys.Enter Then
                LoadSelectedGrid()
            End If
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
    Private Sub LoadSelectedGrid()
        Try
            ' "CHATROOM" and "GROUP" load their own lists; any other Tag, including an empty one,
            ' loads users.
            Select Case lstView.Tag
                Case "CHATROOM"
                    LoadChatRoom()
                Case "GROUP"
                    LoadGroups()
                Case Else
                    LoadUsers()
            End Select
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

#End Region


#Region "Paging Users"
    Private Sub picFirst_Click(sender As Object, e As EventArgs) Handles picFirst.Click
        Try
            _UsersPageIndex = 1
            LoadSelectedGrid()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
    Private Sub picPrevious_Click(sender As Object, e As EventArgs) Handles picPrevious.Click
        Try
            ' Previous and Next change the page index by one and leave the range to the grid
            ' loaders.
            _UsersPageIndex -= 1
            LoadSelectedGrid()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub picNext_Click(sender As Object, e As EventArgs) Handles picNext.Click
        Try
            _UsersPageIndex += 1
            LoadSelectedGrid()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub picLast_Click(sender As Object, e As EventArgs) Handles picLast.Click
        Try
            _UsersPageIndex = _UsersTotalPages
            LoadSelectedGrid()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
    Private Sub txtUpdateClientPath_TextChanged(sender As Object, e As EventArgs) Handles txtUpdateClientPath.TextChanged
        ' The update button is usable only while a path is entered; clearing the box after an
        ' update also disables it.
        btnUpdateClient.Enabled = Not String.IsNullOrEmpty(txtUpdateClientPath.Text)
    End Sub
    ''' <summary>
    ''' The version is the second underscore-separated part of the name. A zip in ClientUpdates is
    ''' deleted when it has more than two parts, the same part count and the same version. For
    ''' "Client_5.2_x64.zip", "Client_5.2_x86.zip" is deleted. Names with fewer than two parts
    ''' delete nothing. The latest file itself is kept only when deleteLatestFile is False.
    ''' </summary>
    Private Sub DeletePrevUpdateFile(latestFile As String, Optional deleteLatestFile As Boolean = True)
        Dim latestFilename As String = String.Empty
        Try
            Dim nameParts = Path.GetFileNameWithoutExtension(latestFile).Split("_"c)
            If nameParts.Length < 2 Then
                Return
            End If
            Dim version = nameParts(1)


            If Not Directory.Exists(_clientUpdatesPath) Then
                Return
            End If

            Dim dir As New DirectoryInfo(_clientUpdatesPath)
            Dim fileName As String

            Dim nameParts2 As String()
            Dim version2 As String

            For Each file As FileInfo In dir.GetFiles("*.zip")
                fileName = file.Name

                nameParts2 = fileName.Split("_"c)
                If nameParts2.Length > 2 AndAlso nameParts2.Length = nameParts.Length AndAlso nameParts2(1).Equals(version) Then
                    If Not fileName.Equals(latestFile) OrElse deleteLatestFile Then
                        file.Delete()
                    End If
                End If
            Next
        Catch ex As Exception
            AppendFile("DeletePrevUpdateFile", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the name unchanged if it is free in ClientUpdates. Otherwise it strips a trailing
    ''' "(n)" and tries "(1)" to "(50)", then a timestamp suffix. For example, if "pkg(3).zip"
    ''' exists, "pkg(1).zip" is tried first. An exception is logged and Nothing is returned.
    ''' </summary>
    Private Function GetExactFilename(filename As String) As String
        Try
            Const MAX_LOOP As Short = 50
            Dim loopIndex As Short = 0
            Dim newFileName As String
            Dim fileNameWExt, ext, fileNameNoNum As String

            newFileName = filename
            fileNameWExt = Path.GetFileNameWithoutExtension(Path.Combine(_clientUpdatesPath, filename))
            ext = Path.GetExtension(Path.Combine(_clientUpdatesPath, filename))
            If File.Exists(Path.Combine(_clientUpdatesPath, filename)) Then

                Dim match As Match = Regex.Match(fileNameWExt, "^(?<Filename>.*)\((?<Number>\d*)\)$", RegexOptions.IgnoreCase)
                If match.Success Then
                    fileNameWExt = match.Groups("Filename").Value
                End If
                Do
                    loopIndex = CShort(loopIndex + 1)
                    If (loopIndex > MAX_LOOP) Then
                        newFileName = $"{fileNameWExt}({Now.ToString("yyyyMMddhhmmss", CultureInfo.InvariantCulture)}){ext}"
                    Else
                        newFileName = $"{fileNameWExt}({loopIndex}){ext}"
                    End If
                Loop While File.Exists(Path.Combine(_clientUpdatesPath, newFileName))
            End If
            filename = newFileName

            Return filename
        Catch ex As Exception
            AppendFile(ex)
        End Try

    End Function
    ''' <summary>
    ''' The search button goes back to page 1 before reloading, so results start at the first page.
    ''' </summary>
    Private Sub lblSaveSettings_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Try
            _UsersPageIndex = 1
            LoadSelectedGrid()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

#End Region


#Region "Saving Settings"


    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Cursor = Cursors.WaitCursor
        ' The button stays disabled while saving so a second click cannot start another save; it
        ' is re-enabled because the Catch swallows errors.
        btnSave.Enabled = False
        Try
            If SaveSettings() Then
                ShowRestartMessage()
            End If
        Catch ex As Exception
            AppendFile("btnSave_Click", ex)
        End Try
        btnSave.Enabled = True
        Cursor = Cursors.Default
    End Sub

#End Region

#Region "Update Client, LS and DB server"
    Private Sub btnLSSave_Click(sender As Object, e As EventArgs) Handles btnLSSave.Click
        Cursor = Cursors.WaitCursor
        btnLSSave.Enabled = False
        Try
            ' Same save as btnSave_Click, but on success the LS service is restarted instead of a
            ' restart message being shown.
            If SaveSettings() Then
                RestartLSservice()
            End If
        Catch ex As Exception
            AppendFile("btnLSSave_Click", ex)
        End Try
        btnLSSave.Enabled = True
        Cursor = Cursors.Default
    End Sub

    Private Sub btnUpdateClientBrowse_Click(sender As Object, e As EventArgs) Handles btnUpdateClientBrowse.Click
        Try
            Dim dlg As OpenFileDialog = New OpenFileDialog()
            dlg.Filter = "Zip files(*.zip)|*.zip"

            If dlg.ShowDialog() = DialogResult.OK Then
                ' Putting the chosen path into the box also enables the update button through its
                ' TextChanged handler.
                txtUpdateClientPath.Text = dlg.FileName
            End If
            dlg = Nothing
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub btnUpdateClient_Click(sender As Object, e As EventArgs) Handles btnUpdateClient.Click
        Dim filePath = txtUpdateClientPath.Text
        Dim fileName As String, fileNamePath As String
        Try
            btnUpdateClient.Enabled = False
            ' The Return still runs the Finally block, so the path box is cleared there too.
            If String.IsNullOrEmpty(filePath) OrElse Not File.Exists(filePath) Then
                MsgBox("File is required!")
                txtUpdateClientPath.Focus()
                Return
            End If
            btnUpdateClient.Enabled = False
            Cursor.Current = Cursors.WaitCursor
            If Not Directory.Exists(_clientUpdatesPath) Then
                Directory.CreateDirectory(_clientUpdatesPath)
            End If
            fileName = Path.GetFileName(filePath)
            fileNamePath = Path.Combine(_clientUpdatesPath, fileName)
            Try
                ' Earlier zips of the same version are removed, including one with this exact
                ' name. Failures here are only logged, so the copy is still tried.
                DeletePrevUpdateFile(fileName, True)
                DeleteFile(fileNamePath)
            Catch ex As Exception
                AppendFile("btnUpdateClient_Click-DeleteFile", ex)
            End Try

            ' File.Copy does not overwrite, so a target left behind by a failed delete makes this
            ' throw; the outer Catch logs it and shows the message.
            File.Copy(filePath, fileNamePath)

            ' The server is told about the update using the file name without its extension.
            SaveClientVersionFromFile(fileNamePath)
            'Update version in server
            WebAPIClient.UpdateClient(Path.GetFileNameWithoutExtension(fileName), True)
        Catch ex As Exception
            AppendFile("btnUpdateClient_Click", ex)
            MsgBox(ex.Message)
        Finally
            ' Clearing the text here fires TextChanged, which disables the button again right
            ' after it is enabled.
            btnUpdateClient.Enabled = True
            Cursor.Current = Cursors.Default
            txtUpdateClientPath.Text = String.Empty
        End Try
    End Sub


#End Region

#Region "Web Browser SSL Stuff"
    ''' <summary>
    ''' The "US" setting becomes IsWebBrowserSSL through CBool; if it is missing or empty, the flag
    ''' is False. The "ST" setting replaces WebBrowserSSLCertificate only when present. If "US" is
    ''' not Boolean text, CBool throws, the error is logged and neither value is changed.
    ''' </summary>
    Private Sub LoadSSLStatusVariable()
        Try
            Dim settings As OM.OMLSDB.DTO.Settings
            Dim strValue As String
            Dim isSSLEnable As Boolean
            settings = gLS.GetSettings(COMPANY_ID, "US")
            If settings IsNot Nothing AndAlso Not String.IsNullOrEmpty(settings.Value) Then
                isSSLEnable = CBool(settings.Value)
            End If
            IsWebBrowserSSL = isSSLEnable
            ' Load Certificate
            settings = gLS.GetSettings(COMPANY_ID, "ST")
            If settings IsNot Nothing AndAlso Not String.IsNullOrEmpty(settings.Value) Then
                strValue = settings.Value
                WebBrowserSSLCertificate = strValue
            End If
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
#End Region

End Class
