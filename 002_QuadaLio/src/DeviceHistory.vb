' Shows a paged history of the devices each user has signed in from, inside an embedded browser
' control, with department and user drop-downs as filters. On load the form writes a placeholder
' page, attaches the scripting object, CSS and page script, then fills the departments, the users
' and the first page of devices. LoadDeviceHistory builds the HTML rows for one page and hands
' them to SetDevicesHtml. The paging fields and the grouping fields (_prevUserID, _sepClass and
' the two counters) carry over between pages, so ResetPaging must run before any new search
' starts. The Tag value "1" on each combo box stops its change events from reloading while the
' list is still being bound.
Imports mshtml
Imports OM.OMLSDB.DTO
Imports OM.OMLS
Imports System.Text
Imports System.Net
Public Class DeviceHistory
    ''' <summary>
    ''' DOM of the browser control. It is taken again each time BrowserControlDocumentWrite runs.
    ''' </summary>
    Private _htmlDocument As IHTMLDocument2
    ''' <summary>
    ''' Becomes the browser's ObjectForScripting, so script in the page can call into it.
    ''' </summary>
    Private _deviceScript As ChatScriptHelper = New ChatScriptHelper(Me)

    ''' <summary>
    ''' Cache of every company user, ordered by UserID. It is fetched once by LoadUsers and reused
    ''' for filtering and for looking up names and photos.
    ''' </summary>
    Private _aUsers As User()
    ''' <summary>
    ''' Per-user device totals, fetched together with _aUsers. The DeviceInfoID of each entry is
    ''' read as that user's device count.
    ''' </summary>
    Private _deviceCountByUser As List(Of DeviceInfo)
    ''' <summary>
    ''' 1-based page number sent to GetDeviceInfos. NextPage moves it forward and ResetPaging sets
    ''' it back to 1.
    ''' </summary>
    Private _pageIndex As Integer = 1
    Private _totalPages As Integer = 0
    Private _pageSize As Int16 = 50
    ''' <summary>
    ''' UserID of the last row written. It is kept across pages so that a user whose devices run
    ''' onto the next page does not get a second header.
    ''' </summary>
    Private _prevUserID As Long
    ''' <summary>
    ''' CSS class shared by a user's header and rows. It flips between "greybg" and empty each time
    ''' the user changes, which gives alternating bands.
    ''' </summary>
    Private _sepClass As String = "greybg"
    ''' <summary>
    ''' Total devices the current user has, taken from _deviceCountByUser. When _userDeviceCount
    ''' reaches it, that row is marked "last-row".
    ''' </summary>
    Private _userTotalDeviceCount As Int16
    Private _userDeviceCount As Int16

    ''' <summary>
    ''' The order matters: the departments must be bound before LoadUsers reads cboDepartment, and
    ''' the users must be bound before LoadDeviceHistory reads cboUser.
    ''' </summary>
    Private Sub DeviceHistory_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            BrowserControlDocumentWrite()
            AddDeviceHandlers()
            LoadDepartments()
            LoadUsers()
            LoadDeviceHistory()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub LoadDepartments()
        Try
            Dim groups As List(Of Group) = gLS.GetGroupList(COMPANY_ID).ToList()

            ' The admin's rights decide which departments appear. A missing IsManagerForAll value
            ' is treated as True, so every group is shown.
            Dim user As User = gLS.GetUser(ADMIN_USER_ID)
            If Not user.IsManagerForAll.HasValue Then
                user.IsManagerForAll = True
            End If

            ' A restricted admin sees the departments listed in CustomDepartments, separated by
            ' ";". If that list is empty, only the admin's own group, matched by name, is shown.
            If Not user.IsManagerForAll Then
                If Not String.IsNullOrEmpty(user.CustomDepartments) Then
                    Dim lstDepartments As String() = Split(user.CustomDepartments, ";")
                    groups = (From u As Group In groups Where lstDepartments.Contains(u.GroupID)).ToList()
                Else
                    groups = (From u As Group In groups Where u.GroupName = user.GroupName).ToList()
                End If
            End If

            ' Entry 0 is a placeholder with GroupID 0. The other methods take a SelectedValue of 0
            ' to mean no department filter.
            groups.Insert(0, New Group() With {.GroupID = 0, .GroupName = "-- All Departments --"})
            Me.cboDepartment.DisplayMember = "GroupName"
            Me.cboDepartment.ValueMember = "GroupId"
            Me.cboDepartment.DataSource = groups
            Me.cboDepartment.SelectedIndex = 0
            ' The Tag is set only after binding, so SelectedIndexChanged events fired while
            ' DataSource is assigned return early instead of reloading.
            cboDepartment.Tag = "1"
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub LoadUsers()
        Try
            ' The Tag is cleared while the user list is rebound, so that
            ' cboUser_SelectedValueChanged ignores the changes made by binding and by setting
            ' SelectedIndex.
            cboUser.Tag = ""
            ' The users and device counts are fetched only on the first call; later department
            ' changes filter the cached array.
            If _aUsers Is Nothing Then
                _aUsers = gLS.GetUserListWithPhoto(COMPANY_ID).OrderBy(Function(u) u.UserID).ToArray()

                _deviceCountByUser = gLS.GetDeviceCountByUser()
            End If

            Dim lstUsers As List(Of User)
            If cboDepartment.SelectedValue > 0 Then
                lstUsers = (From u As User In _aUsers Where u.GroupId = cboDepartment.SelectedValue).OrderBy(Function(u) u.DisplayName).ToList()
            Else
                ' With "All Departments" selected, users are limited to the departments listed in
                ' the combo. A restricted admin therefore sees only users from their permitted
                ' groups, not the whole company.
                Dim groupIds As Long() = (From g As Group In CType(cboDepartment.DataSource, List(Of Group)) Where g.GroupID > 0 Select g.GroupID).ToArray()
                lstUsers = (From u As User In _aUsers Where groupIds.Contains(u.GroupId)).OrderBy(Function(u) u.DisplayName).ToList()
            End If

            ' A placeholder with UserID 0 goes first. LoadDeviceHistory reads 0 as "all users
            ' listed".
            lstUsers.Insert(0, New User() With {.UserID = 0, .DisplayName = "-- All Users --"})
            cboUser.DataSource = Nothing
            cboUser.Items.Clear()
            Me.cboUser.DisplayMember = "DisplayName"
            Me.cboUser.ValueMember = "UserID"
            Me.cboUser.DataSource = lstUsers
            Me.cboUser.SelectedIndex = 0
            cboUser.Tag = "1"
        Catch ex As Exception
            MsgBox(ex.Message)
            Func.AppendFile("LoadUsers", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds cboUser from the cache without touching the Tag guard. Department 0 lists every
    ''' cached user, whereas LoadUsers limits "All Departments" to the listed groups.
    ''' </summary>
    Private Sub ReLoadUsers()
        Try
            If _aUsers Is Nothing Then
                Return
            End If

            Dim departmentID As Long = cboDepartment.SelectedValue
            Dim lstUsers As List(Of User)
            If departmentID = 0 Then
                lstUsers = _aUsers.OrderBy(Function(u) u.DisplayName).ToList()
            Else
                lstUsers = (From u As User In _aUsers Where u.GroupId = departmentID).OrderBy(Function(u) u.DisplayName).ToList()
            End If

            lstUsers.Insert(0, New User() With {.UserID = 0, .DisplayName = "-- All Users --"})

            Me.cboUser.DataSource = lstUsers
            Me.cboUser.SelectedIndex = 0
        Catch ex As Exception
            MsgBox(ex.Message)
            Func.AppendFile("LoadUsers", ex)
        End Try
    End Sub

    Private Sub btnGo_Click(sender As Object, e As EventArgs) Handles btnGo.Click
        Try
            FreshLoadDeviceHistory()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub BrowserControlDocumentWrite()
        Try
            ' The page is created only the first time. Later calls keep the current document and
            ' refresh the DOM reference, the scripting object, the handlers and the styles.
            If webDevices.Document Is Nothing Then
                Dim loadImagePath As String = HtmlHelper.EmbedImageToSourcePath(My.Resources.load_20, "load_20.GIF")
                Dim loadImage As String = $"<div class='loading'><img src='{loadImagePath}' /></div>"
                Dim html As String = $"<html><body>{loadImage}</body></html>"
                webDevices.DocumentText = html
                webDevices.Document.Write(html)
            End If

            _htmlDocument = TryCast(webDevices.Document.DomDocument, IHTMLDocument2)
            If webDevices.ObjectForScripting Is Nothing Then
                webDevices.ObjectForScripting = _deviceScript
            End If

            AddDeviceHandlers()
            AssignStyleSheet()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the device-history CSS as a new style sheet and puts the page script into head. The
    ''' generated rows (clearpassword in onclick) and mnuClearToken_Click (clearimgkey) call page
    ''' functions by name.
    ''' </summary>
    Private Sub AssignStyleSheet()
        Try
            Dim objStyleSheet As Object = CType(CType(webDevices.Document.DomDocument, IHTMLDocument2).createStyleSheet("", 0), IHTMLStyleSheet2)
            objStyleSheet.cssText = HtmlHelper.GetDeviceHistoryCSS()

            Dim head As HtmlElement = webDevices.Document.GetElementsByTagName("head")(0)
            Dim script As HtmlElement = webDevices.Document.CreateElement("script")
            Dim element As IHTMLScriptElement = CType(script.DomElement, IHTMLScriptElement)
            element.text = HtmlHelper.GetDeviceHistoryJS()
            head.AppendChild(script)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Every new search, whether from the Go button or a combo change, comes through here. The
    ''' paging and grouping state is reset first so the list starts at page 1 with a fresh header.
    ''' </summary>
    Private Sub FreshLoadDeviceHistory()
        Try
            ResetPaging()
            LoadDeviceHistory()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fetches one page of device records for the chosen filter and turns it into HTML. A header
    ''' row is written when the UserID changes, followed by one row per device. This relies on the
    ''' records arriving grouped by user.
    ''' </summary>
    Private Sub LoadDeviceHistory()
        Try
            Dim sbHtml As New StringBuilder()
            Dim devDesktopPath As String = HtmlHelper.EmbedImageToSourcePath(My.Resources.device_desktop, "device_desktop.png")
            Dim devMobilePath As String = HtmlHelper.EmbedImageToSourcePath(My.Resources.device_mobile, "device_mobile.png")
            Dim devBrowserPath As String = HtmlHelper.EmbedImageToSourcePath(My.Resources.device_browser, "device_browser.png")
            Dim devClearKeyPath As String = HtmlHelper.EmbedImageToSourcePath(My.Resources.key_16, "key_16.png")

            Dim devicePath As String
            Dim clearImageKey As String
            Dim userIDs As Long() = {-1}
            ' The filter is chosen from the most specific selection. A chosen user gives one ID. A
            ' chosen department gives every cached user in that group. Otherwise it uses every
            ' real user in the user combo, skipping the UserID 0 placeholder.
            If cboUser.SelectedValue > 0 Then
                userIDs = {cboUser.SelectedValue}
            ElseIf cboDepartment.SelectedValue > 0 Then
                Dim userIDList = (From u As User In _aUsers Where u.GroupId = cboDepartment.SelectedValue).ToArray()
                userIDs = (From u As User In userIDList Select u.UserID).ToArray()
            Else
                userIDs = (From u As User In CType(cboUser.DataSource, List(Of User)) Where u.UserID > 0 Select u.UserID).ToArray()
            End If

            Dim totalRows As Integer
            Dim lstDeviceInfos As List(Of DeviceInfo) = gLS.GetDeviceInfos(userIDs, _pageIndex, _pageSize, totalRows)

            ' The page count is rounded up. For example, 120 rows with a page size of 50 gives 120
            ' \ 50 = 2, and the remainder of 20 adds one more page, so 3 pages.
            _totalPages = totalRows \ _pageSize
            If totalRows Mod _pageSize > 0 Then _totalPages = _totalPages + 1

            If lstDeviceInfos IsNot Nothing AndAlso lstDeviceInfos.Count > 0 Then
                With sbHtml
                    For Each info As DeviceInfo In lstDeviceInfos
                        ' Because _prevUserID survives between pages, a user whose devices
                        ' continue from the last page gets no new header or band colour.
                        If _prevUserID <> info.UserID Then 'user changed
                            _userDeviceCount = 0 'reset
                            _userTotalDeviceCount = 0 'reset
                            _prevUserID = info.UserID
                            ' No separator goes before the first header of a page, since the
                            ' builder is still empty at that point.
                            If .Length > 0 Then
                                .AppendFormat("<div class='row-sep {0}'></div>", _sepClass)
                            End If

                            If _sepClass = "greybg" Then
                                _sepClass = String.Empty
                            Else
                                _sepClass = "greybg"
                            End If

                            Dim photoKey As String = String.Empty, displayName As String = String.Empty
                            Dim user As User = (From u As User In _aUsers Where u.UserID = _prevUserID).FirstOrDefault()

                            If user IsNot Nothing Then
                                displayName = user.DisplayName
                                If user.UserPhoto IsNot Nothing Then
                                    photoKey = user.UserPhoto.PhotoKey
                                End If
                            End If

                            Dim userDeviceCount As DeviceInfo = (From d As DeviceInfo In _deviceCountByUser Where d.UserID = _prevUserID).FirstOrDefault()
                            Dim userDeviceCountHtml As String = String.Empty

                            If userDeviceCount IsNot Nothing Then
                                userDeviceCountHtml = $" <span class='ucount'>({userDeviceCount.DeviceInfoID})</span>"
                                _userTotalDeviceCount = userDeviceCount.DeviceInfoID
                            End If

                            .AppendFormat("<div class='username {0}'>{1}{2}{3}</div>", _sepClass, HtmlHelper.GetUserImage(photoKey, "middle"), WebUtility.HtmlEncode(displayName), userDeviceCountHtml)
                        End If

                        ' Counts this user's rows so the one that matches _userTotalDeviceCount
                        ' gets "last-row". The count is reset only on a user change, so it carries
                        ' on across pages.
                        _userDeviceCount += 1
                        ' The stored DeviceInfo text is parsed into details. If parsing gives
                        ' Nothing, the raw text is shown as the Processor so the row still
                        ' displays something.
                        Dim deviceInfoDetails As DeviceInfoDetails = ToClassObject(Of DeviceInfoDetails)(info.DeviceInfo)
                        If deviceInfoDetails Is Nothing Then
                            deviceInfoDetails = New DeviceInfoDetails() With {
                                .Processor = info.DeviceInfo
                        }
                        End If

                        Dim sepCount As Int16 = 0
                        clearImageKey = String.Empty
                        ' Picks the icon from the lower-cased device name: "android" or "ios"
                        ' gives the mobile icon, "ombro" or an empty name gives the browser icon,
                        ' and any other name gives the desktop icon.
                        Select Case deviceInfoDetails.Device.ToLower()
                            Case "android", "ios"
                                devicePath = devMobilePath
                            Case "ombro", ""
                                devicePath = devBrowserPath
                            Case Else
                                devicePath = devDesktopPath
                        End Select

                        ' The row gets an id only when IsKeepMeSignedIn is set. WebChat_mousedown
                        ' shows the clear-token menu only for rows that have a non-empty id.
                        .AppendFormat("<div id='{0}' class='device-row {1}'>", IIf(deviceInfoDetails.IsKeepMeSignedIn, info.DeviceInfoID, ""), _sepClass)
                        .Append("<div class='photo-container'>")
                        .AppendFormat("<div class='device-img'><img src='{0}' /></div>", devicePath)
                        .Append("</div>")
                        .AppendFormat("<div class='device-container {0}'>", IIf(_userDeviceCount = _userTotalDeviceCount, "last-row", ""))
                        .AppendFormat("<span class='title'>{0}</span>", WebUtility.HtmlEncode(deviceInfoDetails.Device))
                        ' sepCount counts the fields written so far and decides where separators
                        ' and line breaks go. For example, with a host and a user name it is 2,
                        ' then OS makes it 3 (a break before it) and Processor makes it 4 (a
                        ' separator before it). With only a host name, OS makes it 2 (a separator)
                        ' and Processor makes it 3 (a break).
                        If Not String.IsNullOrEmpty(deviceInfoDetails.UserName) AndAlso Not String.IsNullOrEmpty(deviceInfoDetails.HostName) Then
                            sepCount += 2
                            .AppendFormat("<span class='line-display'>{0}@{1}</span>", WebUtility.HtmlEncode(deviceInfoDetails.UserName), WebUtility.HtmlEncode(deviceInfoDetails.HostName))
                        Else
                            If Not String.IsNullOrEmpty(deviceInfoDetails.HostName) Then
                                sepCount += 1
                                .AppendFormat("<span class='line-display'>{0}</span>", WebUtility.HtmlEncode(deviceInfoDetails.HostName))
                            End If

                            If Not String.IsNullOrEmpty(deviceInfoDetails.UserName) Then
                                sepCount += 1
                                If sepCount Mod 2 = 0 Then
                                    .Append("<span class='line-display sep'></span>")
                                End If
                                .AppendFormat("<span class='line-display'>{0}</span>", WebUtility.HtmlEncode(deviceInfoDetails.UserName))
                            End If
                        End If

                        ' The IP is skipped when it is the same as the host name, so the same
                        ' value does not appear twice. It does not change sepCount.
                        If Not String.IsNullOrEmpty(deviceInfoDetails.IP) AndAlso deviceInfoDetails.HostName <> deviceInfoDetails.IP Then
                            If Not String.IsNullOrEmpty(deviceInfoDetails.UserName) OrElse Not String.IsNullOrEmpty(deviceInfoDetails.HostName) Then
                                .Append("<span class='line-display sep'></span>")
                            End If
                            .AppendFormat("<span class='line-display'>{0}</span>", WebUtility.HtmlEncode(deviceInfoDetails.IP))
                        End If

                        If Not String.IsNullOrEmpty(deviceInfoDetails.OS) Then
                            sepCount += 1
                            If sepCount Mod 3 = 0 Then .Append("<br />")
                            If sepCount Mod 2 = 0 Then .Append("<span class='line-display sep'></span>")
                            .AppendFormat("<span class='line-display'>{0}</span>", WebUtility.HtmlEncode(deviceInfoDetails.OS))
                        End If

                        If Not String.IsNullOrEmpty(deviceInfoDetails.Processor) Then
                            sepCount += 1
                            If sepCount Mod 3 = 0 Then .Append("<br />")
                            If sepCount Mod 2 = 0 Then .Append("<span class='line-display sep'></span>")
                            .AppendFormat("<span class='line-display'>{0}</span>", WebUtility.HtmlEncode(deviceInfoDetails.Processor))
                        End If

                        ' The key icon appears only for devices with an AccessKey. Its onclick
                        ' passes the user and device IDs to the page's clearpassword function.
                        If Not String.IsNullOrEmpty(info.AccessKey) Then
                            clearImageKey = String.Format("<img class='key-img' src='{0}' title='Clear Password' onclick='clearpassword(this, {1}, {2})' />", devClearKeyPath, info.UserID, info.DeviceInfoID)
                        End If

                        If deviceInfoDetails.IsActiveNow Then
                            .AppendFormat("<span class='login-active'>Active Now {0}</span>", clearImageKey)
                        Else
                            .AppendFormat("<span class='logged-time'>{0} {1}</span>", ConvertDisplayTime(info.LastLoginDate), clearImageKey)
                        End If
                        .Append("</div>")
                        .Append("</div>")
                    Next
                End With
            End If


            ' Only page 1 decides the empty message and whether the print link is visible. Later
            ' pages pass True to SetDevicesHtml, and an empty later page adds no message.
            If _pageIndex = 1 Then
                If sbHtml.Length = 0 Then
                    lblPrintLog.Visible = False
                    sbHtml.Append("<div class='alert-msg'>No Devices Found!</div>")
                Else
                    lblPrintLog.Visible = True
                End If

                SetDevicesHtml(sbHtml.ToString(), False)
            Else
                SetDevicesHtml(sbHtml.ToString(), True)
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Must run before loading from page 1 again. Without it, the old _prevUserID or band class
    ''' would leak into the new list.
    ''' </summary>
    Private Sub ResetPaging()
        Try
            _pageIndex = 1
            _totalPages = 0
            _prevUserID = 0
            _sepClass = "greybg"
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a login time into relative text. The day count uses calendar dates, so 23:50 yesterday
    ''' shows "1 day ago" even ten minutes later. On the same day it shows hours when there are any,
    ''' for example "3 hrs ago", otherwise minutes such as "5 mins ago", and "Just Now" when both
    ''' are zero.
    ''' </summary>
    Public Shared Function ConvertDisplayTime(dt As DateTime) As String
        Try
            Dim timeDiff As String = String.Empty
            Dim diffDays As Long = DateDiff(DateInterval.Day, dt.Date, Now.Date)

            If diffDays = 0 Then
                Dim tspan = Now - dt
                Dim hrs As Integer = tspan.Hours
                Dim mins As Integer = tspan.Minutes

                If hrs > 0 Then timeDiff = String.Format("{0} {1}", hrs, IIf((hrs > 1), "hrs", "hr"))
                If hrs = 0 AndAlso mins > 0 Then
                    If hrs > 0 Then timeDiff = String.Format("{0} ", timeDiff)
                    timeDiff = String.Format("{2}{0} {1}", mins, IIf((mins > 1), "mins", "min"), timeDiff)
                End If

                If String.IsNullOrEmpty(timeDiff) Then Return "Just Now"
            Else
                timeDiff = String.Format("{0} {1}", diffDays, IIf((diffDays > 1), "days", "day"))
            End If

            Return String.Format("{0} ago", timeDiff)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Function

    ''' <summary>
    ''' Handles right-clicks only (button 2). It climbs from the clicked span or image through its
    ''' container to the row, so a click anywhere inside a row finds the element whose id holds the
    ''' DeviceInfoID.
    ''' </summary>
    Private Sub WebChat_mousedown(ByVal pEvtObj As IHTMLEventObj)
        Try
            If pEvtObj.button = 2 Then
                Dim element As IHTMLElement = pEvtObj.srcElement
                Select Case element.tagName.ToUpper()
                    Case "SPAN", "IMG"
                        element = element.parentElement
                End Select

                Select Case element.className
                    Case "device-container", "photo-container"
                        element = element.parentElement
                    Case "device-img", "logged-time", "login-active"
                        element = element.parentElement.parentElement
                End Select

                ' The row's id is stored on the menu item for mnuClearToken_Click to read, and the
                ' menu opens at the click position within the browser.
                If element.className = "device-row" AndAlso Not String.IsNullOrEmpty(element.id) Then
                    mnuClearToken.Tag = element.id
                    mnuDevice.Show(webDevices, New Point(pEvtObj.clientX, pEvtObj.clientY))
                End If
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub mnuClearToken_Click(sender As Object, e As EventArgs) Handles mnuClearToken.Click
        Try
            Dim deviceID As Long
            ' A Tag that is missing or not numeric parses to 0, so the method returns without
            ' calling the page.
            Long.TryParse(mnuClearToken.Tag, deviceID)
            If deviceID <= 0 Then
                Return
            End If

            webDevices.Document.InvokeScript("clearimgkey", {CStr(deviceID)})
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub DeviceHistory_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Detaches the DOM event handlers attached while the page was set up.
        RemoveDeviceHandlers()
    End Sub

    Private Sub cboDepartment_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDepartment.SelectedIndexChanged
        Try
            ' Ignores the events fired while LoadDepartments binds the list. After that, any
            ' department change rebuilds the user list and restarts the device list at page 1.
            If cboDepartment.Tag <> "1" Then
                Return
            End If

            LoadUsers()
            FreshLoadDeviceHistory()

        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub cboUser_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboUser.SelectedValueChanged
        Try
            ' Ignores the events fired while LoadUsers rebinds the list, so a department change
            ' loads the history once rather than once for each binding step.
            If cboUser.Tag <> "1" Then
                Return
            End If

            FreshLoadDeviceHistory()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads and adds the next page. The index is raised before the bounds check, so once it passes
    ''' _totalPages it keeps rising on each call and nothing more loads until ResetPaging runs.
    ''' </summary>
    Public Sub NextPage()
        Try
            _pageIndex += 1
            If _pageIndex > _totalPages Then
                Return
            End If

            LoadDeviceHistory()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub lblPrintLog_Click(sender As Object, e As EventArgs) Handles lblPrintLog.Click
        Try
            ' The document title is set just before opening the browser's print dialog for the
            ' device list.
            webDevices.Document.Title = "Output Messenger"
            webDevices.ShowPrintDialog()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

End Class
