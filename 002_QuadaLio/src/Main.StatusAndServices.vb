' Drives the main form's status strip, SSL indicator and the Services view. UpdateStatus splits a
' "<D>"-delimited status string and routes its fields to the strip, the SSL label and two save
' routines. LoadServices fills lstView from rows of the two-dimensional m_services table, and
' LoadMobileAppNotifications fills a second list whose push-notification checks run on the thread
' pool and are posted back to the UI thread. Each navigation click handler calls ResetButtons
' first to hide every panel and grey every button, then shows its own panels. lstView.Tag names
' the current view, and the selection and double-click handlers branch on it.
Imports System.Data.SqlClient
Imports SortOrder = System.Windows.Forms.SortOrder
Imports System.Data.OleDb
Imports System.Security.AccessControl
Imports OM.OMLS.Packets
Imports System.ServiceProcess
Imports Microsoft.Win32
Imports System.Web.UI
Imports System.Text.RegularExpressions
Imports OM.OMLS
Imports System.Net.Security
Imports OM.PluginService
Imports OM.Plugin
Imports OM.OMLSDB
Imports System.Threading
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A null or empty status increments _refreshStatusCnt and calls the parameterless UpdateStatus
    ''' only while the count stays below 3. Counter 0 becomes 1 and calls, 1 becomes 2 and calls, 2
    ''' becomes 3 and stops. Any non-empty status resets the counter to 0.
    ''' </summary>
    Private Sub UpdateStatus(ByVal status As String)
        Try
            If String.IsNullOrEmpty(status) Then
                _refreshStatusCnt += 1
                If _refreshStatusCnt < 3 Then
                    UpdateStatus()
                End If
                Exit Sub
            Else
                _refreshStatusCnt = 0
            End If
            ' Double quotes are stripped before splitting. For example,
            ' "Running<D>x<D>sslErr<D>apiErr" gives arr(0) "Running", arr(2) "sslErr" and arr(3)
            ' "apiErr".
            status = status.Replace(Chr(34), "")
            Dim arr As String() = Split(status, "<D>")

            ' A status with no "<D>" splits to a single element, so nothing is updated. An empty
            ' first field leaves the server status text as it was.
            If arr.Length > 1 Then
                If arr(0).Length > 0 Then SetLSStatus(Me, arr(0))
                If arr.Length > 2 Then
                    Dim strErr As String = arr(2)
                    If String.IsNullOrEmpty(strErr) = False Then
                        ' The input carries line breaks as the literal characters
                        ' backslash-r-backslash-n, and this turns them into real line breaks.
                        strErr = strErr.Replace("\r\n", vbCrLf)
                        ' The SSL label receives the full error text before it is shortened, so
                        ' only the saved copy is truncated.
                        SetSSLWebServerStatus(Me, strErr)
                        'service & status pnl
                        If strErr.Length > 500 Then
                            ' Mid is 1-based, so a 600-character error becomes its first 490
                            ' characters plus "...", which is 493 characters.
                            strErr = Mid(strErr, 1, 490) & "..."
                        End If
                    End If

                    ' SaveSSLError runs whenever a third field exists, even when that field is
                    ' empty.
                    SaveSSLError(strErr)
                    If arr.Length > 3 Then
                        ' The fourth field holds the API SSL error. It gets the same line-break
                        ' and 493-character treatment, then goes to SaveAPISSLError.
                        strErr = arr(3)
                        If String.IsNullOrEmpty(strErr) = False Then
                            strErr = strErr.Replace("\r\n", vbCrLf)
                            If strErr.Length > 500 Then
                                strErr = Mid(strErr, 1, 490) & "..."
                            End If
                        End If
                        SaveAPISSLError(strErr)
                    End If

                End If
            End If
        Catch ex As Exception
            Func.AppendFile("UpdateStatus", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Non-empty text turns the SSL label into an error link, and empty text only restores its
    ''' regular font and cursor.
    ''' </summary>
    Private Sub SetSSLWebServerStatus(frm As Main, text As String)
        Try
            If Not String.IsNullOrEmpty(text) Then
                SetSSLErrorStatus(text)
            Else
                ResetSSLStatus()
            End If
        Catch ex As Exception
            Func.AppendFile("SetSSLWebServerStatus", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only the font style and cursor are reset. The label's text, colour and Tag keep whatever
    ''' SetSSLErrorStatus left.
    ''' </summary>
    Private Sub ResetSSLStatus()
        Try
            lblSSLStatus.Font = New Font(lblSSLStatus.Font.FontFamily, lblSSLStatus.Font.Size, FontStyle.Regular)
            lblSSLStatus.Cursor = Cursors.Default
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The label takes on an underline and a hand cursor like a link, and the full error text is
    ''' kept in its Tag for later display.
    ''' </summary>
    Private Sub SetSSLErrorStatus(ByVal err As String)
        Try
            lblSSLStatus.Text = "SSL Error"
            lblSSLStatus.ForeColor = Color.Red
            lblSSLStatus.Font = New Font(lblSSLStatus.Font.FontFamily, lblSSLStatus.Font.Size, FontStyle.Underline)
            lblSSLStatus.Cursor = Cursors.Hand
            lblSSLStatus.Tag = err
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' This method does not marshal to the UI thread, so callers must already be on it. Any text
    ''' containing "Err" turns the item red.
    ''' </summary>
    Private Sub SetLSStatus(ByVal frm As Main, ByVal text As String)
        Try
            frm.tStrip.Items("ToolStripLSStatus").Text = "Server Status: " & text
            If InStr(text, "Err") > 0 Then
                frm.tStrip.Items("ToolStripLSStatus").ForeColor = Color.Red
            Else
                frm.tStrip.Items("ToolStripLSStatus").ForeColor = Color.Black
            End If
        Catch ex As Exception
            Func.AppendFile("SetLSStatus", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Off the UI thread, Invoke re-enters this same method with the same form and text, and the
    ''' update then runs synchronously on the UI thread.
    ''' </summary>
    Friend Sub SetCSStatus(ByVal frm As Main, ByVal text As String)
        Try
            If frm.InvokeRequired Then
                frm.Invoke(New SetTextDelegate(AddressOf SetCSStatus), New Object() {frm, text})
            Else
                frm.tStrip.Items("ToolStripCSStatus").Text = "Chat Server Connection: " & text
                If InStr(text, "Err") > 0 Then
                    frm.tStrip.Items("ToolStripCSStatus").ForeColor = Color.Red
                Else
                    frm.tStrip.Items("ToolStripCSStatus").ForeColor = Color.Black
                End If
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub


    ''' <summary>
    ''' The license item and its separator are made visible on first use. The text turns red unless
    ''' it contains "Free Plan".
    ''' </summary>
    Private Sub SetLSLicenseKeyStatus(ByVal frm As Main, ByVal text As String)
        Try
            If frm.InvokeRequired Then
                frm.Invoke(New SetTextDelegate(AddressOf SetLSLicenseKeyStatus), New Object() {frm, text})
            Else
                If frm.tStrip.Items("ToolStripLSProStatus").Visible = False Then
                    frm.tStrip.Items("ToolStripLSProStatus").Visible = True
                End If
                If frm.tStrip.Items("ToolStripSeparator1").Visible = False Then
                    frm.tStrip.Items("ToolStripSeparator1").Visible = True
                End If
                frm.tStrip.Items("ToolStripLSProStatus").Text = text
                frm.tStrip.Items("ToolStripLSProStatus").ToolTipText = text
                If text.Contains("Free Plan") Then
                    frm.tStrip.Items("ToolStripLSProStatus").ForeColor = Color.Black
                Else
                    frm.tStrip.Items("ToolStripLSProStatus").ForeColor = Color.Red
                End If

            End If
        Catch ex As Exception
            Func.AppendFile("SetLSLicenseKeyStatus", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rows of m_services are read by column: 0 is the service name and ListView key, 1 the display
    ''' text, 2 the description, 3 the ports, and 5 a "True" flag.
    ''' </summary>
    Private Sub LoadServices(Optional visibleListView As Boolean = True)

        Try
            If visibleListView Then
                If Not lstView.Visible Then
                    lstView.Visible = True
                End If
            End If
            ' LoadPluginServices is called whenever row 2 has no service name.
            If String.IsNullOrEmpty(m_services(2, 0)) Then
                LoadPluginServices()
            End If
            Dim svc As ServiceController
            Dim lst As ListViewItem
            Cursor.Current = Cursors.WaitCursor
            Dim isVisibled As Boolean
            lstView.Items.Clear()
            lstView.Columns.Clear()
            lstView.Sorting = SortOrder.None
            lstView.Tag = "SERVICE"
            lstView.ContextMenuStrip = cmsServices
            lstView.Columns.Add("Service Name", 200, HorizontalAlignment.Left)
            lstView.Columns.Add("Status", 100, HorizontalAlignment.Left)
            lstView.Columns.Add("Port(s)", 150, HorizontalAlignment.Left)
            lstView.Columns.Add("Description", 260, HorizontalAlignment.Left)
            lstView.ListViewItemSorter = Nothing
            lstView.Sorting = SortOrder.None
            svc = Nothing
            ' UBound with no dimension argument gives the upper bound of the first dimension, so
            ' the loop visits every row, and empty rows are skipped.
            For i As Integer = 0 To UBound(m_services) Step 1
                If String.IsNullOrEmpty(m_services(i, 0)) = False Then
                    lst = lstView.Items.Add(m_services(i, 0), m_services(i, 1), "SERVICE")
                    ' Only row 0 is shown in bold, and it is also the row selected after loading.
                    If i = 0 Then
                        lst.Font = New Font(lst.Font.FontFamily, lst.Font.Size, FontStyle.Bold)
                    End If
                    ' The Tag holds the row index so later handlers can look back into m_services.
                    lst.Tag = i
                    Try
                        ' Reading Status throws when no service with that name is installed. The
                        ' catch then shows the stopped icon and an empty status, which the
                        ' selection handler treats like STOPPED.
                        svc = New ServiceController(m_services(i, 0))
                        lst.SubItems.Add(svc.Status.ToString)
                        ' Every state other than Running, including StartPending and Paused, gets
                        ' the stopped icon.
                        If svc.Status.ToString.ToUpperInvariant() <> "RUNNING" Then
                            lst.ImageKey = "SERVICE_S"
                        End If
                    Catch ex As Exception
                        lst.ImageKey = "SERVICE_S"
                        lst.SubItems.Add("")
                    End Try
                    lst.SubItems.Add(m_services(i, 3))
                    lst.SubItems.Add(m_services(i, 2))

                    ' Rows flagged "True" are removed from the list when they are not running. The
                    ' OutputMessengerOBO row is kept while the OM.Obo plugin is enabled.
                    If m_services(i, 5) = "True" AndAlso lst.ImageKey = "SERVICE_S" Then
                        isVisibled = True
                        'skip service if plugin is disabled
                        If m_services(i, 0) = "OutputMessengerOBO" Then
                            If PluginHelper.IsPluginEnabled(PluginHelper.GetPluginID("OM.Obo")) Then
                                isVisibled = False
                            End If
                        End If
                        If isVisibled Then
                            lstView.Items.Remove(lst)
                        End If
                    End If

                    ' Each controller is disposed inside the loop, so no handle outlives its row.
                    If svc IsNot Nothing Then svc.Dispose()
                    svc = Nothing
                End If
            Next

            ' Items.Item returns Nothing when no item has row 0's key, for example if that row was
            ' removed. The resulting exception is logged and shown, and DispCount is skipped.
            lstView.Items.Item(m_services(0, 0)).Selected = True
            DispCount()
        Catch ex As Exception
            Func.AppendFile("LoadServices", ex)
            MsgBox(ex.Message)
        End Try
        ' The cursor is restored outside the Try, so it also runs after an error.
        Cursor.Current = Cursors.Default

    End Sub


    ''' <summary>
    ''' Android is added first and iPhone second, and UpdateMobileAppStatusNotification addresses
    ''' them by these indices (0 and 1).
    ''' </summary>
    Private Sub LoadMobileAppNotifications()
        Try

            Cursor.Current = Cursors.WaitCursor
            lstMobileAppNotification.SuspendLayout()
            lstMobileAppNotification.Items.Clear()
            lstMobileAppNotification.Columns.Clear()

            lstMobileAppNotification.Sorting = SortOrder.None
            lstMobileAppNotification.Tag = "SERVICE"

            lstMobileAppNotification.Columns.Add("Service Name", 200, HorizontalAlignment.Left)
            lstMobileAppNotification.Columns.Add("Status", 200, HorizontalAlignment.Left)
            lstMobileAppNotification.Columns.Add("Description", 260, HorizontalAlignment.Left)
            lstMobileAppNotification.ListViewItemSorter = Nothing
            lstMobileAppNotification.Sorting = SortOrder.None

            Dim android As ListViewItem = lstMobileAppNotification.Items.Add("Android", "Android Notification Service", "SERVICE")
            ' Turning off UseItemStyleForSubItems lets each sub-item's own ForeColor take effect.
            android.UseItemStyleForSubItems = False
            android.SubItems.Add("Checking")
            android.SubItems.Add("")
            android.SubItems(1).ForeColor = Color.Gray

            Dim iphone As ListViewItem = lstMobileAppNotification.Items.Add("IPhone", "iOS Notification Service", "SERVICE")
            iphone.UseItemStyleForSubItems = False
            iphone.SubItems.Add("Checking")
            iphone.SubItems.Add("")
            iphone.SubItems(1).ForeColor = Color.Gray

            lstMobileAppNotification.ShowItemToolTips = True
            lstMobileAppNotification.ResumeLayout()
            ' DoEvents paints the "Checking" rows before the slow checks start.
            Application.DoEvents()

            ' The checks run on a thread-pool thread so the form stays responsive. Their results
            ' come back only through BeginInvoke.
            ThreadPool.QueueUserWorkItem(Sub()
                                             UpdatePushNotification()
                                         End Sub)

        Catch ex As Exception
            Func.AppendFile("LoadServices", ex)
            MsgBox(ex.Message)
        End Try
        Cursor.Current = Cursors.Default

    End Sub


    ''' <summary>
    ''' This runs off the UI thread. The iOS result goes to row 1 and the Android result to row 0.
    ''' </summary>
    Private Sub UpdatePushNotification()
        Try
            Dim res As Boolean
            Dim status As String = String.Empty

            res = PushNotificationServices.IsValidIPhonePushNotification(status)

            UpdateMobileAppStatusNotification(1, res, status)


            ' The status is cleared so the Android check starts from an empty string and does not
            ' show the iOS text.
            status = String.Empty
            res = PushNotificationServices.IsValidAndroidPushNotification(status, "TestRegistrationID", "", "", 0, "")

            UpdateMobileAppStatusNotification(0, res, status)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' BeginInvoke queues the update on the UI thread and returns without waiting. Sub-item 1 is
    ''' the status and sub-item 2 the description.
    ''' </summary>
    Private Sub UpdateMobileAppStatusNotification(ByVal row As Int16, ByVal isConnected As Boolean, ByVal status As String)
        Try
            ' Exceptions inside the lambda occur on the UI thread later, so this Try only covers
            ' queuing the call.
            Me.BeginInvoke(Sub()
                               lstMobileAppNotification.Items(row).UseItemStyleForSubItems = False
                               If isConnected Then
                                   lstMobileAppNotification.Items(row).SubItems(1).Text = "Running"
                                   lstMobileAppNotification.Items(row).SubItems(1).ForeColor = Color.Green
                               Else
                                   lstMobileAppNotification.Items(row).SubItems(1).Text = "Stopped"
                                   lstMobileAppNotification.Items(row).SubItems(1).ForeColor = Color.Gray
                               End If

                               If Not String.IsNullOrEmpty(status) Then
                                   lstMobileAppNotification.Items(row).SubItems(2).Text = status
                               Else
                                   lstMobileAppNotification.Items(row).SubItems(2).Text = ""
                               End If
                           End Sub)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Counts for the user, group and chat-room views come from gLS. Any other Tag leaves cnt at 0,
    ''' so DispCount falls back to the number of items in the list.
    ''' </summary>
    Private Sub DispCountByDb()
        Try
            Dim cnt As Integer
            Select Case lstView.Tag
                Case "USER"
                    cnt = gLS.GetAllUsersCount
                Case "GROUP"
                    cnt = gLS.GetGroupsCount
                Case "CHATROOM"
                    cnt = gLS.GetChatRoomsCount
            End Select
            DispCount(cnt)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub DispCount(Optional ByVal cnt As Integer = 0)

        Try
            Dim info As String
            If lstView.Visible Then
                ' A count of 0 or less shows the list's item count. For example, cnt 0 with 5
                ' items gives "5 Records", while cnt 120 gives "120 Records" whatever the list
                ' holds.
                info = IIf(cnt > 0, cnt, lstView.Items.Count) & " Records"
            Else
                info = String.Empty
            End If
            ToolStripStatusLabel.Text = info
        Catch ex As Exception
            Func.AppendFile("LoadServices", ex)
        End Try

    End Sub


    Private Sub ClearStatusText()
        Try
            Me.ToolStripLSStatus.Text = ""
            Me.ToolStripLSStatus.ForeColor = Color.Black
            Me.ToolStripCSStatus.Text = ""
            Me.ToolStripCSStatus.ForeColor = Color.Black
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub


    ''' <summary>
    ''' The strip is first set to a red "STOPPED!" state, then the parameterless UpdateStatus is
    ''' called.
    ''' </summary>
    Private Sub RefreshStatusText()
        Try
            ClearStatusText()
            Me.ToolStripLSStatus.Text = "Server Status: STOPPED!"
            Me.ToolStripLSStatus.ForeColor = Color.Red
            Me.ToolStripCSStatus.Text = ""
            Me.ToolStripCSStatus.ForeColor = Color.Black
            UpdateStatus()
        Catch ex As Exception
            Func.AppendFile("RefreshStatusText", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stop runs before Run, and both click handlers are called directly with Nothing for the
    ''' sender and event arguments.
    ''' </summary>
    Private Sub RestartLSservice()
        Try
            tsbStop_Click(Nothing, Nothing)
            tsbRun_Click(Nothing, Nothing)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Separator 1 stays visible while the license label is showing.
    ''' </summary>
    Private Sub ResetTBButtons()
        Try
            tsbRun.Enabled = False
            tsbStop.Enabled = False
            tsbRun.Visible = False
            tsbStop.Visible = False
            ToolStripSeparator3.Visible = False
            If ToolStripLSProStatus.Visible = False Then
                ToolStripSeparator1.Visible = False
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Double-click opens the edit handler for the current view. Views such as SERVICE and LS have
    ''' no case, so nothing happens for them.
    ''' </summary>
    Private Sub lstView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstView.DoubleClick
        Try
            If lstView.SelectedItems.Count = 0 Then Exit Sub
            Select Case lstView.Tag
                Case "GROUP"
                    mnuGroupEdit_Click(Nothing, Nothing)
                Case "USER"
                    mnuUserEdit_Click(Nothing, Nothing)
                Case "CHATROOM"
                    mnuEditChatRoom_Click(Nothing, Nothing)
                Case "API"
                    mnuEditApi_Click(Nothing, Nothing)
            End Select

        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' In most views, Edit and Log stay enabled only for a single selection, while Delete also
    ''' accepts several.
    ''' </summary>
    Private Sub lstView_ItemSelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lstView.ItemSelectionChanged
        Try
            Dim selCount As Integer = lstView.SelectedItems.Count
            Dim enabled As Boolean = selCount > 0
            Select Case lstView.Tag
                Case "API"
                    mnuAPIEdit.Enabled = enabled
                    mnuAPIDelete.Enabled = enabled
                    If selCount > 1 Then mnuAPIEdit.Enabled = False
                Case "CHATROOM"
                    mnuChatRoomEdit.Enabled = enabled
                    mnuChatRoomDelete.Enabled = enabled
                    mnuChatRoomViewLog.Enabled = enabled
                    If selCount > 1 Then mnuChatRoomEdit.Enabled = False : mnuChatRoomViewLog.Enabled = False
                Case "GROUP"
                    mnuGroupEdit.Enabled = enabled
                    mnuGroupDelete.Enabled = enabled
                Case "USER"
                    mnuUserEdit.Enabled = enabled
                    mnuUserDelete.Enabled = enabled
                    mnuUserLog.Enabled = enabled
                    If selCount > 1 Then mnuUserEdit.Enabled = False : mnuUserLog.Enabled = False
                    ' A single selected user whose image key is "ADMIN" cannot be deleted.
                    If enabled AndAlso (selCount = 1 AndAlso (lstView.SelectedItems(0).ImageKey = "ADMIN")) Then mnuUserDelete.Enabled = False
                Case "LS"

                    mnuLsEdit.Enabled = enabled
                    mnuLsDelete.Enabled = enabled
                Case "SERVICE"
                    If enabled Then

                        ' The status text comes from column 1, which LoadServices fills with the
                        ' ServiceControllerStatus name, so the upper-cased forms match these
                        ' cases.
                        Dim status As String = lstView.SelectedItems(0).SubItems(1).Text.ToUpperInvariant()

                        Select Case status
                            Case "RUNNING", "STARTPENDING"
                                tsbRun.Enabled = False
                                tsbStop.Enabled = True
                            Case "PAUSED"
                                tsbRun.Enabled = True
                                tsbStop.Enabled = True
                            ' An empty status comes from a service whose state could not be read,
                            ' and it is treated as stopped.
                            Case "STOPPED", ""
                                tsbRun.Enabled = True
                                tsbStop.Enabled = False
                            ' Transitional states such as StopPending disable both buttons.
                            Case Else
                                tsbRun.Enabled = False
                                tsbStop.Enabled = False
                        End Select
                    Else
                        tsbRun.Enabled = False
                        tsbStop.Enabled = False
                        ' Properties is disabled here and enabled again when a service is selected.
                        mnuServiceProperties.Enabled = False
                    End If
                    ' The context-menu Start and Stop items always mirror the toolbar buttons.
                    mnuServiceStart.Enabled = tsbRun.Enabled
                    mnuServiceStop.Enabled = tsbStop.Enabled
                    mnuServiceProperties.Enabled = enabled
            End Select
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub btnLinkServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLinkServer.Click
        Try
            ResetButtons()
            btnLinkServer.Image = My.Resources.configuration
            pnlServiceStatus.Visible = True
            pnlServiceStatus.SendToBack()
            lblBtnLinkServer.ForeColor = Color.White
            ResetTBButtons()
            LoadLS()

        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ResetButtons runs first to hide everything. Then the configuration and port numbers are
    ''' reloaded before the lists are filled and the panels are shown.
    ''' </summary>
    Private Sub btnServices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnServices.Click
        Try
            ResetButtons()
            ResetTBButtons()
            btnServices.Image = My.Resources.services
            lblBtnServices.ForeColor = Color.White
            ConfigOpt.Reload()
            LoadServicePorNos()

            LoadServices()
            LoadMobileAppNotifications()
            LoadUpdateNotification()
            ShowUpdatePurchaseLink()

            pnlServiceStatus.Visible = True
            pnlClientUpdate.Visible = True
            pnlMobileAppNotification.Visible = True
            lstView.Dock = DockStyle.Top
            pnlMobileAppNotification.Dock = DockStyle.Fill

            ' The update panel takes 380 minus the header height. If the manual-update panel is
            ' tagged "cu", 20 more is taken, otherwise that panel's full height. For example, with
            ' a 40-pixel header and the tag set, the height is 320.
            Dim ht As Integer = 380 - pnlServiceHeader.Height
            If Not String.IsNullOrEmpty(pnlClientManualUpdate.Tag) AndAlso pnlClientManualUpdate.Tag.Equals("cu") Then
                pnlClientManualUpdate.Visible = True
                ht -= 20
            Else
                ht -= pnlClientManualUpdate.Height
            End If

            pnlClientUpdate.Height = ht

            tsbRun.Visible = True
            tsbStop.Visible = True
            ToolStripSeparator3.Visible = True

            If Not lstView.Visible Then
                lstView.Visible = True
            End If

            If Not pnlUsers.Visible Then
                pnlUsers.Visible = True
            End If

            If Not pnlServiceHeader.Visible Then
                pnlServiceHeader.Visible = True
                pnlServiceHeader.Dock = DockStyle.Top
            End If

            ' When the license label is hidden, separator 3 is hidden and separator 1 is kept.
            If ToolStripLSProStatus.Visible = False Then
                ToolStripSeparator3.Visible = False
                ToolStripSeparator1.Visible = True
            Else
                If ToolStripSeparator1.Visible = False Then ToolStripSeparator1.Visible = True


            End If


        Catch ex As Exception
            Func.AppendFile("btnServices_Click", ex)
        End Try
    End Sub

    ''' <summary>
    ''' This returns the form to a neutral state before any view is shown: lstView and the service
    ''' header are put back inside pnlUsers, all buttons are greyed, and the other panels are
    ''' hidden.
    ''' </summary>
    Private Sub ResetButtons()
        Try
            lblExport.Visible = False
            pnlHeader.Visible = False

            pnlUsers.Padding = New Padding(0, 0, 0, 0)
            pnlUsers.Controls.Add(lstView)
            pnlUsers.Controls.Add(pnlServiceHeader)
            ' .NET's Add sends a control that is already a child to the back (it docks first); Mono's
            ' leaves it in place, so that is done here.
            lstView.SendToBack()
            pnlServiceHeader.SendToBack()
            pnlUsers.Controls.Add(lblAddNew)
            With lblAddNew
                .SuspendLayout()
                .BringToFront()
                .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
                ' The label sits 20 pixels from the right edge and against the bottom of pnlUsers,
                ' and its anchor keeps it there on resize.
                .Location = New Point(pnlUsers.Width - .Width - 20, pnlUsers.Height - .Height)
                .Visible = False
                .ResumeLayout()
            End With

            Me.btnAPI.Image = My.Resources.API_B
            btnChatRoom.Image = My.Resources.hash
            btnUsers.Image = My.Resources.user_g
            btnGroups.Image = My.Resources.groups_g
            btnServices.Image = My.Resources.services_g
            btnLinkServer.Image = My.Resources.configuration_g1
            picIPRange.Image = My.Resources.ip_range_g
            picClusterLinkservers.Image = My.Resources.cluster_server_g
            ' All navigation labels get this inactive colour, and the caller then sets its own
            ' label to white.
            Dim clr As Color = System.Drawing.ColorTranslator.FromHtml("#EEE9E9")
            lblBtnServices.ForeColor = clr
            lblbtnChatroom.ForeColor = clr
            lblBtnUsers.ForeColor = clr
            lblBtnGroups.ForeColor = clr
            lblbtnAPI.ForeColor = clr
            lblBtnLinkServer.ForeColor = clr
            lblIPRange.ForeColor = clr
            lblClusterLinkservers.ForeColor = clr
            TabAPI.Visible = False
            lstView.MultiSelect = False
            ' lstView goes back to filling its panel, and btnServices_Click later docks it to the
            ' top.
            lstView.Dock = DockStyle.Fill
            ToolStripStatusLabel.Text = String.Empty
            txtUserDisplayName.Text = String.Empty
            pnlRange.Visible = False

            If pnlLS.Visible Then pnlLS.Visible = False
            If pnlSearchUsers.Visible Then pnlSearchUsers.Visible = False
            If pnlServiceStatus.Visible Then pnlServiceStatus.Visible = False
            If pnlClientUpdate.Visible Then pnlClientUpdate.Visible = False
            If pnlMobileAppNotification.Visible Then pnlMobileAppNotification.Visible = False
            If pnlClientManualUpdate.Visible Then pnlClientManualUpdate.Visible = False
            If pnlServiceHeader.Visible Then pnlServiceHeader.Visible = False
            If pnlExtension.Visible Then
                ' The dynamically created extension and plugin controls are disposed before their
                ' panels are hidden.
                DisposeExtensionControls()
                pnlExtension.Visible = False
            End If
            pnlUsers.Padding = New Padding(0)
            If pnlPluginlist.Visible Then
                DisposePluginListControls()
                pnlPluginlist.Visible = False
            End If
            ' pnlUsers is hidden last, so each view's handler must show it again.
            If pnlUsers.Visible Then pnlUsers.Visible = False
            lnkSyncAD.Visible = False
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

End Class
