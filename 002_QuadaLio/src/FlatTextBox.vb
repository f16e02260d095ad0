''' <summary>
''' A flat single-line text box with a one-pixel frame in the control's BackColor. The grey
''' WaterMarkText is drawn by a label over the empty box, so TBox.Text stays empty until the user
''' types.
''' </summary>
Public Class FlatTextBox
    Public Property FlatPasswordChar As Char
        Get
            Return TBox.PasswordChar
        End Get
        Set(value As Char)
            TBox.PasswordChar = value
        End Set
    End Property

    Public Property [ReadOnly] As Boolean
        Get
            Return TBox.ReadOnly
        End Get
        Set(value As Boolean)
            TBox.ReadOnly = value
        End Set
    End Property

    Public Property WaterMarkText As String
        Get
            Return lblWaterMark.Text
        End Get
        Set(value As String)
            lblWaterMark.Text = value
        End Set
    End Property

    Private Sub TBox_TextChanged(sender As Object, e As EventArgs) Handles TBox.TextChanged
        lblWaterMark.Visible = TBox.TextLength = 0
    End Sub

    Private Sub Inner_Click(sender As Object, e As EventArgs) Handles lblWaterMark.Click, pnlInner.Click, Me.Click
        TBox.Focus()
    End Sub

    Private Sub pnlInner_Resize(sender As Object, e As EventArgs) Handles pnlInner.Resize
        ' The single-line box keeps its font height, so it is centred vertically in the frame.
        TBox.Top = Math.Max(0, (pnlInner.ClientSize.Height - TBox.Height) \ 2)
        lblWaterMark.Top = TBox.Top
    End Sub
End Class
