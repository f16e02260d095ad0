Imports System.Drawing
Imports System.Reflection
Imports OM.OMLSDB.DTO
Imports QuadaLio

''' <summary>Departments, users, user import/export and the main window's own jobs, driven through the manager's window.</summary>
Public Class DepartmentUserTests

    ''' <summary>
    ''' A key pressed in the list: the menus' shortcuts see it first (ProcessCmdKey), then, when none
    ''' takes it, the window's KeyDown (KeyPreview).
    ''' </summary>
    Private Shared Sub Press(ByVal f As QuadaLio.Main, ByVal keys As Keys)
        Dim args As Object() = {Message.Create(f.lstView.Handle, &H100, New IntPtr(keys And Keys.KeyCode), IntPtr.Zero), keys}
        If Not CBool(GetType(Form).GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, args)) Then
            Raise(f, "OnKeyDown", New KeyEventArgs(keys))
        End If
    End Sub

    Private Shared Function AddGroup(ByVal name As String) As Long
        Return gLS.AddGroup(New Group With {.CompanyID = COMPANY_ID, .GroupName = name, .FilterType = "", .RemoteDesktop = True, .VoiceChat = True, .VideoChat = True})
    End Function

    Private Shared Function AddUser(ByVal name As String, Optional ByVal groupID As Long = 0, Optional ByVal role As String = "U", Optional ByVal active As Boolean = True) As Long
        Return gLS.AddUser(COMPANY_ID, New User With {.DisplayName = name, .LoginName = name.ToLower(), .GroupId = If(groupID > 0, groupID, CType(Nothing, Long?)), .Role = role, .Active = active, .Gender = "M"})
    End Function

    Private Shared Function Row(ByVal f As QuadaLio.Main, ByVal text As String) As ListViewItem
        Return f.lstView.Items.Cast(Of ListViewItem).FirstOrDefault(Function(i) i.Text = text)
    End Function

    ''' <summary>Searches the shown page by name, as typing in the Name box and pressing Enter does.</summary>
    Private Shared Sub Search(ByVal f As QuadaLio.Main, ByVal name As String)
        f.txtUserDisplayName.Text = name
        Raise(f.txtUserDisplayName, "OnKeyDown", New KeyEventArgs(Keys.Enter))
    End Sub

    Private Shared Sub SelectOnly(ByVal f As QuadaLio.Main, ParamArray texts As String())
        For Each i As ListViewItem In f.lstView.Items
            i.Selected = texts.Contains(i.Text)
        Next
        Pump()
    End Sub

#Region "Departments"

    <Fact>
    Public Sub DepartmentsPageListsRestrictionsPagesSearchesAndCounts()
        Dim f = StartManager()
        Dim prefix = Unique("Pg")
        Dim firstID = AddGroup(prefix & "00")
        For i As Integer = 1 To 10
            AddGroup(prefix & i.ToString("00"))
        Next
        Dim g = gLS.GetGroup(CShort(firstID))
        g.FilterType = "DG"
        g.RestrictionGroups.Add(New GroupRestriction With {.RestrictionGroupID = firstID + 1})
        gLS.UpdateGroup(g)
        f.GroupsToolStripMenuItem.PerformClick()
        Assert.Equal({"Department Name", "Restrictions"}, f.lstView.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text).ToArray())
        Assert.True(f.lstView.Top >= f.pnlSearchUsers.Bottom, "the list lies under the search bar")
        f.cboUserRows.Text = "10"
        Search(f, prefix)
        Assert.Equal(10, f.lstView.Items.Count)
        Assert.Equal("Page 1 of 2", f.lblUsersPage.Text)
        Assert.Equal("Deny: " & prefix & "01", Row(f, prefix & "00").SubItems(1).Text)
        Assert.Equal(gLS.GetGroupsCount() & " Records", f.ToolStripStatusLabel.Text)
        Raise(f.picNext, "OnClick", EventArgs.Empty)
        Assert.Equal({prefix & "10"}, f.lstView.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
        Raise(f.picFirst, "OnClick", EventArgs.Empty)
        Raise(f.lstView, "OnColumnClick", New ColumnClickEventArgs(0))
        Raise(f.lstView, "OnColumnClick", New ColumnClickEventArgs(0))
        Assert.Equal(prefix & "09", f.lstView.Items(0).Text)
        f.cboUserRows.Text = "50"
        f.Close()
    End Sub

    <Fact>
    Public Sub NewDepartmentNeedsNameAndKeepsAllowRestrictionAndFeatures()
        Dim f = StartManager()
        Dim allowed = Unique("Allowed")
        AddGroup(allowed)
        Dim name = Unique("Dept")
        Dim emptyError As String = Nothing
        OnNextDialog(Of frmGroup)(Sub(d)
                                      d.btnOK.PerformClick()
                                      emptyError = d.errP.GetError(d.txtGroupName)
                                      d.txtGroupName.Text = name
                                      d.optGrandGroup.Checked = True
                                      d.lstUsers.Items.Cast(Of ListViewItem).First(Function(i) i.Text = allowed).Checked = True
                                      d.chkBlockFiles.Checked = True
                                      d.chkVoiceChat.Checked = False
                                      d.btnOK.PerformClick()
                                  End Sub)
        f.mnuFileNewGroup.PerformClick()
        Assert.Equal("Required!", emptyError)
        Assert.Equal("Grant: " & allowed, Row(f, name).SubItems(1).Text)
        Dim g = gLS.GetGroups(COMPANY_ID).Single(Function(x) x.GroupName = name)
        Assert.Equal(CLng(Row(f, name).Tag), g.GroupID)
        Assert.Equal({"GG", allowed}, {g.FilterType, g.RestrictionGroups.Single().DisplayName})
        Assert.True(g.BlockFile AndAlso g.RemoteDesktop AndAlso Not g.VoiceChat AndAlso g.VideoChat)
        f.Close()
    End Sub

    <Fact>
    Public Sub EditDepartmentFromContextMenuRenamesItAndHidesDepartments()
        Dim f = StartManager()
        Dim name = Unique("Edit")
        Dim other = Unique("Other")
        Dim id = AddGroup(name)
        Dim otherID = AddGroup(other)
        f.GroupsToolStripMenuItem.PerformClick()
        Search(f, name)
        SelectOnly(f, name)
        OnNextDialog(Of frmGroup)(Sub(d)
                                      d.txtGroupName.Text = name & "X"
                                      d.DepartmentTabControl.SelectedIndex = 1
                                      d.lstHiddenDepartments.Items.Cast(Of ListViewItem).First(Function(i) i.Text = other).Checked = True
                                      d.btnOK.PerformClick()
                                  End Sub)
        f.mnuGroupEdit.PerformClick()
        Assert.Equal(name & "X", f.lstView.Items(0).Text)
        Dim g = gLS.GetGroup(CShort(id))
        Assert.Equal(name & "X", g.GroupName)
        Assert.Equal(otherID, g.HiddenGroups.Single().RestrictionGroupID)
        Assert.Empty(g.RestrictionGroups)
        f.Close()
    End Sub

    <Fact>
    Public Sub DeleteKeyDeletesDepartmentAfterConfirmation()
        Dim f = StartManager()
        Dim name = Unique("Del")
        Dim id = AddGroup(name)
        f.GroupsToolStripMenuItem.PerformClick()
        Search(f, name)
        SelectOnly(f, name)
        OnNextMessageBox(Nothing, DialogResult.No)
        Press(f, Keys.Delete)
        Assert.NotNull(gLS.GetGroup(CShort(id)))
        OnNextMessageBox(Nothing, DialogResult.Yes)
        Press(f, Keys.Delete)
        Assert.Equal(0, f.lstView.Items.Count)
        Assert.Null(gLS.GetGroup(CShort(id)))
        f.Close()
    End Sub

    <Fact>
    Public Sub DeletingDepartmentDropsRestrictionsNamingItAndLeavesItsUsersWithout()
        StartManager().Close()
        Dim keep = AddGroup(Unique("Keep"))
        Dim gone = AddGroup(Unique("Gone"))
        Dim g = gLS.GetGroup(CShort(keep))
        g.FilterType = "GG"
        g.RestrictionGroups.Add(New GroupRestriction With {.RestrictionGroupID = gone})
        g.HiddenGroups.Add(New GroupRestriction With {.RestrictionGroupID = gone, .Type = "H"})
        gLS.UpdateGroup(g)
        gLS.UpdateGroup(g)
        Assert.Single(gLS.GetGroup(CShort(keep)).RestrictionGroups)
        Dim userID = AddUser(Unique("Member"), gone)
        Assert.True(gLS.DeleteGroup(COMPANY_ID, gone))
        Assert.False(gLS.DeleteGroup(COMPANY_ID, gone))
        g = gLS.GetGroup(CShort(keep))
        Assert.Empty(g.RestrictionGroups)
        Assert.Empty(g.HiddenGroups)
        Assert.Equal(0L, gLS.GetUser(userID).GroupId)
    End Sub

#End Region

#Region "Users"

    <Fact>
    Public Sub UsersPageShowsRolesInactiveAndLastLoginFiltersAndPages()
        Dim f = StartManager()
        Dim prefix = Unique("Us")
        Dim dept = AddGroup(Unique("UDept"))
        For i As Integer = 1 To 10
            AddUser(prefix & i.ToString("00"), dept)
        Next
        Dim adminID = AddUser(prefix & "Admin", dept, "A")
        AddUser(prefix & "Boss", 0, "M", False)
        Dim statusDir = Path.Combine(ProgramDir, "StatusHistory")
        Directory.CreateDirectory(statusDir)
        File.WriteAllText(Path.Combine(statusDir, "20200102.csv"), adminID & ",20200102083000," & prefix & "Admin,Online" & vbLf)
        f.UsersToolStripMenuItem.PerformClick()
        File.Delete(Path.Combine(statusDir, "20200102.csv"))
        Assert.Equal({"Display Name", "ID", "Login Name", "Department", "Phone", "Last Logged In"}, f.lstView.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text).ToArray())
        Assert.True(f.lstView.Top >= f.pnlSearchUsers.Bottom, "the list lies under the search bar")
        f.cboUserRows.Text = "25"
        Search(f, prefix)
        Dim boss = Row(f, prefix & "Boss")
        Assert.Equal({"MALE_MANAGER", "ADMIN"}, {boss.ImageKey, Row(f, prefix & "Admin").ImageKey})
        Assert.Equal(Color.Gray, boss.ForeColor)
        Assert.Equal(New Date(2020, 1, 2, 8, 30, 0).ToString(), Row(f, prefix & "Admin").SubItems(5).Text)
        f.cboUserRows.Text = "10"
        f.cboGroupName.SelectedValue = dept
        Assert.Equal("Page 1 of 2", f.lblUsersPage.Text)
        Raise(f.picLast, "OnClick", EventArgs.Empty)
        Assert.Equal(1, f.lstView.Items.Count)
        Assert.Equal(gLS.GetAllUsersCount() & " Records", f.ToolStripStatusLabel.Text)
        f.cboUserRows.Text = "50"
        f.Close()
    End Sub

    <Fact>
    Public Sub CtrlNAddsUserWithNamesRequiredAndEnterEditsIt()
        Dim f = StartManager()
        Dim deptName = Unique("NDept")
        Dim dept = AddGroup(deptName)
        Dim name = Unique("New")
        Dim emptyError As String = Nothing
        OnNextDialog(Of frmUser)(Sub(d)
                                     d.btnOk.PerformClick()
                                     emptyError = d.errP.GetError(d.txtDisplayName)
                                     d.txtDisplayName.Text = name
                                     d.txtLoginname.Text = name.ToLower()
                                     d.txtMobilePhone.Text = "555-1"
                                     d.cboGroup.SelectedValue = dept
                                     d.chkManager.Checked = True
                                     d.btnOk.PerformClick()
                                 End Sub)
        f.UsersToolStripMenuItem.PerformClick()
        Press(f, Keys.Control Or Keys.N)
        Assert.Equal("Required!", emptyError)
        Dim li = Row(f, name)
        Dim u = gLS.GetUser(CLng(li.Tag))
        Assert.Equal({name.ToLower(), deptName, "555-1", "M"}, {u.LoginName, u.GroupName, u.MobilePhone, u.Role})
        Assert.Equal({u.UserID.ToString(), name.ToLower(), deptName, "MALE_MANAGER"}, {li.SubItems(1).Text, li.SubItems(2).Text, li.SubItems(3).Text, li.ImageKey})
        SelectOnly(f, name)
        OnNextDialog(Of frmUser)(Sub(d)
                                     d.txtMobilePhone.Text = "555-2"
                                     d.chkActive.Checked = False
                                     d.btnOk.PerformClick()
                                 End Sub)
        Press(f, Keys.Enter)
        Assert.Equal({"555-2", "Gray"}, {li.SubItems(4).Text, li.ForeColor.Name})
        u = gLS.GetUser(u.UserID)
        Assert.Equal({"555-2", "False", deptName}, {u.MobilePhone, u.Active.ToString(), u.GroupName})
        f.Close()
    End Sub

    <Fact>
    Public Sub UserDialogRefusesLoginNameTakenByAnotherUser()
        StartManager().Close()
        Dim taken = Unique("taken")
        AddUser(taken)
        Dim message As String = Nothing
        Using d As New frmUser With {.Tag = 0}
            d.LoadData()
            d.Show()
            d.txtDisplayName.Text = "Someone"
            d.txtLoginname.Text = taken.ToUpper()
            OnNextMessageBox(Sub(t) message = t)
            d.btnOk.PerformClick()
            Assert.Equal("Login Name already exists!", message)
            Assert.Equal(0L, CLng(d.Tag))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteUsersKeepsTheAdminRow()
        Dim f = StartManager()
        Dim prefix = Unique("Dl")
        Dim adminID = AddUser(prefix & "Admin", 0, "A")
        Dim userID = AddUser(prefix & "User")
        f.UsersToolStripMenuItem.PerformClick()
        Search(f, prefix)
        SelectOnly(f, prefix & "Admin", prefix & "User")
        OnNextMessageBox(Nothing, DialogResult.Yes)
        f.mnuUserDelete.PerformClick()
        Assert.Equal({prefix & "Admin"}, f.lstView.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
        Assert.Null(gLS.GetUser(userID))
        Assert.NotNull(gLS.GetUser(adminID))
        f.Close()
    End Sub

    <Fact>
    Public Sub ExportUsersToCsvThenImportTwoWithDepartmentAndPhoto()
        Dim f = StartManager()
        Dim exported = Unique("Exp")
        AddUser(exported, AddGroup(Unique("XDept")))
        Dim dir = Path.Combine(Path.GetTempPath(), Unique("csv"))
        Directory.CreateDirectory(dir)
        Using bmp As New Bitmap(300, 240)
            bmp.Save(Path.Combine(dir, "face.png"), Imaging.ImageFormat.Png)
        End Using
        Dim dept = Unique("IDept")
        Dim a = Unique("imp"), b = Unique("imp")
        File.WriteAllLines(Path.Combine(dir, "in.csv"), {"LoginName,DisplayName,GroupName,Phone,Photo",
            a & ",Ann " & a & "," & dept & ",123,face.png", b & ",Bob " & b & "," & dept & ",456,", exported.ToLower() & ",Again,,,"})
        OnNextDialog(Of frmUserImportExport)(Sub(d)
                                                 d.txtFile.Text = Path.Combine(dir, "out.csv")
                                                 d.btnExport.PerformClick()
                                                 d.txtFile.Text = Path.Combine(dir, "in.csv")
                                                 d.btnRead.PerformClick()
                                                 d.btnImport.PerformClick()
                                                 d.btnClose.PerformClick()
                                             End Sub)
        f.UserImportExportToolStripMenuItem.PerformClick()
        Dim lines = File.ReadAllLines(Path.Combine(dir, "out.csv"))
        Assert.StartsWith("""LoginName"",""DisplayName"",""GroupName""", lines(0))
        Assert.Contains(lines, Function(l) l.StartsWith("""" & exported.ToLower() & """,""" & exported & """"))
        Dim users = gLS.GetUserList(COMPANY_ID)
        Dim ann = users.Single(Function(u) u.LoginName = a)
        Assert.Equal({"Ann " & a, dept, "123"}, {ann.DisplayName, ann.GroupName, ann.MobilePhone})
        Assert.Equal(dept, users.Single(Function(u) u.LoginName = b).GroupName)
        Assert.Single(users, Function(u) u.LoginName = exported.ToLower())
        Dim photo = Path.Combine(PHOTO_PATH, gLS.GetPhotoKey(ann.UserID) & ".jpg")
        Using img = Image.FromFile(photo)
            Assert.Equal(New Size(200, 160), img.Size)
        End Using
        Assert.Null(gLS.GetPhotoKey(users.Single(Function(u) u.LoginName = b).UserID))
        f.Close()
    End Sub

#End Region

#Region "The window's own jobs"

    <Fact>
    Public Sub ToolsMenuSwitchesPagesAndRefreshReloadsThem()
        Dim f = StartManager()
        f.GroupsToolStripMenuItem.PerformClick()
        Assert.Equal({"GROUP", "Departments"}, {CStr(f.lstView.Tag), f.lblMenuTitle.Text})
        Dim name = Unique("Fresh")
        AddGroup(name)
        f.tsbRefresh.PerformClick()
        Assert.NotNull(Row(f, name))
        f.UsersToolStripMenuItem.PerformClick()
        Assert.Equal({"USER", "Users"}, {CStr(f.lstView.Tag), f.lblMenuTitle.Text})
        name = Unique("Fresh")
        AddUser(name)
        f.tsbRefresh.PerformClick()
        Assert.NotNull(Row(f, name))
        f.Close()
    End Sub

    <Fact>
    Public Sub ClearPasswordEmptiesTheStoredScreenPassword()
        ' The manager's Application.ProductName, read from its own assembly.
        Dim product = GetType(frmAbout).Assembly.GetCustomAttribute(Of AssemblyProductAttribute)().Product
        SaveSetting(product, "Screen", "Passw", modSettingEnc.EncryptStr("secret", "OM"))
        Dim f = StartManager()
        f.ClearPasswordToolStripMenuItem.PerformClick()
        Assert.Equal("", GetSetting(product, "Screen", "Passw", "none"))
        Assert.False(f.ClearPasswordToolStripMenuItem.Enabled)
        f.Close()
    End Sub

    <Fact>
    Public Sub AboutShowsProgramNameAndVersion()
        Dim f = StartManager()
        Dim shown As String() = Nothing
        OnNextDialog(Of frmAbout)(Sub(d)
                                      shown = {d.lblProductName.Text, d.lblVersion.Text}
                                      d.btnOK.PerformClick()
                                  End Sub)
        f.AboutToolStripMenuItem.PerformClick()
        Dim asm = GetType(frmAbout).Assembly
        Assert.Equal({asm.GetCustomAttribute(Of AssemblyProductAttribute)().Product, "Version " & asm.GetName().Version.ToString()}, shown)
        f.Close()
    End Sub

    <Fact>
    Public Sub HelpContentsOpensTheHelpAddress()
        Dim path0 = Environment.GetEnvironmentVariable("PATH"), log = FakeOpener()
        Dim f = StartManager()
        f.ContentsToolStripMenuItem.PerformClick()
        Environment.SetEnvironmentVariable("PATH", path0)
        Assert.Equal("https://help.example/configuring-server-using-server-manager/", Opened(log, 1))
        f.Close()
    End Sub

    <Fact>
    Public Sub WindowBoundsAndRowsAreKeptBetweenStarts()
        Dim bounds As New Rectangle(30, 40, 1000, 800)
        Dim f = StartManager()
        f.Bounds = bounds
        Raise(f, "OnResizeEnd", EventArgs.Empty)
        f.GroupsToolStripMenuItem.PerformClick()
        f.cboUserRows.Text = "25"
        f.ExitToolStripMenuItem.PerformClick()
        f = StartManager()
        Assert.Equal(bounds, f.Bounds)
        f.GroupsToolStripMenuItem.PerformClick()
        Assert.Equal("25", f.cboUserRows.Text)
        f.cboUserRows.Text = "50"
        f.Close()
    End Sub

    <Fact>
    Public Sub ExitClosesAndDisposesTheDockedPage()
        Dim f = StartManager()
        Dim name = Unique("Log")
        AddUser(name)
        f.UsersToolStripMenuItem.PerformClick()
        Search(f, name)
        SelectOnly(f, name)
        f.mnuUserLog.PerformClick()
        Dim page = f.pnlExtension.Controls.OfType(Of CentralLog).Single()
        f.ExitToolStripMenuItem.PerformClick()
        Assert.True(f.IsDisposed OrElse Not f.Visible)
        Assert.True(page.IsDisposed)
    End Sub

#End Region

End Class
