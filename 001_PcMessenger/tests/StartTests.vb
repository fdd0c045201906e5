' M1 Start and M2 Presence, through the running main window; M15's automatic start and the Close
' with a chat open through the built program itself.
Imports System.Runtime.InteropServices
Imports System.Threading

<Collection("Messenger")>
Public Class StartTests
    Private ReadOnly m As Messenger

    Public Sub New(ByVal m As Messenger)
        Me.m = m
    End Sub

    <Fact>
    Public Sub StartBehindTheTrialShowsTheUserItselfConnected()
        Assert.True(m.WaitFor(Function() m.Main.lvConnected.Items.Count > 0 AndAlso m.Main.lvConnected.Items(0).Text = Messenger.UserName))
        Assert.Equal("User : " & Messenger.UserName, m.OnUI(Function() m.Main.toolStrpUser.Text))
        Assert.Equal(Messenger.UserName, XMLWriter.GetUserProfile(Environment.MachineName, Environment.UserName)(0)("USER"))
    End Sub

    <Fact>
    Public Sub AnotherHostsLoginAndLogoutAddAndRemoveIt()
        Messenger.SendUdp("LI", "10.77.9.9", "bob", "bob")
        Assert.True(m.WaitFor(Function() m.Main.lvConnected.Items.ContainsKey("10.77.9.9")))
        Messenger.SendUdp("LO", "10.77.9.9", "bob", "bob")
        Assert.True(m.WaitFor(Function() Not m.Main.lvConnected.Items.ContainsKey("10.77.9.9")))
    End Sub

    ' M2: the UDP listener leaves window events to the windows' own threads. Under Mono, events
    ' pumped on the listener's thread as well ended it at random ("Collection was modified") while
    ' logins came in and the window changed, here by showing and hiding the users (Alt+U).
    <Fact>
    Public Sub ManyLoginsAndLogoutsLeaveTheMainWindowWorking()
        For i As Integer = 1 To 1000
            Messenger.SendUdp("LI", "10.77.9.10", "hal", "hal")
            Messenger.SendUdp("LO", "10.77.9.10", "hal", "hal")
            If i Mod 2 = 0 Then m.OnUI(Function() Messenger.CallPrivate(m.Main, "btnShowUser_Click", Nothing, Nothing))
            Thread.Sleep(2)
        Next
        Messenger.SendUdp("LI", "10.77.9.10", "hal", "hal")
        Assert.True(m.WaitFor(Function() m.Main.lvConnected.Items.ContainsKey("10.77.9.10")))
        Messenger.SendUdp("LO", "10.77.9.10", "hal", "hal")
        Assert.True(m.WaitFor(Function() Not m.Main.lvConnected.Items.ContainsKey("10.77.9.10")))
    End Sub

    <DllImport("libc")>
    Private Shared Function setns(ByVal fd As Integer, ByVal nstype As Integer) As Integer
    End Function

    ' Runs job with the built program on a host of its own, since the shared main window holds the
    ' ports here: a network namespace of this run, made as lan.sh makes a loopback host. Its HOME
    ' holds Settings.xml with pop-up off and "Start PcMessenger minimized" as given. It shows its
    ' windows on a display of its own, an Xvfb started here, which job gets: on the tests' display the
    ' shared main window lies at the same place as the program's, and a click could reach either. The
    ' trial dialog and the first run's name dialog are answered by clicks as a user answers them, once
    ' each is shown; each is looked for by its whole title, since a label such as "Display Name :"
    ' is a window of its own and can be shown before the dialog has its title.
    Private Shared Sub WithProgram(ByVal bStartMin As Boolean, ByVal sArgs As String, ByVal job As Action(Of Process, String))
        Dim sHome As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim sSettings As String = sHome & "/.config/PcMessenger/PcMessenger/1.5/XML/Settings"
        Directory.CreateDirectory(sSettings)
        File.WriteAllText(sSettings & "/Settings.xml", "<Root><Configure><FCLOSE>0</FCLOSE><FEXIT>False</FEXIT><POPUP>False</POPUP><MSG>False</MSG><FLOG>False</FLOG><FSIZE>9</FSIZE><VUSER>True</VUSER><SMIN>" & bStartMin & "</SMIN><FNAME /><SFILE>False|</SFILE></Configure></Root>")
        Dim psi As New ProcessStartInfo("unshare", "--net sh -c 'ip link set lo up; ip link set lo multicast on; ip route add 224.0.0.0/4 dev lo; exec mono ""$0"" " & sArgs & "' " & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PcMessenger.exe")) With {.UseShellExecute = False}
        psi.EnvironmentVariables("HOME") = sHome
        psi.EnvironmentVariables("TMPDIR") = sHome
        Dim xvfb As Process = Process.Start(New ProcessStartInfo("Xvfb", "-displayfd 1 -screen 0 1280x900x24 -nolisten tcp") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim sDisplay As String = ":" & xvfb.StandardOutput.ReadLine()
        psi.EnvironmentVariables("DISPLAY") = sDisplay
        Using p As Process = Process.Start(psi)
            Try
                Messenger.Xdo("mousemove --window " & Shown("^PcMessenger Registration Reminder$", sDisplay)(0) & " 73 163 click 1", sDisplay)
                Messenger.Xdo("mousemove --window " & Shown("^PcMessenger - Display Name$", sDisplay)(0) & " 161 56 click 1", sDisplay)
                job(p, sDisplay)
            Finally
                If Not p.HasExited Then p.Kill()
                p.WaitForExit()
                xvfb.Kill()
                xvfb.Dispose()
                Directory.Delete(sHome, True)
            End Try
        End Using
    End Sub

    ' The windows of this title once one is shown, within a minute. xdotool ends at once on an X error
    ' when a window it reads is destroyed meanwhile, as the program's windows are while it starts and
    ' answers its dialogs; the search then goes on.
    Private Shared Function Shown(ByVal sTitle As String, ByVal sDisplay As String) As String()
        Dim dEnd As DateTime = DateTime.Now.AddMinutes(1)
        Do
            Dim w As String() = Messenger.Xdo("search --sync --onlyvisible --name '" & sTitle & "'", sDisplay)
            If w.Any() Then Return w
        Loop While DateTime.Now < dEnd
        Throw New TimeoutException(sTitle & " was not shown")
    End Function

    ' Another host's datagram, sent from a thread that joins the program's network namespace. It goes
    ' to the tests' host address, 127.0.0.1 on a loopback host, which is the program's too.
    Private Shared Sub SendTo(ByVal p As Process, ByVal ParamArray fields() As String)
        Dim send As New Thread(Sub()
                                   Using ns As New FileStream("/proc/" & p.Id & "/ns/net", FileMode.Open, FileAccess.Read)
                                       setns(ns.SafeFileHandle.DangerousGetHandle().ToInt32(), 0)
                                   End Using
                                   Messenger.SendUdp(fields)
                               End Sub)
        send.Start()
        send.Join()
    End Sub

    ' M15/M1: with "Start PcMessenger minimized" saved, the program started with an argument (an
    ' automatic start) shows no window, and a message another host sends meanwhile is counted unread
    ' in its title.
    <Fact>
    Public Sub AutoStartMinimizedShowsNoWindowAndReceives()
        WithProgram(True, "/auto", Sub(p, sDisplay)
                                       Assert.True(Messenger.Poll(Function()
                                                                      SendTo(p, "RM", "10.77.9.41", "olga", "while hidden", "{\rtf1\ansi while hidden\par}", DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss"), "", "R")
                                                                      Return Messenger.Xdo("search --name 'unread\]'", sDisplay).Any()
                                                                  End Function), "no message was counted unread")
                                       ' Every window on the program's display but its root window is the program's.
                                       Dim root As String() = Messenger.Xdo("search --maxdepth 0 --name ''", sDisplay)
                                       Assert.True(Messenger.Poll(Function() Not Messenger.Xdo("search --onlyvisible --name ''", sDisplay).Except(root).Any()), "a window of the program is shown")
                                   End Sub)
    End Sub

    ' M18/M11: Close with a chat open ends the program. The chat runs on a thread of its own, and the
    ' program ends only when that thread's message loop has ended too.
    <Fact>
    Public Sub CloseWithAChatOpenEndsTheProgram()
        WithProgram(False, "", Sub(p, sDisplay)
                                   Assert.True(Messenger.Poll(Function()
                                                                  SendTo(p, "OM", "10.77.9.42", "olga", "{\rtf1\ansi a chat\par}", "olga10.77.9.42|x")
                                                                  Return Messenger.Xdo("search --onlyvisible --name 'Chat - olga'", sDisplay).Any()
                                                              End Function), "no chat opened")
                                   ' The toolbar's Close of the program's main window, clicked as a user clicks it. It lies
                                   ' where the tests' own main window has it: the same toolbar, laid out in this machine's fonts.
                                   Dim sMain As String = Shown("^PcMessenger", sDisplay).Single()
                                   Dim r As Drawing.Rectangle = m.OnUI(Function() m.Main.tsBtnExit.Bounds)
                                   Messenger.Xdo("windowraise " & sMain & " mousemove --window " & sMain & " " & (r.X + r.Width \ 2) & " " & (r.Y + r.Height \ 2) & " click 1", sDisplay)
                                   Assert.True(p.WaitForExit(15000), "the program did not end")
                               End Sub)
    End Sub
End Class
