' Runs a tray agent's startup and menu actions. On load it creates working folders under
' C:\Dordano, installs a watchdog Windows service if its executable is missing, and runs a
' one-time setup keyed on a log file. It then shows any service notice and compares the local
' Launcher.exe with the version in Version.ini, downloading a newer copy when needed. Menu and
' tray handlers open web pages, show other forms, run QuadeNex.PerformAudit or fetch the notice
' text. Events are appended to DordanoAgent.log, in log folders under the current or startup
' directory.
Imports System.IO
Imports System.IO.Compression.ZipFile

Public Class Form1

    ''' <summary>
    ''' Setup runs only while the marker log under C:\Dordano\Logs is absent. Nothing here creates
    ''' that file, so whether later starts skip setup depends on what else writes it.
    ''' </summary>
    Private Sub FirstRun()
        If My.Computer.FileSystem.FileExists("c:\Dordano\Logs\dordanoAgent.log") Then
            'Already done
        Else
            ' With Resume Next, a failing step (a missing zip, or a file that already exists
            ' during extraction) is skipped and the remaining steps, including the audit and the
            ' log line, still run.
            On Error Resume Next
            If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\Cache") Then
                MkDir(Application.StartupPath & "\Cache")
            End If
            If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\Logs") Then
                MkDir(Application.StartupPath & "\Logs")
            End If
            ' Dependancies.zip is looked up in the current directory, which can differ from
            ' Application.StartupPath used for the Cache and Logs folders above.
            If My.Computer.FileSystem.FileExists(FileIO.FileSystem.CurrentDirectory & "\Dependancies.zip") Then

                Dim zipPath As String = FileIO.FileSystem.CurrentDirectory & "\Dependancies.zip"
                Dim extractPath As String = "c:\Dordano\Dependancies\"
                'Extract the contents of the zip file.
                System.IO.Compression.ZipFile.ExtractToDirectory(zipPath, extractPath)
                My.Computer.FileSystem.WriteAllText(FileIO.FileSystem.CurrentDirectory & "\Logs\DordanoAgent.log", vbCrLf & "Dependancies Extracted : " & Now() & " by " & Environment.UserName, True)
            End If

            QuadeNex.PerformAudit()

            My.Computer.FileSystem.WriteAllText(FileIO.FileSystem.CurrentDirectory & "\Logs\DordanoAgent.log", vbCrLf & "First Run Complete : " & Now() & " by " & Environment.UserName, True)
        End If
    End Sub

    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' This must run first because it creates C:\Dordano\Cache and Logs. It sits outside the
        ' Try, so only the WebException it catches itself is handled; any other exception leaves
        ' Load unhandled.
        PrepareServiceEnvironment()

        FirstRun()

        Try
            ' Calls the timer handler directly, so a pending notice shows at startup instead of
            ' after the first timer interval.
            LiveServiceTimer_Tick(Nothing, Nothing)
            VersionToolStripMenuItem.Text = "v." & Application.ProductVersion

            Dim upath As String = "http://updates.dordano.example/"
            ' The relative name resolves against the current directory, while the download writes
            ' to the startup path; the two match only when the process starts from its own folder.
            If Not System.IO.File.Exists("Launcher.exe") Then
                Dim dlurl As String = upath & "launcher/Launcher.exe"
                Dim client As New System.Net.WebClient()
                client.DownloadFile(dlurl, Application.StartupPath & "\Launcher.exe")
                My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Logs\DordanoAgent.log", vbCrLf & "Update Applied : " & Now() & " Patched missing Launcher ", True)
            End If

            Dim fLib As New QuadeNex.IniFile("c:\Dordano\Cache\Version.ini")
            Dim agentv As String = fLib.GetString("Version", "Agent", "")
            Dim Launcherv As String = fLib.GetString("Version", "Launcher", "")
            Dim updatev As String = fLib.GetString("Version", "Updater", "")

            Dim LauncherStore As Version = Nothing
            If System.IO.File.Exists("Launcher.exe") Then
                Dim Launcherexe = GetFileVersionInfo("Launcher.exe").ToString
                If Version.TryParse(Launcherv, LauncherStore) AndAlso LauncherStore > Version.Parse(Launcherexe) Then
                    Dim dlurl As String = upath & "launcher/"

                    Dim updater As String = "Launcher.exe"
                    Dim client As New System.Net.WebClient()
                    Dim file As String = dlurl & updater
                    ' DownloadData reads the whole file into memory before writing, so a failed
                    ' download leaves the existing Launcher.exe untouched and control goes to the
                    ' Catch.
                    System.IO.File.WriteAllBytes(Application.StartupPath & "\" & updater, client.DownloadData(file))
                    My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\DordanoAgent.log", vbCrLf & "Update Applied : " & Now() & " Patched Launcher from " & Launcherexe & " -> " & Launcherv, True)
                End If
            Else
                Dim updater As String = "Launcher.exe"
                Dim client As New System.Net.WebClient()
                Dim file As String = upath & "launcher/" & updater
                client.DownloadFile(file, Application.StartupPath & "\" & updater)
                My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Logs\DordanoAgent.log", vbCrLf & "Update Applied : " & Now() & " Patched missing Launcher ", True)
            End If

            Dim hostname As String = System.Net.Dns.GetHostName
            ToolStripHostname.Text = "Computer: " & hostname
            ToolStripHostname.Enabled = False

        Catch ex As Exception
            ' Building the trace with file info lets frame 0 report the line where the exception
            ' was thrown, provided debug symbols are present; otherwise the reported line number
            ' is 0.
            Dim st As New StackTrace(ex, True)

            If Not My.Computer.FileSystem.DirectoryExists("C:\Dordano\Logs") Then
                MkDir("C:\Dordano\Logs")
            End If
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Logs\dordanoAgent.log", vbCrLf & "Error Encountered : " & Now() & " - " _
                                                & "Line: " & st.GetFrame(0).GetFileLineNumber().ToString & " Error" + Err.Description, True)

        End Try
    End Sub

    Private Sub DordanoWebsiteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DordanoWebsiteToolStripMenuItem.Click
        Process.Start("http://www.dordano.example")
    End Sub

    Private Sub GetHelpToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GetHelpToolStripMenuItem.Click
    End Sub


    Private Sub RaiseSupportTicketToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RaiseSupportTicketToolStripMenuItem.Click
        ' If Outlook cannot be started, control jumps to L0 and the user is shown the address to
        ' send the ticket to by hand.
        On Error GoTo L0
        Process.Start("Outlook.exe", "/c ipm.note /m customersupport@dordano.example")
        Exit Sub
L0:
        MsgBox("Unable to open compatible Email Client. Please ensure you have a compatible Office Package." & vbCrLf & " You can continue to submit a ticket by emailing: customersupport@dordano.example ")
    End Sub

    Private Sub RemoteInformationToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RemoteInformationToolStripMenuItem.Click
        Form3.Show()
    End Sub

    Private Sub NotifyIcon1_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDown
        NotifyIcon1.ContextMenuStrip = ContextMenuStrip1
        ' ShowContextMenu is a non-public member, so it is found by reflection and invoked to open
        ' the menu on any mouse button, including left-click. If the lookup returns Nothing, no
        ' menu appears from this handler.
        Dim mi = GetType(System.Windows.Forms.NotifyIcon).GetMethod("ShowContextMenu", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        If mi IsNot Nothing Then mi.Invoke(NotifyIcon1, Nothing)
    End Sub

    Private Sub CollectInformationToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CollectInformationToolStripMenuItem.Click
        On Error GoTo L0

        QuadeNex.PerformAudit()
        Exit Sub

L0:
        MsgBox(Err().Description & vbCrLf & "Error: " & Err().Number, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Upload Error")

    End Sub
    Private Sub ToolStripTextBox2_keypress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ToolStripTextBox2.KeyPress
        On Error Resume Next

        ' On Enter (13), a session join URL is built from the typed digits and navigated in a
        ' WebBrowser that is never added to the form.
        If e.KeyChar = Chr(13) Then
            Dim WebBrowser2 As New WebBrowser
            e.Handled = True
            WebBrowser2.Navigate("https://assist.zoho.com/join-session?key=" & ToolStripTextBox2.Text & "&role=A&src=manualDwnld&_tracker=null&email=Guest")
        End If

        ' Only digits (ASCII 48–57) and Backspace (8) reach the box. Enter also ends up marked
        ' handled, because 13 is below 48.
        If Not (Asc(e.KeyChar) = 8) Then
            If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub ServiceStatusToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ServiceStatusToolStripMenuItem.Click
        On Error Resume Next

        ' Appending the current tick count makes every request URL unique, so each click fetches
        ' the notice again rather than reusing an earlier response.
        Dim url As String = "http://updates.dordano.example/notice.dat?t=" & DateTime.Now.Ticks.ToString
        Dim client As New System.Net.WebClient()
        Dim sr As StreamReader = New StreamReader(client.OpenRead(url))
        ' Unlike the timer, this always shows the balloon, even when the text is "All Ok". The
        ' 30000 is the balloon timeout in milliseconds.
        NotifyIcon1.ShowBalloonTip(30000, "Dordano Services", "Latest:" & Now.ToString("HH:mm") & vbCrLf & sr.ReadToEnd() & vbCrLf & vbCrLf & "More info. twitter: @DordanoOps", ToolTipIcon.Info)
        sr.Close()
        client.Dispose()
    End Sub

    Private Sub LiveServiceTimer_Tick(sender As System.Object, e As System.EventArgs) Handles LiveServiceTimer.Tick
        On Error Resume Next
        'Display Notice if it exists and has been updated.
        Dim noticeurl As String = "http://updates.dordano.example/notice.dat?t=" & DateTime.Now.Ticks.ToString
        Dim client As New System.Net.WebClient()
        Dim sr As StreamReader = New StreamReader(client.OpenRead(noticeurl))
        Dim noticeresult As String = sr.ReadToEnd()
        ' The balloon is suppressed only when the text equals "All Ok" exactly. Trailing
        ' whitespace or a newline in the downloaded file makes it show.
        If noticeresult = "All Ok" OrElse noticeresult Is Nothing Then
            'No Notice
        Else
            NotifyIcon1.ShowBalloonTip(30000, "Dordano Services", "Latest:" & Now.ToString("HH:mm") & vbCrLf & noticeresult & vbCrLf & vbCrLf & "More info. twitter: @DordanoOps", ToolTipIcon.Info)
        End If
        sr.Close()
        client.Dispose()
    End Sub


    Private Sub VersionToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles VersionToolStripMenuItem.Click
        Form2.Show()
    End Sub

    Private Sub ViewHelpdeskToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ViewHelpdeskToolStripMenuItem.Click
        Process.Start("http://helpdesk.dordano.example/")
    End Sub

    Private Sub RegisterToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RegisterToolStripMenuItem.Click
        Process.Start("http://helpdesk.dordano.example/")
    End Sub

    Private Function GetFileVersionInfo(filename As String) As Version
        Dim fviLauncher As FileVersionInfo = FileVersionInfo.GetVersionInfo(filename)
        ' Version.Parse throws if FileVersion is missing or not in dotted numeric form; in
        ' Form1_Load that exception lands in the Catch.
        Return Version.Parse(fviLauncher.FileVersion)
    End Function


    Private Function PrepareServiceEnvironment()
        If Not My.Computer.FileSystem.DirectoryExists("C:\Dordano\Cache") Then
            MkDir("C:\Dordano\Cache")
        End If
        If Not My.Computer.FileSystem.DirectoryExists("C:\Dordano\Logs") Then
            MkDir("C:\Dordano\Logs")
        End If

        If Not My.Computer.FileSystem.FileExists("C:\Dordano\DordanoWatchdog.exe") Then
            Try
                Dim dlurl As String = "http://updates.dordano.example/DordanoWatchDog.exe"
                Dim client As New System.Net.WebClient()
                client.DownloadFile(dlurl, "C:\Dordano\DordanoWatchdog.exe")

                ' WaitForExit makes sure "sc create" has finished before the config call, which
                ' needs the service to exist. The config call itself is not awaited.
                Process.Start("cmd.exe", "/c sc create ""DordanoWatchDog"" binpath= ""c:\dordano\DordanoWatchdog.exe"" DisplayName= ""Dordano Watchdog"" ").WaitForExit()
                Process.Start("cmd.exe", "/c sc config ""DordanoWatchdog"" Start= delayed-auto ")

                ' The log line is written only when the download and both sc commands started
                ' without throwing.
                My.Computer.FileSystem.WriteAllText(FileIO.FileSystem.CurrentDirectory & "\Logs\DordanoAgent.log", vbCrLf & "Update Applied : " & Now() & " Patched missing Service ", True)
            Catch ex As System.Net.WebException
                'Update server unreachable: the next start tries again.
            End Try
        End If
    End Function

    Function getMacAddress()
        On Error Resume Next
        ' Starts as an empty array and grows by one slot per adapter, using ReDim Preserve so
        ' earlier entries are kept.
        Dim myMac As String() = New String(-1) {}
        Dim myIndex As Integer = 0
        Dim myInterfaces As System.Net.NetworkInformation.NetworkInterface() = System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()

        For Each adapter As System.Net.NetworkInformation.NetworkInterface In myInterfaces
            ReDim Preserve myMac(myIndex)
            myMac(myIndex) = adapter.GetPhysicalAddress().ToString()
            myIndex += 1
        Next

        ' Returns the address of the first interface in the order GetAllNetworkInterfaces lists
        ' them, as uppercase hex digits with no separators.
        Return myMac(0)
    End Function

    Private Sub ToolStripGetRemoteAssistance_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripGetRemoteAssistance.Click
        Process.Start("http://help.dordano.example/")
    End Sub
End Class
