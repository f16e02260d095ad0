''' <summary>
''' The About box: product name, version and copyright of this program, read from its assembly.
''' </summary>
Public Class frmAbout
    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            With My.Application.Info
                Me.Text = String.Format("About {0}", .ProductName)
                lblProductName.Text = .ProductName
                lblVersion.Text = String.Format("Version {0}", .Version.ToString)
                lblCopyright.Text = .Copyright
            End With
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
