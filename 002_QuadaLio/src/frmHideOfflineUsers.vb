''' <summary>
''' A dialog that lists HideOfflineUsers entries in a grid, lets the user tick which ones have
''' offline hidden, and writes the choices back to _HideOfflineUsers when OK is pressed. The caller
''' must set _HideOfflineUsers before the form loads, because Load binds the grid to it, and can
''' read it again after the form closes. A row named "All" acts as a master checkbox: its value is
''' copied to every other row. _WindowLoaded keeps the cell handlers idle until binding is done.
''' </summary>
Public Class frmHideOfflineUsers

    ''' <summary>
    ''' Column positions; the handlers below index cells by these same numbers written as literals.
    ''' </summary>
    Public Enum GridColHideOfflineUsers
        HideOffline = 0
        Image = 1
        Name = 2
        IsGroup = 3
        IsFeMale = 4
        ID = 5
    End Enum

    Public _WindowLoaded As Boolean
    Public _HideOfflineUsers As List(Of HideOfflineUsers)

    Public Sub LoadHideOfflineUsersList()
        Me.Cursor = Cursors.WaitCursor
        ' Clearing DataSource first makes the grid rebind even when the same list instance is
        ' assigned again.
        HideOfflineUsersList.DataSource = Nothing
        HideOfflineUsersList.AutoGenerateColumns = False
        HideOfflineUsersList.DataSource = _HideOfflineUsers
        _WindowLoaded = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub HideOfflineUsersList_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles HideOfflineUsersList.CellContentClick
        If _WindowLoaded Then
            If HideOfflineUsersList.Rows.Item(e.RowIndex).Cells(2).Value = "All" Then
                ' Moving focus off the grid ends the pending checkbox edit, so CellValueChanged
                ' runs for the "All" row.
                OK_Button.Focus()
            End If
        End If

    End Sub

    Private Sub HideOfflineUsersList_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles HideOfflineUsersList.CellValueChanged
        If _WindowLoaded Then
            Dim tmpRow As DataGridViewRow = HideOfflineUsersList.Rows.Item(e.RowIndex)
            If tmpRow.Cells(2).Value = "All" Then
                ' Example: unticking "All" sets column 0 to False on every other row; those
                ' changes raise this event again, but those rows are not "All", so nothing more is
                ' copied.
                Dim tmpValue As Boolean = tmpRow.Cells(0).Value
                For Each Row As DataGridViewRow In HideOfflineUsersList.Rows
                    If Row IsNot tmpRow Then Row.Cells(0).Value = tmpValue
                Next
            End If
        End If
    End Sub

    Private Sub HideOfflineUsersList_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles HideOfflineUsersList.RowsAdded
        ' Every row is revisited on each add, not just the new ones; group takes precedence over
        ' female.
        For Each Row As DataGridViewRow In HideOfflineUsersList.Rows
            If Row.Cells(3).Value Then
                Row.Cells(1).Value = My.Resources.group

            ElseIf Row.Cells(4).Value Then
                Row.Cells(1).Value = My.Resources.female

            Else
                Row.Cells(1).Value = My.Resources.male
            End If
        Next
    End Sub

    Private Sub frmHideOfflineUsers_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoadHideOfflineUsersList()
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Dim tmpHideOffline As New List(Of HideOfflineUsers)
        Me.Cursor = Cursors.WaitCursor
        ' The "All" row is saved too; the image column is not stored.
        For Each Row As DataGridViewRow In HideOfflineUsersList.Rows
            tmpHideOffline.Add(New HideOfflineUsers With {.ID = Row.Cells(5).Value, .Name = Row.Cells(2).Value, .IsGroup = Row.Cells(3).Value, .HideOffline = Row.Cells(0).Value, .IsFemale = Row.Cells(4).Value})
        Next
        _HideOfflineUsers = tmpHideOffline
        Me.Cursor = Cursors.Default
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        ' Cancel leaves _HideOfflineUsers as it was loaded.
        Me.Close()
    End Sub
End Class
