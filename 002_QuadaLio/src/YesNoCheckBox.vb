''' <summary>
''' A two-state Yes/No switch. The chosen side is shown white on the control's grey. A click by the
''' user flips it and raises OnChecked; setting IsChecked from code only repaints.
''' </summary>
Public Class YesNoCheckBox
    Public Event OnChecked(ByVal val As Boolean)

    Private _isChecked As Boolean

    Public Property IsChecked As Boolean
        Get
            Return _isChecked
        End Get
        Set(value As Boolean)
            _isChecked = value
            ShowState()
        End Set
    End Property

    Private Sub YesNoCheckBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ShowState()
    End Sub

    Private Sub ShowState()
        SetSide(lblYes, _isChecked)
        SetSide(lblNo, Not _isChecked)
    End Sub

    Private Sub SetSide(ByVal lbl As Label, ByVal selected As Boolean)
        lbl.BackColor = IIf(selected, Color.White, Color.Transparent)
        lbl.ForeColor = IIf(selected, Color.Black, Color.DimGray)
        lbl.Font = New Font(lbl.Font, IIf(selected, FontStyle.Bold, FontStyle.Regular))
    End Sub

    Private Sub Side_Click(sender As Object, e As EventArgs) Handles lblYes.Click, lblNo.Click, Me.Click
        Try
            ' A click on the side already chosen changes nothing.
            Dim newValue As Boolean = Not _isChecked
            If sender Is lblYes Then newValue = True
            If sender Is lblNo Then newValue = False
            If newValue = _isChecked Then Return
            IsChecked = newValue
            RaiseEvent OnChecked(newValue)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub YesNoCheckBox_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Each side takes half of the space inside the padding.
        lblYes.Width = (ClientSize.Width - Padding.Horizontal) \ 2
    End Sub
End Class
