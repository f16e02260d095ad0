''' <summary>
''' The drop-down of network icons shown under the network picture of an IP range. It offers the
''' 17 icons (network IDs 1 to 17, in the same order as the network image lists), hides the ones
''' other ranges already use, and raises AssignImage when one is clicked.
''' </summary>
Public Class NetworkImageDropDown
    Public Const NETWORK_COUNT As Short = 17

    Public Event AssignImage(ByVal img As Image, ByVal networkID As Short)

    Private Shared _images() As Image
    Private _maxHeight As Integer

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        For id As Short = 1 To NETWORK_COUNT
            Dim pic As New PictureBox With {
                .Image = GetImage(id),
                .Size = New Size(36, 36),
                .SizeMode = PictureBoxSizeMode.CenterImage,
                .Margin = New Padding(3),
                .Cursor = Cursors.Hand,
                .Tag = id,
                .Name = "picNetwork" & id
            }
            AddHandler pic.Click, AddressOf NetworkImage_Click
            AddHandler pic.MouseEnter, AddressOf NetworkImage_MouseEnter
            AddHandler pic.MouseLeave, AddressOf NetworkImage_MouseLeave
            flpImages.Controls.Add(pic)
        Next
    End Sub

    ''' <summary>
    ''' The greatest height of the drop-down in pixels. 0 keeps the height the form gives it; a
    ''' larger value shrinks the control to its icons, up to this height, with a scroll bar beyond.
    ''' </summary>
    Public Property MaxHeight As Integer
        Get
            Return _maxHeight
        End Get
        Set(value As Integer)
            _maxHeight = value
            FitHeight()
        End Set
    End Property

    ''' <summary>
    ''' The icon of a network ID, or Nothing for an ID outside 1 to 17.
    ''' </summary>
    Public Function GetImage(ByVal networkID As Long) As Image
        If networkID < 1 OrElse networkID > NETWORK_COUNT Then Return Nothing
        If _images Is Nothing Then
            Dim imgs(NETWORK_COUNT - 1) As Image
            For i As Integer = 1 To NETWORK_COUNT
                imgs(i - 1) = DrawNetworkImage(i)
            Next
            _images = imgs
        End If
        Return _images(CInt(networkID) - 1)
    End Function

    ''' <summary>
    ''' Hides the icons of the given network IDs and shows all others. Nothing shows every icon.
    ''' </summary>
    Public Sub ExcludeNetworkIds(ByVal ids() As Long)
        Try
            flpImages.SuspendLayout()
            For Each pic As Control In flpImages.Controls
                pic.Visible = ids Is Nothing OrElse Not ids.Contains(CLng(pic.Tag))
            Next
            flpImages.ResumeLayout()
            FitHeight()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the icon of the lowest network ID not in excludeIds and puts that ID in networkID.
    ''' When every ID is excluded, networkID is 0 and the result Nothing.
    ''' </summary>
    Public Function GetVisibleImage(ByVal excludeIds() As Long, ByRef networkID As Long) As Image
        networkID = 0
        For id As Long = 1 To NETWORK_COUNT
            If excludeIds Is Nothing OrElse Not excludeIds.Contains(id) Then
                networkID = id
                Return GetImage(id)
            End If
        Next
        Return Nothing
    End Function

    Private Sub NetworkImage_Click(sender As Object, e As EventArgs)
        Try
            Dim pic As PictureBox = CType(sender, PictureBox)
            ' The drop-down closes once a choice is made.
            Visible = False
            RaiseEvent AssignImage(pic.Image, CShort(pic.Tag))
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub NetworkImage_MouseEnter(sender As Object, e As EventArgs)
        CType(sender, Control).BackColor = Color.FromArgb(221, 221, 221)
    End Sub

    Private Sub NetworkImage_MouseLeave(sender As Object, e As EventArgs)
        CType(sender, Control).BackColor = Color.Transparent
    End Sub

    Private Sub NetworkImageDropDown_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        Visible = False
    End Sub

    Private Sub FitHeight()
        If _maxHeight <= 0 OrElse flpImages.Width <= 0 Then Return
        Dim perRow As Integer = Math.Max(1, (flpImages.ClientSize.Width - SystemInformation.VerticalScrollBarWidth) \ 42)
        Dim visibleCount As Integer = flpImages.Controls.Cast(Of Control)().Count(Function(c) c.Visible)
        Dim rows As Integer = Math.Max(1, (visibleCount + perRow - 1) \ perRow)
        Height = Math.Min(_maxHeight, rows * 42 + Padding.Vertical + flpImages.Padding.Vertical)
    End Sub

    ''' <summary>
    ''' Draws the 32x32 icon of one network: a coloured monitor with the network number on it,
    ''' each ID in its own colour.
    ''' </summary>
    Private Shared Function DrawNetworkImage(ByVal id As Integer) As Image
        Dim bmp As New Bitmap(32, 32)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            Dim clr As Color = HsvColor((id - 1) * 360.0 / NETWORK_COUNT)
            Using b As New SolidBrush(clr), p As New Pen(Color.FromArgb(90, 90, 90), 2)
                g.FillRectangle(b, 3, 3, 26, 19)
                g.DrawRectangle(p, 3, 3, 26, 19)
                g.DrawLine(p, 16, 23, 16, 27)
                g.DrawLine(p, 9, 28, 23, 28)
            End Using
            Using f As New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Pixel), sf As New StringFormat
                sf.Alignment = StringAlignment.Center
                sf.LineAlignment = StringAlignment.Center
                g.DrawString(CStr(id), f, Brushes.White, New RectangleF(3, 3, 26, 19), sf)
            End Using
        End Using
        Return bmp
    End Function

    Private Shared Function HsvColor(ByVal hue As Double) As Color
        ' Full saturation, value 0.8: the six 60-degree sectors of the colour wheel.
        Dim v As Integer = 204
        Dim f As Double = (hue / 60.0) - Math.Floor(hue / 60.0)
        Dim q As Integer = CInt(v * (1 - f))
        Dim t As Integer = CInt(v * f)
        Select Case CInt(Math.Floor(hue / 60.0)) Mod 6
            Case 0 : Return Color.FromArgb(v, t, 0)
            Case 1 : Return Color.FromArgb(q, v, 0)
            Case 2 : Return Color.FromArgb(0, v, t)
            Case 3 : Return Color.FromArgb(0, q, v)
            Case 4 : Return Color.FromArgb(t, 0, v)
            Case Else : Return Color.FromArgb(v, 0, q)
        End Select
    End Function
End Class
