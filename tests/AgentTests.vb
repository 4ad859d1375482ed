' Drives the one Form1 that AgentFixture shares across the class, handing each step to its UI
' thread through agent.Run. Results are read from log files in the working folder, from the update
' server's request lines and from the fixture's balloon count. These keep growing from the start
' onward, so tests compare against counts taken first. Tests that change shared state put it back
' in Finally blocks: the proxy, the timer interval, the notice file and the audit folder.
Imports System.IO
Imports System.Net
Imports System.Windows.Forms

'One test a job, each through Form1 as the program runs it; see AgentFixture.
Public Class AgentTests
    Implements IClassFixture(Of AgentFixture)

    Private ReadOnly agent As AgentFixture
    Private ReadOnly form As Form1
    Private ReadOnly host As String = Dns.GetHostName

    Public Sub New(agent As AgentFixture)
        Me.agent = agent
        form = agent.Form
    End Sub

    ''' <summary>
    ''' Counts exact request lines such as "GET /notice.dat 200". The queue holds every request
    ''' since the fixture started, so totals include earlier tests.
    ''' </summary>
    Private Function Served(request As String) As Integer
        Return agent.Server.Requests.Where(Function(line) line = request).Count()
    End Function

    ''' <summary>
    ''' Polls through WaitFor for up to 15 seconds, because the agent may write its logs after the
    ''' step returns. Gives False if the text never appears.
    ''' </summary>
    Private Function LogHas(name As String, text As String) As Boolean
        Dim log As String = Path.Combine(agent.Work, name)
        Return AgentFixture.WaitFor(Function() File.Exists(log) AndAlso File.ReadAllText(log).Contains(text))
    End Function

    <Fact>
    Public Sub StartPreparesTheServiceRunsFirstAndFetchesTheLauncher()
        Assert.True(LogHas(Path.Combine("Logs", "DordanoAgent.log"), "Patched missing Service"))
        Assert.True(LogHas(Path.Combine("Logs", "DordanoAgent.log"), "First Run Complete"))
        Assert.True(LogHas(Path.Combine("Logs", "DordanoAgent.log"), "Patched missing Launcher"))
        Assert.True(LogHas("cmd.log", "/c sc create DordanoWatchDog"))
        Assert.True(LogHas("cmd.log", "/c sc config DordanoWatchdog Start= delayed-auto"))
        'Fetched once as missing, then again as 1.4.0.0 is older than the 1.10.0.0 that Version.ini names.
        Assert.Equal(2, Served("GET /launcher/Launcher.exe 200"))
        Assert.Equal("v.1.4.0", form.VersionToolStripMenuItem.Text)
        Assert.Equal("Computer: " & host, form.ToolStripHostname.Text)

        'With the update server down, a start still loads and keeps the launcher it can't update.
        Dim offline As Form1 = Nothing
        ' Nothing listens on the port FreePort returns once the probe stops, so every request
        ' through this proxy fails as if the server were down.
        Dim proxy As IWebProxy = WebRequest.DefaultWebProxy
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & AgentFixture.FreePort())
        Try
            ' The new Form1 is built and loaded on the UI thread, and OnLoad is raised by
            ' reflection instead of showing the form.
            agent.Run(Sub()
                          offline = New Form1()
                          AgentFixture.Raise(offline, "OnLoad", EventArgs.Empty)
                      End Sub)
        Finally
            WebRequest.DefaultWebProxy = proxy
            ' offline stays Nothing if the constructor threw, hence the null-conditional Dispose.
            agent.Run(Sub() offline?.Dispose())
        End Try
        Assert.True(File.Exists(Path.Combine(agent.Work, "Launcher.exe")))
    End Sub

    <Fact>
    Public Sub TrayClickRuns()
        ' Passes as long as a right-button mouse-down on the tray icon raises no exception inside
        ' Run.
        agent.Run(Sub() AgentFixture.Raise(form.NotifyIcon1, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0)))
    End Sub

    <Fact>
    Public Sub RaiseSupportTicketStartsTheMailClient()
        agent.Run(Sub() form.RaiseSupportTicketToolStripMenuItem.PerformClick())
        Assert.True(LogHas("Outlook.log", "/c ipm.note /m customersupport@dordano.example"))
    End Sub

    <Fact>
    Public Sub SupportIdTakesDigitsAndBackspaceOnly()
        ' ChrW(8) is backspace. The expected Handled value is key = "a"c, so it is True only for
        ' 'a' and False for '5' and backspace.
        For Each key As Char In {"5"c, ChrW(8), "a"c}
            Dim press As New KeyPressEventArgs(key)
            agent.Run(Sub() AgentFixture.Raise(form.ToolStripTextBox2, "OnKeyPress", press))
            Assert.Equal(key = "a"c, press.Handled)
        Next
    End Sub

    <Fact>
    Public Sub CollectInformationUploadsTheAudit()
        ' The server stores the POST to /audit/HOST.txt under Served. Deleting the file first
        ' proves that the file read below came from this click.
        Dim audit As String = Path.Combine(agent.Served, "audit", host & ".txt")
        File.Delete(audit)
        Dim mac As String = Nothing
        agent.Run(Sub()
                      form.CollectInformationToolStripMenuItem.PerformClick()
                      mac = form.getMacAddress()
                  End Sub)
        Dim text As String = File.ReadAllText(audit)
        Assert.Contains("Computer: " & host, text)
        ' The trailing vbCrLf checks that the MAC ends its line, with nothing appended.
        Assert.Contains("MAC Address: " & mac & vbCrLf, text)
    End Sub

    <Fact>
    Public Sub AuditErrorsReachTheCaller()
        ' A plain file named audit makes the server's CreateDirectory fail with an IOException.
        ' UploadString then turns the 500 into a WebException.
        Dim blocker As String = Path.Combine(agent.Served, "audit")
        If Directory.Exists(blocker) Then Directory.Delete(blocker, True)
        File.WriteAllText(blocker, "") 'the server can't store the upload and answers 500
        Try
            ' Assert.Throws catches the exception on the UI thread, so it never reaches Invoke.
            agent.Run(Sub() Assert.Throws(Of WebException)(Sub() QuadeNex.PerformAudit()))
        Finally
            File.Delete(blocker)
        End Try
    End Sub

    <Fact>
    Public Sub ServiceStatusAndTheLiveNoticeShowTheNotice()
        Dim notice As String = Path.Combine(agent.Served, "notice.dat")
        Dim fetched As Integer = Served("GET /notice.dat 200")
        Dim shown As Integer = agent.Balloons
        agent.Run(Sub() form.ServiceStatusToolStripMenuItem.PerformClick())
        ' The fetch is checked straight after Run, so the click must finish it before returning.
        ' The balloon may come later, hence WaitFor.
        Assert.Equal(fetched + 1, Served("GET /notice.dat 200"))
        Assert.True(AgentFixture.WaitFor(Function() agent.Balloons > shown))
        Try
            File.WriteAllText(notice, "All Ok")
            shown = agent.Balloons
            fetched = Served("GET /notice.dat 200")
            ' At 200 ms the timer polls quickly. Two or more fetches of "All Ok" with an unchanged
            ' balloon count show that this notice raises no balloon.
            agent.Run(Sub() form.LiveServiceTimer.Interval = 200)
            Assert.True(AgentFixture.WaitFor(Function() Served("GET /notice.dat 200") >= fetched + 2))
            Assert.Equal(shown, agent.Balloons)
            File.WriteAllText(notice, "Maintenance tonight")
            Assert.True(AgentFixture.WaitFor(Function() agent.Balloons > shown))
        Finally
            ' Restores the 900000 ms interval and the original notice for later tests.
            agent.Run(Sub() form.LiveServiceTimer.Interval = 900000)
            File.WriteAllText(notice, "Maintenance tonight")
        End Try
    End Sub

    <Fact>
    Public Sub YourInformationShowsHostUserAndMac()
        agent.Run(Sub()
                      form.RemoteInformationToolStripMenuItem.PerformClick()
                      Dim info As Form3 = Global.Agent.My.MyProject.Forms.Form3
                      Assert.Equal("Computer: " & host, info.LabelComputer.Text)
                      Assert.Equal("User: " & Environment.UserName, info.LabelUser.Text)
                      Assert.Equal("MAC Address: " & form.getMacAddress(), info.LabelMac.Text)
                  End Sub)
    End Sub

    <Fact>
    Public Sub VersionItemShowsTheVersion()
        agent.Run(Sub()
                      form.VersionToolStripMenuItem.PerformClick()
                      ' 1.4.0 is the agent assembly's version cut to three parts by Form2_Load.
                      Assert.Equal("Version 1.4.0", Global.Agent.My.MyProject.Forms.Form2.LabelVersion.Text)
                  End Sub)
    End Sub
End Class
