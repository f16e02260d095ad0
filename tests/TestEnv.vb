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
        If f.IsDisposed Then Return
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

    ''' <summary>A loopback port nothing listens on.</summary>
    Public Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function

    ''' <summary>The link server's ports (options ContactServer, ApplicationPort, WebAPIPort) on free loopback ports, in that order.</summary>
    Public Function UseLoopbackPorts() As Integer()
        Dim ports = {FreePort(), FreePort(), FreePort()}
        ConfigOpt.SetOption("ContactServer", "127.0.0.1:" & ports(0))
        ConfigOpt.SetOption("ApplicationPort", ports(1))
        ConfigOpt.SetOption("WebAPIPort", ports(2))
        ConfigOpt.Store()
        CSConnection.ResetConnectionTimeoutCount()
        Return ports
    End Function

    ''' <summary>The log of the link server (001's main) run in this process.</summary>
    Public Function ServerLog() As String
        Using r As New StreamReader(New FileStream(Path.Combine(ProgramDir, "OMServerService.log"), FileMode.OpenOrCreate, FileAccess.Read, FileShare.ReadWrite))
            Return r.ReadToEnd()
        End Using
    End Function

    ''' <summary>A new empty folder under the temporary folder.</summary>
    Public Function NewDir(ByVal prefix As String) As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), prefix & Guid.NewGuid().ToString("N"))).FullName
    End Function

    ''' <summary>A stand-in for the desktop's URL opener in PATH; returns the file it writes the address to.</summary>
    Public Function FakeOpener() As String
        Dim bin = NewDir("opener-")
        Dim opener = Path.Combine(bin, "xdg-open")
        File.WriteAllText(opener, "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & opener & ".txt""" & vbLf)
        Process.Start("chmod", "+x " & opener).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", bin & ":" & Environment.GetEnvironmentVariable("PATH"))
        Return opener & ".txt"
    End Function

    ''' <summary>The count-th address the stand-in opener was asked to open, once it came.</summary>
    Public Function Opened(ByVal log As String, ByVal count As Integer) As String
        WaitFor(Function() File.Exists(log) AndAlso File.ReadAllLines(log).Length >= count, "the opener")
        Return File.ReadAllLines(log)(count - 1)
    End Function

    ''' <summary>A click on a label, picture or link, as the mouse gives it.</summary>
    Public Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
        If TypeOf c Is LinkLabel Then
            GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {New LinkLabelLinkClickedEventArgs(DirectCast(c, LinkLabel).Links(0))})
        End If
    End Sub

    ''' <summary>The text of a Mono message box.</summary>
    Public Function MessageText(ByVal box As Form) As String
        Return CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
    End Function

    ''' <summary>Hands the text of the next message box to seen (when given) and presses its button answering result.</summary>
    Public Function OnNextMessageBox(ByVal seen As Action(Of String), Optional ByVal result As DialogResult = DialogResult.OK) As Timer
        Return OnNext("MessageBoxForm", Sub(box)
                                            If seen IsNot Nothing Then seen(MessageText(box))
                                            box.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = result.ToString()).PerformClick()
                                        End Sub)
    End Function

    ''' <summary>Types fileName into the next open or save file dialog and presses its Open/Save button.</summary>
    Public Sub OnNextFileDialog(ByVal fileName As String)
        OnNext("DialogForm", Sub(dlg)
                                 dlg.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                                 dlg.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
                             End Sub)
    End Sub

    ''' <summary>Runs action on the next window with this title that opens (input boxes).</summary>
    Public Sub OnNextWindow(ByVal title As String, ByVal action As Action(Of Form))
        OnNextForm(Function(x) x.Text = title, action)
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

''' <summary>Answers every message box that opens while it lives and keeps their texts.</summary>
Public Class MessageBoxes
    Implements IDisposable
    Public ReadOnly Texts As New List(Of String)
    Public Answer As DialogResult = DialogResult.OK
    Private ReadOnly _tm As New Timer With {.Interval = 50}

    Public Sub New()
        AddHandler _tm.Tick, Sub()
                                 For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso x.GetType().Name = "MessageBoxForm" AndAlso x.Tag Is Nothing).ToList()
                                     f.Tag = "answered"
                                     Texts.Add(MessageText(f))
                                     f.DialogResult = Answer
                                 Next
                             End Sub
        _tm.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _tm.Dispose()
    End Sub
End Class

''' <summary>
''' The stand-in update server (stubs/UpdateServer) over a releases folder, on a free loopback port,
''' with the manager's option "UpdateServer" pointed at it; disposing it ends the server.
''' </summary>
Public Class UpdateServer
    Implements IDisposable
    Public ReadOnly Releases As String
    Private ReadOnly _p As Process

    Public Sub New(ByVal releases As String)
        Me.Releases = releases
        Dim port = FreePort()
        _p = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" ""{1}"" {2}", Path.Combine(ProgramDir, "UpdateServer.exe"), releases, port)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ConfigOpt.SetOption("UpdateServer", String.Format("http://127.0.0.1:{0}/", port))
        ConfigOpt.Store()
        WaitFor(Function()
                    Try
                        Using c As New TcpClient("127.0.0.1", port)
                            Return True
                        End Using
                    Catch ex As SocketException
                        Return False
                    End Try
                End Function, "the update server")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _p.Kill()
        _p.Dispose()
    End Sub
End Class
