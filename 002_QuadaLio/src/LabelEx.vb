Public Class LabelEx

    ''' <summary>
    ''' Highlights on hover. Leaving always sets Transparent, whatever BackColor was before.
    ''' </summary>
    Private Sub LabelEx_MouseHover(sender As Object, e As EventArgs) Handles Me.MouseHover
        BackColor = Color.WhiteSmoke
    End Sub

    Private Sub LabelEx_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave
        BackColor = Color.Transparent
    End Sub
End Class
