<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHideOfflineUsers
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.HideOfflineUsersList = New System.Windows.Forms.DataGridView()
        Me.Hide = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Icon = New System.Windows.Forms.DataGridViewImageColumn()
        Me.UserName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IsGroup = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IsFeMale = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.HideOfflineUsersList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Panel1.Controls.Add(Me.HideOfflineUsersList)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel_Button)
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK_Button)
        Me.SplitContainer1.Size = New System.Drawing.Size(513, 752)
        Me.SplitContainer1.SplitterDistance = 702
        Me.SplitContainer1.SplitterWidth = 6
        Me.SplitContainer1.TabIndex = 7
        '
        'HideOfflineUsersList
        '
        Me.HideOfflineUsersList.AllowUserToAddRows = False
        Me.HideOfflineUsersList.AllowUserToDeleteRows = False
        Me.HideOfflineUsersList.AllowUserToResizeColumns = False
        Me.HideOfflineUsersList.AllowUserToResizeRows = False
        Me.HideOfflineUsersList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HideOfflineUsersList.BackgroundColor = System.Drawing.Color.White
        Me.HideOfflineUsersList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.HideOfflineUsersList.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.HideOfflineUsersList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.HideOfflineUsersList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.HideOfflineUsersList.ColumnHeadersVisible = False
        Me.HideOfflineUsersList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Hide, Me.Icon, Me.UserName, Me.IsGroup, Me.IsFeMale, Me.ID})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.HideOfflineUsersList.DefaultCellStyle = DataGridViewCellStyle2
        Me.HideOfflineUsersList.Location = New System.Drawing.Point(15, 17)
        Me.HideOfflineUsersList.Name = "HideOfflineUsersList"
        Me.HideOfflineUsersList.RowHeadersVisible = False
        Me.HideOfflineUsersList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.HideOfflineUsersList.Size = New System.Drawing.Size(480, 669)
        Me.HideOfflineUsersList.TabIndex = 9
        '
        'Hide
        '
        Me.Hide.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Hide.DataPropertyName = "HideOffline"
        Me.Hide.HeaderText = ""
        Me.Hide.Name = "Hide"
        Me.Hide.Width = 5
        '
        'Icon
        '
        Me.Icon.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.Icon.HeaderText = ""
        Me.Icon.Name = "Icon"
        Me.Icon.Width = 5
        '
        'UserName
        '
        Me.UserName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.UserName.DataPropertyName = "Name"
        Me.UserName.HeaderText = ""
        Me.UserName.Name = "UserName"
        '
        'IsGroup
        '
        Me.IsGroup.DataPropertyName = "IsGroup"
        Me.IsGroup.HeaderText = ""
        Me.IsGroup.Name = "IsGroup"
        Me.IsGroup.Visible = False
        '
        'IsFeMale
        '
        Me.IsFeMale.DataPropertyName = "IsFemale"
        Me.IsFeMale.HeaderText = ""
        Me.IsFeMale.Name = "IsFeMale"
        Me.IsFeMale.Visible = False
        '
        'ID
        '
        Me.ID.DataPropertyName = "ID"
        Me.ID.HeaderText = ""
        Me.ID.Name = "ID"
        Me.ID.Visible = False
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cancel_Button.Location = New System.Drawing.Point(431, 10)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 23)
        Me.Cancel_Button.TabIndex = 82
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'OK_Button
        '
        Me.OK_Button.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OK_Button.Location = New System.Drawing.Point(327, 10)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.TabIndex = 81
        Me.OK_Button.Text = "OK"
        Me.OK_Button.UseVisualStyleBackColor = True
        '
        'frmHideOfflineUsers
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(513, 752)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MinimizeBox = False
        Me.Name = "frmHideOfflineUsers"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select the Group(s)/User(s) you want to hide when offline"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.HideOfflineUsersList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents HideOfflineUsersList As DataGridView
    Friend WithEvents DisplayName As DataGridViewTextBoxColumn
    Friend WithEvents Hide As DataGridViewCheckBoxColumn
    Friend WithEvents Icon As DataGridViewImageColumn
    Friend WithEvents UserName As DataGridViewTextBoxColumn
    Friend WithEvents IsGroup As DataGridViewTextBoxColumn
    Friend WithEvents IsFeMale As DataGridViewTextBoxColumn
    Friend WithEvents ID As DataGridViewTextBoxColumn
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents OK_Button As Button
End Class
