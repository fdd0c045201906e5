Imports System.Threading
Imports System.Text
Imports System.Net
Imports System.Net.Sockets
Imports System.IO

Module UploadFile
    Public Event ReplyMessageReceivedTCP(ByVal RemoteHost As String, ByVal RemoteUser As String, ByVal Dateandtime As String, ByVal FileName As String, ByVal MsgType As String, ByVal RtdData As String, ByVal sRtfText As String)
    Public socRec As Socket
    Public socFileRec As Socket
    Public sTcpRTFSnd As String = ""
    Public sRTFTCP As String
    Private blnGC As Boolean = False

    Public Sub SendMesFile(ByVal data As Object)
        Dim iRead As Long
        Dim sFileName As String
        Dim sPath As String
        Dim sRemoteHost As String
        Dim sRemoteuser As String
        sRemoteHost = data(0)
        sFileName = data(1)
        sRemoteuser = data(2)
        sPath = data(3)
        Try
            Dim RemoteEndPoint As IPEndPoint = New IPEndPoint(System.Net.IPAddress.Parse(sRemoteHost), 19064)
            Dim sender As Socket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            sender.SendBufferSize = 131072
            sender.Blocking = True
            Dim SendTCPHeader As String
            If sender.Connected = False Then
                sender.Connect(RemoteEndPoint)
            End If
            SendTCPHeader = sPath & Udp.SPL
            Dim msgHeader As Byte() = System.Text.Encoding.ASCII.GetBytes(SendTCPHeader.ToCharArray())
            sender.Send(msgHeader, 0, msgHeader.Length, SocketFlags.None)
            System.Threading.Thread.Sleep(3000)
            Dim fileBuffer As Byte() = New Byte(131072) {}
            Dim sourceStream As FileStream = New FileStream(sFileName, FileMode.Open, FileAccess.Read, FileShare.Read, 1024, FileOptions.None)
            iRead = sourceStream.Read(fileBuffer, 0, 131072)
            Do While iRead > 0
                sender.Send(fileBuffer, 0, iRead, SocketFlags.None)
                iRead = sourceStream.Read(fileBuffer, 0, 131072)
            Loop
            sourceStream.Close()
            sourceStream = Nothing
            sender.Shutdown(SocketShutdown.Both)
            sender.Close()
            sender = Nothing
            RemoteEndPoint = Nothing
        Catch ex As SocketException
            If ex.ErrorCode = 10060 Then
                Throw New Exception(sRemoteuser & " is not reachable.")
            Else
                Throw New Exception(ex.Message)
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Public Sub SendTCPMessage(ByVal _sdata As String, ByVal _sRemoteMachine As String, ByVal _sRemoteUser As String)
        Dim RemoteEndPoint As IPEndPoint
        Dim Message() As Byte = New Byte(131072) {}
        Try
            RemoteEndPoint = New IPEndPoint(System.Net.IPAddress.Parse(_sRemoteMachine), 19001)
            Dim sender As Socket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            sender.SendBufferSize = 131072
            sender.Blocking = True
            ' Send the message
            If sender.Connected = False Then
                sender.Connect(RemoteEndPoint)
            End If
            Dim iRead As Long
            blnGC = False
            _sdata = _sdata & Udp.SPL & sTcpRTFSnd
            Dim msgtobesend As New System.IO.MemoryStream(System.Text.Encoding.ASCII.GetBytes(_sdata))
            sTcpRTFSnd = ""
            sTcpRTFSnd = Nothing
            _sdata = ""
            _sdata = Nothing
            iRead = msgtobesend.Read(Message, 0, 131072)
            While iRead > 0
                sender.Send(Message, 0, iRead, SocketFlags.None)
                iRead = msgtobesend.Read(Message, 0, 131072)
            End While
            Message = New Byte(0) {}
            Message = Nothing
            'Close the TCP socket
            sender.Shutdown(SocketShutdown.Both)
            sender.Close()
            sender = Nothing
            RemoteEndPoint = Nothing
            msgtobesend.Close()
            msgtobesend = New System.IO.MemoryStream(0)
            msgtobesend.Close()
            msgtobesend = Nothing
        Catch ex As SocketException
            If ex.ErrorCode = 10060 Then
                Throw New Exception(_sRemoteUser & " is not reachable.")
            Else
                Throw New Exception(ex.Message)
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        Finally
            If blnGC = False Then GC.Collect()
        End Try
    End Sub

    Private Sub ShowError(ByVal sError As String, ByVal Msgstyle As MsgBoxStyle)
        MsgBox(sError, Msgstyle)
        XMLWriter.WriteToLogFile(_LocalUser, "", FormatDateTime(Now, DateFormat.GeneralDate), sError, "UPLOAD")
    End Sub
End Module
