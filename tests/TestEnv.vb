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
        OnNextForm(Function(x) TypeOf x Is T, Sub(dlg) action(DirectCast(dlg, T)))
    End Sub

    ''' <summary>A name no earlier test run has used.</summary>
    Public Function Unique(ByVal prefix As String) As String
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ''' <summary>Calls a control's protected On... method, as a click, key or column click on it would.</summary>
    Public Sub Raise(ByVal target As Control, ByVal onMethod As String, ByVal e As EventArgs)
        target.GetType().GetMethod(onMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
        Pump()
    End Sub

    ''' <summary>Waits, processing window messages, until condition holds; fails after 30 seconds.</summary>
    Public Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal what As String = "")
        Dim sw = Stopwatch.StartNew()
        While Not condition()
            Assert.True(sw.Elapsed.TotalSeconds < 30, "timed out waiting for " & what)
            Pump(1)
            Threading.Thread.Sleep(50)
        End While
    End Sub

    ''' <summary>Runs act on the next visible form whose type is named typeName (Mono's message and file dialogs).</summary>
    Public Function OnNext(ByVal typeName As String, ByVal act As Action(Of Form)) As Timer
        Return OnNextForm(Function(x) x.GetType().Name = typeName, act)
    End Function

    Private Function OnNextForm(ByVal match As Func(Of Form, Boolean), ByVal act As Action(Of Form)) As Timer
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim dlg = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso match(x))
                                If dlg Is Nothing Then Exit Sub
                                tm.Stop()
                                tm.Dispose()
                                act(dlg)
                            End Sub
        tm.Start()
        Return tm
    End Function

End Module
