Imports System.Text
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Imports System.IO

''' <summary>
''' Runs the messenger's UDP side. One shared UdpClient sends Unicode text packets, either to a
''' multicast group or to a single host, always on the same port. A listening loop splits each
''' received packet on SPL, checks the field count required by its type code and raises the matching
''' event. Before a direct send, a TCP connection to the peer's port 19001 is tried to see whether
''' the host is up. The module also holds shared settings, a draft lookup over the first table of
''' dsMessage and the font size. Errors go to a message box and to the log through XMLWriter.
''' </summary>
Module Udp
    ''' <summary>
    ''' Used by the listening loop and by both send overloads. It must be assigned before they run;
    ''' while it is Nothing, StartUDPListening keeps looping without reading.
    ''' </summary>
    Public _oUDPClient As UdpClient
    Public _CollUser As New Collection

    ''' <summary>
    ''' The same port serves multicast sends, direct sends and the local listener.
    ''' </summary>
    Public _iPort As Integer = 11000
    ''' <summary>
    ''' A send with an empty host goes to this group.
    ''' </summary>
    Public _addrMultiCastAddr As System.Net.IPAddress = System.Net.IPAddress.Parse("224.0.0.1")
    ''' <summary>
    ''' Resolved once, when the module is first used, through GetIPBYHost: the first IPv4 address of
    ''' this machine, or "" if it has none.
    ''' </summary>
    Public _LocalMachine As String = GetIPBYHost(System.Environment.MachineName)
    Public _LocalUser As String = System.Environment.UserName
    Public _sLocalHost As String = GetIPBYHost(System.Environment.MachineName)
    Public _sTempPort As String = ""
    Public _sLoginMessage As String
    Public _sLogoutMessage As String
    Public _strDcDict As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
    ''' <summary>
    ''' This is the loop condition of StartUDPListening. Setting it False ends the loop only after
    ''' the current blocking Receive returns.
    ''' </summary>
    Public _bListening As Boolean = True
    ''' <summary>
    ''' Separates fields in UDP packets, in TCP messages and in the file header used by UploadFile.
    ''' </summary>
    Public SPL As String = "$!+:"
    Public dsMessage As New DataSet
    Public _bLicenseUser As Boolean
    Public sClose As String
    Public bMinOnDelete As Boolean
    Public sFontSize As String
    Public sSchedule As String
    Public bRecMsg As Boolean
    Public bPopup As Boolean
    Public bLog As Boolean
    Public bUserlist As Boolean
    Public bReceived As Boolean
    Public bIncominMsg As Boolean
    Public bSentMsg As Boolean
    Public bStartMin As Boolean
    Public bAutoStart As Boolean
    Public bSound As Boolean
    Public bRecMsgStyle As Boolean
    Public _iLicense As Long
    Public _DraftmsgID As Integer = -1
    ''' <summary>
    ''' Cleared after a NetworkDown error. From then on the first startUDPSend overload shows no
    ''' more socket error boxes.
    ''' </summary>
    Private _blnShowNoNwflag As Boolean = True
    Public sFileLocation As String
    Public sFontName As String
    Public sSound As String

    ''' <summary>
    ''' Holds the last one-to-one or conference message text plus CRLF. Only the listening loop
    ''' writes it.
    ''' </summary>
    Private _sConversation As String

    ''' <summary>
    ''' The message font size in points. An empty stored size stands for the default 9.
    ''' </summary>
    Public Function GetFontSize() As Single
        ' sFontSize must not be Nothing, and a non-numeric value makes CSng throw; "12" gives 12.
        If sFontSize.Length = 0 Then Return 9
        Return CSng(sFontSize)
    End Function

    ''' <summary>
    ''' The row in the message table of draft number iDraft, counting the "D" rows from zero, or -1.
    ''' </summary>
    Public Function GetDraftRow(ByVal iDraft As Integer) As Integer
        ' Example: with MType values M, D, M, D, asking for draft 1 passes the D at row 1 (iDraft
        ' becomes 0) and returns row 3. Asking for draft 2 returns -1.
        For iRow As Integer = 0 To dsMessage.Tables(0).Rows.Count - 1
            If dsMessage.Tables(0).Rows(iRow)("MType").ToString = "D" Then
                If iDraft = 0 Then Return iRow
                iDraft -= 1
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Tests reachability by opening a TCP connection to port 19001 of an IPv4 address string. It
    ''' returns True only if Connect succeeds, and False for a bad address or a refused or failed
    ''' connection. The socket is shut down and closed in both cases. ReceiveTCPMessage on the peer
    ''' accepts such an empty connection and ignores it.
    ''' </summary>
    Public Function IsUserConnect(ByVal _sRemoteMachine As String) As Boolean
        Dim sender As Socket = Nothing
        Dim RemoteEndPoint As IPEndPoint
        Try
            RemoteEndPoint = New IPEndPoint(System.Net.IPAddress.Parse(_sRemoteMachine), 19001)
            sender = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            If sender.Connected = False Then
                sender.Connect(RemoteEndPoint)
            End If
            Return True
        Catch ex As Exception
            Return False
        Finally
            If IsNothing(sender) = False Then
                If sender.Connected = True Then
                    sender.Shutdown(SocketShutdown.Both)
                End If
                sender.Close()
                sender = Nothing
            End If
            RemoteEndPoint = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Blocking receive loop. Each event is raised on the thread that calls this sub, and a
    ''' ThreadAbortException ends it silently.
    ''' </summary>
    Public Sub StartUDPListening()
        Dim localEndPoint As IPEndPoint
        Dim oEncoding As Encoding
        Try
            ' Receive overwrites this endpoint ByRef with the sender's address, which is not used
            ' afterwards.
            localEndPoint = New IPEndPoint(IPAddress.Any, _iPort)
            oEncoding = Encoding.Unicode
            Do While _bListening = True
                If IsNothing(_oUDPClient) = False Then
                    Dim bytReceived As Byte()
                    Try
                        bytReceived = _oUDPClient.Receive(localEndPoint)
                    Catch ex As Exception
                        ' A failed Receive is ignored and the loop simply waits again.
                        Continue Do
                    End Try
                    ' startUDPSend encodes with Encoding.Unicode as well, so both sides agree.
                    Dim sReceived As String = oEncoding.GetString(bytReceived)
                    If sReceived.Contains(SPL) = False Then Continue Do
                    Dim datarray As [String]() = Split(sReceived, SPL)
                    ' Example: "LO$!+:PC1$!+:bob" splits into 3 fields and FieldCount("LO") is 3,
                    ' so it passes. An "OM" packet with only 4 fields is dropped. Extra fields are
                    ' ignored, and unknown codes need only 1 field and then match no case.
                    If datarray.Length < FieldCount(datarray(0)) Then Continue Do
                    ' Field 1 is the sender's host. It is upper-cased in every event that carries
                    ' it except ReceiveFile and Sendfile.
                    Select Case datarray(0)
                        Case "LI"
                            RaiseEvent UserLogIn(UCase(datarray(1)), datarray(2), datarray(3))
                        Case "LO"
                            RaiseEvent UserLogOut(UCase(datarray(1)), datarray(2))
                        Case "OM"
                            ' An OM packet raises UserReceived and then MessageReceived, both with
                            ' the text plus CRLF.
                            _sConversation = datarray(3) & vbCrLf
                            RaiseEvent UserReceived(UCase(datarray(1)), datarray(2), datarray(3) & vbCrLf, datarray(4), False)
                            RaiseEvent MessageReceived(_sConversation, datarray(2), datarray(4))

                        Case "SF"
                            ' Only the literal "True" in field 5 also reports the file offer
                            ' through UserReceived, with bFile set.
                            If datarray(5) = "True" Then
                                RaiseEvent UserReceived(UCase(datarray(1)), datarray(2), datarray(3), datarray(4), True)
                            End If
                            RaiseEvent ReceiveFile(datarray(1), datarray(2), datarray(3), datarray(4))
                        Case "RF"
                            RaiseEvent Sendfile(datarray(1), datarray(2), datarray(3), datarray(4))
                        Case "CF"
                            RaiseEvent JoinConference(UCase(datarray(1)), datarray(2), datarray(3), datarray(4))
                        Case "CU"
                            RaiseEvent ConferenceUsers(UCase(datarray(1)), datarray(2), datarray(3))
                        Case "AC"
                            RaiseEvent ReceiveConference(UCase(datarray(1)), datarray(2), datarray(3), datarray(4))
                        Case "CM"
                            _sConversation = datarray(3) & vbCrLf
                            RaiseEvent ConferenceMessageReceived(_sConversation, datarray(2), datarray(4))
                        Case "OC"
                            RaiseEvent CloseConference(UCase(datarray(1)), datarray(2), datarray(3))
                        Case "RM"
                            Dim sRtfFile As String
                            ' Field 4 is RTF text. The event gets the value returned by
                            ' SaveMessageRTF in its place.
                            sRtfFile = XMLWriter.SaveMessageRTF(datarray(4), True)
                            RaiseEvent ReplyMessageReceived(UCase(datarray(1)), datarray(2), datarray(3), sRtfFile, datarray(5), datarray(6), datarray(7))
                    End Select
                End If
            Loop
        Catch ex As ThreadAbortException
        Catch ex As SocketException
            ' Exceptions thrown by event handlers also land in these catches, and they end the
            ' listening loop for good.
            ShowError("Remote connection has closed.", MsgBoxStyle.Critical)
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' With an empty host the message is multicast. Otherwise the host must pass IsUserConnect, or
    ''' a box is shown whatever _bErrorCheck says and nothing is sent. Socket errors are reported
    ''' only when the check is on, and HostUnreachable is silent. Other exceptions are logged and
    ''' rethrown.
    ''' </summary>
    Public Sub startUDPSend(ByVal _sMessage As String, Optional ByVal _sHost As String = "", Optional ByVal _bErrorCheck As Boolean = True)
        Dim sentData As [Byte]()
        Dim groupEP As IPEndPoint
        Try
            ' After one NetworkDown report, every later call behaves as if _bErrorCheck were
            ' False.
            _bErrorCheck = _bErrorCheck And _blnShowNoNwflag
            If _sHost = "" Then
                groupEP = New IPEndPoint(_addrMultiCastAddr, _iPort)
            Else
                If IsUserConnect(_sHost) = False Then
                    ShowError("Remote host is not reachable.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                groupEP = New IPEndPoint(System.Net.IPAddress.Parse(_sHost), _iPort)
            End If
            ' UTF-16 uses two bytes per character, so a 1000-character message is a 2000-byte
            ' datagram. A datagram that is too large ends in the MessageSize branch.
            sentData = Encoding.Unicode.GetBytes(_sMessage.ToCharArray())
            _oUDPClient.Send(sentData, sentData.Length, groupEP)
            groupEP = Nothing
        Catch ex As ThreadAbortException
        Catch ex As SocketException
            If _bErrorCheck Then
                If ex.ErrorCode <> SocketError.HostUnreachable Then
                    If ex.ErrorCode = SocketError.MessageSize Then
                        ShowError("A message sent was of larger size. Please try again with a shorter message.", MsgBoxStyle.Critical)
                    ElseIf ex.ErrorCode = SocketError.NetworkDown Then
                        ShowError("Network not available. Please check, Network/Firewall settings.", MsgBoxStyle.Critical)
                        _blnShowNoNwflag = False
                    Else
                        ShowError("Remote connection has closed.", MsgBoxStyle.Critical)
                    End If
                End If
            End If
        Catch ex As Exception
            XMLWriter.WriteToLogFile(_LocalUser, "", FormatDateTime(Now, DateFormat.GeneralDate), ex.Message, "UDP")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Always sends directly and never shows a box; every failure reaches the caller as an
    ''' Exception with a readable message. The "not reachable" exception is caught by the Catch
    ''' below, logged and rethrown. A SocketException is rewrapped without being logged, because an
    ''' exception thrown in one Catch is not handled by a sibling Catch.
    ''' </summary>
    Public Sub startUDPSend(ByVal _sMessage As String, ByVal _sHost As String, ByVal _sUserName As String)
        Dim sentData As [Byte]()
        Dim groupEP As IPEndPoint
        Try
            If IsUserConnect(_sHost) = False Then
                Throw New Exception(_sUserName & " is not reachable.")
            End If
            groupEP = New IPEndPoint(System.Net.IPAddress.Parse(_sHost), _iPort)
            sentData = Encoding.Unicode.GetBytes(_sMessage.ToCharArray())
            _oUDPClient.Send(sentData, sentData.Length, groupEP)
            groupEP = Nothing
        Catch ex As SocketException
            If ex.ErrorCode = SocketError.NetworkDown Then
                Throw New Exception("Network not available. Please check, Network/Firewall settings.")
            Else
                Throw New Exception(ex.Message)
            End If
        Catch ex As Exception
            XMLWriter.WriteToLogFile(_LocalUser, "", FormatDateTime(Now, DateFormat.GeneralDate), ex.Message, "UDP")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first IPv4 address DNS gives for the name, or "" when there is none. Lookup
    ''' errors go to the caller.
    ''' </summary>
    Public Function GetIPBYHost(ByVal _sHost As String) As String
        Try
            Dim IP As IPAddress
            Dim ListOfIPAddress() As System.Net.IPAddress
            ListOfIPAddress = System.Net.Dns.GetHostAddresses(_sHost)
            If ListOfIPAddress.Length > 0 Then
                For Each IP In ListOfIPAddress
                    If IP.AddressFamily = Sockets.AddressFamily.InterNetwork Then
                        Return IP.ToString()
                    End If
                Next
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Minimum number of fields per packet type, counting the code itself. Each value is the
    ''' highest index that StartUDPListening reads for that type, plus one (RM reads index 7, so 8).
    ''' </summary>
    Private Function FieldCount(ByVal sType As String) As Integer
        Select Case sType
            Case "LO" : Return 3
            Case "LI", "CU", "OC" : Return 4
            Case "OM", "RF", "CF", "AC", "CM" : Return 5
            Case "SF" : Return 6
            Case "RM" : Return 8
            ' With 1, an unknown code always passes the length check and is then skipped by the
            ' Select.
            Case Else : Return 1
        End Select
    End Function

    ''' <summary>
    ''' The message box blocks the calling thread, including the listener, until it is dismissed;
    ''' the entry is then logged under "UDP".
    ''' </summary>
    Private Sub ShowError(ByVal sError As String, ByVal Msgstyle As MsgBoxStyle)
        MsgBox(sError, Msgstyle)
        XMLWriter.WriteToLogFile(_LocalUser, "", FormatDateTime(Now, DateFormat.GeneralDate), sError, "UDP")
    End Sub

    ''' <summary>
    ''' Every event is raised on the thread that runs StartUDPListening.
    ''' </summary>
    Public Event UserReceived(ByVal RemoteHost As String, ByVal RemoteUser As String, ByVal Message As String, ByVal UniqueId As String, ByVal bFile As Boolean)
    Public Event UserLogOut(ByVal RemoteHost As String, ByVal RemoteUser As String)
    Public Event UserLogIn(ByVal RemoteHost As String, ByVal RemoteUser As String, ByVal DefRemoteUser As String)
    Public Event ReceiveFile(ByVal RemoteHost As String, ByVal RemoteUser As String, ByVal Filename As String, ByVal UniqueId As String)
    Public Event Sendfile(ByVal RemoteHost As String, ByVal RemoteUser As String, ByVal Accept As String, ByVal UniqueId As String)
    Public Event JoinConference(ByVal RemoteHost As String, ByVal RemoteUser As String, ByVal Message As String, ByVal UniqueId As String)
    Public Event ConferenceUsers(ByVal RemoteHost As String, ByVal RemoteUser As String, ByVal UniqueId As String)
    Public Event ReceiveConference(ByVal RemoteHost As String, ByVal RemoteUser As String, ByVal Status As String, ByVal UniqueId As String)
    Public Event CloseConference(ByVal RemoteHost As String, ByVal RemoteUser As String, ByVal UniqueId As String)
    Public Event ChatClose(ByVal RemoteHost As String, ByVal RemoteUser As String)
    Public Event ReplyMessageReceived(ByVal RemoteHost As String, ByVal RemoteUser As String, ByVal Data As String, ByVal RtdData As String, ByVal Dateandtime As String, ByVal FileName As String, ByVal MsgType As String)
    Public Event MessageReceived(ByVal Data As String, ByVal RemoteUser As String, ByVal UniqueId As String)
    Public Event ConferenceMessageReceived(ByVal Data As String, ByVal RemoteUser As String, ByVal UniqueId As String)

End Module
