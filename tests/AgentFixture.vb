Imports System.IO
Imports System.Net
Imports System.Threading
Imports System.Windows.Forms

'Starts the agent once as the program does: the update server stand-in on a free port behind the
'default proxy, stubs/ first on PATH, the agent's folder (the test host's, as tests/mono starts it)
'made afresh as the working folder, and the default Form1 run on a UI thread of its own, where Run
'hands each test's steps.
Public Class AgentFixture
    Implements IDisposable

    Public ReadOnly Work As String = Application.StartupPath
    Public ReadOnly Served As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
    Public ReadOnly Server As UpdateServer.UpdateServer
    Public Form As Form1
    Public Balloons As Integer

    Public Sub New()
        Assert.True(File.Exists(Path.Combine(Work, "Agent.Tests.dll")), "Run the tests with the README's command.")
        For Each folder In {"Cache", "Logs"}.Select(Function(f) Path.Combine(Work, f)).Where(AddressOf Directory.Exists)
            Directory.Delete(folder, True)
        Next
        For Each made In {"Launcher.exe", "cmd.log", "Outlook.log", Path.Combine("C:", "Dordano", "DordanoWatchdog.exe")}
            File.Delete(Path.Combine(Work, made))
        Next
        Directory.CreateDirectory(Path.Combine(Work, "Cache"))
        Directory.CreateDirectory(Path.Combine(Work, "Logs"))
        'Mono's MONO_IOMAP maps the code's "C:\Dordano\…" and "c:\Dordano\…" to these folders of the working folder.
        Directory.CreateDirectory(Path.Combine(Work, "C:", "Dordano"))
        Directory.CreateDirectory(Path.Combine(Work, "c:", "Dordano", "Cache"))
        File.WriteAllText(Path.Combine(Work, "c:", "Dordano", "Cache", "Version.ini"), "[Version]" & vbCrLf & "Launcher=1.10.0.0")
        Directory.SetCurrentDirectory(Work)
        Environment.SetEnvironmentVariable("PATH", Path.GetFullPath(Path.Combine(Work, "..", "..", "..", "..", "stubs")) & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))

        Directory.CreateDirectory(Path.Combine(Served, "launcher"))
        File.WriteAllText(Path.Combine(Served, "notice.dat"), "Maintenance tonight")
        'The served launcher is the agent's own exe, of file version 1.4.0.0.
        File.Copy(GetType(Form1).Assembly.Location, Path.Combine(Served, "launcher", "Launcher.exe"))
        File.Copy(GetType(UpdateServer.UpdateServer).Assembly.Location, Path.Combine(Served, "DordanoWatchDog.exe"))
        Dim port As Integer = FreePort()
        Server = New UpdateServer.UpdateServer(Served, port)
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & port)

        Dim started As New ManualResetEvent(False)
        Dim ui As New Thread(Sub()
                                 Form = Global.Agent.My.MyProject.Forms.Form1
                                 AddHandler Form.NotifyIcon1.BalloonTipShown, Sub() Interlocked.Increment(Balloons)
                                 AddHandler Form.Load, Sub() started.Set()
                                 Application.Run(Form)
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        Assert.True(started.WaitOne(60000), "Form1 did not load.")
    End Sub

    Public Shared Function FreePort() As Integer
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
    End Function

    Public Sub Run(steps As Action)
        Form.Invoke(steps)
    End Sub

    Public Shared Function WaitFor(condition As Func(Of Boolean)) As Boolean
        Dim deadline As Date = Now.AddSeconds(15)
        Do Until condition() OrElse Now > deadline
            Thread.Sleep(50)
        Loop
        Return condition()
    End Function

    'Raises an event as its control does, through its non-public On… method.
    Public Shared Sub Raise(target As Object, onEvent As String, args As EventArgs)
        target.GetType().GetMethod(onEvent, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(target, {args})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Run(Sub() Form.Close())
        Server.Stop()
        Directory.Delete(Served, True)
    End Sub
End Class
