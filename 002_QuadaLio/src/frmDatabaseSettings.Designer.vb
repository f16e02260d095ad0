<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDatabaseSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.rdoSQLite = New System.Windows.Forms.RadioButton()
        Me.lblSQLitePath = New System.Windows.Forms.Label()
        Me.rdoMySQL = New System.Windows.Forms.RadioButton()
        Me.pnlMySQL = New System.Windows.Forms.Panel()
        Me.lblServer = New System.Windows.Forms.Label()
        Me.txtServer = New System.Windows.Forms.TextBox()
        Me.lblDatabase = New System.Windows.Forms.Label()
        Me.txtDatabase = New System.Windows.Forms.TextBox()
        Me.lblUsername = New System.Windows.Forms.Label()
        Me.txtUsername = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.chkCopyData = New System.Windows.Forms.CheckBox()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlMySQL.SuspendLayout()
        Me.SuspendLayout()
        '
        'rdoSQLite
        '
        Me.rdoSQLite.AutoSize = True
        Me.rdoSQLite.Location = New System.Drawing.Point(16, 14)
        Me.rdoSQLite.Name = "rdoSQLite"
        Me.rdoSQLite.Size = New System.Drawing.Size(59, 19)
        Me.rdoSQLite.TabIndex = 0
        Me.rdoSQLite.Text = "SQLite"
        Me.rdoSQLite.UseVisualStyleBackColor = True
        '
        'lblSQLitePath
        '
        Me.lblSQLitePath.AutoEllipsis = True
        Me.lblSQLitePath.ForeColor = System.Drawing.Color.DimGray
        Me.lblSQLitePath.Location = New System.Drawing.Point(34, 36)
        Me.lblSQLitePath.Name = "lblSQLitePath"
        Me.lblSQLitePath.Size = New System.Drawing.Size(340, 15)
        Me.lblSQLitePath.TabIndex = 1
        '
        'rdoMySQL
        '
        Me.rdoMySQL.AutoSize = True
        Me.rdoMySQL.Location = New System.Drawing.Point(16, 62)
        Me.rdoMySQL.Name = "rdoMySQL"
        Me.rdoMySQL.Size = New System.Drawing.Size(63, 19)
        Me.rdoMySQL.TabIndex = 2
        Me.rdoMySQL.Text = "MySQL"
        Me.rdoMySQL.UseVisualStyleBackColor = True
        '
        'pnlMySQL
        '
        Me.pnlMySQL.Controls.Add(Me.txtPassword)
        Me.pnlMySQL.Controls.Add(Me.lblPassword)
        Me.pnlMySQL.Controls.Add(Me.txtUsername)
        Me.pnlMySQL.Controls.Add(Me.lblUsername)
        Me.pnlMySQL.Controls.Add(Me.txtDatabase)
        Me.pnlMySQL.Controls.Add(Me.lblDatabase)
        Me.pnlMySQL.Controls.Add(Me.txtServer)
        Me.pnlMySQL.Controls.Add(Me.lblServer)
        Me.pnlMySQL.Location = New System.Drawing.Point(34, 86)
        Me.pnlMySQL.Name = "pnlMySQL"
        Me.pnlMySQL.Size = New System.Drawing.Size(340, 124)
        Me.pnlMySQL.TabIndex = 3
        '
        'lblServer
        '
        Me.lblServer.AutoSize = True
        Me.lblServer.Location = New System.Drawing.Point(0, 6)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(98, 15)
        Me.lblServer.TabIndex = 0
        Me.lblServer.Text = "Server[:Port]"
        '
        'txtServer
        '
        Me.txtServer.Location = New System.Drawing.Point(110, 3)
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(226, 23)
        Me.txtServer.TabIndex = 1
        '
        'lblDatabase
        '
        Me.lblDatabase.AutoSize = True
        Me.lblDatabase.Location = New System.Drawing.Point(0, 37)
        Me.lblDatabase.Name = "lblDatabase"
        Me.lblDatabase.Size = New System.Drawing.Size(55, 15)
        Me.lblDatabase.TabIndex = 2
        Me.lblDatabase.Text = "Database"
        '
        'txtDatabase
        '
        Me.txtDatabase.Location = New System.Drawing.Point(110, 34)
        Me.txtDatabase.Name = "txtDatabase"
        Me.txtDatabase.Size = New System.Drawing.Size(226, 23)
        Me.txtDatabase.TabIndex = 3
        '
        'lblUsername
        '
        Me.lblUsername.AutoSize = True
        Me.lblUsername.Location = New System.Drawing.Point(0, 68)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(65, 15)
        Me.lblUsername.TabIndex = 4
        Me.lblUsername.Text = "User Name"
        '
        'txtUsername
        '
        Me.txtUsername.Location = New System.Drawing.Point(110, 65)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(226, 23)
        Me.txtUsername.TabIndex = 5
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(0, 99)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(57, 15)
        Me.lblPassword.TabIndex = 6
        Me.lblPassword.Text = "Password"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(110, 96)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(226, 23)
        Me.txtPassword.TabIndex = 7
        '
        'chkCopyData
        '
        Me.chkCopyData.AutoSize = True
        Me.chkCopyData.Location = New System.Drawing.Point(16, 222)
        Me.chkCopyData.Name = "chkCopyData"
        Me.chkCopyData.Size = New System.Drawing.Size(250, 19)
        Me.chkCopyData.TabIndex = 4
        Me.chkCopyData.Text = "Copy the current data to the new database"
        Me.chkCopyData.UseVisualStyleBackColor = True
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(16, 256)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(110, 25)
        Me.btnTest.TabIndex = 5
        Me.btnTest.Text = "Test Connection"
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(218, 256)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 25)
        Me.btnOk.TabIndex = 6
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(299, 256)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmDatabaseSettings
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(390, 296)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.chkCopyData)
        Me.Controls.Add(Me.pnlMySQL)
        Me.Controls.Add(Me.rdoMySQL)
        Me.Controls.Add(Me.lblSQLitePath)
        Me.Controls.Add(Me.rdoSQLite)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatabaseSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Database Settings"
        Me.pnlMySQL.ResumeLayout(False)
        Me.pnlMySQL.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents rdoSQLite As System.Windows.Forms.RadioButton
    Friend WithEvents lblSQLitePath As System.Windows.Forms.Label
    Friend WithEvents rdoMySQL As System.Windows.Forms.RadioButton
    Friend WithEvents pnlMySQL As System.Windows.Forms.Panel
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents txtServer As System.Windows.Forms.TextBox
    Friend WithEvents lblDatabase As System.Windows.Forms.Label
    Friend WithEvents txtDatabase As System.Windows.Forms.TextBox
    Friend WithEvents lblUsername As System.Windows.Forms.Label
    Friend WithEvents txtUsername As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents chkCopyData As System.Windows.Forms.CheckBox
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
