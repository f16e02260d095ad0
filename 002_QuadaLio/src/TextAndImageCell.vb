''' <summary>
''' A text cell that paints its image (or its column's image) at the left edge, vertically centred,
''' and keeps the user details of the row it shows.
''' </summary>
Public Class TextAndImageCell
    Inherits DataGridViewTextBoxCell

    Private _imageValue As Image

    Public Property Gender As String
    Public Property Role As String
    Public Property UserId As Long
    Public Property UserKey As String

    Public Overrides Function Clone() As Object
        Dim c As TextAndImageCell = TryCast(MyBase.Clone(), TextAndImageCell)
        If c IsNot Nothing Then
            c._imageValue = _imageValue
            c.Gender = Gender
            c.Role = Role
            c.UserId = UserId
            c.UserKey = UserKey
        End If
        Return c
    End Function

    ''' <summary>
    ''' The cell's own image, else the image of its TextAndImageColumn. Set it only after the cell
    ''' is in a grid, because the text padding comes from the inherited style.
    ''' </summary>
    Public Property Image As Image
        Get
            If _imageValue IsNot Nothing Then Return _imageValue
            Dim col As TextAndImageColumn = TryCast(OwningColumn, TextAndImageColumn)
            If col IsNot Nothing Then Return col.Image
            Return Nothing
        End Get
        Set(value As Image)
            If _imageValue Is value Then Return
            _imageValue = value
            Dim w As Integer = If(value Is Nothing, 0, value.Width)
            With InheritedStyle.Padding
                Style.Padding = New Padding(w, .Top, .Right, .Bottom)
            End With
        End Set
    End Property

    Protected Overrides Sub Paint(graphics As Graphics, clipBounds As Rectangle, cellBounds As Rectangle, rowIndex As Integer,
                                  cellState As DataGridViewElementStates, value As Object, formattedValue As Object,
                                  errorText As String, cellStyle As DataGridViewCellStyle,
                                  advancedBorderStyle As DataGridViewAdvancedBorderStyle, paintParts As DataGridViewPaintParts)
        ' Background, border and text first; the text already starts after the image padding.
        MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)

        Dim img As Image = Me.Image
        If img Is Nothing OrElse (paintParts And DataGridViewPaintParts.ContentForeground) = 0 Then Return
        Dim container As Drawing2D.GraphicsContainer = graphics.BeginContainer()
        Try
            graphics.SetClip(cellBounds)
            Dim y As Integer = cellBounds.Y + Math.Max(0, (cellBounds.Height - img.Height) \ 2)
            graphics.DrawImageUnscaled(img, cellBounds.X, y)
        Finally
            graphics.EndContainer(container)
        End Try
    End Sub
End Class
