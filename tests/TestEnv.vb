Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports QuadaLio
Imports Timer = System.Windows.Forms.Timer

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
        ForgetClosedManagers()
        Dim f As New QuadaLio.Main()
        f.Show()
        Pump()
        Return f
    End Function

    ''' <summary>
    ''' The program has one main window; the windows of earlier tests stop taking the server's messages,
    ''' and what they left is finalized now rather than while the next window draws.
    ''' </summary>
    Public Sub ForgetClosedManagers()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        If CSCON Is Nothing Then Exit Sub
        Dim field = GetType(CSClient).GetField("OnMessageEvent", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim handlers = CType(field.GetValue(CSCON), [Delegate])
        If handlers Is Nothing Then Exit Sub
        For Each h In handlers.GetInvocationList().Where(Function(d) TypeOf d.Target Is Form AndAlso CType(d.Target, Form).IsDisposed)
            handlers = [Delegate].Remove(handlers, h)
        Next
        field.SetValue(CSCON, handlers)
    End Sub

    ''' <summary>
    ''' Runs act with the manager's server commands (WebAPIClient) going to a listener here, which
    ''' answers each; returns the command lines (JSON) received once one of the given type came.
    ''' </summary>
    Public Function ServerCommands(ByVal act As Action, ByVal type As String) As String
        Dim lines As New List(Of String)
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim serve = Sub(client As TcpClient)
                        Try
                            Using c = client, s = c.GetStream()
                                Dim line = New StreamReader(s).ReadLine()
                                SyncLock lines
                                    If line IsNot Nothing Then lines.Add(line)
                                End SyncLock
                                s.Write(Encoding.UTF8.GetBytes("ok" & vbLf), 0, 3)
                            End Using
                        Catch ex As Exception
                            ' A connection that sent nothing or left early.
                        End Try
                    End Sub
        Dim t As New Thread(Sub()
                                Try
                                    Do
                                        Dim c = l.AcceptTcpClient()
                                        Call New Thread(Sub() serve(c)) With {.IsBackground = True}.Start()
                                    Loop
                                Catch ex As Exception
                                    ' The listener was stopped.
                                End Try
                            End Sub) With {.IsBackground = True}
        t.Start()
        ' Stored, as the manager reloads its options when it connects again.
        Dim port = ConfigOpt.GetOption("WebAPIPort", WEB_API_SERVER_PORT)
        ConfigOpt.SetOption("WebAPIPort", CType(l.LocalEndpoint, IPEndPoint).Port)
        ConfigOpt.Store()
        Dim received = Function()
                           SyncLock lines
                               Return String.Join(vbLf, lines)
                           End SyncLock
                       End Function
        Try
            act()
            Dim sw = Stopwatch.StartNew()
            While Not received().Contains("""Type"":""" & type & """") AndAlso sw.Elapsed.TotalSeconds < 30
                Pump(1)
                Thread.Sleep(20)
            End While
        Finally
            l.Stop()
            ConfigOpt.SetOption("WebAPIPort", port)
            ConfigOpt.Store()
        End Try
        Return received()
    End Function

    ''' <summary>Opens the main window as the program does: gMain is set before it loads.</summary>
    Public Function OpenManager() As QuadaLio.Main
        ForgetClosedManagers()
        Dim f As New QuadaLio.Main()
        QuadaLio.modCommon.gMain = f
        f.Show()
        Pump()
        Return f
    End Function

    Public Sub CloseManager(ByVal f As QuadaLio.Main)
        QuadaLio.modCommon.gMain = Nothing
        f.Close()
        f.Dispose()
    End Sub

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
