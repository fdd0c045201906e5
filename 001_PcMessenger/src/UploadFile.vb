Imports System.Threading
Imports System.Text
Imports System.Net
Imports System.Net.Sockets
Imports System.IO

''' <summary>
''' Moves message bodies and files over TCP. On port 19001, SendTCPMessage writes UTF-8 text with
''' the pending RTF in sTcpRTFSnd appended after SPL, then closes. ReceiveTCPMessage reads up to the
''' close, splits the data into seven fields, saves the RTF and raises ReplyMessageReceivedTCP. On
''' port 19064, SendMesFile writes an ASCII header of the destination name and SPL, followed by the
''' raw file bytes; ReceiveMesFile stores them under the Receive folder of XMLWriter._StartupPath.
''' The receivers publish their listening sockets in socRec and socFileRec, so closing those ends
''' their loops.
''' </summary>
Module UploadFile
    Public Event ReplyMessageReceivedTCP(ByVal RemoteHost As String, ByVal RemoteUser As String, ByVal Dateandtime As String, ByVal FileName As String, ByVal MsgType As String, ByVal RtdData As String, ByVal Message As String)
    Public socRec As Socket
    Public socFileRec As Socket
    ''' <summary>
    ''' SendTCPMessage consumes and clears it on each call, so it has to be set again before every
    ''' message that carries RTF.
    ''' </summary>
    Public sTcpRTFSnd As String = ""
    Public sRTFTCP As String
    Private blnGC As Boolean = False

    ''' <summary>
    ''' data must be indexable with at least four items, in the order host, source file path, user
    ''' name, remote file name. Errors are rethrown to the caller as a plain Exception.
    ''' </summary>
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
        Dim sender As Socket = Nothing
        Dim sourceStream As FileStream = Nothing
        Try
            Dim RemoteEndPoint As IPEndPoint = New IPEndPoint(System.Net.IPAddress.Parse(sRemoteHost), 19064)
            sender = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            sender.SendBufferSize = 131072
            sender.Blocking = True
            Dim SendTCPHeader As String
            If sender.Connected = False Then
                sender.Connect(RemoteEndPoint)
            End If
            ' ReceiveMesFile takes everything before the first SPL as the file name. ASCII
            ' encoding turns each non-ASCII character into '?'.
            SendTCPHeader = sPath & Udp.SPL
            Dim msgHeader As Byte() = System.Text.Encoding.ASCII.GetBytes(SendTCPHeader.ToCharArray())
            sender.Send(msgHeader, 0, msgHeader.Length, SocketFlags.None)
            ' The receiver does not depend on this pause. It scans for the separator across reads
            ' and keeps any file bytes that arrive together with the header.
            System.Threading.Thread.Sleep(3000)
            ' New Byte(131072) has 131073 elements, while each read asks for 131072 bytes.
            Dim fileBuffer As Byte() = New Byte(131072) {}
            sourceStream = New FileStream(sFileName, FileMode.Open, FileAccess.Read, FileShare.Read, 1024, FileOptions.None)
            iRead = sourceStream.Read(fileBuffer, 0, 131072)
            Do While iRead > 0
                sender.Send(fileBuffer, 0, iRead, SocketFlags.None)
                iRead = sourceStream.Read(fileBuffer, 0, 131072)
            Loop
            sourceStream.Close()
            sourceStream = Nothing
            ' The shutdown and close after the last chunk are how the receiver learns that the
            ' file is complete.
            sender.Shutdown(SocketShutdown.Both)
            sender.Close()
            sender = Nothing
            RemoteEndPoint = Nothing
        Catch ex As SocketException
            ' TimedOut becomes "<user> is not reachable."; every other socket error is rewrapped
            ' with its message only.
            If ex.ErrorCode = SocketError.TimedOut Then
                Throw New Exception(sRemoteuser & " is not reachable.")
            Else
                Throw New Exception(ex.Message)
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        Finally
            ' Both are Nothing after a whole transfer; a failed one still holds them.
            If Not IsNothing(sourceStream) Then sourceStream.Close()
            If Not IsNothing(sender) Then sender.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Sends one message and closes, which marks its end. The receiver splits it into seven fields
    ''' with the RTF last, so _sdata should hold the first six (machine, user, time, attachments,
    ''' type, plain text) joined by SPL.
    ''' </summary>
    Public Sub SendTCPMessage(ByVal _sdata As String, ByVal _sRemoteMachine As String, ByVal _sRemoteUser As String)
        Dim RemoteEndPoint As IPEndPoint
        Dim Message() As Byte = New Byte(131072) {}
        Dim sender As Socket = Nothing
        Try
            RemoteEndPoint = New IPEndPoint(System.Net.IPAddress.Parse(_sRemoteMachine), 19001)
            sender = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            sender.SendBufferSize = 131072
            sender.Blocking = True
            ' Send the message
            If sender.Connected = False Then
                sender.Connect(RemoteEndPoint)
            End If
            Dim iRead As Long
            blnGC = False
            ' Example: a six-field _sdata becomes seven fields. RTF that itself contains SPL stays
            ' whole, because the receiver's split stops at 7 fields.
            _sdata = _sdata & Udp.SPL & sTcpRTFSnd
            Dim msgtobesend As New System.IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(_sdata))
            ' The RTF is cleared before sending, whatever the outcome of the send.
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
            If ex.ErrorCode = SocketError.TimedOut Then
                Throw New Exception(_sRemoteUser & " is not reachable.")
            Else
                Throw New Exception(ex.Message)
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        Finally
            If Not IsNothing(sender) Then sender.Close()
            ' blnGC is False here on every path, so each call ends with a forced garbage
            ' collection.
            If blnGC = False Then GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Serves port 19001 one connection at a time on the calling thread. Each connection is read
    ''' until the peer closes and is then closed. The loop ends when socRec is closed and Accept
    ''' fails.
    ''' </summary>
    Public Sub ReceiveTCPMessage()
        Dim listener As Socket
        Try
            listener = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            socRec = listener
            listener.Bind(New IPEndPoint(IPAddress.Any, 19001))
            listener.Listen(10)
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        Do
            Dim handler As Socket
            Try
                handler = listener.Accept()
            Catch ex As Exception
                ' socRec was closed by the close path.
                Exit Do
            End Try
            Dim msgReceived As New System.IO.MemoryStream
            Try
                Dim Message() As Byte = New Byte(131072) {}
                Dim iRead As Integer
                ' The sender closes after the message, so everything up to the close is one message.
                iRead = handler.Receive(Message)
                While iRead > 0
                    msgReceived.Write(Message, 0, iRead)
                    iRead = handler.Receive(Message)
                End While
                ' Udp.IsUserConnect connects and closes without sending anything.
                If msgReceived.Length > 0 Then
                    ' Fields: machine, user, time, attachments, type, plain text, RTF.
                    Dim datarray As String() = Split(Encoding.UTF8.GetString(msgReceived.ToArray()), Udp.SPL, 7)
                    ' Data that splits into fewer than seven fields is dropped silently.
                    If datarray.Length = 7 Then
                        Dim sRtfFile As String
                        ' In the event, the saved RTF file's value replaces the RTF text, and the
                        ' plain text moves to the last argument.
                        sRtfFile = XMLWriter.SaveMessageRTF(datarray(6), True)
                        RaiseEvent ReplyMessageReceivedTCP(UCase(datarray(0)), datarray(1), datarray(2), datarray(3), datarray(4), sRtfFile, datarray(5))
                    End If
                End If
            Catch ex As ThreadAbortException
            Catch ex As SocketException
                ' A socket error before any byte arrives shows nothing. After partial data it
                ' shows a box, which holds up the accept loop until it is dismissed.
                If msgReceived.Length > 0 Then ShowError("Remote connection has closed.", MsgBoxStyle.Critical)
            Catch ex As Exception
                ShowError(ex.Message, MsgBoxStyle.Critical)
            Finally
                msgReceived.Close()
                handler.Close()
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Serves port 19064, one file per connection, on the calling thread until socFileRec is
    ''' closed.
    ''' </summary>
    Public Sub ReceiveMesFile()
        Dim listener As Socket
        Try
            listener = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            socFileRec = listener
            listener.Bind(New IPEndPoint(IPAddress.Any, 19064))
            listener.Listen(10)
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        Do
            Dim handler As Socket
            Try
                handler = listener.Accept()
            Catch ex As Exception
                ' socFileRec was closed by the close path.
                Exit Do
            End Try
            Dim destStream As FileStream = Nothing
            Try
                Dim fileBuffer As Byte() = New Byte(131072) {}
                Dim headerStream As New System.IO.MemoryStream
                Dim sHeader As String = ""
                Dim iSpl As Integer = -1
                Dim iRead As Integer
                ' The header is the file name and Udp.SPL in ASCII; it may come in several reads.
                Do
                    iRead = handler.Receive(fileBuffer)
                    ' If the peer closes before a full header arrives, iSpl stays -1 and no file
                    ' is created.
                    If iRead = 0 Then Exit Do
                    headerStream.Write(fileBuffer, 0, iRead)
                    sHeader = Encoding.ASCII.GetString(headerStream.ToArray())
                    iSpl = sHeader.IndexOf(Udp.SPL)
                Loop While iSpl < 0
                ' An empty name (iSpl = 0) also creates nothing, and the rest of the stream is not
                ' read.
                If iSpl > 0 Then
                    Dim sFolder As String = XMLWriter._StartupPath & "\Receive"
                    If Not System.IO.Directory.Exists(sFolder) Then
                        System.IO.Directory.CreateDirectory(sFolder)
                    End If
                    ' FileMode.Create replaces any existing file with the same name.
                    destStream = New FileStream(sFolder & "\" & sHeader.Substring(0, iSpl), FileMode.Create, FileAccess.Write)
                    ' ASCII has one byte per character, so the file's first bytes start right after the separator.
                    Dim iStart As Integer = iSpl + Udp.SPL.Length
                    ' Example: if the first read is "a.txt$!+:" followed by 100 file bytes, then
                    ' iSpl is 5 and iStart is 9. That writes 100 bytes, starting at offset 9 of
                    ' the 109 buffered.
                    destStream.Write(headerStream.ToArray(), iStart, CInt(headerStream.Length) - iStart)
                    headerStream.Close()
                    iRead = handler.Receive(fileBuffer)
                    Do While iRead > 0
                        destStream.Write(fileBuffer, 0, iRead)
                        iRead = handler.Receive(fileBuffer)
                    Loop
                End If
            Catch ex As ThreadAbortException
            Catch ex As SocketException
                ' A connection dropped mid-transfer leaves the partial file on disk.
                ShowError("Remote connection has closed.", MsgBoxStyle.Critical)
            Catch ex As Exception
                ShowError(ex.Message, MsgBoxStyle.Critical)
            Finally
                If IsNothing(destStream) = False Then destStream.Close()
                handler.Close()
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Blocks the accept loop until the box is dismissed, then logs the entry under "UPLOAD".
    ''' </summary>
    Private Sub ShowError(ByVal sError As String, ByVal Msgstyle As MsgBoxStyle)
        MsgBox(sError, Msgstyle)
        XMLWriter.WriteToLogFile(_LocalUser, "", FormatDateTime(Now, DateFormat.GeneralDate), sError, "UPLOAD")
    End Sub
End Module
