Partial Class CurveUser
    Inherits Panel

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        lblClose = New Label()
        lblDisplayname = New Label()
        mnuSetAdmin = New ContextMenuStrip(components)
        mnuAdmin = New ToolStripMenuItem()
        mnuremoveadmin = New ToolStripMenuItem()
        mnuSetAdmin.SuspendLayout()
        SuspendLayout()
        ' 
        ' lblClose
        ' 
        lblClose.BackColor = Color.Transparent
        lblClose.Dock = DockStyle.Left
        lblClose.Image = My.Resources.Resources.closegc
        lblClose.Location = New Point(3, 3)
        lblClose.Margin = New Padding(0)
        lblClose.Name = "lblClose"
        lblClose.Padding = New Padding(0, 2, 0, 0)
        lblClose.Size = New Size(16, 94)
        lblClose.TabIndex = 0
        ' 
        ' lblDisplayname
        ' 
        lblDisplayname.AutoSize = True
        lblDisplayname.BackColor = Color.Transparent
        lblDisplayname.Dock = DockStyle.Fill
        lblDisplayname.Font = New Font("Segoe UI", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lblDisplayname.Location = New Point(19, 0)
        lblDisplayname.Margin = New Padding(0)
        lblDisplayname.Name = "lblDisplayname"
        lblDisplayname.Padding = New Padding(0, 0, 0, 3)
        lblDisplayname.Size = New Size(0, 16)
        lblDisplayname.TabIndex = 0
        ' 
        ' mnuSetAdmin
        ' 
        mnuSetAdmin.ImageScalingSize = New Size(20, 20)
        mnuSetAdmin.Items.AddRange(New ToolStripItem() {mnuAdmin, mnuremoveadmin})
        mnuSetAdmin.Name = "mnuSetAdmin"
        mnuSetAdmin.Size = New Size(183, 70)
        ' 
        ' mnuAdmin
        ' 
        mnuAdmin.DisplayStyle = ToolStripItemDisplayStyle.Text
        mnuAdmin.Name = "mnuAdmin"
        mnuAdmin.Size = New Size(182, 22)
        mnuAdmin.Text = "Set Admin Role"
        ' 
        ' mnuremoveadmin
        ' 
        mnuremoveadmin.DisplayStyle = ToolStripItemDisplayStyle.Text
        mnuremoveadmin.Name = "mnuremoveadmin"
        mnuremoveadmin.Size = New Size(182, 22)
        mnuremoveadmin.Text = "Remove Admin Role"
        ' 
        ' CurveUser
        ' 
        BackColor = Color.White
        Controls.Add(lblDisplayname)
        Controls.Add(lblClose)
        Padding = New Padding(3)
        mnuSetAdmin.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents lblClose As Label
    Friend WithEvents lblDisplayname As Label
    Friend WithEvents mnuSetAdmin As ContextMenuStrip
    Friend WithEvents mnuAdmin As ToolStripMenuItem
    Friend WithEvents mnuremoveadmin As ToolStripMenuItem
End Class
