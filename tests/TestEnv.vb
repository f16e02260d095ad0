''' <summary>
''' Where the programs under test live (the tests run in a fresh copy of the output folder), and how a
''' test drives the manager's window and its modal dialogs as a user would.
''' </summary>
Public Module TestEnv

    Public ReadOnly Property ProgramDir As String
        Get
            Return Path.GetDirectoryName(GetType(TestEnv).Assembly.Location)
        End Get
    End Property

    ''' <summary>Opens the manager's main window as the program does and lets its load run.</summary>
    Public Function StartManager() As QuadaLio.Main
        Dim f As New QuadaLio.Main()
        f.Show()
        Pump()
        Return f
    End Function

    ''' <summary>Processes the window messages that are waiting.</summary>
    Public Sub Pump(Optional ByVal times As Integer = 5)
        For i As Integer = 1 To times
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Runs action on the next form of type T that opens (a modal dialog or a message box's owner
    ''' loop keeps running while it is shown), then lets the caller's ShowDialog return.
    ''' </summary>
    Public Sub OnNextDialog(Of T As Form)(ByVal action As Action(Of T))
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim dlg = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible)
                                If dlg Is Nothing Then Exit Sub
                                tm.Stop()
                                tm.Dispose()
                                action(dlg)
                            End Sub
        tm.Start()
    End Sub

End Module
