''' <summary>
''' A flat combo box with a one-pixel frame in the control's BackColor (set by Padding). Callers
''' bind and read the inner CBox directly.
''' </summary>
Public Class FlatDropDown
    Public Property ComboBoxEnabled As Boolean
        Get
            Return CBox.Enabled
        End Get
        Set(value As Boolean)
            CBox.Enabled = value
        End Set
    End Property

    Public Property DropDownStyle As ComboBoxStyle
        Get
            Return CBox.DropDownStyle
        End Get
        Set(value As ComboBoxStyle)
            CBox.DropDownStyle = value
        End Set
    End Property

    ''' <summary>
    ''' The colour of the box itself, inside the frame.
    ''' </summary>
    Public Property FlatBackColor As Color
        Get
            Return CBox.BackColor
        End Get
        Set(value As Color)
            CBox.BackColor = value
        End Set
    End Property

    Private Sub FlatDropDown_FontChanged(sender As Object, e As EventArgs) Handles Me.FontChanged
        CBox.Font = Font
    End Sub
End Class
