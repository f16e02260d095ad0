<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IPRangeDetail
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
        Me.components = New System.ComponentModel.Container()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.cboNetworkImage = New NetworkImageDropDown()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblDelete = New System.Windows.Forms.Label()
        Me.lsvIP = New System.Windows.Forms.ListView()
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lblAdd = New System.Windows.Forms.Label()
        Me.cboIPRange = New System.Windows.Forms.ComboBox()
        Me.cboIPV = New System.Windows.Forms.ComboBox()
        Me.pnlIPSingle = New System.Windows.Forms.Panel()
        Me.txtIPV4Single = New System.Windows.Forms.TextBox()
        Me.pnlIPV6 = New System.Windows.Forms.Panel()
        Me.txtIPV6 = New System.Windows.Forms.TextBox()
        Me.pnlIPRange = New System.Windows.Forms.Panel()
        Me.txtIPV4RangeTo = New System.Windows.Forms.TextBox()
        Me.txtIPV4RangeFrom = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblNetworkArrow = New System.Windows.Forms.Label()
        Me.lblNetwork = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.errP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlIPSingle.SuspendLayout()
        Me.pnlIPV6.SuspendLayout()
        Me.pnlIPRange.SuspendLayout()
        CType(Me.errP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(418, 363)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOk.Location = New System.Drawing.Point(330, 363)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Location = New System.Drawing.Point(0, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(508, 352)
        Me.TabControl1.TabIndex = 52
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.cboNetworkImage)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.lblNetworkArrow)
        Me.TabPage1.Controls.Add(Me.lblNetwork)
        Me.TabPage1.Controls.Add(Me.txtName)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(500, 326)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        '
        'cboNetworkImage
        '
        Me.cboNetworkImage.BackColor = System.Drawing.Color.Silver
        Me.cboNetworkImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cboNetworkImage.Location = New System.Drawing.Point(103, 93)
        Me.cboNetworkImage.MaxHeight = 0
        Me.cboNetworkImage.Name = "cboNetworkImage"
        Me.cboNetworkImage.Padding = New System.Windows.Forms.Padding(1)
        Me.cboNetworkImage.Size = New System.Drawing.Size(264, 209)
        Me.cboNetworkImage.TabIndex = 56
        Me.cboNetworkImage.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblDelete)
        Me.GroupBox1.Controls.Add(Me.lsvIP)
        Me.GroupBox1.Controls.Add(Me.lblAdd)
        Me.GroupBox1.Controls.Add(Me.cboIPRange)
        Me.GroupBox1.Controls.Add(Me.cboIPV)
        Me.GroupBox1.Controls.Add(Me.pnlIPSingle)
        Me.GroupBox1.Controls.Add(Me.pnlIPV6)
        Me.GroupBox1.Controls.Add(Me.pnlIPRange)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 112)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(475, 208)
        Me.GroupBox1.TabIndex = 60
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "IP List"
        '
        'lblDelete
        '
        Me.lblDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDelete.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDelete.Image = My.Resources.Resources.deleteIP
        Me.lblDelete.Location = New System.Drawing.Point(447, 62)
        Me.lblDelete.Name = "lblDelete"
        Me.lblDelete.Size = New System.Drawing.Size(19, 19)
        Me.lblDelete.TabIndex = 13
        Me.lblDelete.Visible = False
        '
        'lsvIP
        '
        Me.lsvIP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lsvIP.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4})
        Me.lsvIP.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lsvIP.FullRowSelect = True
        Me.lsvIP.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lsvIP.Location = New System.Drawing.Point(6, 52)
        Me.lsvIP.Name = "lsvIP"
        Me.lsvIP.Size = New System.Drawing.Size(463, 150)
        Me.lsvIP.TabIndex = 14
        Me.lsvIP.UseCompatibleStateImageBehavior = False
        Me.lsvIP.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Width = 430
        '
        'lblAdd
        '
        Me.lblAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAdd.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAdd.Image = My.Resources.Resources.addIP
        Me.lblAdd.Location = New System.Drawing.Point(448, 28)
        Me.lblAdd.Name = "lblAdd"
        Me.lblAdd.Size = New System.Drawing.Size(19, 19)
        Me.lblAdd.TabIndex = 7
        '
        'cboIPRange
        '
        Me.cboIPRange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIPRange.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboIPRange.FormattingEnabled = True
        Me.cboIPRange.Items.AddRange(New Object() {"Single", "Range"})
        Me.cboIPRange.Location = New System.Drawing.Point(78, 25)
        Me.cboIPRange.Name = "cboIPRange"
        Me.cboIPRange.Size = New System.Drawing.Size(84, 25)
        Me.cboIPRange.TabIndex = 4
        '
        'cboIPV
        '
        Me.cboIPV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIPV.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboIPV.FormattingEnabled = True
        Me.cboIPV.Items.AddRange(New Object() {"IPv4", "IPv6"})
        Me.cboIPV.Location = New System.Drawing.Point(6, 25)
        Me.cboIPV.Name = "cboIPV"
        Me.cboIPV.Size = New System.Drawing.Size(66, 25)
        Me.cboIPV.TabIndex = 3
        '
        'pnlIPSingle
        '
        Me.pnlIPSingle.Controls.Add(Me.txtIPV4Single)
        Me.pnlIPSingle.Location = New System.Drawing.Point(164, 23)
        Me.pnlIPSingle.Name = "pnlIPSingle"
        Me.pnlIPSingle.Size = New System.Drawing.Size(281, 27)
        Me.pnlIPSingle.TabIndex = 11
        '
        'txtIPV4Single
        '
        Me.txtIPV4Single.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIPV4Single.Location = New System.Drawing.Point(3, 2)
        Me.txtIPV4Single.Name = "txtIPV4Single"
        Me.txtIPV4Single.Size = New System.Drawing.Size(276, 25)
        Me.txtIPV4Single.TabIndex = 7
        '
        'pnlIPV6
        '
        Me.pnlIPV6.BackColor = System.Drawing.Color.White
        Me.pnlIPV6.Controls.Add(Me.txtIPV6)
        Me.pnlIPV6.Location = New System.Drawing.Point(77, 23)
        Me.pnlIPV6.Name = "pnlIPV6"
        Me.pnlIPV6.Size = New System.Drawing.Size(367, 27)
        Me.pnlIPV6.TabIndex = 12
        '
        'txtIPV6
        '
        Me.txtIPV6.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIPV6.Location = New System.Drawing.Point(1, 2)
        Me.txtIPV6.Name = "txtIPV6"
        Me.txtIPV6.Size = New System.Drawing.Size(365, 25)
        Me.txtIPV6.TabIndex = 0
        '
        'pnlIPRange
        '
        Me.pnlIPRange.BackColor = System.Drawing.Color.White
        Me.pnlIPRange.Controls.Add(Me.txtIPV4RangeTo)
        Me.pnlIPRange.Controls.Add(Me.txtIPV4RangeFrom)
        Me.pnlIPRange.Controls.Add(Me.Label5)
        Me.pnlIPRange.Controls.Add(Me.Label4)
        Me.pnlIPRange.Location = New System.Drawing.Point(164, 23)
        Me.pnlIPRange.Name = "pnlIPRange"
        Me.pnlIPRange.Size = New System.Drawing.Size(281, 27)
        Me.pnlIPRange.TabIndex = 10
        '
        'txtIPV4RangeTo
        '
        Me.txtIPV4RangeTo.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIPV4RangeTo.Location = New System.Drawing.Point(167, 2)
        Me.txtIPV4RangeTo.Name = "txtIPV4RangeTo"
        Me.txtIPV4RangeTo.Size = New System.Drawing.Size(112, 25)
        Me.txtIPV4RangeTo.TabIndex = 11
        '
        'txtIPV4RangeFrom
        '
        Me.txtIPV4RangeFrom.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIPV4RangeFrom.Location = New System.Drawing.Point(31, 2)
        Me.txtIPV4RangeFrom.Name = "txtIPV4RangeFrom"
        Me.txtIPV4RangeFrom.Size = New System.Drawing.Size(112, 25)
        Me.txtIPV4RangeFrom.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(147, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(18, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "To"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(-1, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "From"
        '
        'Label3
        '
        Me.Label3.AutoEllipsis = True
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(8, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 17)
        Me.Label3.TabIndex = 57
        Me.Label3.Text = "Network Icon:"
        '
        'lblNetworkArrow
        '
        Me.lblNetworkArrow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNetworkArrow.Image = My.Resources.Resources.arrow1s
        Me.lblNetworkArrow.Location = New System.Drawing.Point(144, 63)
        Me.lblNetworkArrow.Name = "lblNetworkArrow"
        Me.lblNetworkArrow.Size = New System.Drawing.Size(15, 26)
        Me.lblNetworkArrow.TabIndex = 54
        '
        'lblNetwork
        '
        Me.lblNetwork.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblNetwork.Image = My.Resources.Resources.network1
        Me.lblNetwork.Location = New System.Drawing.Point(109, 59)
        Me.lblNetwork.Name = "lblNetwork"
        Me.lblNetwork.Size = New System.Drawing.Size(32, 32)
        Me.lblNetwork.TabIndex = 53
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.Location = New System.Drawing.Point(110, 20)
        Me.txtName.MaxLength = 100
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(345, 25)
        Me.txtName.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoEllipsis = True
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(8, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 17)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Network Name:"
        '
        'errP
        '
        Me.errP.ContainerControl = Me
        '
        'IPRangeDetail
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(507, 396)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "IPRangeDetail"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Networks Detail"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.pnlIPSingle.ResumeLayout(False)
        Me.pnlIPSingle.PerformLayout()
        Me.pnlIPV6.ResumeLayout(False)
        Me.pnlIPV6.PerformLayout()
        Me.pnlIPRange.ResumeLayout(False)
        Me.pnlIPRange.PerformLayout()
        CType(Me.errP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents errP As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblNetwork As System.Windows.Forms.Label
    Friend WithEvents lblNetworkArrow As System.Windows.Forms.Label
    Friend WithEvents cboNetworkImage As NetworkImageDropDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboIPV As System.Windows.Forms.ComboBox
    Friend WithEvents cboIPRange As System.Windows.Forms.ComboBox
    Friend WithEvents lblAdd As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlIPRange As System.Windows.Forms.Panel
    Friend WithEvents pnlIPSingle As System.Windows.Forms.Panel
    Friend WithEvents pnlIPV6 As System.Windows.Forms.Panel
    Friend WithEvents txtIPV6 As System.Windows.Forms.TextBox
    Friend WithEvents lblDelete As System.Windows.Forms.Label
    Friend WithEvents lsvIP As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtIPV4RangeFrom As System.Windows.Forms.TextBox
    Friend WithEvents txtIPV4RangeTo As System.Windows.Forms.TextBox
    Friend WithEvents txtIPV4Single As System.Windows.Forms.TextBox
End Class
