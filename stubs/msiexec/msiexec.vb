' A stand-in for Windows Installer's msiexec.exe, which 002_Uninstall starts with
' Process.Start("msiexec.exe", cmdline) and which is not there off Windows. It prints the
' arguments it got, appends them as one line to msiexec.log beside msiexec.exe, and ends.
' The build of Uninstall.vbproj copies it beside Uninstall.exe. Mono's Process.Start looks for
' "msiexec.exe" in the current directory (and then on PATH, but a managed .exe found there is
' handed to mono by its bare name and fails), so Uninstall.exe is run from its own folder.
Module Msiexec
    Sub Main(args() As String)
        Dim line As String = String.Join(" ", args)
        Console.WriteLine(line)
        File.AppendAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "msiexec.log"), line + Environment.NewLine)
    End Sub
End Module
