Imports OM.OMLSDB

''' <summary>
''' Switches the database between the SQLite file and a MySQL server. The choice is kept in the
''' options ("DatabaseType" D or M, and for MySQL the server host[:port], database, user name and
''' the password encrypted as the other stored passwords are). On OK the new database is tested,
''' the current data is copied into it if asked, and the program reopens its connection.
''' </summary>
Public Class frmDatabaseSettings
    Private _currentType As String

    Private Sub frmDatabaseSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ConfigOpt.Reload()
            _currentType = ConfigOpt.GetOption("DatabaseType", "D")
            txtServer.Text = ConfigOpt.GetOption("MySQLConnection", "localhost:3306")
            txtDatabase.Text = ConfigOpt.GetOption("MySQLDatabase", "")
            txtUsername.Text = ConfigOpt.GetOption("MySQLUsername", "")
            txtPassword.Text = modSettingEnc.DecryptStr(ConfigOpt.GetOption("MySQLPassw", ""), "OM")
            rdoMySQL.Checked = _currentType = "M"
            rdoSQLite.Checked = Not rdoMySQL.Checked
            lblSQLitePath.Text = Config.GetSQLitePath()
            ShowPanels()
        Catch ex As Exception
            Func.AppendFile("frmDatabaseSettings_Load", ex)
        End Try
    End Sub

    Private Sub rdoType_CheckedChanged(sender As Object, e As EventArgs) Handles rdoSQLite.CheckedChanged, rdoMySQL.CheckedChanged
        ShowPanels()
    End Sub

    Private Sub ShowPanels()
        pnlMySQL.Enabled = rdoMySQL.Checked
        lblSQLitePath.Enabled = rdoSQLite.Checked
        Dim newType As String = IIf(rdoMySQL.Checked, "M", "D")
        ' Data can only be copied when the database type changes.
        chkCopyData.Enabled = newType <> _currentType
        If Not chkCopyData.Enabled Then chkCopyData.Checked = False
    End Sub

    Private Function IsValid() As Boolean
        If Not rdoMySQL.Checked Then Return True
        For Each t As TextBox In {txtServer, txtDatabase, txtUsername}
            If t.Text.Trim.Length = 0 Then
                MsgBox("Server, database and user name are required!")
                t.Focus()
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Opens the chosen database and reads from it. The provider is switched to reach it, so the
    ''' caller reopens the program's own connection afterwards.
    ''' </summary>
    Private Function OpenChosenDatabase() As LSDb
        Dim ins As New Provider.InstallService
        If rdoMySQL.Checked Then
            ins.Initialize(Provider.ProviderEnum.MySQL)
            Dim arr() As String = txtServer.Text.Trim.Split(":"c)
            Dim db As New LSDb(arr(0), If(arr.Length > 1, arr(1), String.Empty), txtDatabase.Text.Trim, txtUsername.Text.Trim, txtPassword.Text)
            db.GetFirstCompanyID()
            Return db
        End If
        ins.Initialize(Provider.ProviderEnum.SQLite)
        Dim sqlite As New LSDb(Config.GetSQLitePath())
        sqlite.GetFirstCompanyID()
        Return sqlite
    End Function

    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click
        If Not IsValid() Then Return
        Try
            Cursor = Cursors.WaitCursor
            OpenChosenDatabase()
            MsgBox("Connection succeeded.", MsgBoxStyle.Information)
        Catch ex As Exception
            Func.AppendFile("TestDatabase", ex)
            MsgBox("Connection failed: " & ex.Message, MsgBoxStyle.Exclamation)
        Finally
            modCommon.OpenDBConnection()
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        If Not IsValid() Then Return
        Dim newType As String = IIf(rdoMySQL.Checked, "M", "D")
        Try
            Cursor = Cursors.WaitCursor
            Dim sourceConn As String = CStr(gLS.ConnectionString)
            Dim newDb As LSDb
            Try
                newDb = OpenChosenDatabase()
            Catch ex As Exception
                Func.AppendFile("SwitchDatabase", ex)
                modCommon.OpenDBConnection()
                MsgBox("Connection failed: " & ex.Message, MsgBoxStyle.Exclamation)
                Return
            End Try

            If chkCopyData.Checked Then
                ' The MySQL database name is the one on either side of the copy.
                Dim dbName As String = IIf(newType = "M", txtDatabase.Text.Trim, ConfigOpt.GetOption("MySQLDatabase", ""))
                MigrateCommon.MigrateData(_currentType, newType, dbName, sourceConn, CStr(newDb.ConnectionString), True)
            End If

            ConfigOpt.Reload()
            ConfigOpt.SetOption("DatabaseType", newType)
            If newType = "M" Then
                ConfigOpt.SetOption("MySQLConnection", txtServer.Text.Trim)
                ConfigOpt.SetOption("MySQLDatabase", txtDatabase.Text.Trim)
                ConfigOpt.SetOption("MySQLUsername", txtUsername.Text.Trim)
                ConfigOpt.SetOption("MySQLPassw", modSettingEnc.EncryptStr(txtPassword.Text, "OM"))
            End If
            ConfigOpt.Store()

            modCommon.OpenDBConnection()
            Dim companyID As Integer = gLS.GetFirstCompanyID()
            If companyID > 0 Then COMPANY_ID = companyID
            ShowRestartMessage()
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            Func.AppendFile("SwitchDatabase", ex)
            ' The options are stored last, so reopening keeps the database in use before.
            modCommon.OpenDBConnection()
            MsgBox(ex.Message)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
