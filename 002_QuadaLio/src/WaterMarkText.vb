''' <summary>
''' A borderless text box that shows the grey hint afs while it is empty and has no focus. The hint
''' is held as the box's own text, so callers compare TBox.Text with afs to tell "nothing typed".
''' </summary>
Public Class WaterMarkText
    Private _afs As String = String.Empty
    Private ReadOnly _waterMarkColor As Color = Color.Gray
    Private ReadOnly _textColor As Color = Color.Black

    ''' <summary>
    ''' The watermark (hint) text.
    ''' </summary>
    Public Property afs As String
        Get
            Return _afs
        End Get
        Set(value As String)
            _afs = value
            TBoxTextChanged()
        End Set
    End Property

    ''' <summary>
    ''' Brings the box in line with its text: an empty, unfocused box shows the hint, and any
    ''' other text is shown in the normal colour. Callers run it after setting TBox.Text.
    ''' </summary>
    Public Sub TBoxTextChanged()
        Try
            If TBox.Text.Length = 0 AndAlso Not TBox.Focused Then
                ShowWaterMark()
            ElseIf TBox.Text <> _afs OrElse TBox.Focused Then
                TBox.ForeColor = _textColor
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub ShowWaterMark()
        TBox.ForeColor = _waterMarkColor
        TBox.Text = _afs
    End Sub

    Private Function IsWaterMarkShown() As Boolean
        Return TBox.ForeColor = _waterMarkColor AndAlso TBox.Text = _afs
    End Function

    Private Sub TBox_Enter(sender As Object, e As EventArgs) Handles TBox.Enter
        If IsWaterMarkShown() Then
            TBox.Text = String.Empty
        End If
        TBox.ForeColor = _textColor
    End Sub

    Private Sub TBox_Leave(sender As Object, e As EventArgs) Handles TBox.Leave
        If TBox.Text.Length = 0 Then ShowWaterMark()
    End Sub

    Private Sub WaterMarkText_Enter(sender As Object, e As EventArgs) Handles Me.Enter, Me.Click
        TBox.Focus()
    End Sub
End Class
