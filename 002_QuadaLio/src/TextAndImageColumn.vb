''' <summary>
''' A text column whose cells (TextAndImageCell) show an image left of the text. The column's Image
''' is the default for cells that have none.
''' </summary>
Public Class TextAndImageColumn
    Inherits DataGridViewTextBoxColumn

    Private _imageValue As Image

    Public Sub New()
        Me.CellTemplate = New TextAndImageCell()
    End Sub

    Public Overrides Function Clone() As Object
        Dim c As TextAndImageColumn = TryCast(MyBase.Clone(), TextAndImageColumn)
        If c IsNot Nothing Then c._imageValue = _imageValue
        Return c
    End Function

    Public Property Image As Image
        Get
            Return _imageValue
        End Get
        Set(value As Image)
            If _imageValue Is value Then Return
            _imageValue = value
            ' The left padding keeps the text clear of the image in every cell of the column.
            Dim w As Integer = If(value Is Nothing, 0, value.Width)
            With DefaultCellStyle.Padding
                DefaultCellStyle.Padding = New Padding(w, .Top, .Right, .Bottom)
            End With
            If DataGridView IsNot Nothing Then DataGridView.InvalidateColumn(Index)
        End Set
    End Property
End Class
