' U1: Uninstall.exe run as a user runs it (mono, from its own folder, on the display that
' xvfb-run gives), its message box answered with xdotool. Needs mono, xdotool and a display.
Public Class UninstallTests
    ' Copies Uninstall.exe and msiexec.exe into a new folder with a dummy Dummy.exe, runs
    ' Uninstall.exe there with args, presses Return on the box titled title, and returns the
    ' folder once Uninstall has ended (killed if it has not after 30 s).
    Private Shared Function RunUninstall(args As String, title As String) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "uninst-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        For Each name As String In {"Uninstall.exe", "Uninstall.exe.config", "msiexec.exe"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name), Path.Combine(dir, name))
        Next
        File.WriteAllText(Path.Combine(dir, "Dummy.exe"), "dummy")
        Dim info As New ProcessStartInfo("mono", "Uninstall.exe " & args)
        info.UseShellExecute = False
        info.WorkingDirectory = dir
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim uninstall As Process = Process.Start(info)
        Try
            Dim search As Process = Process.Start("timeout", "30 xdotool search --sync --onlyvisible --name ^" & title & "$")
            search.WaitForExit()
            Threading.Thread.Sleep(500)
            Process.Start("xdotool", "key Return").WaitForExit()
            uninstall.WaitForExit(30000)
            Assert.True(uninstall.HasExited, "Uninstall did not end")
        Finally
            If Not uninstall.HasExited Then uninstall.Kill()
        End Try
        Return dir
    End Function

    <Fact>
    Public Sub ConfirmedDeletesTheProgramAndStartsMsiexecWithTheOtherArguments()
        ' Four arguments, no process named Dummy running: OK on the confirmation.
        Dim dir As String = RunUninstall("Dummy /x {00000000-0000-0000-0000-000000000001} /qn", "PcMessenger")
        Dim log As String = Path.Combine(dir, "msiexec.log")
        Dim waited As Integer = 0
        While Not File.Exists(log) AndAlso waited < 10000
            Threading.Thread.Sleep(200)
            waited += 200
        End While
        Assert.False(File.Exists(Path.Combine(dir, "Dummy.exe")))
        Assert.Equal("/x {00000000-0000-0000-0000-000000000001} /qn", File.ReadAllText(log).Trim())
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub WithoutArgumentsShowsTheErrorAndDeletesNothing()
        ' The error box is titled with the program's name.
        Dim dir As String = RunUninstall("", "Uninstall")
        Assert.True(File.Exists(Path.Combine(dir, "Dummy.exe")))
        Assert.False(File.Exists(Path.Combine(dir, "msiexec.log")))
        Directory.Delete(dir, True)
    End Sub
End Class
