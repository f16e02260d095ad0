Imports System.Reflection
Imports OM.OMLSDB.DTO
Imports QuadaLio

''' <summary>The Networks page (IP ranges), driven from the sidebar of the manager's window.</summary>
Public Class NetworkTests

    Private Shared Sub Key(ByVal page As IPRangeList, ByVal keyData As Keys)
        Raise(page, "OnKeyDown", New KeyEventArgs(keyData))
    End Sub

    ''' <summary>Clicks the sidebar's Networks button and returns the page it docks in the window.</summary>
    Private Shared Function OpenNetworks(ByVal f As QuadaLio.Main) As IPRangeList
        Raise(f.picIPRange, "OnClick", EventArgs.Empty)
        Return f.pnlExtension.Controls.OfType(Of IPRangeList)().Last()
    End Function

    Private Shared Function AddRange(ByVal name As String, ByVal value As String, Optional ByVal networkID As Long = 9) As Long
        Return gLS.AddIPRange(New IPRange With {.CompanyID = COMPANY_ID, .Name = name, .Value = value, .Type = "R", .UserType = "", .NetworkID = networkID, .UpdatedDate = Now})
    End Function

    Private Shared Function Row(ByVal page As IPRangeList, ByVal text As String) As ListViewItem
        Return page.lstView.Items.Cast(Of ListViewItem).FirstOrDefault(Function(i) i.Text = text)
    End Function

    Private Shared Sub SelectOnly(ByVal page As IPRangeList, ParamArray rows As ListViewItem())
        For Each i As ListViewItem In page.lstView.Items
            i.Selected = rows.Contains(i)
        Next
        Pump()
    End Sub

    Private Shared Function OtherNetworks() As IPRange
        Return gLS.GetIPRangeListWithUsers(COMPANY_ID).Single(Function(r) r.Type = "O")
    End Function

    <Fact>
    Public Sub PageListsAuthorizedRangesThenTheOtherNetworksEntryThenRemoteSessions()
        Dim name = Unique("Net")
        Dim id = AddRange(name, "10.9.0.1 - 10.9.0.5", 4)
        Dim f = StartManager()
        Dim page = OpenNetworks(f)
        Dim texts = page.lstView.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList()
        Dim other = OtherNetworks()
        Assert.Equal("Authorized Networks", texts.First())
        Assert.Equal({"Unauthorized Networks", other.Name, "Remote Desktop Sessions", ""}, texts.Skip(texts.Count - 4).ToArray())
        Assert.Equal({"10.9.0.1 - 10.9.0.5", id & "||R"}, {Row(page, name).SubItems(1).Text, CStr(Row(page, name).Tag)})
        Assert.Equal(3, Row(page, name).ImageIndex)
        Assert.Equal(other.IPRangeID & "||O", CStr(page.lstView.Items(texts.Count - 3).Tag))
        Assert.True(page.Visible AndAlso page.Dock = DockStyle.Fill)
        gLS.DeleteIPRange(id)
        f.Close()
    End Sub

    <Fact>
    Public Sub RestrictionSwitchStoresIPRangeAndRemoteIndicatorStoresTerminalClient()
        Dim f = StartManager()
        Dim page = OpenNetworks(f)
        Raise(page.chkNetworks.lblNo, "OnClick", EventArgs.Empty)
        ConfigOpt.Reload()
        Assert.Equal({"False", "False"}, {ConfigOpt.GetOption("IPRange", ""), CStr(page.lstView.Enabled)})
        Raise(page.chkNetworks.lblYes, "OnClick", EventArgs.Empty)
        ConfigOpt.Reload()
        Assert.Equal({"True", "True"}, {ConfigOpt.GetOption("IPRange", ""), CStr(page.lstView.Enabled)})
        Dim shown = page.chkShowRemoteSession.Checked
        Raise(page.lblRemoteSessionIcon, "OnClick", EventArgs.Empty)
        ConfigOpt.Reload()
        Assert.Equal(CStr(Not shown), ConfigOpt.GetOption("TerminalClient", ""))
        page.chkShowRemoteSession.Checked = shown
        f.Close()
    End Sub

    <Fact>
    Public Sub CtrlNAddsNamedNetworkWithRangeAndIPv6AndAFreeIcon()
        Dim f = StartManager()
        Dim page = OpenNetworks(f)
        Dim used = gLS.GetIPRangeNetworkIDs(COMPANY_ID, 0)
        Dim name = Unique("Lab")
        Dim emptyError As String = Nothing, firstIcon As Long, usedIconShown As Boolean
        OnNextDialog(Of IPRangeDetail)(Sub(d)
                                           d.btnOk.PerformClick()
                                           emptyError = d.errP.GetError(d.txtName)
                                           firstIcon = CLng(d.lblNetwork.Tag)
                                           Raise(d.lblNetworkArrow, "OnClick", EventArgs.Empty)
                                           usedIconShown = d.cboNetworkImage.flpImages.Controls.Cast(Of Control).Any(Function(p) p.Visible AndAlso used.Contains(CLng(p.Tag)))
                                           Raise(d.cboNetworkImage.flpImages.Controls.Cast(Of Control).Last(Function(p) p.Visible), "OnClick", EventArgs.Empty)
                                           d.txtName.Text = name
                                           d.cboIPRange.SelectedIndex = 1
                                           d.txtIPV4RangeFrom.Text = "10.1.0.1"
                                           d.txtIPV4RangeTo.Text = "10.1.0.9"
                                           Raise(d.lblAdd, "OnClick", EventArgs.Empty)
                                           d.cboIPV.SelectedIndex = 1
                                           d.txtIPV6.Text = "fd00::1"
                                           Raise(d.lblAdd, "OnClick", EventArgs.Empty)
                                           d.btnOk.PerformClick()
                                       End Sub)
        Key(page, Keys.Control Or Keys.N)
        Assert.Equal("Required!", emptyError)
        Assert.Equal(CLng(Enumerable.Range(1, 17).First(Function(i) Not used.Contains(i))), firstIcon)
        Assert.False(usedIconShown)
        Dim r = gLS.GetIPRangeList(COMPANY_ID).Single(Function(x) x.Name = name)
        Assert.Equal({"10.1.0.1 - 10.1.0.9; fd00::1", "R"}, {r.Value, r.Type})
        Assert.Equal(CLng(Enumerable.Range(1, 17).Last(Function(i) Not used.Contains(i))), r.NetworkID)
        Dim li = Row(page, name)
        Assert.Equal({r.Value, r.IPRangeID & "||R", "Unauthorized Networks"}, {li.SubItems(1).Text, CStr(li.Tag), page.lstView.Items(li.Index + 1).Text})
        gLS.DeleteIPRange(r.IPRangeID)
        f.Close()
    End Sub

    <Fact>
    Public Sub AddIconRefusesBeyondTheNetworksLimit()
        Dim count = gLS.GetIPRangeList(COMPANY_ID).Count(Function(r) r.Type = "R")
        Dim added = Enumerable.Range(count, 16 - count).Select(Function(i) AddRange(Unique("Full"), "10.3.0." & i)).ToList()
        Dim f = StartManager()
        Dim page = OpenNetworks(f)
        Dim message As String = Nothing
        OnNextMessageBox(Sub(t) message = t)
        Raise(page.lblAdd, "OnClick", EventArgs.Empty)
        Assert.Equal("Networks reached limit!", message)
        Assert.False(Application.OpenForms.OfType(Of IPRangeDetail)().Any())
        added.ForEach(Sub(id) gLS.DeleteIPRange(id))
        f.Close()
    End Sub

    <Fact>
    Public Sub EnterEditsNetworkAndAnAddAfterDeletingTheEditedAddressAddsARow()
        Dim name = Unique("Edit")
        Dim id = AddRange(name, "10.0.0.1; 10.0.0.2 - 10.0.0.9", 6)
        Dim f = StartManager()
        Dim page = OpenNetworks(f)
        SelectOnly(page, Row(page, name))
        Dim loaded As String() = Nothing
        OnNextDialog(Of IPRangeDetail)(Sub(d)
                                           loaded = {d.txtName.Text, CStr(d.lblNetwork.Tag), String.Join("|", d.lsvIP.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))}
                                           d.lsvIP.Items(0).Selected = True
                                           Raise(d.lsvIP, "OnDoubleClick", EventArgs.Empty)
                                           OnNextMessageBox(Nothing, DialogResult.Yes)
                                           Raise(d.lblDelete, "OnClick", EventArgs.Empty)
                                           d.txtIPV4Single.Text = "10.0.0.50"
                                           Raise(d.lblAdd, "OnClick", EventArgs.Empty)
                                           d.txtName.Text = name & "b"
                                           d.btnOk.PerformClick()
                                       End Sub)
        Key(page, Keys.Enter)
        Assert.Equal({name, "6", "10.0.0.1|10.0.0.2 - 10.0.0.9"}, loaded)
        Assert.Equal("10.0.0.2 - 10.0.0.9; 10.0.0.50", Row(page, name & "b").SubItems(1).Text)
        Assert.Equal({name & "b", "10.0.0.2 - 10.0.0.9; 10.0.0.50", "6"}, {gLS.GetIPRange(COMPANY_ID, id).Name, gLS.GetIPRange(COMPANY_ID, id).Value, CStr(gLS.GetIPRange(COMPANY_ID, id).NetworkID)})
        gLS.DeleteIPRange(id)
        f.Close()
    End Sub

    <Fact>
    Public Sub SelectedUsersForOtherNetworksStayOnTheOtherNetworksEntryAfterRestart()
        Dim a = Unique("Ann"), b = Unique("Ben")
        Dim ids = {a, b}.Select(Function(n) gLS.AddUser(COMPANY_ID, New User With {.DisplayName = n, .LoginName = n.ToLower(), .Role = "U", .Active = True, .Gender = "M"})).ToArray()
        Dim f = StartManager()
        Dim page = OpenNetworks(f)
        Dim otherName = OtherNetworks().Name
        SelectOnly(page, Row(page, otherName))
        OnNextDialog(Of IPRangeRemoteDetail)(Sub(d)
                                                 d.optSelectedUsers.Checked = True
                                                 d.lstUsers.Items.Cast(Of ListViewItem).Where(Function(i) ids.Contains(CLng(i.Tag))).ToList().ForEach(Sub(i) i.Checked = True)
                                                 d.btnOk.PerformClick()
                                             End Sub)
        Key(page, Keys.Control Or Keys.E)
        Assert.Equal(a & ", " & b, Row(page, otherName).SubItems(1).Text)
        f.Close()
        f = StartManager()
        page = OpenNetworks(f)
        Dim other = OtherNetworks()
        Assert.Equal({"U", a & ", " & b}, {other.UserType, String.Join(", ", other.IPRangeUserList.Select(Function(u) u.DisplayName))})
        Assert.Equal({a & ", " & b, other.IPRangeID & "||O"}, {Row(page, otherName).SubItems(1).Text, CStr(Row(page, otherName).Tag)})
        SelectOnly(page, Row(page, otherName))
        Assert.False(page.mnuIPRangeDelete.Enabled)
        OnNextDialog(Of IPRangeRemoteDetail)(Sub(d)
                                                 d.optAllUsers.Checked = True
                                                 d.btnOk.PerformClick()
                                             End Sub)
        Raise(page.lstView, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal("All Users", Row(page, otherName).SubItems(1).Text)
        Assert.Equal({"A", "O", "0"}, {OtherNetworks().UserType, OtherNetworks().Type, CStr(OtherNetworks().IPRangeUserList.Count)})
        f.Close()
    End Sub

    <Fact>
    Public Sub DeleteKeyAsksThenDeletesOrdinaryRangesButNotTheOtherNetworksEntry()
        Dim name = Unique("Del")
        Dim id = AddRange(name, "10.4.0.1")
        Dim f = StartManager()
        Dim page = OpenNetworks(f)
        Dim otherName = OtherNetworks().Name
        SelectOnly(page, Row(page, name), Row(page, otherName))
        OnNextMessageBox(Nothing, DialogResult.No)
        Key(page, Keys.Delete)
        Assert.NotNull(gLS.GetIPRange(COMPANY_ID, id))
        OnNextMessageBox(Nothing, DialogResult.Yes)
        Key(page, Keys.Delete)
        Assert.Null(Row(page, name))
        Assert.Null(gLS.GetIPRange(COMPANY_ID, id))
        Assert.NotNull(Row(page, otherName))
        Assert.Equal(1, gLS.GetIPRangeList(COMPANY_ID).Count(Function(r) r.Type = "O"))
        f.Close()
    End Sub

    <Fact>
    Public Sub RestartingTheManagerAddsNoOtherNetworksEntry()
        StartManager().Close()
        StartManager().Close()
        Using cn As New Mono.Data.Sqlite.SqliteConnection(gLS.ConnectionString), cmd = cn.CreateCommand()
            cn.Open()
            cmd.CommandText = "SELECT COUNT(*) FROM IPRanges WHERE Type = 'O'"
            Assert.Equal(1L, CLng(cmd.ExecuteScalar()))
        End Using
    End Sub

End Class
