''' <summary>
''' Edits the "TLS" configuration option through three checkboxes, one per protocol code. LoadData
''' fills the boxes from the stored comma-separated codes and keeps the loaded text in Tag. The OK
''' button validates the selection, then SaveData writes it back and reports whether it differs from
''' what was loaded.
''' </summary>
Public Class SecuritySettings

    Private Sub SecuritySettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadData()
    End Sub

    Sub LoadData()

        Try
            ' The option is a comma-separated list where 0, 1 and 2 select the three checkboxes; a
            ' missing option checks all three, and unknown codes are ignored.
            Dim sTLS As String = ConfigOpt.GetOption("TLS", "0,1,2")
            Dim s As String() = sTLS.Split(","c)

            chkTLS10.Checked = False
            chkTLS11.Checked = False
            chkTLS12.Checked = False

            For Each i In s
                Select Case i
                    Case "0"
                        chkTLS10.Checked = True
                    Case "1"
                        chkTLS11.Checked = True
                    Case "2"
                        chkTLS12.Checked = True
                End Select
            Next

            ' SaveData compares against this raw text to detect a change.
            Me.Tag = sTLS
        Catch ex As Exception
            AppendFile("SecuritySettings-LoadData", ex)
        End Try


    End Sub

    Private Function SaveData() As Boolean

        Try
            Dim sText As New System.Text.StringBuilder

            If chkTLS10.Checked Then sText.Append("0,")
            If chkTLS11.Checked Then sText.Append("1,")
            If chkTLS12.Checked Then sText.Append("2,")

            ' Drops the trailing comma; for example, boxes 1.0 and 1.2 give "0,2," which becomes
            ' "0,2".
            If sText.Length > 0 Then sText.Remove(sText.Length - 1, 1)

            ' Reload runs before SetOption so the new TLS value is not replaced by the reload.
            ConfigOpt.Reload()
            ConfigOpt.SetOption("TLS", sText.ToString)
            ConfigOpt.Store()

            ' An exception skips this line, so the function then returns False.
            Return Not sText.ToString = Me.Tag

        Catch ex As Exception
            AppendFile("SecuritySettings-LoadData", ex)
        End Try


    End Function


    Private Function ValidateData()
        Dim bIsValid As Boolean = True

        If chkTLS10.Checked = False AndAlso _
           chkTLS11.Checked = False AndAlso _
           chkTLS12.Checked = False Then
            bIsValid = False
        End If

        If Not bIsValid Then
            MsgBox("Please select atleast one security settings!")
        End If

        Return bIsValid
    End Function

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click

        If ValidateData() = False Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        ' The dialog reports OK only when the saved codes changed; an unchanged save closes with
        ' Cancel.
        If SaveData() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If

        Me.Cursor = Cursors.Default
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


End Class
