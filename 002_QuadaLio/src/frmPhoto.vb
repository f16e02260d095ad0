Imports System.IO

''' <summary>
''' Shows the picture File_Name and lets the user mark a square part of it with the mouse (drag
''' outside the frame to draw a new one, drag inside it to move it). OK puts that part in
''' m_CroppedBm; the caller saves and disposes it, then calls CloseMe.
''' </summary>
Public Class frmPhoto
    Public m_CroppedBm As Bitmap

    Private _fileName As String
    Private _source As Bitmap
    ''' <summary>
    ''' The chosen square, in pixels of the source picture.
    ''' </summary>
    Private _selection As Rectangle
    Private _scale As Single = 1
    Private _offset As Point
    Private _dragStart As Point
    Private _dragSelection As Rectangle
    Private _moving As Boolean

    Public Property File_Name As String
        Get
            Return _fileName
        End Get
        Set(value As String)
            _fileName = value
        End Set
    End Property

    Private Sub frmPhoto_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Copied from a stream so the file is not locked while the dialog is open.
            Using fs As New FileStream(_fileName, FileMode.Open, FileAccess.Read), img As Image = Image.FromStream(fs)
                _source = New Bitmap(img)
            End Using
            ' The largest centred square is chosen to begin with.
            Dim side As Integer = Math.Min(_source.Width, _source.Height)
            _selection = New Rectangle((_source.Width - side) \ 2, (_source.Height - side) \ 2, side, side)
            ComputeScale()
        Catch ex As Exception
            Func.AppendFile("frmPhoto_Load", ex)
            MsgBox("The picture could not be opened." & vbCrLf & ex.Message)
            btnOK.Enabled = False
        End Try
    End Sub

    Private Sub ComputeScale()
        If _source Is Nothing Then Return
        _scale = Math.Min(picPhoto.ClientSize.Width / _source.Width, picPhoto.ClientSize.Height / _source.Height)
        If _scale <= 0 Then _scale = 1
        _offset = New Point(CInt((picPhoto.ClientSize.Width - _source.Width * _scale) / 2), CInt((picPhoto.ClientSize.Height - _source.Height * _scale) / 2))
        picPhoto.Invalidate()
    End Sub

    Private Function ToScreen(ByVal r As Rectangle) As Rectangle
        Return New Rectangle(_offset.X + CInt(r.X * _scale), _offset.Y + CInt(r.Y * _scale), CInt(r.Width * _scale), CInt(r.Height * _scale))
    End Function

    Private Function ToImage(ByVal p As Point) As Point
        Return New Point(CInt((p.X - _offset.X) / _scale), CInt((p.Y - _offset.Y) / _scale))
    End Function

    Private Sub picPhoto_Paint(sender As Object, e As PaintEventArgs) Handles picPhoto.Paint
        If _source Is Nothing Then Return
        Dim imgRect As New Rectangle(_offset.X, _offset.Y, CInt(_source.Width * _scale), CInt(_source.Height * _scale))
        e.Graphics.DrawImage(_source, imgRect)
        Dim sel As Rectangle = ToScreen(_selection)
        ' Everything outside the square is dimmed.
        Using shade As New SolidBrush(Color.FromArgb(120, Color.Black)), rgn As New Region(imgRect)
            rgn.Exclude(sel)
            e.Graphics.FillRegion(shade, rgn)
        End Using
        Using p As New Pen(Color.White, 1)
            p.DashStyle = Drawing2D.DashStyle.Dash
            e.Graphics.DrawRectangle(p, sel)
        End Using
    End Sub

    Private Sub picPhoto_MouseDown(sender As Object, e As MouseEventArgs) Handles picPhoto.MouseDown
        If _source Is Nothing OrElse e.Button <> MouseButtons.Left Then Return
        _dragStart = ToImage(e.Location)
        _dragSelection = _selection
        _moving = _selection.Contains(_dragStart)
    End Sub

    Private Sub picPhoto_MouseMove(sender As Object, e As MouseEventArgs) Handles picPhoto.MouseMove
        If _source Is Nothing Then Return
        Dim pt As Point = ToImage(e.Location)
        picPhoto.Cursor = IIf(_selection.Contains(pt), Cursors.SizeAll, Cursors.Cross)
        If e.Button <> MouseButtons.Left Then Return

        If _moving Then
            ' The square keeps its size and stays inside the picture.
            Dim x As Integer = Math.Max(0, Math.Min(_source.Width - _dragSelection.Width, _dragSelection.X + pt.X - _dragStart.X))
            Dim y As Integer = Math.Max(0, Math.Min(_source.Height - _dragSelection.Height, _dragSelection.Y + pt.Y - _dragStart.Y))
            _selection = New Rectangle(x, y, _dragSelection.Width, _dragSelection.Height)
        Else
            ' A new square grows from the press point towards the mouse, limited by the picture.
            Dim dx As Integer = pt.X - _dragStart.X
            Dim dy As Integer = pt.Y - _dragStart.Y
            Dim maxX As Integer = IIf(dx >= 0, _source.Width - _dragStart.X, _dragStart.X)
            Dim maxY As Integer = IIf(dy >= 0, _source.Height - _dragStart.Y, _dragStart.Y)
            Dim side As Integer = Math.Min(Math.Max(Math.Abs(dx), Math.Abs(dy)), Math.Min(maxX, maxY))
            If side < 1 Then Return
            _selection = New Rectangle(IIf(dx >= 0, _dragStart.X, _dragStart.X - side), IIf(dy >= 0, _dragStart.Y, _dragStart.Y - side), side, side)
        End If
        picPhoto.Invalidate()
    End Sub

    Private Sub picPhoto_Resize(sender As Object, e As EventArgs) Handles picPhoto.Resize
        ComputeScale()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try
            If _source Is Nothing Then Return
            m_CroppedBm = New Bitmap(_selection.Width, _selection.Height)
            Using g As Graphics = Graphics.FromImage(m_CroppedBm)
                g.DrawImage(_source, New Rectangle(0, 0, _selection.Width, _selection.Height), _selection, GraphicsUnit.Pixel)
            End Using
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            Func.AppendFile("frmPhoto_OK", ex)
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Releases the source picture and the form. m_CroppedBm belongs to the caller.
    ''' </summary>
    Public Sub CloseMe()
        Try
            If _source IsNot Nothing Then
                _source.Dispose()
                _source = Nothing
            End If
            Me.Close()
            Me.Dispose()
        Catch ex As Exception
            Func.AppendFile("CloseMe", ex)
        End Try
    End Sub
End Class
