''' <summary>
''' A rounded chip control that shows one user's display name, with an optional close label.
''' Clicking the close label or calling CloseUser raises RemoveUser with the stored name, so the
''' container can drop the chip. When IsShowRole is True, SetRole stores a role code and bolds the
''' name for "A" or "O". A right-click on the name then opens a menu whose items change the role and
''' raise UpdateRole. The control's size is recalculated from its labels whenever the close label is
''' shown or hidden.
''' </summary>
Public Class CurveUser
    Delegate Sub RemoveUserEventHandler(ByVal displayname As String)
    Event RemoveUser As RemoveUserEventHandler
    Delegate Sub UpdateRoleEventHandler(ByVal displayname As String, ByVal role As String)
    Event UpdateRole As UpdateRoleEventHandler
    Private _userID As Integer
    Private _displayName As String
    Private _nameBold As Boolean
    Private _role As String
    Public IsShowRole As Boolean
    Public Sub New(ByVal displayname As String)
        ' Double buffering plus user painting stop flicker while the rounded background is drawn
        ' in Paint.
        DoubleBuffered = True
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        ' This call is required by the designer.
        InitializeComponent()
        ' The name is kept in a field because both events report this value, not the label's
        ' current text.
        _displayName = displayname
        lblDisplayname.Text = displayname
        SetSize()
    End Sub
    Private Sub SetSize()
        ' The width is the name label, plus the close label and a 10-pixel gap when it shows, or
        ' plus 5 when it is hidden. For example, name 80 and close 16 give 106, or 85 without
        ' close.
        Size = New Size(lblDisplayname.Width + IIf(lblClose.Visible, lblClose.Width + 10, 5), lblDisplayname.Height)
    End Sub
    Private _canDelete As Boolean = True
    Public Property CanDelete As Boolean
        Get
            Return _canDelete
        End Get
        Set(value As Boolean)
            _canDelete = value
            ' Hiding the close label and then resizing shrinks the chip, so a non-deletable user
            ' shows only the name.
            lblClose.Visible = value
            SetSize()
        End Set
    End Property
    Public Property NameBold As Boolean
        Get
            Return _nameBold
        End Get
        Set(value As Boolean)
            _nameBold = value
            lblDisplayname.Font = New Font(lblDisplayname.Font, IIf(value, FontStyle.Bold, FontStyle.Regular))
        End Set
    End Property
    Private Sub MailUsers_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim rect As RectangleF = New RectangleF(6, 1, Me.Width, Me.Height)
        Dim brush As Brush

        brush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                                 System.Drawing.ColorTranslator.FromHtml("#e5f1fe"), _
                                 System.Drawing.ColorTranslator.FromHtml(" #e5f1fe"), _
                                 Drawing2D.LinearGradientMode.Vertical)
        Using pen As New Pen(Color.LightYellow, 1)
            GraphicsHelper.FillRoundedRectangle(e.Graphics, New Rectangle(Me.ClientRectangle.X, Me.ClientRectangle.Y, Me.ClientRectangle.Width, Me.ClientRectangle.Height), brush, 8)
        End Using
        ' The brush sits outside the Using block, so it must be disposed explicitly after the
        ' fill.
        brush.Dispose()
    End Sub

    Public Sub CloseUser()
        RaiseEvent RemoveUser(_displayName)
    End Sub
    Private Sub RaiseUpdateRole(ByVal role As String)
        RaiseEvent UpdateRole(_displayName, role)
    End Sub
    Private Sub lblClose_MouseHover(sender As Object, e As EventArgs) Handles lblClose.MouseHover
        lblClose.Cursor = Cursors.Hand
        lblClose.Image = My.Resources.Resources.closegc1
    End Sub
    Private Sub lblClose_MouseLeave(sender As Object, e As EventArgs) Handles lblClose.MouseLeave
        lblClose.Cursor = Cursors.Default
        lblClose.Image = My.Resources.Resources.closegc
    End Sub
    Private Sub lblClose_Click(sender As Object, e As EventArgs) Handles lblClose.Click
        RaiseEvent RemoveUser(_displayName)
    End Sub
    Private Sub lblDisplayname_MouseDown(sender As Object, e As MouseEventArgs) Handles lblDisplayname.MouseDown
        Try
            If Not IsShowRole Then
                Return
            End If
            If e.Button = MouseButtons.Right Then
                ' A menu appears only for "A", "O" or "M". Admin-like roles see only the remove
                ' item and "M" sees only the set item. A role that was never set stays Nothing and
                ' matches no case.
                Select Case _role
                    Case "A", "O"
                        mnuAdmin.Visible = False
                        mnuremoveadmin.Visible = True
                        mnuSetAdmin.Show(lblDisplayname, e.X, e.Y)
                    Case "M"
                        mnuAdmin.Visible = True
                        mnuremoveadmin.Visible = False
                        mnuSetAdmin.Show(lblDisplayname, e.X, e.Y)
                End Select
            End If
        Catch ex As Exception

        End Try


    End Sub
    Public Sub SetRole(ByVal role As String)
        Try
            If Not IsShowRole Then
                Return
            End If
            ' A null or empty role counts as a plain member, so the name shows in regular weight.
            If String.IsNullOrEmpty(role) Then
                role = "M"
            End If
            _role = role
            Select Case _role
                Case "A", "O"
                    NameBold = True
                Case Else
                    NameBold = False
            End Select
        Catch ex As Exception

        End Try
    End Sub
    Private Sub mnuAdmin_Click(sender As Object, e As EventArgs) Handles mnuAdmin.Click
        ' The role is applied locally before the event is raised. This only works because the menu
        ' is reachable only while IsShowRole is True, since SetRole otherwise returns early.
        SetRole("A")
        RaiseUpdateRole("A")
    End Sub
    Private Sub mnuremoveadmin_Click(sender As Object, e As EventArgs) Handles mnuremoveadmin.Click
        SetRole("M")
        RaiseUpdateRole("M")
    End Sub
End Class
