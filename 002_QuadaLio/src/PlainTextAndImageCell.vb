' A grid text cell that also carries an optional image plus identifying tags: a key, group,
' custom-group and chat-room flags, and a user status. When no image is set on the cell, Image
' falls back to the image of the owning TextAndImageColumn. Setting Image also rewrites the cell's
' left padding.
Option Explicit On

Imports System.Windows.Forms
Imports System.Drawing
Imports OM.OMLSDB.DTO

' A cell that can hold both text and an image.
Public Class PlainTextAndImageCell
    Inherits DataGridViewTextBoxCell

    Private _imageValue As Image
    Private _imageSize As Size
    Private _mrow As Boolean
    Private _Key As String
    Private _IsGroup As Boolean
    Private _IsCustomGroup As Boolean
    Private _IsChatRoom As Boolean
    Private _Status As UserStatus

    ''' <summary>
    ''' Status is not set here, so it keeps the default value of UserStatus.
    ''' </summary>
    Public Sub New()
        mrow = False
        Key = String.Empty
        IsGroup = False
        IsCustomGroup = False
        IsChatRoom = False
    End Sub

    Public Property mrow() As Boolean
        Get
            Return _mrow
        End Get
        Set(ByVal value As Boolean)
            _mrow = value
        End Set
    End Property
    Public Property Key() As String
        Get
            Return _Key
        End Get
        Set(ByVal value As String)
            _Key = value
        End Set
    End Property
    Public Property IsGroup() As Boolean
        Get
            Return _IsGroup
        End Get
        Set(ByVal value As Boolean)
            _IsGroup = value
        End Set
    End Property
    Public Property IsCustomGroup() As Boolean
        Get
            Return _IsCustomGroup
        End Get
        Set(ByVal value As Boolean)
            _IsCustomGroup = value
        End Set
    End Property
    Public Property IsChatRoom() As Boolean
        Get
            Return _IsChatRoom
        End Get
        Set(ByVal value As Boolean)
            _IsChatRoom = value
        End Set
    End Property

    Public Property Status As UserStatus
        Get
            Return _Status
        End Get
        Set(ByVal value As UserStatus)
            _Status = value
        End Set
    End Property

    ' Returns or sets the image.
    Public Property Image() As Image
        Get
            ' A cell not yet added to a column, or owned by some other column type, has no
            ' fallback and returns its own image, possibly Nothing.
            If Me.OwningColumn Is Nothing OrElse OwningTextAndImageColumn Is Nothing Then
                Return _imageValue
            End If

            If Not _imageValue Is Nothing Then
                Return _imageValue
            Else
                ' The fallback comes from the column, but it never triggers the padding logic in
                ' the setter. A cell relying on it keeps its inherited left padding.
                Return OwningTextAndImageColumn.Image
            End If

        End Get
        Set(ByVal value As Image)
            _imageValue = value
            ' Assigning Nothing clears the image size. Left padding equals the image width so the text
            ' starts after the image, while top, right and bottom keep the inherited values.
            If value Is Nothing Then
                _imageSize = Size.Empty
            Else
                _imageSize = value.Size
            End If
            With InheritedStyle.Padding
                Style.Padding = New Padding(_imageSize.Width, .Top, .Right, .Bottom)
            End With

        End Set
    End Property

    ' Returns the image column that owns this cell.
    Private ReadOnly Property OwningTextAndImageColumn() As TextAndImageColumn
        Get
            ' TryCast yields Nothing for any column that is not a TextAndImageColumn, which the
            ' getter above tests for.
            Return TryCast(Me.OwningColumn, TextAndImageColumn)
        End Get
    End Property

End Class
