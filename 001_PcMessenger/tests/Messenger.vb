' Starts PcMessenger's main window once for the tests, as the program starts it: behind the
' trial registration dialog (Continue Trial Period) and the first-run display-name dialog, on a
' thread of its own with its own message loop. Run the tests inside a host of the LAN stand-in.
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Text
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class Messenger
    Public Shared ReadOnly UserName As String = "tester"
    Public Main As frmPcMessenger

    Public Sub New()
        ' The program's folder is the tests' folder; ShowUnReadMessage finds the tray icons beside
        ' the program that runs the tests.
        XMLWriter._StartupPath = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
        My.Computer.FileSystem.CopyDirectory(XMLWriter._StartupPath & "/icons", Application.StartupPath & "/icons", True)
        If File.Exists(XMLWriter._CUserPath & "\XML\Settings\Profile.xml") Then File.Delete(XMLWriter._CUserPath & "\XML\Settings\Profile.xml")
        Dim ready As New ManualResetEvent(False)
        Dim ui As New Thread(Sub()
                                 Dim answer As New Windows.Forms.Timer With {.Interval = 300}
                                 AddHandler answer.Tick, Sub()
                                                             Dim reg As Form = Application.OpenForms("frmRegistration")
                                                             If reg IsNot Nothing Then Click(reg, "btnTrial")
                                                             Dim usr As Form = Application.OpenForms("frmUser")
                                                             If usr IsNot Nothing Then
                                                                 Control(usr, "txtDisplayName").Text = UserName
                                                                 Click(usr, "btnOK")
                                                             End If
                                                         End Sub
                                 answer.Start()
                                 Main = New frmPcMessenger
                                 AddHandler Main.Shown, Sub() ready.Set()
                                 Try
                                     Application.Run(Main)
                                 Catch ex As Exception When Not TypeOf ex Is ThreadAbortException
                                     ' The run's output tells why the tests after this one find the window held up.
                                     Console.Error.WriteLine("The main window's message loop ended: " & ex.ToString())
                                 End Try
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        Assert.True(ready.WaitOne(60000), "the main window did not open")
    End Sub

    ''' <summary>Runs f on the main window's thread; a test fails rather than waits on it for ever.</summary>
    Public Function OnUI(Of T)(ByVal f As Func(Of T)) As T
        Return OnThreadOf(Main, f)
    End Function

    ''' <summary>Runs f on the thread of window w, for at most 30 s: held up by a message box or a
    ''' hang, or with no message loop left, it fails the test.</summary>
    Public Shared Function OnThreadOf(Of T)(ByVal w As Control, ByVal f As Func(Of T)) As T
        If Not w.InvokeRequired Then Return f()
        Dim r As IAsyncResult = w.BeginInvoke(f)
        If Not r.AsyncWaitHandle.WaitOne(30000) Then Throw New TimeoutException("the thread of " & w.Name & " is held up, by a message box or a hang, or runs no message loop")
        Return CType(w.EndInvoke(r), T)
    End Function

    ''' <summary>Waits up to 15 s for a condition read on the main window's thread.</summary>
    Public Function WaitFor(ByVal f As Func(Of Boolean)) As Boolean
        Return Poll(Function() OnUI(f))
    End Function

    ''' <summary>Waits up to 15 s for a condition read on the calling thread.</summary>
    Public Shared Function Poll(ByVal f As Func(Of Boolean)) As Boolean
        For i As Integer = 1 To 75
            If f() Then Return True
            Thread.Sleep(200)
        Next
        Return False
    End Function

    ''' <summary>The text of a message box form, or "" for any other form.</summary>
    Public Shared Function BoxText(ByVal f As Form) As String
        Dim fi As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If fi Is Nothing Then Return ""
        Return CStr(fi.GetValue(f))
    End Function

    ''' <summary>Sends a datagram in the program's own format to its UDP port, as another host does.</summary>
    Public Shared Sub SendUdp(ByVal ParamArray fields() As String)
        Dim data As Byte() = Encoding.Unicode.GetBytes(String.Join(Udp.SPL, fields))
        Using c As New UdpClient()
            c.Send(data, data.Length, New IPEndPoint(IPAddress.Parse(Udp._sLocalHost), Udp._iPort))
        End Using
    End Sub

    ''' <summary>Runs xdotool (for at most 60 s) on the tests' display, or on sDisplay where one
    ''' is given, and returns the windows it lists.</summary>
    Public Shared Function Xdo(ByVal sArgs As String, Optional ByVal sDisplay As String = Nothing) As String()
        Dim psi As New ProcessStartInfo("timeout", "60 xdotool " & sArgs) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        If sDisplay IsNot Nothing Then psi.EnvironmentVariables("DISPLAY") = sDisplay
        Using p As Process = Process.Start(psi)
            Return p.StandardOutput.ReadToEnd().Split(New Char() {ChrW(10)}, StringSplitOptions.RemoveEmptyEntries)
        End Using
    End Function

    Public Shared Function Control(ByVal f As Form, ByVal name As String) As Control
        Return f.Controls.Find(name, True)(0)
    End Function

    Public Shared Sub Click(ByVal f As Form, ByVal name As String)
        CType(Control(f, name), Button).PerformClick()
    End Sub

    ''' <summary>Calls a private member of the form, as its own handlers do.</summary>
    Public Shared Function CallPrivate(ByVal o As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return o.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(o, args)
    End Function
End Class

<CollectionDefinition("Messenger")>
Public Class MessengerCollection
    Implements ICollectionFixture(Of Messenger)
End Class
