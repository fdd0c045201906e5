' Startup and shutdown of the main messenger window, plus the handlers that track its bounds. Load
' checks registration, resolves the local user, builds the login and logout announcements, and
' hooks the network events so they run on the UI thread. It then binds the multicast UDP socket,
' starts three listener threads and broadcasts the login. Closing may ask the user or minimize
' instead; otherwise it sends the logout, saves messages, settings and bounds, stops the sockets
' and threads, and exits. Move and SizeChanged keep the bounds fields that closing saves, and
' minimizing hides the window to the tray.
Imports System.ComponentModel
Imports System.Threading
Imports System.Net.Mail
Imports System.Net.Sockets
Imports System.Globalization
Partial Public Class frmPcMessenger
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Assigned twice in Load with the same window handle; the WithEvents field keeps only the
    ''' second object, so only that object's events reach handlers bound to this field.
    ''' </summary>
    Private WithEvents mobjSubclassedSystemMenu As SubclassedSystemMenu

    Private Sub frmPcMessenger_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Dim sDateFormat As String = "MM/dd/yyyy"


            ' The current culture's short date pattern replaces the default and drives both the
            ' grid column and the status bar date; under en-US, "M/d/yyyy" gives the grid format
            ' "M/d/yyyy hh:mm:ss tt".
            sDateFormat = DateTimeFormatInfo.CurrentInfo.ShortDatePattern

            dgMessages.Columns("DateAndTime").DefaultCellStyle.Format = sDateFormat & " hh:mm:ss tt"

            Udp._iLicense = 3
            Udp._bLicenseUser = True

            ' A Cancel in the registration dialog returns before any socket or thread exists, so
            ' nothing needs stopping on that path.
            If (Not IsValidRegistredUser()) Then
                Udp._iLicense = 3
                Udp._bLicenseUser = True
                Dim o As New frmRegistration
                If o.ShowDialog() = Windows.Forms.DialogResult.Cancel Then

                    Me.Close()
                    Return

                End If
                o.Close()

                o = Nothing

                ' DoEvents lets the closed dialog's queued window messages run before startup
                ' continues.
                My.Application.DoEvents()
                My.Application.DoEvents()

            Else
                Udp._bLicenseUser = True
            End If

            Dim rows As DataRow()

            ' Nothing means no stored profile and brings up the user dialog. Otherwise the last
            ' row's USER column becomes the local user. An empty array would index -1 and land in
            ' the outer Catch, which reports the error and closes the form.
            rows = XMLWriter.GetUserProfile(System.Environment.MachineName, Udp._LocalUser)

            If (IsNothing(rows) = True) Then

                Dim objUserform As frmUser
                objUserform = New frmUser
                If (objUserform.ShowDialog() = Windows.Forms.DialogResult.Cancel) Then

                    Me.Close()
                    NotIconMessenger.Visible = True
                    Me.Hide()
                    Return

                End If
                objUserform.Close()
                objUserform = Nothing

            Else

                Udp._LocalUser = rows(rows.Length - 1)("USER")

            End If

            NotIconMessenger.Visible = True

            ' Fields are joined with Udp.SPL in this order: tag (LI or LO), local host, messenger
            ' user, then the OS account name.
            Udp._sLoginMessage = "LI" & Udp.SPL & Udp._sLocalHost & Udp.SPL & Udp._LocalUser & Udp.SPL & Environment.UserName
            Udp._sLogoutMessage = "LO" & Udp.SPL & Udp._sLocalHost & Udp.SPL & Udp._LocalUser & Udp.SPL & Environment.UserName

            ' The handlers are attached before the listener threads start, so early arrivals are
            ' not lost.
            ' The listener threads raise them; each handler runs on this form's thread.
            AddHandler Udp.UserLogIn, Sub(h, u, d) Invoke(New MethodInvoker(Sub() UserLogIn(h, u, d)))
            AddHandler Udp.UserLogOut, Sub(h, u) Invoke(New MethodInvoker(Sub() UserLogOut(h, u)))
            AddHandler Udp.UserReceived, Sub(h, u, m, id, f) Invoke(New MethodInvoker(Sub() UserReceived(h, u, m, id, f)))
            AddHandler Udp.ReplyMessageReceived, Sub(h, u, d, r, t, f, m) Invoke(New MethodInvoker(Sub() ReplyMessageReceived(h, u, d, r, t, f, m)))
            AddHandler Udp.JoinConference, Sub(h, u, m, id) Invoke(New MethodInvoker(Sub() JoinConference(h, u, m, id)))
            AddHandler UploadFile.ReplyMessageReceivedTCP, Sub(h, u, t, f, m, r, x) Invoke(New MethodInvoker(Sub() ReplyMessageReceivedTCP(h, u, t, f, m, r, x)))


            GetSettings()
            Try
                ' The bind uses IPv4 on Udp._iPort before joining the multicast group; both
                ' listener and sender use this shared client.
                Udp._oUDPClient = New UdpClient(Udp._iPort, System.Net.Sockets.AddressFamily.InterNetwork)

                Udp._oUDPClient.JoinMulticastGroup(Udp._addrMultiCastAddr)
            Catch oSocketException As SocketException

                ' AddressAlreadyInUse is taken to mean another copy already holds the port, so
                ' this copy exits. Any other socket error falls back to port 11000. If the
                ' fallback also fails, the outer Catch reports it and tears down.
                If (oSocketException.ErrorCode = SocketError.AddressAlreadyInUse) Then
                    MsgBox("PcMessenger is already running. Only one instance of PcMessenger is allowed", MsgBoxStyle.Information)
                    Application.Exit()
                    Return
                Else
                    ' The client bound before the join failed still holds its port.
                    If Not IsNothing(Udp._oUDPClient) Then Udp._oUDPClient.Close()
                    Udp._iPort = 11000
                    ' Recording 11000 here makes closing save 11000 as the network port, because
                    ' the save prefers _sTempPort unless it is blank.
                    Udp._sTempPort = 11000
                    Udp._oUDPClient = New System.Net.Sockets.UdpClient(11000, System.Net.Sockets.AddressFamily.InterNetwork)
                    Udp._oUDPClient.JoinMulticastGroup(Udp._addrMultiCastAddr)
                End If
            End Try
            ' The handlers above are already attached, so early arrivals are delivered. None of
            ' these threads is marked background, so each would keep the process alive; both the
            ' close path and the error path stop them.
            _UdpListenThread = New Thread(New ThreadStart(AddressOf Udp.StartUDPListening))
            _UdpListenThread.Start()

            _TCPListenThread = New Thread(New ThreadStart(AddressOf UploadFile.ReceiveTCPMessage))
            _TCPListenThread.Start()

            _TCPFileListenThread = New Thread(New ThreadStart(AddressOf UploadFile.ReceiveMesFile))
            _TCPFileListenThread.Start()

            toolStrpUser.Text = "User : " & Udp._LocalUser
            toolStrpDate.Text = System.DateTime.Today.ToString(sDateFormat)
            ' Example: 2:05 PM shows as "02:05 pm".
            toolStrpTime.Text = System.DateTime.Now.ToString("hh:mm tt").ToLower

            ReadMessageFile()

            ' Two SubclassedSystemMenu objects are built on the window handle, with the captions
            ' "&About..." and "&License...   Ctrl+L".
            mobjSubclassedSystemMenu = New SubclassedSystemMenu(Me.Handle.ToInt32, "&About...")

            mobjSubclassedSystemMenu = New SubclassedSystemMenu(Me.Handle.ToInt32, "&License...   Ctrl+L")
            ' The empty Catch swallows any failure in this display and layout block, so the login
            ' broadcast, timers and grid refresh below still run.
            Try

                If Udp.bUserlist = False And Me.lvConnected.Visible = True Then

                    Me.lvConnected.Visible = False
                    ShowHideUserList(Udp.bUserlist)

                Else
                    Dim toolTip1 As New ToolTip()
                    toolTip1.SetToolTip(Me.btnShowUser, "Hide Users, Alt-U")
                End If

                My.Application.DoEvents()

                ' Capturing the size here gives the saved width and height a value even if the
                ' form is never resized afterwards.
                m_normalWidth = Me.Width
                m_normalHeight = Me.Height

                ' Auto-start with start-minimized leaves only the tray icon, and skips restoring the
                ' saved layout. A hide in Load does not last, and one at once after the form is shown
                ' can come before a window manager shows it, which then leaves an empty frame: the
                ' form hides once the manager has made it active, or a second after it is shown where
                ' none does. Hidden it is off the taskbar; ShowInTaskbar is left alone, since under
                ' Mono its change recreates the handle and raises Load again.
                If Udp.bAutoStart = True And Udp.bStartMin = True Then
                    Dim tmrHide As New Windows.Forms.Timer With {.Interval = 1000}
                    Dim HideOnce As EventHandler = Nothing
                    HideOnce = Sub()
                                   RemoveHandler Activated, HideOnce
                                   tmrHide.Dispose()
                                   Hide()
                               End Sub
                    AddHandler Activated, HideOnce
                    AddHandler tmrHide.Tick, HideOnce
                    AddHandler Shown, Sub() tmrHide.Start()
                Else


                    Dim xmlDr As DataRow
                    xmlDr = XMLWriter.GetScreenSettings(Udp._LocalUser, "MAIN")

                    If (IsNothing(xmlDr) = False) Then

                        ' Mono centres a CenterScreen form after Load, over the restored place.
                        Me.StartPosition = FormStartPosition.Manual
                        ' The saved row supplies X, Y, WIDTH and HEIGHT, and the window state is
                        ' read from its SPLDISTANCE column.
                        Me.Location = New Point(xmlDr("X"), xmlDr("Y"))
                        Me.Size = New Size(xmlDr("WIDTH"), xmlDr("HEIGHT"))
                        WindowState = xmlDr("SPLDISTANCE")
                    End If

                End If

                ' The handler is called directly with Nothing for both arguments, so it must not
                ' use sender or e.
                Me.tsbtnView_ButtonClick(Nothing, Nothing)

                My.Application.DoEvents()
                My.Application.DoEvents()

            Catch ex As Exception

            End Try


            ' The login goes out only after the listeners are running, so replies from other hosts
            ' can be received.
            Udp.startUDPSend(Udp._sLoginMessage, "", True)

            Timer1.Enabled = True

            Timer2.Enabled = True

            DisplayGridMessage(False, "")

        Catch ex As Exception

            ' Teardown checks each resource for Nothing, so it copes with a startup that failed at
            ' any step. Setting the socket fields to Nothing lets the closing handler, raised by
            ' Me.Close below, skip them.
            MsgBox(ex.Message)

            ' This cleanup mirrors the close path. Clearing _bListening tells the UDP listener loop to
            ' stop before its thread is aborted.
            Udp._bListening = False

            If (IsNothing(_UdpListenThread) = False) Then
                If (_UdpListenThread.IsAlive = True) Then

                    ' Here the UDP thread is aborted first and then given up to 4 seconds to end.
                    _UdpListenThread.Abort()
                    _UdpListenThread.Join(4000)

                End If
            End If

            If (IsNothing(Udp._oUDPClient) = False) Then
                Udp._oUDPClient.Close()
                Udp._oUDPClient = Nothing
            End If

            If (IsNothing(UploadFile.socRec) = False) Then
                UploadFile.socRec.Close()
                UploadFile.socRec = Nothing
            End If

            If IsNothing(_TCPListenThread) = False Then
                If (_TCPListenThread.IsAlive) Then
                    _TCPListenThread.Join(1000)
                    _TCPListenThread.Abort()
                End If

            End If

            If (IsNothing(UploadFile.socFileRec) = False) Then
                UploadFile.socFileRec.Close()
                UploadFile.socFileRec = Nothing
            End If

            If IsNothing(_TCPFileListenThread) = False Then
                If (_TCPFileListenThread.IsAlive) Then

                    _TCPFileListenThread.Join(1000)
                    _TCPFileListenThread.Abort()
                End If

            End If

            Me.Close()

        End Try

    End Sub

    Private Sub frmPcMessenger_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.FormClosing

        Try

            ' No prompt is shown when the close reason is None or a Windows shutdown, or when
            ' _bTaskClose is set. With sClose "1" the user is asked, and No cancels. With "2" the
            ' window is minimized instead, which raises SizeChanged and hides it to the tray. Any
            ' other value closes without asking.
            If CType(e, FormClosingEventArgs).CloseReason = CloseReason.None Or CType(e, FormClosingEventArgs).CloseReason = CloseReason.WindowsShutDown Then
                e.Cancel = False
            Else
                If _bTaskClose = False Then
                    Select Case Udp.sClose
                        Case "1"
                            If MessageBox.Show("When you close PcMessenger, you will not receive pop-up messages." & vbCrLf _
                            & "Do you want to exit from the program?", "PcMessenger", MessageBoxButtons.YesNo, _
                            MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                                e.Cancel = True
                                Exit Sub
                            End If
                        Case "2"

                            Me.WindowState = FormWindowState.Minimized
                            e.Cancel = True
                            Exit Sub

                    End Select
                End If

            End If
            ' Chat and conference windows run on threads of their own: each is closed on its own
            ' thread, so that its message loop ends and the program can end.
            For Each frm As Form In New ArrayList(Application.OpenForms)
                ' Forms on this form's own thread are left for Application.Exit to close.
                If frm.InvokeRequired Then frm.Invoke(New MethodInvoker(AddressOf frm.Close))
            Next
            ' The logout goes out while the UDP client is still open; the client is closed further
            ' down.
            Udp.startUDPSend(Udp._sLogoutMessage, "", False)
            ' The message set is written to the MMESSAGE file, and AcceptChanges then marks every
            ' row unchanged.
            Udp.dsMessage.WriteXml(XMLWriter.MMESSAGE)
            Udp.dsMessage.AcceptChanges()
            XMLWriter.WriteToSettingFile("Configure", Udp.sClose, Udp.bMinOnDelete, Udp.bRecMsg, Udp.bPopup, Udp.bLog, Udp.sFontSize, Udp.bUserlist, Udp.bStartMin, Udp.sFontName, Udp.sSound, Udp.bRecMsgStyle)

            ' IIf evaluates both arms. The saved port is _sTempPort unless that is blank, in which
            ' case it is _iPort.
            XMLWriter.WriteToNetworkSettings("Networking", IIf(Udp._sTempPort.Trim.Length = 0, Udp._iPort.ToString, Udp._sTempPort))
            ' These bounds come from Move and SizeChanged, which skip the minimized state, so the
            ' last normal or maximized bounds are stored.
            XMLWriter.WriteToScreenSettings(Udp._LocalUser, m_normalLeft, m_normalTop, m_normalWidth, m_normalHeight, m_windowState, "MAIN")

            dsDelMessage = Nothing

            ' The flag is cleared before the join, so the listener loop can finish within the
            ' 1-second wait before Abort is used.
            Udp._bListening = False

            If (IsNothing(_UdpListenThread) = False) Then
                If (_UdpListenThread.IsAlive = True) Then
                    _UdpListenThread.Join(1000)
                    _UdpListenThread.Abort()
                    _UdpListenThread = Nothing

                End If
            End If

            If (IsNothing(Udp._oUDPClient) = False) Then
                Udp._oUDPClient.Close()
                Udp._oUDPClient = Nothing
            End If


            If (IsNothing(UploadFile.socRec) = False) Then
                UploadFile.socRec.Close()
                UploadFile.socRec = Nothing
            End If
            If IsNothing(_TCPListenThread) = False Then
                If (_TCPListenThread.IsAlive) Then
                    _TCPListenThread.Join(1000)
                    _TCPListenThread.Abort()
                    _TCPListenThread = Nothing
                End If

            End If


            If (IsNothing(UploadFile.socFileRec) = False) Then
                UploadFile.socFileRec.Close()
                UploadFile.socFileRec = Nothing

            End If
            If IsNothing(_TCPFileListenThread) = False Then
                If (_TCPFileListenThread.IsAlive) Then
                    _TCPFileListenThread.Join(1000)
                    _TCPFileListenThread.Abort()

                End If

            End If
            ' The tray icon is taken down first: under Mono, one left to the finalizer held the exit
            ' back for 40 seconds.
            NotIconMessenger.Visible = False
            ' ExitThread ends this thread's message loop and Application.Exit closes the remaining
            ' forms. The trailing Catch clauses swallow any exception, including
            ' ThreadAbortException, so closing never raises an error, and steps after a failure
            ' are skipped without notice.
            System.Windows.Forms.Application.ExitThread()
            Application.Exit()

        Catch e1 As Threading.ThreadAbortException
        Catch ex As Exception
        End Try

    End Sub

    Private Sub frmPcMessenger_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        ' Position and state are recorded only when not minimized, so the saved place is the last
        ' visible one.
        If WindowState <> FormWindowState.Minimized Then

            m_normalLeft = Left
            m_normalTop = Top
            m_windowState = WindowState

        End If
    End Sub

    Private Sub frmPcMessenger_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged


        Try
            ' Minimizing records whether the user list is showing into Udp.bUserlist, which
            ' closing saves, and then hides the window so only the tray icon remains.
            If WindowState = FormWindowState.Minimized Then
                Udp.bUserlist = lvConnected.Visible
                Me.Hide()
            Else
                m_normalWidth = Width
                m_normalHeight = Height

                m_windowState = WindowState

            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

End Class
