Module UninstallMes
    <STAThread()> _
    Public Sub main()
        Try
            Dim cmdline As String
            cmdline = ""
            ' Get command-line arguments
            Dim args As ObjectModel.ReadOnlyCollection(Of String)
            args = My.Application.CommandLineArgs
            ' Ask the user if they want to uninstall
            If MsgBox("Are you sure you want to completely remove " + _
                                   args(0) + " and all of its components?", _
                      MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, _
                      "PcMessenger") = MsgBoxResult.Ok Then
                ' Needs exactly four arguments: args(0) is the process and file name without
                ' ".exe", and args(1) to args(3) go to msiexec. Any other count exits without a
                ' message.
                If args.Count = 4 Then
                    cmdline = args(1) + " " + args(2) + " " + args(3)
                    Dim ProcList() As Process

                    ' Re-checks after each OK on the prompt below; Cancel ends the loop and exits
                    ' with nothing deleted. The program file is deleted and msiexec started only
                    ' once no process named args(0) is left.
                    Do
                        'Get the process Collection
                        ProcList = System.Diagnostics.Process.GetProcessesByName(args(0))
                        'If it is no longer running, break out of loop
                        If ProcList.Length = 0 Then
                            'Clear Process list
                            ProcList = Nothing
                            ' Check for the existence of the file
                            If My.Computer.FileSystem.FileExists(My.Application.Info.DirectoryPath + "\" + args(0) + ".exe") Then
                                ' Delete the file
                                My.Computer.FileSystem.DeleteFile(My.Application.Info.DirectoryPath + "\" + args(0) + ".exe")
                            End If
                            ' Start Msiexec
                            System.Diagnostics.Process.Start("msiexec.exe", cmdline)
                            End
                        End If
                        'Ask the user to close the program
                    Loop While (MsgBox("Uninstall has detected that " + args(0) + " is currently running." + vbCrLf _
                       + "Please close all instances of it now, then click OK to continue, or Cancel to exit.", _
                        MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, args(0)) = MsgBoxResult.Ok)
                    End
                Else
                    End
                End If
            Else
                End
            End If
        Catch ex As Exception
            ' Also reached when no arguments are given, because args(0) is read before the count
            ' check.
            MsgBox(ex.Message)
            End
        End Try
    End Sub
End Module
