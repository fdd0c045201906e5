' M1 Start and M2 Presence, through the running main window; M15's automatic start through the built
' program itself.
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

    <DllImport("libc")>
    Private Shared Function setns(ByVal fd As Integer, ByVal nstype As Integer) As Integer
    End Function

    ' M15/M1: with "Start PcMessenger minimized" saved, the built program started with an argument
    ' (an automatic start) on a host of its own, since the shared main window holds the ports here: a
    ' network namespace of this run, made as lan.sh makes a loopback host. Past the trial dialog and
    ' the first run's name dialog, answered by clicks as a user answers them, it shows no window, and
    ' a message another host sends meanwhile is counted unread in its title.
    <Fact>
    Public Sub AutoStartMinimizedShowsNoWindowAndReceives()
        Dim sHome As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        ' Where the program keeps Settings.xml under this HOME; pop-up is off, so a message leaves
        ' the window hidden.
        Dim sSettings As String = sHome & "/.config/PcMessenger/PcMessenger/1.5/XML/Settings"
        Directory.CreateDirectory(sSettings)
        File.WriteAllText(sSettings & "/Settings.xml", "<Root><Configure><FCLOSE>0</FCLOSE><FEXIT>False</FEXIT><POPUP>False</POPUP><MSG>False</MSG><FLOG>False</FLOG><FSIZE>9</FSIZE><VUSER>True</VUSER><SMIN>True</SMIN><FNAME /><SFILE>False|</SFILE></Configure></Root>")
        Dim before As String() = Messenger.Xdo("search --name ''")
        Dim psi As New ProcessStartInfo("unshare", "--net sh -c 'ip link set lo up; ip link set lo multicast on; ip route add 224.0.0.0/4 dev lo; exec mono ""$0"" /auto' " & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PcMessenger.exe")) With {.UseShellExecute = False}
        psi.EnvironmentVariables("HOME") = sHome
        psi.EnvironmentVariables("TMPDIR") = sHome
        Using p As Process = Process.Start(psi)
            Try
                Messenger.Xdo("search --sync --name 'Registration Reminder' mousemove --window %1 73 163 click 1")
                Messenger.Xdo("search --sync --name 'Display Name' mousemove --window %1 161 56 click 1")
                ' Another host's message, sent from a thread that joins the program's network
                ' namespace, until one is counted unread in the program's title. It goes to the
                ' tests' host address, 127.0.0.1 on a loopback host, which is the program's too.
                Assert.True(Messenger.Poll(Function()
                                               Dim send As New Thread(Sub()
                                                                          Using ns As New FileStream("/proc/" & p.Id & "/ns/net", FileMode.Open, FileAccess.Read)
                                                                              setns(ns.SafeFileHandle.DangerousGetHandle().ToInt32(), 0)
                                                                          End Using
                                                                          Messenger.SendUdp("RM", "10.77.9.41", "olga", "while hidden", "{\rtf1\ansi while hidden\par}", DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss"), "", "R")
                                                                      End Sub)
                                               send.Start()
                                               send.Join()
                                               Return Messenger.Xdo("search --name 'unread\]'").Except(before).Any()
                                           End Function), "no message was counted unread")
                Assert.True(Messenger.Poll(Function() Not Messenger.Xdo("search --onlyvisible --name ''").Except(before).Any()), "a window of the program is shown")
            Finally
                If Not p.HasExited Then p.Kill()
                p.WaitForExit()
                Directory.Delete(sHome, True)
            End Try
        End Using
    End Sub
End Class
