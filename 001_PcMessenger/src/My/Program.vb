' Handles application events: startup holds the splash for six seconds, closes it, and sets
' Udp.bAutoStart from the command line. A second launch brings the main form back unless a
' registration form is open. Most unhandled exceptions are shown in a message box and the
' application keeps running.
#Region "Imports"
Imports System
Imports Microsoft.Win32
Imports System.Threading
#End Region

Namespace My
Partial Friend Class MyApplication

    Private Sub MyApplication_NetworkAvailabilityChanged(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.devices.NetworkAvailableEventArgs) Handles Me.NetworkAvailabilityChanged

    End Sub

#Region " My - App Events "

    Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup

        Dim splash As frmSplash = CType(My.Application.SplashScreen, frmSplash)
        ' Startup runs before the main form exists, so this keeps the splash visible for six
        ' seconds. The splash runs on a thread of its own and is closed there.
        Thread.Sleep(6000)
        splash.Invoke(New MethodInvoker(AddressOf splash.Close))

        ' Count is used as a Boolean, so any nonzero count means True; one argument gives 1 and
        ' sets auto-start.
        If e.CommandLine.Count Then
            Udp.bAutoStart = True
        Else
            Udp.bAutoStart = False
        End If

    End Sub

    Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance

        Try
            Dim obj As frmRegistration = CType(My.Application.OpenForms.Item("frmRegistration"), frmRegistration)
            If IsNothing(obj) Then
                e.BringToForeground = True
                ' If no form of that name is open, Item returns Nothing and Show throws; the empty
                ' Catch swallows it.
                Dim frmPcMessenger As Form = My.Application.OpenForms.Item("frmPcMessenger")
                frmPcMessenger.Show()
                frmPcMessenger.Activate()
            End If
        Catch ex As Exception

        End Try
    End Sub


    Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
        Dim ex As Exception = e.Exception
        Select Case True
            ' The empty arms leave ExitApplication at its default of True, so these two exception
            ' types end the application with no message.
            Case TypeOf ex Is IndexOutOfRangeException
            Case TypeOf ex Is System.Threading.ThreadAbortException
            Case Else
                MsgBox(ex.Message, MsgBoxStyle.Critical, "UnHandledError")
                e.ExitApplication = False
        End Select
    End Sub

#End Region

End Class

End Namespace
