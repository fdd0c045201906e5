Imports System.IO

''' <summary>
''' A chat window with one user. frmPcMessenger runs each one on its own thread. Its traffic is the
''' "OM" message (OM, host, user, text, unique id); files go as in Conference, with an "SF" message
''' whose last field is "True".
''' </summary>
Public Class Chat
    Private _LocUniqueId As String
    Private _sRemoteHost, _sRemoteUser As String
    Private _sMessage As String
    Private _bFile As Boolean
    Private ofrm As FrmPreset

    Public Sub New(ByVal RemoteHost As String, ByVal RemoteUser As String, ByVal UniqueId As String, _
                   ByVal Message As String, ByVal bFile As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _sRemoteHost = RemoteHost
        _sRemoteUser = RemoteUser
        _LocUniqueId = UniqueId
        _sMessage = Message
        _bFile = bFile
        ' frmPcMessenger finds the window by this "user\host" key, the one it keeps in lstConnected.
        Me.Tag = RemoteUser & "\" & RemoteHost
        Me.Text = "Chat - " & RemoteUser
    End Sub

    ''' <summary>
    ''' "localUserLocalHost|remoteUserRemoteHost". frmPcMessenger.UserReceived replaces it with the
    ''' id of each incoming message that matches.
    ''' </summary>
    Public Property LocUniqueId() As String
        Get
            Return _LocUniqueId
        End Get
        Set(ByVal value As String)
            _LocUniqueId = value
        End Set
    End Property

    Private Sub Chat_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            AddHandler Udp.MessageReceived, AddressOf MessageReceived
            AddHandler Udp.ReceiveFile, AddressOf ReceivedFile

            ' The message (or file) that opened the window came before the handlers were added.
            If _bFile Then
                SetConversationText(Color.Red, _sMessage.Split("|")(0) & ", file copied successfully.")
            ElseIf _sMessage <> "" Then
                AddMessage(txtConversation, _sRemoteUser, _sMessage)
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Chat_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            RemoveHandler Udp.MessageReceived, AddressOf MessageReceived
            RemoveHandler Udp.ReceiveFile, AddressOf ReceivedFile
            If Not IsNothing(ofrm) Then
                ofrm.Close()
            End If
            ' The key leaves lstConnected, on the main form's thread, so that the next message from
            ' this user opens a new window.
            Dim frmMain As Form = Application.OpenForms("frmPcMessenger")
            If Not IsNothing(frmMain) AndAlso frmMain.IsHandleCreated Then
                frmMain.BeginInvoke(New MethodInvoker(AddressOf RemoveConnected))
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub RemoveConnected()
        Dim frmMain As frmPcMessenger = CType(Application.OpenForms("frmPcMessenger"), frmPcMessenger)
        Dim i As Integer = frmMain.lstConnected.FindStringExact(CStr(Me.Tag))
        If i <> -1 Then
            frmMain.lstConnected.Items.RemoveAt(i)
        End If
    End Sub

    ''' <summary>
    ''' Two ids match when their two parts are equal in either order, so this window also takes
    ''' what the other side sends under its own id.
    ''' </summary>
    Private Function IsMyId(ByVal RecUniqueId As String) As Boolean
        Dim sRec() As String = UCase(RecUniqueId).Split("|")
        Dim sLoc() As String = UCase(_LocUniqueId).Split("|")
        If sRec.Length < 2 Or sLoc.Length < 2 Then Return False
        Return (sRec(0) = sLoc(0) And sRec(1) = sLoc(1)) Or (sRec(0) = sLoc(1) And sRec(1) = sLoc(0))
    End Function

    ' The two handlers below run on the listener thread; the window is changed on its own thread.
    Private Sub MessageReceived(ByVal data As String, ByVal RemoteUser As String, ByVal RecUniqueId As String)
        Try
            If IsMyId(RecUniqueId) Then
                Me.BeginInvoke(New Action(Of RichTextBox, String, String)(AddressOf AddMessage), txtConversation, RemoteUser, data)
            End If
        Catch ex As InvalidOperationException
            ' The window is closing.
        End Try
    End Sub

    Private Sub ReceivedFile(ByVal RemoteMachine As String, ByVal RemoteUser As String, _
                                ByVal Filename As String, ByVal RecUniqueId As String)
        Try
            If IsMyId(RecUniqueId) Then
                Me.BeginInvoke(New Action(Of Color, String)(AddressOf SetConversationText), _
                               Color.Red, Filename.Split("|")(0) & ", file copied successfully.")
            End If
        Catch ex As InvalidOperationException
            ' The window is closing.
        End Try
    End Sub

    ''' <summary>
    ''' Adds "user : " and the RTF text to a conversation box, of a chat or of a Conference.
    ''' </summary>
    Friend Shared Sub AddMessage(ByVal txtConversation As RichTextBox, ByVal sUser As String, ByVal sRtf As String)
        txtConversation.SelectionStart = txtConversation.TextLength + 1
        txtConversation.SelectedText = sUser & " : "
        txtConversation.SelectedRtf = sRtf & Chr(13) & Chr(10)
        ' Mono lays the inserted lines over the last one until the whole text is read again.
        txtConversation.Rtf = txtConversation.Rtf
        txtConversation.SelectionStart = txtConversation.TextLength
        txtConversation.ScrollToCaret()
    End Sub

    Private Sub txtMessages_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMessages.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            SendMessage()
        End If
    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        SendMessage()
    End Sub

    Private Sub SendMessage()
        Try
            If txtMessages.TextLength = 0 Then Exit Sub
            txtConversation.DeselectAll()

            ' This overload throws when the user is not reachable, so nothing is shown as sent.
            Udp.startUDPSend("OM" & Udp.SPL & Udp._LocalMachine & Udp.SPL & Udp._LocalUser & Udp.SPL & _
                             Trim(txtMessages.Rtf) & Udp.SPL & _LocUniqueId, _sRemoteHost, _sRemoteUser)

            AddMessage(txtConversation, Udp._LocalUser, txtMessages.Rtf)
            txtMessages.ResetText()
            txtMessages.Focus()
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub SendFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnSendFile.Click
        Dim SendFileDlg As New OpenFileDialog
        Dim sPath, flName As String
        Try
            If SendFileDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                sPath = SendFileDlg.FileName
                flName = Path.GetFileName(sPath)

                UploadFile.SendMesFile(New String() {_sRemoteHost, sPath, _sRemoteUser, flName})

                'send control info; "True" makes the other side open a chat window if it has none
                Udp.startUDPSend("SF" & Udp.SPL & Udp._LocalMachine & Udp.SPL & Udp._LocalUser & Udp.SPL & _
                                flName & "|" & New FileInfo(sPath).Length & Udp.SPL & _LocUniqueId & Udp.SPL & "True", _
                                _sRemoteHost, _sRemoteUser)

                SetConversationText(Color.Red, "Send complete to user " & _sRemoteUser & ".")
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        Finally
            SendFileDlg.Dispose()
        End Try
    End Sub

    Private Sub tsbtnConference_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnConference.Click
        Try
            Dim conf As New Invite(_sRemoteHost, _sRemoteUser)
            conf.Show()
            conf.Activate()
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub tsbtnPreset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnPreset.Click
        Try
            If tsbtnPreset.CheckState = CheckState.Checked Then
                ofrm = New FrmPreset(Me)
                ofrm.Bounds = New System.Drawing.Rectangle(Me.Location.X + tsbtnPreset.Bounds.Left + 5, _
                                                            Me.Location.Y + tsbtnPreset.Height + 32, ofrm.Width, ofrm.Height)
                ofrm.Show()
                ofrm.Activate()
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ' FrmPreset unchecks the button when a preset is chosen or it is escaped.
    Private Sub tsbtnPreset_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnPreset.CheckStateChanged
        If tsbtnPreset.CheckState = CheckState.Unchecked And Not IsNothing(ofrm) Then
            ofrm.Close()
        End If
    End Sub

    Private Sub SetConversationText(ByVal TextColor As Color, ByVal Text As String)
        txtConversation.DeselectAll()
        txtConversation.SelectionStart = txtConversation.TextLength + 1
        txtConversation.SelectionBackColor = Color.AliceBlue
        txtConversation.SelectionFont = New Font("Arial", 13, FontStyle.Bold, GraphicsUnit.Pixel)
        txtConversation.SelectionColor = TextColor
        txtConversation.SelectedText = Text & Chr(13) & Chr(10)
        txtConversation.ScrollToCaret()
        txtMessages.Focus()

        XMLWriter.WriteToLogFile(Udp._LocalUser, _sRemoteUser, FormatDateTime(Now, DateFormat.GeneralDate), Text, "CHAT")
    End Sub

    Private Sub ShowError(ByVal sError As String, ByVal Msgstyle As MsgBoxStyle)
        MsgBox(sError, Msgstyle)
        XMLWriter.WriteToLogFile(Udp._LocalUser, "", FormatDateTime(Now, DateFormat.GeneralDate), sError, "CHAT")
    End Sub
End Class
