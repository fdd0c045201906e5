Imports System.Net.Sockets
Imports System.IO
Imports PcMessenger.UploadFile

''' <summary>
''' Chat window for one conference, identified by a unique id. It is built two ways. An invitee's
''' window shows an Accept/Cancel panel first. A window opened with just an id is already in the
''' conference. Every Udp event reaches every open Conference window, so each handler first checks
''' the event's id against this window's own.
''' </summary>
Public Class Conference
    ''' <summary>
    ''' Every id-filtered handler compares this id against the event's id, ignoring case. The
    ''' invitee's window leaves it unset until Accept or Cancel copies _sTempUId into it.
    ''' </summary>
    Private _LocUniqueId As String
    ''' <summary>
    ''' _sPath keeps the last file picked in SendFile_Click, and Sendfile resends it when a receiver
    ''' accepts. _sFilename and _sFileSize only feed the file label in BuildControl's non-invitation
    ''' branch.
    ''' </summary>
    Private _sOutgoingMessage, _sPath As String, _sFilename As String = "", _sFileSize As String = ""
    ''' <summary>
    ''' _sMessage is the top line of the embedded panel and _sNote is the inviter's note.
    ''' _sSendMachine is the inviter's host, which receives the CU and DCF replies.
    ''' </summary>
    Private _sMessage, _sNote, _sSendMachine, _sSendUser As String
    Private _sReceiveMachine, _sReceiveUser As String
    ''' <summary>
    ''' True only in an invitee's window until Accept is clicked. It picks the panel layout in
    ''' BuildControl and decides whether the link handlers send anything.
    ''' </summary>
    Private _bNewConference As Boolean
    Private pnlFile As Panel
    ''' <summary>
    ''' Built once and queued with BeginInvoke at the end of BuildControl, so the panel joins the
    ''' conversation box after the current message has finished.
    ''' </summary>
    Private CallAddControlToRichText As New MethodInvoker(AddressOf AddControlToRichText)
    ''' <summary>
    ''' Preset window, created only when tsBtnPreset is checked. It is closed on uncheck and when
    ''' this form closes.
    ''' </summary>
    Private ofrm As FrmPreset
    ''' <summary>
    ''' Invitation id held while the user decides; it becomes _LocUniqueId whichever link is
    ''' clicked.
    ''' </summary>
    Private _sTempUId As String
    ''' <summary>
    ''' Created only when images loaded. Otherwise btnEmoticon is disabled, so the popup is never
    ''' shown while this is Nothing.
    ''' </summary>
    Private ilp As ImageListPopup

    ''' <summary>
    ''' Invitee constructor: it records the inviter's host, user, note and the pending id, and marks
    ''' the window as a new conference so Load builds the invitation panel.
    ''' </summary>
    Public Sub New(ByVal RemoteHost As String, ByVal RemoteUser As String, ByVal Message As String, ByVal UniqueId As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _sNote = Message
        _sTempUId = UniqueId
        _sSendUser = RemoteUser
        _sSendMachine = RemoteHost
        _bNewConference = True
    End Sub

    ''' <summary>
    ''' Constructor for a window already in the conference, such as the inviting side; the id is
    ''' active at once.
    ''' </summary>
    Public Sub New(ByVal UniqueId As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _LocUniqueId = UniqueId
        _bNewConference = False
    End Sub

    Private Sub Conference_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim drRow As DataRow
        Dim ItemsAdded As Integer
        Try
            ' These seven subscriptions are undone one for one in FormClosing. Each handler runs
            ' for every window, so each one except UserLogOut filters by conference id.
            AddHandler Udp.ReceiveConference, AddressOf ReceiveConference
            AddHandler Udp.CloseConference, AddressOf CloseConference
            AddHandler Udp.ConferenceMessageReceived, AddressOf ConferenceMessageReceived
            AddHandler Udp.ReceiveFile, AddressOf ReceivedFile
            AddHandler Udp.Sendfile, AddressOf Sendfile
            AddHandler Udp.ConferenceUsers, AddressOf ConferenceUsers
            AddHandler Udp.UserLogOut, AddressOf UserLogOut

            If _bNewConference = True Then
                _sMessage = _sSendUser & " has sent conference invitation. Do you want to accept the invitation ?"
                ' Built on the window's own thread: under Mono, controls and fonts made on a thread
                ' that does not own the window can corrupt the heap.
                BuildControl()
            End If

            ' LoadImages reports how many emoticons were loaded. Zero disables the emoticon button
            ' instead of building a popup.
            ItemsAdded = XMLWriter.LoadImages

            If ItemsAdded <> 0 Then
                ilp = New ImageListPopup
                ' Four columns; the row argument is ItemsAdded divided by four, so 8 images give 2
                ' rows.
                ilp.Init(XMLWriter.imageList, 10, 10, Val(ItemsAdded / 4), 4)
                AddHandler ilp.ItemClick, AddressOf OnItemClicked
            Else
                btnEmoticon.Enabled = False
            End If

            ' Window geometry is stored per local user under the key "Conference". When a row
            ' exists, position, client size and splitter distance are restored together.
            drRow = XMLWriter.GetScreenSettings(Udp._LocalUser, "Conference")
            If Not IsNothing(drRow) Then
                Me.Location = New Point(drRow.Item("X"), drRow.Item("Y"))
                Me.ClientSize = New Size(drRow.Item("WIDTH"), drRow.Item("HEIGHT"))
                spltConference.SplitterDistance = drRow.Item("SPLDISTANCE")
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Conference_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If Not IsNothing(Udp._oUDPClient) Then
                ' Before closing, an "OC" message carrying the local machine, user and id goes out
                ' to an empty destination. Other members' CloseConference then drops this host
                ' from their lists.
                _sOutgoingMessage = "OC" & Udp.SPL & Udp._LocalMachine & Udp.SPL & _
                                                Udp._LocalUser & Udp.SPL & _LocUniqueId
                Udp.startUDPSend(_sOutgoingMessage, "", True)
            End If
            ' Geometry is saved only when both coordinates are positive, so positions at or beyond
            ' the top or left edge, such as a minimized window's, are not stored.
            If Me.Location.X > 0 And Me.Location.Y > 0 Then
                XMLWriter.WriteToScreenSettings(Udp._LocalUser, Me.Location.X, Me.Location.Y, Me.ClientSize.Width, Me.ClientSize.Height, spltConference.SplitterDistance, "Conference")
            End If
            If Not IsNothing(ofrm) Then
                ofrm.Close()
            End If

            ' Unsubscribing stops the closed form from being called by later listener events.
            RemoveHandler Udp.ReceiveConference, AddressOf ReceiveConference
            RemoveHandler Udp.CloseConference, AddressOf CloseConference
            RemoveHandler Udp.ConferenceMessageReceived, AddressOf ConferenceMessageReceived
            RemoveHandler Udp.ReceiveFile, AddressOf ReceivedFile
            RemoveHandler Udp.Sendfile, AddressOf Sendfile
            RemoveHandler Udp.ConferenceUsers, AddressOf ConferenceUsers
            RemoveHandler Udp.UserLogOut, AddressOf UserLogOut

        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ' The Udp handlers below are raised on the listener thread; each runs again on the window's
    ' own thread.
    Private Sub ConferenceUsers(ByVal RemoteHost As String, ByVal RemoteUser As String, _
                     ByVal RecUniqueId As String)
        Dim Item As ListViewItem
        Try
            ' BeginInvoke queues the same call on the window's thread and returns, so the listener
            ' thread is not held up.
            If InvokeRequired Then
                BeginInvoke(New Action(Of String, String, String)(AddressOf ConferenceUsers), RemoteHost, RemoteUser, RecUniqueId)
                Return
            End If
            ' Answers a CU roster request from a newcomer. For each participant other than the
            ' requester, it sends an RACF "AC" message naming that participant, then one naming
            ' this machine, all to the requester. With A and B listed and A asking, A gets B's
            ' entry and this host's.
            If UCase(RecUniqueId) = UCase(_LocUniqueId) Then
                For Each Item In lvConnected.Items
                    If UCase(Item.Name) <> UCase(RemoteHost) Then
                        _sOutgoingMessage = "AC" & Udp.SPL & Item.Name & Udp.SPL & _
                                         XMLWriter.GetUser(Item.Text) & Udp.SPL & "RACF" & Udp.SPL & _LocUniqueId
                        Udp.startUDPSend(_sOutgoingMessage, RemoteHost, True)
                    End If
                Next

                _sOutgoingMessage = "AC" & Udp.SPL & Udp._LocalMachine & Udp.SPL & _
                                   Udp._LocalUser & Udp.SPL & "RACF" & Udp.SPL & _LocUniqueId
                Udp.startUDPSend(_sOutgoingMessage, RemoteHost, True)
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub ReceiveConference(ByVal RemoteHost As String, ByVal RemoteUser As String, _
                                    ByVal Status As String, ByVal RecUniqueId As String)
        Try
            If InvokeRequired Then
                BeginInvoke(New Action(Of String, String, String, String)(AddressOf ReceiveConference), RemoteHost, RemoteUser, Status, RecUniqueId)
                Return
            End If
            ' ACF means a peer accepted, and RACF is a roster entry from ConferenceUsers. Any
            ' other status, such as DCF from a declined invitation, only writes a decline line.
            If UCase(RecUniqueId) = UCase(_LocUniqueId) Then
                If Status = "ACF" Or Status = "RACF" Then
                    ' Items are keyed by host name, so a host already listed, or this machine
                    ' itself, is never added twice.
                    If lvConnected.Items.ContainsKey(RemoteHost) = False And RemoteHost <> Udp._LocalMachine Then
                        ' FindItemWithText matches an existing entry whose text begins with this
                        ' user name. When one is found, both that entry and the new one are
                        ' relabelled through XMLWriter.SetUser with their own host.
                        Dim Item As ListViewItem = lvConnected.FindItemWithText(RemoteUser)
                        If Not Item Is Nothing Then
                            Item.Text = XMLWriter.SetUser(RemoteUser, Item.Name)
                            lvConnected.Items.Add(RemoteHost, XMLWriter.SetUser(RemoteUser, RemoteHost), 0)
                        Else
                            lvConnected.Items.Add(RemoteHost, RemoteUser, 0)
                        End If
                        lvConnected.Columns(0).AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
                    End If

                    ' Roster entries (RACF) are added silently; only a real acceptance is
                    ' announced.
                    If Status = "ACF" Then
                        SetConversationText(Color.Black, RemoteUser & " has joined the conference.")
                    End If
                Else
                    SetConversationText(Color.Black, RemoteUser & " has decliend to join.")
                End If
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub CloseConference(ByVal RemoteHost As String, ByVal RemoteUser As String, _
                                 ByVal RecUniqueId As String)
        Try
            If InvokeRequired Then
                BeginInvoke(New Action(Of String, String, String)(AddressOf CloseConference), RemoteHost, RemoteUser, RecUniqueId)
                Return
            End If
            ' Removes the departing host by key, and announces the departure only if that host was
            ' actually listed.
            If UCase(RecUniqueId) = UCase(_LocUniqueId) Then
                If lvConnected.Items.ContainsKey(RemoteHost) Then
                    lvConnected.Items.RemoveByKey(RemoteHost)
                    SetConversationText(Color.Black, RemoteUser & " has left the conference.")
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub UserLogOut(ByVal RemoteHost As String, ByVal RemoteUser As String)
        If InvokeRequired Then
            BeginInvoke(New Action(Of String, String)(AddressOf UserLogOut), RemoteHost, RemoteUser)
            Return
        End If
        ' Logout is not tied to a conference id, so any window listing that host drops it.
        If lvConnected.Items.ContainsKey(RemoteHost) Then
            lvConnected.Items.RemoveByKey(RemoteHost)
            SetConversationText(Color.Black, RemoteUser & " has left the conference.")
        End If
    End Sub

    Private Sub ConferenceMessageReceived(ByVal data As String, ByVal RemoteUser As String, _
                                           ByVal RecUniqueId As String)
        ' The id check runs on the listener thread, and only the text change is posted to the
        ' window.
        If UCase(RecUniqueId) = UCase(_LocUniqueId) Then
            ' This runs on the listener thread; the text is changed on the window's own thread.
            Me.BeginInvoke(New Action(Of RichTextBox, String, String)(AddressOf Chat.AddMessage), txtConversation, RemoteUser, data)
        End If
    End Sub

    Private Sub txtMessages_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMessages.KeyDown
        ' Only KeyCode is tested, so Enter with Shift or Ctrl also sends.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            SendMessage()
        End If
    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        SendMessage()
    End Sub

    Private Sub SendMessage()
        Try
            ' An empty roster produces a notice, while empty input is silently ignored.
            If lvConnected.Items.Count = 0 Then
                MsgBox("No one has joined this conference.", MsgBoxStyle.Information, "Conference")
            ElseIf txtMessages.TextLength = 0 Then
            Else
                txtConversation.DeselectAll()

                ' The message is unicast to each listed host, using the item key as the
                ' destination. The local echo uses the untrimmed RTF, and the input is cleared
                ' only after every send.
                _sOutgoingMessage = "CM" & Udp.SPL & Udp._LocalMachine & Udp.SPL & Udp._LocalUser & Udp.SPL & _
                                   Trim(txtMessages.Rtf) & Udp.SPL & _LocUniqueId
                For Each Item As ListViewItem In lvConnected.Items
                    Udp.startUDPSend(_sOutgoingMessage, Item.Name, True)
                Next

                Chat.AddMessage(txtConversation, Udp._LocalUser, txtMessages.Rtf)
                txtMessages.ResetText()
                txtMessages.Focus()
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Color_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnColor.Click
        Dim ColorBox As New ColorDialog
        ' The colour applies to the current selection or to text typed next, not to the whole
        ' message.
        If ColorBox.ShowDialog() = DialogResult.OK Then txtMessages.SelectionColor = ColorBox.Color
        ColorBox.Dispose()
    End Sub

    Private Sub Font_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnFont.Click
        Dim FontBox As New System.Windows.Forms.FontDialog
        If FontBox.ShowDialog() = DialogResult.OK Then txtMessages.SelectionFont = FontBox.Font
        FontBox.Dispose()
    End Sub

    Private Sub Redo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnRedo.Click
        txtMessages.Redo()
    End Sub

    Private Sub tsbtnUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnUndo.Click
        txtMessages.Undo()
    End Sub

    Private Sub tsbtnConference_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnConference.Click
        Dim conf As Invite
        Try
            ' Only one Invite window exists application-wide, found by its form name. A new one
            ' receives the current roster and this conference's id.
            conf = CType(System.Windows.Forms.Application.OpenForms.Item("Invite"), Invite)
            If IsNothing(conf) Then
                conf = New Invite(lvConnected.Items, _LocUniqueId)
                conf.Show()
                conf.Activate()
            Else
                conf.Activate()
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Appends a system line: deselect, move the caret to the end, style the insertion point, then
    ''' insert via SelectedText so the style applies. The same text is also logged under the "CFSE"
    ''' tag.
    ''' </summary>
    Private Sub SetConversationText(ByVal TextColor As Color, ByVal Text As String)
        txtConversation.DeselectAll()
        txtConversation.SelectionStart = txtConversation.TextLength + 1
        txtConversation.SelectionBackColor = Color.AliceBlue
        txtConversation.SelectionFont = New Font("Arial", 13, FontStyle.Bold, GraphicsUnit.Pixel)
        txtConversation.SelectionColor = TextColor
        txtConversation.SelectedText = Text & Chr(13) & Chr(10)
        txtConversation.ScrollToCaret()
        txtMessages.Focus()

        XMLWriter.WriteToLogFile(Udp._LocalUser, "", FormatDateTime(Now, DateFormat.GeneralDate), Text, "CFSE")
    End Sub

    Private Sub lvConnected_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvConnected.GotFocus
        ' Clicking the participant list hands focus to the Send button.
        btnSend.Focus()
    End Sub

    Private Sub SendFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnSendFile.Click


        ' Sending needs at least one participant, checked before the file dialog opens.
        If lvConnected.Items.Count = 0 Then
            MsgBox("No one has joined this conference.", MsgBoxStyle.Information, "Conference")
            Exit Sub
        End If

        Dim FileSize As String
        Dim Item As ListViewItem
        Dim arrFile() As String
        Dim flName As String
        Dim flInfo As FileInfo
        Dim SendFileDlg As New OpenFileDialog
        Try
            If SendFileDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                _sPath = SendFileDlg.FileName
                flName = Path.GetFileName(_sPath)
                flInfo = New FileInfo(_sPath)
                ' The length in bytes is kept as a string for the "name|size" field of the SF
                ' message.
                FileSize = flInfo.Length
                flInfo = Nothing

                ' Each participant gets the file through SendMesFile, called with {host, path,
                ' display text, file name}. A "SF" control message follows, carrying "name|size",
                ' the id and "False". A failure rethrows and leaves the loop, so later
                ' participants are skipped.
                For Each Item In lvConnected.Items
                    arrFile = {Item.Name, _sPath, Item.Text, flName}
                    Try
                        SendMesFile(arrFile)

                        'send control info
                        Udp.startUDPSend("SF" & Udp.SPL & Udp._LocalMachine & Udp.SPL & Udp._LocalUser & Udp.SPL & _
                                        flName & "|" & FileSize & Udp.SPL & _LocUniqueId & Udp.SPL & "False", Item.Name, True)
                    Catch ex As Exception
                        Throw ex
                    End Try

                    ' Written once per participant, after that participant's send finishes.
                    SetConversationText(Color.Red, "Send complete to user " & Item.Text & ".")
                Next

            End If
        Catch ex As SocketException
            ' Socket failures show their error code ahead of the message.
            ShowError(ex.ErrorCode & " : " & ex.Message, MsgBoxStyle.Critical)
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Sendfile(ByVal RemoteMachine As String, ByVal RemoteUser As String, ByVal Accept As String, _
                                    ByVal RecUniqueId As String)
        Try
            If InvokeRequired Then
                BeginInvoke(New Action(Of String, String, String, String)(AddressOf Sendfile), RemoteMachine, RemoteUser, Accept, RecUniqueId)
                Return
            End If
            ' Handles a receiver's reply to a file offer. Only the exact lowercase string "true"
            ' counts as acceptance; anything else is reported as a refusal.
            If UCase(RecUniqueId) = UCase(_LocUniqueId) Then
                _sReceiveUser = RemoteUser
                _sReceiveMachine = RemoteMachine

                If Accept = "true" Then
                    Dim arrFile() As String = {RemoteMachine, _sPath, RemoteUser, _sPath.Substring(_sPath.LastIndexOf("\") + 1)}
                    Try
                        SendMesFile(arrFile)

                    Catch ex As Exception
                        Throw ex
                    End Try
                    SetConversationText(Color.Red, "Send complete to user " & _sReceiveUser & ".")
                Else
                    SetConversationText(Color.Red, "Refused to accept the file by " & _sReceiveUser)
                End If
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub ReceivedFile(ByVal RemoteMachine As String, ByVal RemoteUser As String, _
                                ByVal Filename As String, ByVal RecUniqueId As String)
        If InvokeRequired Then
            BeginInvoke(New Action(Of String, String, String, String)(AddressOf ReceivedFile), RemoteMachine, RemoteUser, Filename, RecUniqueId)
            Return
        End If

        ' The name arrives as "name|size", as in the SF message, and only the part before the bar
        ' is shown: "a.txt|1024" shows a.txt.
        If UCase(RecUniqueId) = UCase(_LocUniqueId) Then

            Dim arrFile() As String
            Try
                arrFile = Filename.Split("|")

                _sSendMachine = RemoteMachine
                _sSendUser = RemoteUser

                SetConversationText(Color.Red, arrFile(0) & ", file copied successfully." & vbNewLine)

            Catch ex As SocketException
                ShowError(ex.ErrorCode & " : " & ex.Message, MsgBoxStyle.Critical)
            Catch ex As Exception
                ShowError(ex.Message, MsgBoxStyle.Critical)
            End Try
        End If
    End Sub

    Public Sub BuildControl()
        Try
            Dim MessageFont As New Font("Arial", 8, FontStyle.Bold, GraphicsUnit.Point)
            Dim lblMessage As Label, lnkAccept As LinkLabel, lnkCancel As LinkLabel
            Dim ctrlLabel As Label
            Dim PanelWidth As Integer

            ' Before layout the conversation box may have no width, so a fixed 486 is used
            ' instead.
            If txtConversation.Width > 0 Then
                PanelWidth = txtConversation.Width
            Else
                PanelWidth = 486
            End If

            ' Panel layout, 40 pixels high: the message label fills the top 20 pixels, the Accept
            ' and Cancel links sit at x 1 and 50 on the second row, and the extra label starts at
            ' x 100.
            lblMessage = New Label
            lblMessage.Text = _sMessage
            lblMessage.Name = "lblMessage"
            lblMessage.Width = PanelWidth
            lblMessage.Font = MessageFont
            lblMessage.Height = 20

            lnkAccept = New LinkLabel
            lnkAccept.Text = "Accept"
            lnkAccept.Name = "lnkAccept"
            lnkAccept.Location = New System.Drawing.Point(1, 20)
            lnkAccept.Size = New System.Drawing.Size(50, 20)
            lnkAccept.Font = MessageFont
            ' Both links are wired in either branch. When _bNewConference is false, clicking only
            ' clears the panel.
            AddHandler lnkAccept.LinkClicked, AddressOf lnkAcceptFile_LinkClicked

            lnkCancel = New LinkLabel
            lnkCancel.Text = "Cancel"
            lnkCancel.Name = "lnkCancel"
            lnkCancel.Location = New System.Drawing.Point(50, 20)
            lnkCancel.Size = New System.Drawing.Size(50, 20)
            lnkCancel.Font = MessageFont
            AddHandler lnkCancel.LinkClicked, AddressOf lnkCancelFile_LinkClicked

            pnlFile = New Panel
            pnlFile.BackColor = Color.AliceBlue
            pnlFile.Size = New Size(PanelWidth, 40)
            pnlFile.BorderStyle = BorderStyle.FixedSingle
            pnlFile.Anchor = AnchorStyles.Left Or AnchorStyles.Right

            If _bNewConference = True Then
                ' The inviter's note, if any, stands beside the links.
                ctrlLabel = New Label With {.Text = _sNote, .Name = "lblNote", .Location = New Point(100, 22), .Size = New Size(PanelWidth - 100, 20), .Font = MessageFont}
                pnlFile.Controls.AddRange(New Control() {lblMessage, lnkAccept, lnkCancel, ctrlLabel})
            Else
                ctrlLabel = New Label
                ' Size is rounded up to whole kilobytes: "1500" gives 1500 / 1024 = 1.46, shown as
                ' 2 KB.
                ctrlLabel.Text = "[" & _sFilename & "] [" & Math.Ceiling(Val(_sFileSize) / 1024) & " KB]"
                ctrlLabel.Name = "lblFile"
                ctrlLabel.Location = New Point(100, 22)
                ctrlLabel.Size = New Size(PanelWidth - 100, 20)
                ctrlLabel.Font = New Font("Verdana", 6.5, FontStyle.Bold, GraphicsUnit.Point)
                ctrlLabel.ForeColor = Color.Red
                ctrlLabel.Anchor = AnchorStyles.Left Or AnchorStyles.Right
                pnlFile.Controls.AddRange(New Control() {lblMessage, lnkAccept, lnkCancel, ctrlLabel})
            End If

            ' Queued rather than added directly, so the panel is inserted once the current message
            ' on the window's thread is done.
            Me.BeginInvoke(CallAddControlToRichText)
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub AddControlToRichText()
        txtConversation.Controls.Add(pnlFile)
    End Sub

    Private Sub lnkAcceptFile_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        ' Clearing removes every control embedded in the conversation box, including the panel.
        txtConversation.Controls.Clear()
        txtMessages.Focus()
        If _bNewConference Then
            ' Accepting first broadcasts ACF to an empty destination, so current members add this
            ' host. It then sends CU to the inviter, whose ConferenceUsers replies with RACF
            ' roster entries. Clearing the flag makes later clicks do nothing.
            _LocUniqueId = _sTempUId

            _sOutgoingMessage = "AC" & Udp.SPL & Udp._LocalMachine & Udp.SPL & _
                            Udp._LocalUser & Udp.SPL & "ACF" & Udp.SPL & _LocUniqueId
            Udp.startUDPSend(_sOutgoingMessage, "", True)

            _sOutgoingMessage = "CU" & Udp.SPL & Udp._LocalMachine & Udp.SPL & _
                             Udp._LocalUser & Udp.SPL & _LocUniqueId
            Udp.startUDPSend(_sOutgoingMessage, _sSendMachine, True)
            _bNewConference = False
        End If
    End Sub

    Private Sub lnkCancelFile_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        txtConversation.Controls.Clear()
        If _bNewConference Then
            ' A decline sends DCF only to the inviter. The window then closes, and FormClosing
            ' still broadcasts OC with the adopted id.
            _LocUniqueId = _sTempUId

            _sOutgoingMessage = "AC" & Udp.SPL & Udp._LocalMachine & Udp.SPL & _
                            Udp._LocalUser & Udp.SPL & "DCF" & Udp.SPL & _LocUniqueId
            Udp.startUDPSend(_sOutgoingMessage, _sSendMachine, True)
            Me.Close()
        End If
    End Sub

    Private Sub tsBtnPreset_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnPreset.CheckStateChanged
        ' The preset window is closed here on uncheck as well as in the click handler.
        If tsBtnPreset.CheckState = CheckState.Unchecked Then
            ofrm.Close()
        End If
    End Sub

    Private Sub Conference_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        If tsBtnPreset.CheckState = CheckState.Checked Then
            ' Keeps the preset window just under its toolbar button while the form moves: a form
            ' at (100,200) with the button at left 40 and height 25 puts it at (145,257).
            ofrm.Bounds = New System.Drawing.Rectangle(Me.Location.X + TsFormat.Items("tsBtnPreset").Bounds.Left + 5, _
                                                        Me.Location.Y + TsFormat.Items("tsBtnPreset").Bounds.Height + 32, ofrm.Width, ofrm.Height)
        End If
    End Sub

    Private Sub tsBtnPreset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnPreset.Click
        Try
            If tsBtnPreset.CheckState = CheckState.Checked Then
                ofrm = New FrmPreset(Me)
                ' Uses the same placement as the move handler, so both agree on where the preset
                ' window sits.
                ofrm.Bounds = New System.Drawing.Rectangle(Me.Location.X + CType(sender, ToolStripButton).Bounds.Left + 5, _
                                                            Me.Location.Y + TsFormat.Items("tsBtnPreset").Height + 32, ofrm.Width, ofrm.Height)
                ofrm.Show()
                ofrm.Activate()
            Else
                ofrm.Close()
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub txtConversation_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConversation.GotFocus
        ' An empty conversation box passes focus on to the input box.
        If txtConversation.TextLength = 0 Then
            txtMessages.Focus()
        End If
    End Sub

    Private Sub OnItemClicked(ByVal sender As Object, ByVal e As ImageListPopupEventArgs)
        Try
            ' The emoticon is put on the clipboard and pasted into the input. The clipboard is
            ' then cleared, so anything it held before is lost.
            Clipboard.SetDataObject(XMLWriter.imageList.Images(e.SelectedItem), True)
            txtMessages.Paste()
            Clipboard.Clear()
            btnEmoticon.CheckState = CheckState.Unchecked
            txtMessages.Focus()
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnEmoticon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEmoticon.Click
        Dim pntLocation As Point
        Try
            If btnEmoticon.Enabled = False Then
                Exit Sub
            End If
            If btnEmoticon.CheckState = CheckState.Checked Then
                ' The point just below the emoticon button is converted to screen coordinates
                ' before the popup is shown there.
                pntLocation = Me.PointToScreen(New Point(btnEmoticon.Bounds.Left, btnEmoticon.Bounds.Bottom + 33))
                ilp.Show(pntLocation.X, pntLocation.Y)
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub ShowError(ByVal sError As String, ByVal Msgstyle As MsgBoxStyle)
        ' Errors are shown to the user and also logged under the "CFSE" tag.
        MsgBox(sError, Msgstyle)
        XMLWriter.WriteToLogFile(Udp._LocalUser, "", FormatDateTime(Now, DateFormat.GeneralDate), sError, "CFSE")
    End Sub

    Private Sub txtConversation_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles txtConversation.LinkClicked
        OpenLink(e.LinkText)
    End Sub

    Private Sub txtMessages_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles txtMessages.LinkClicked
        OpenLink(e.LinkText)
    End Sub

    Private Sub OpenLink(ByVal LinkText As String)
        Dim Target As Uri = Nothing
        If String.IsNullOrEmpty(LinkText) Then
            Exit Sub
        End If
        If Not Uri.TryCreate(LinkText, UriKind.Absolute, Target) AndAlso _
           LinkText.StartsWith("www.", StringComparison.OrdinalIgnoreCase) Then
            Uri.TryCreate(Uri.UriSchemeHttp & Uri.SchemeDelimiter & LinkText, UriKind.Absolute, Target)
        End If
        ' Only http, https, ftp and mailto targets are handed to the shell; every other scheme,
        ' and anything that did not parse, is ignored.
        If Not IsNothing(Target) AndAlso _
           (Target.Scheme = Uri.UriSchemeHttp OrElse Target.Scheme = Uri.UriSchemeHttps OrElse _
            Target.Scheme = Uri.UriSchemeFtp OrElse Target.Scheme = Uri.UriSchemeMailto) Then
            Process.Start(Target.AbsoluteUri)
        End If
    End Sub
End Class
