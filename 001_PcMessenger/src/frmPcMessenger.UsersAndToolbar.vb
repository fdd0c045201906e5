' Handles the main window's shortcut keys, tracks which remote hosts are logged in, opens chat and
' conference windows, and runs the toolbar commands. Login adds the host to _CollUser and to
' lvConnected, counts it against the license, logs it and answers with _sLoginMessage over UDP,
' and UserLogOut undoes each of those steps. An incoming message goes to an open Chat form whose
' id pair matches; otherwise LogUser starts a new chat on its own STA thread with its own message
' loop, as JoinConference does for conferences. The toolbar handlers run on CheckedChanged and
' clear Checked straight away, so each button acts as a push button. Quick reply quotes the
' selected message in RTF and sends it by TCP or UDP depending on its size.
Imports System.Threading
Imports System.Text
Imports System.Net.Sockets
Imports System.Xml
Imports Microsoft.Win32
Imports System.Text.Encoding
Imports System.IO
Imports System.IO.Stream
Imports eWebSDKLib

Partial Public Class frmPcMessenger
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Alt combinations call the same handlers the toolbar uses, passing Nothing for sender and
    ''' args. F1, Escape and Ctrl+L are tested separately from Alt.
    ''' </summary>
    Private Sub frmPcMessenger_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        With Me
            If e.Alt Then
                Select Case e.KeyCode
                    Case Keys.Right
                        tsbtnNext_ButtonClick(Nothing, Nothing)
                    Case Keys.Left
                        tsbtnBack_ButtonClick(Nothing, Nothing)
                    Case Keys.Home
                        tsmFirst_Click(Nothing, Nothing)
                    Case Keys.End
                        tsmLast_Click(Nothing, Nothing)
                    Case Keys.Delete
                        tsbtnDelete_ButtonClick(Nothing, Nothing)
                    Case Keys.Z
                        ' Setting Checked raises the handler through its Handles clause, and that
                        ' run resets Checked to False. The explicit call that follows then takes
                        ' the handler's Exit Sub branch.
                        tsBtnRestore.Checked = True
                        tsBtnRestore_CheckedChanged(Nothing, Nothing)
                    Case Keys.U
                        btnShowUser_Click(Nothing, Nothing)
                    Case Keys.W
                        With _sSentRec
                            ' Alt+W cycles the view R → S → D → R. Any other value of _sSentRec is
                            ' left as it is.
                            Select Case _sSentRec
                                Case "R"
                                    _sSentRec = "S"
                                Case "S"
                                    _sSentRec = "D"
                                Case "D"
                                    _sSentRec = "R"
                            End Select
                        End With
                        ViewMessage(False)
                        ' After the view is redrawn with no selected row, the buttons that act on
                        ' a selected message are disabled.
                        If dgMessages.SelectedRows.Count = 0 Then
                            tsBtnQuick.Enabled = False
                            tsBtnReply.Enabled = False
                            tsbtnDelete.Enabled = False
                            tsbtnBack.Enabled = False
                            tsbtnNext.Enabled = False
                        End If
                    Case Keys.Q
                        ' Alt+Q obeys the enabled state, so it does nothing after Alt+W has
                        ' disabled quick reply.
                        If tsBtnQuick.Enabled Then
                            tsBtnQuick_Click(Nothing, Nothing)
                        End If
                End Select
            End If
            If e.KeyValue = Keys.F1 Then
                Help.SetHelpNavigator(Me, HelpNavigator.TableOfContents)
            End If
            If e.KeyValue = Keys.Escape Then
                Me.Hide()
            End If

            ' Ctrl+L shows the license dialog modally, owned by this form.
            If e.Control = True Then
                If e.KeyCode = Keys.L Then
                    frmLicense.ShowDialog(Me)
                End If
            End If
        End With
    End Sub

#Region "User Messages and Information -------------------------------------------------------------------------------"

    Private Sub LogUser(ByVal sConnRemoteHost As String, ByVal sConnRemoteUser As String, ByVal UniqueId As String, Optional ByVal Message As String = "", Optional ByVal bFile As Boolean = False)

        Try

            ' ParameterizedThreadStart takes a single Object, so the five arguments travel as one
            ' string array. bFile is stored as the text "True" or "False" and converted back when
            ' Chat is constructed.
            Dim sThreadData(0 To 4) As String

            sThreadData(0) = sConnRemoteHost
            sThreadData(1) = sConnRemoteUser
            sThreadData(2) = UniqueId
            sThreadData(3) = Message
            sThreadData(4) = bFile

            Dim oThread As New Threading.Thread(AddressOf OpenChatWindow)
            ' WinForms windows need a single-threaded apartment thread, so the STA state must be
            ' set before Start.
            oThread.SetApartmentState(ApartmentState.STA)
            oThread.Start(sThreadData)

        Catch ToEx As Threading.ThreadAbortException
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' This runs on its own thread with its own message loop, so each chat window has a separate UI
    ''' thread. Application.Run returns only when the chat form closes (under Mono, ExitThread after it
    ''' would end the main window's loop).
    ''' </summary>
    Private Sub OpenChatWindow(ByVal data As Object)
        Try
            Application.EnableVisualStyles()
            ' data is late-bound, so each element goes to the Chat constructor unchanged in
            ' position: host, user, id, message, file flag.
            Application.Run(New Chat(data(0), data(1), data(2), data(3), data(4)))
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Adds a remote host to the connected state once. A repeat login from a host already in
    ''' _CollUser does nothing, so it gets no log line and no UDP reply.
    ''' </summary>
    Private Sub UserLogIn(ByVal RemoteHost As String, ByVal RemoteUser As String, ByVal DefRemoteUser As String)
        Try

            ' Unlicensed users are capped by a strict comparison. With _iLicense = 5, a login
            ' still passes when _iTotUser is 5 and raises it to 6, and the next one is refused.
            If _bLicenseUser = False Then
                If _iTotUser > _iLicense Then Exit Sub
            End If
            If Not _CollUser.Contains(RemoteHost) Then
                _CollUser.Add(New AddValue(RemoteHost, RemoteUser), RemoteHost, Nothing, Nothing)
                ' _iTotUser grows only when a row is actually added, which keeps it in step with
                ' the decrement in UserLogOut.
                If Not lvConnected.Items.ContainsKey(RemoteHost) Then
                    _iTotUser += 1
                    If lvConnected.Items.Count > 0 Then
                        Dim lvItem As ListViewItem
                        ' Finds an existing row whose text matches the user name exactly, not as a
                        ' prefix. This happens when the same user is logged in from a second host.
                        Dim lvFoundItem As ListViewItem = lvConnected.FindItemWithText(RemoteUser, False, 0, False)
                        lvItem = New ListViewItem
                        If lvFoundItem IsNot Nothing Then
                            ' When the name already appears, both rows are renamed with
                            ' XMLWriter.SetUser from the name and that row's host key, so the two
                            ' entries differ. The new row is left unchecked.
                            lvFoundItem.Text = XMLWriter.SetUser(RemoteUser, lvFoundItem.Name)
                            lvItem.Name = RemoteHost
                            lvItem.Text = XMLWriter.SetUser(RemoteUser, RemoteHost)
                            lvItem.Tag = DefRemoteUser
                            lvItem.ImageIndex = 0
                        Else
                            lvItem.Name = RemoteHost
                            lvItem.Text = RemoteUser
                            lvItem.Tag = DefRemoteUser
                            lvItem.Checked = True
                            lvItem.ImageIndex = 0
                        End If
                        lvConnected.Items.Add(lvItem)
                        ' After every add, the column is resized to its header and the list is
                        ' re-sorted.
                        lvConnected.Columns(0).AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
                        lvConnected.Sort()
                    Else
                        Dim lvItem As New ListViewItem
                        lvItem.Name = RemoteHost
                        lvItem.Text = RemoteUser
                        lvItem.Tag = DefRemoteUser
                        lvItem.Checked = True
                        lvItem.ImageIndex = 0
                        lvConnected.Items.Add(lvItem)
                        lvConnected.Columns(0).AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
                        lvConnected.Sort()
                    End If
                End If
                XMLWriter.WriteToLogFile(_LocalUser, RemoteUser, FormatDateTime(Now, DateFormat.GeneralDate), RemoteUser & " has logged in. ", "MAIN")
                ' Answers the newcomer by broadcasting the login message over UDP with an empty
                ' host argument.
                startUDPSend(_sLoginMessage, "", True)
                ' If the Options window is open, its lvUsers list mirrors the connected hosts,
                ' keyed by host.
                Dim objFrmOpt As frmOptions = CType(Application.OpenForms("frmOptions"), frmOptions)
                If IsNothing(objFrmOpt) = False Then
                    If Not objFrmOpt.lvUsers.Items.ContainsKey(RemoteHost) Then
                        objFrmOpt.lvUsers.Items.Add(RemoteHost, RemoteUser, 0)
                    End If
                End If
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Has no Try block, so failures propagate to the caller. The log entry is written even when
    ''' the host was never listed.
    ''' </summary>
    Private Sub UserLogOut(ByVal RemoteHost As String, ByVal RemoteUser As String)

        If Not _CollUser Is Nothing Then
            If _CollUser.Contains(RemoteHost) Then
                _CollUser.Remove(RemoteHost)
            End If
        End If

        ' The counter drops only when a row is really removed, which matches the increment in
        ' UserLogIn.
        If lvConnected.Items.ContainsKey(RemoteHost) Then
            lvConnected.Items.RemoveByKey(RemoteHost)
            lvConnected.Sort()
            _iTotUser -= 1
        End If
        Dim objFrmOpt As frmOptions = CType(Application.OpenForms("frmOptions"), frmOptions)
        If IsNothing(objFrmOpt) = False Then
            If objFrmOpt.lvUsers.Items.ContainsKey(RemoteHost) Then
                objFrmOpt.lvUsers.Items.RemoveByKey(RemoteHost)
            End If
        End If
        XMLWriter.WriteToLogFile(_LocalUser, RemoteUser, FormatDateTime(Now, DateFormat.GeneralDate), RemoteUser & " has logged off. ", "MAIN")
    End Sub

    ''' <summary>
    ''' Routes an incoming chat to an open Chat window if one already belongs to the same two
    ''' parties; otherwise it opens a new one.
    ''' </summary>
    Private Sub UserReceived(ByVal RemoteHost As String, ByVal RemoteUser As String, ByVal Message As String, ByVal UniqueId As String, ByVal bFile As Boolean)
        Try
            Dim frmobj As Form
            Dim frms As FormCollection = Application.OpenForms
            Dim strArrUniqueId(), strArrLocUniqueId() As String
            For Each frmobj In frms
                ' Chat windows are found by form name, compared in upper case, among every open
                ' form.
                If frmobj.Name.ToUpper = "CHAT" Then
                    strArrUniqueId = UniqueId.ToUpper.Split("|")
                    strArrLocUniqueId = CType(frmobj, Chat).LocUniqueId.ToUpper.Split("|")
                    ' Only the first two "|" parts of each id are compared, in either order and
                    ' without regard to case. "A|B|x" matches a chat holding "b|a|y". An id with
                    ' fewer than two parts throws and is reported through ShowError.
                    If (strArrUniqueId(0) = strArrLocUniqueId(0) And strArrUniqueId(1) = strArrLocUniqueId(1)) Or (strArrUniqueId(0) = strArrLocUniqueId(1) And strArrUniqueId(1) = strArrLocUniqueId(0)) Then
                        ' The matched window adopts the newest full id before it is brought
                        ' forward.
                        CType(frmobj, Chat).LocUniqueId = UniqueId
                        ' The chat runs on a thread of its own, and is brought forward there.
                        frmobj.BeginInvoke(New MethodInvoker(Sub()
                                                                 frmobj.Show()
                                                                 frmobj.WindowState = FormWindowState.Normal
                                                                 frmobj.Activate()
                                                                 frmobj.Focus()
                                                             End Sub))
                        Exit Sub
                    End If
                End If
            Next
            Dim stringConn As String = RemoteUser & "\" & RemoteHost
            ' FindStringExact ignores case. While a "user\host" entry remains in lstConnected, a
            ' further message from that peer opens no new window.
            If lstConnected.FindStringExact(stringConn) = -1 Then
                lstConnected.Items.Add(New AddValue(stringConn, stringConn))
                ' Setting Sorted after the add re-sorts the list, including the new entry.
                lstConnected.Sorted = True
                LogUser(RemoteHost, RemoteUser, UniqueId, Message, bFile)
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Friend Sub JoinConference(ByVal RemoteHost As String, ByVal RemoteUser As String, ByVal Message As String, ByVal UniqueId As String)

        Try

            ' Packs the four arguments for the conference thread in the same way LogUser does for
            ' chats.
            Dim sThreadData(0 To 3) As String

            sThreadData(0) = RemoteHost
            sThreadData(1) = RemoteUser
            sThreadData(2) = Message
            sThreadData(3) = UniqueId

            Dim oThread As New Threading.Thread(AddressOf OpenConferenceWindow)
            oThread.SetApartmentState(ApartmentState.STA)
            oThread.Start(sThreadData)

        Catch ToEx As Threading.ThreadAbortException
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    Private Sub OpenConferenceWindow(ByVal data As Object)
        Try
            ' Invite starts this host's own new conference here without an inviter, data(0).
            Application.Run(If(IsNothing(data(0)), New Conference(data(3)), New Conference(data(0), data(1), data(2), data(3))))
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "Menu Commands ----------------------------------------------------------------------------------------------"

    ''' <summary>
    ''' Clearing Checked raises this handler again with Checked False, and that run leaves through
    ''' Exit Sub. The other toolbar handlers follow the same pattern.
    ''' </summary>
    Private Sub tsBtnExit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnExit.CheckedChanged
        If tsBtnExit.Checked Then
            tsBtnExit.Checked = False
            Me.Close()
        Else
            Exit Sub
        End If
    End Sub

    Private Sub tsBtnReply_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnReply.CheckedChanged
        If tsBtnReply.Checked Then
            tsBtnReply.Checked = False
            Try
                ' A reply needs a bound grid, at least one row and a non-empty preview in
                ' rtfGrdMsg.
                If IsNothing(dgMessages.DataSource) = False Then
                    Dim iRowIndx As Integer = dgMessages.CurrentCell.RowIndex
                    If dgMessages.Rows.Count > 0 And rtfGrdMsg.TextLength > 0 Then
                        ' A message still marked unread (RMark "0") is shown as read first.
                        If dgMessages.Item("RMark", iRowIndx).Value = "0" Then
                            ShowUnReadMessage(iRowIndx)
                        End If
                        Dim sRemoteUser As String = dgMessages.Item("User", dgMessages.CurrentRow.Index).Value
                        Dim sRemoteHost As String = dgMessages.Item("RHost", dgMessages.CurrentRow.Index).Value
                        Dim strHost As String = dgMessages.Item("RHost", dgMessages.CurrentRow.Index).Value
                        Dim strSubject As String = dgMessages.Item("Message", dgMessages.CurrentRow.Index).Value
                        ' The reply form gets the sender's host and the message text as its
                        ' subject.
                        Dim frmReply As New SendMessage(strHost, strSubject)
                        frmReply.Show()
                        ' The reply is placed 70 px right of and 5 px above the main window, but
                        ' only when both coordinates are positive. A minimized window reports
                        ' -32000, for example, and keeps the default placement.
                        If Me.Location.X > 0 And Me.Location.Y > 0 Then
                            frmReply.SetBounds(Me.Location.X + 70, Me.Location.Y - 5, frmReply.Width, frmReply.Height)
                        End If
                        frmReply.Activate()
                    Else
                        MsgBox("No message selected, Please select the message to reply.", MsgBoxStyle.Information)
                    End If
                Else
                    MsgBox("No message selected, Please select the message to reply.", MsgBoxStyle.Information)
                End If
            Catch ex As Exception
                ShowError(ex.Message, MsgBoxStyle.Critical)
            End Try
        Else
            Exit Sub
        End If
    End Sub

    Private Sub tsBtnRestore_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnRestore.CheckedChanged
        If tsBtnRestore.Checked Then
            tsBtnRestore.Checked = False
            Try
                ' Nothing happens when there are no deleted messages to bring back.
                If dsDelMessage.Tables(0).Rows.Count = 0 Then
                    Exit Sub
                End If
                With dsDelMessage.Tables(0)
                    ' Restores the last row of the deleted-messages table.
                    Dim dtRow As DataRow = .Rows(.Rows.Count - 1)
                    ' _bRestore is True only while ReplyMessageReceived re-adds the row. Only the
                    ' first character of MType is passed, and an empty MType throws into the
                    ' Catch.
                    _bRestore = True
                    ReplyMessageReceived(dtRow.Item("RHost"), dtRow.Item("User"), dtRow.Item("Message"), dtRow.Item("RMSG"), dtRow.Item("DateAndTime"), dtRow.Item("Attach"), dtRow.Item("MType").ToString.Substring(0, 1))
                    ' The message set is saved to MMESSAGE and its changes accepted before the row
                    ' leaves the deleted set and the grid is redrawn.
                    dsMessage.WriteXml(MMESSAGE)
                    dsMessage.AcceptChanges()
                    dtRow.Delete()
                    DisplayGridMessage(False, "")
                    ' Once the deleted table has no rows, the Restore button is disabled.
                    If .Rows.Count = 0 Then
                        tsBtnRestore.Enabled = False
                    End If
                    _bRestore = False
                End With
            Catch ex As Exception
                ShowError(ex.Message, MsgBoxStyle.Critical)
            End Try
        Else
            Exit Sub
        End If
    End Sub

    Private Sub tsbtnConference_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnConference.CheckedChanged
        If tsbtnConference.Checked Then
            tsbtnConference.Checked = False
            Try
                ' Only one Invite window exists at a time; an open one is activated instead of
                ' creating a second.
                Dim objInvite As Form = Application.OpenForms("Invite")
                If IsNothing(objInvite) Then
                    Dim frmInvite As New Invite
                    frmInvite.Show()
                    frmInvite.Activate()
                Else
                    objInvite.Activate()
                End If

            Catch ex As Exception
                ShowError(ex.Message, MsgBoxStyle.Critical)
            End Try
        Else
            Exit Sub
        End If
    End Sub

    Private Sub tsBtnPrint_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnPrint.CheckedChanged
        ' Unlike the other toolbar handlers, the Try also covers the Checked test.
        Try
            If tsBtnPrint.Checked Then
                tsBtnPrint.Checked = False
                If dgMessages.Rows.Count > 0 Then
                    Dim iRowIndx As Integer = dgMessages.CurrentCell.RowIndex
                    If dgMessages.Item("RMark", iRowIndx).Value = "0" Then
                        ShowUnReadMessage(iRowIndx)
                    End If
                    Dim objfrmPrint As frmPrint = CType(Application.OpenForms("frmPrint"), frmPrint)
                    ' A new print window gets the RMSG text of the current row. If a print window
                    ' is already open, it is only activated and keeps its earlier content.
                    If IsNothing(objfrmPrint) Then
                        objfrmPrint = New frmPrint(dgMessages.Item("RMSG", dgMessages.CurrentCell.RowIndex).Value)
                        objfrmPrint.Show(Me)
                        objfrmPrint.Activate()
                    Else
                        objfrmPrint.Activate()
                    End If
                Else
                    ShowError("No message selected for printing.", MsgBoxStyle.Information)
                End If
            Else
                Exit Sub
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub tsBtnOptions_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnOptions.CheckedChanged
        If tsBtnOptions.Checked Then
            tsBtnOptions.Checked = False

            ' The Options form is a single instance owned by this window, so UserLogIn and
            ' UserLogOut can find it by name.
            Dim objFrmOpt As frmOptions = CType(Application.OpenForms("frmOptions"), frmOptions)
            If IsNothing(objFrmOpt) Then
                objFrmOpt = New frmOptions
                objFrmOpt.Show(Me)
                objFrmOpt.Activate()
            Else
                objFrmOpt.Activate()
            End If
        Else
            Exit Sub
        End If
    End Sub

    Private Sub tsBtnFind_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnFind.CheckedChanged
        If tsBtnFind.Checked Then
            tsBtnFind.Checked = False
            ' Search runs modally; this handler does nothing further with any dialog result.
            Dim frmSearch As New frmSearch
            If frmSearch.ShowDialog(Me) = DialogResult.Cancel Then
                Exit Sub
            End If
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the quick-reply drop-down from Preset.xml on every click. If the file is missing,
    ''' the earlier items stay as they were.
    ''' </summary>
    Private Sub tsBtnQuick_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnQuick.Click
        Try
            Dim strFileName As String = _CUserPath & "\XML\Settings\Preset.xml"
            If File.Exists(strFileName) = False Then
                Exit Sub
            End If
            Dim dsNew As New DataSet
            Dim dvReturn As DataView
            Dim I As Integer
            dsNew.ReadXml(strFileName)
            dvReturn = dsNew.Tables(0).DefaultView
            ' Single quotes are doubled for the DataView filter syntax, so O'Neil becomes
            ' 'O''Neil'. Only the local user's presets are kept, sorted by message text.
            dvReturn.RowFilter = "UserName = '" & Replace(_LocalUser, "'", "''") & "'"
            dvReturn.Sort = "Message asc"
            tsBtnQuick.DropDownItems.Clear()
            ' Item 0 is always the edit entry, tagged "EDIT", followed by a separator and then one
            ' item per non-blank preset. Each preset item shows its plain text and carries its RTF
            ' in Tag.
            tsBtnQuick.DropDownItems.Add("Edit Quick Reply")
            tsBtnQuick.DropDownItems(0).Tag = "EDIT"
            tsBtnQuick.DropDownItems.Add(New ToolStripSeparator)
            If dvReturn.Count > 0 Then
                For I = 0 To dvReturn.Count - 1
                    If Trim(dvReturn.Item(I).Item("Message")).Length <> 0 Then
                        Dim tsmQuick As New ToolStripMenuItem
                        tsmQuick.Text = dvReturn.Item(I).Item("Message")
                        tsmQuick.Tag = dvReturn.Item(I).Item("MessageRtf")
                        tsBtnQuick.DropDownItems.Add(tsmQuick)
                    End If
                Next
            End If
            dsNew = Nothing
            dvReturn = Nothing
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub


    ''' <summary>
    ''' Sends the chosen preset as a reply that quotes the selected message, or opens the preset
    ''' editor for the "EDIT" item.
    ''' </summary>
    Private Sub tsBtnQuick_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles tsBtnQuick.DropDownItemClicked

        Try
            If e.ClickedItem.Tag = "EDIT" Then
                tsmEditQuick_Click()
                Exit Sub
            End If
            Dim sMsg As String = e.ClickedItem.Text
            Dim sMsgRtf As String = e.ClickedItem.Tag
            tsBtnQuick.HideDropDown()
            Dim sUsr As String = ""
            Dim sHost As String = ""
            Dim iRowIndx As Integer
            If IsNothing(dgMessages.DataSource) = False Then
                If dgMessages.Rows.Count > 0 And rtfGrdMsg.TextLength > 0 Then
                    iRowIndx = dgMessages.CurrentCell.RowIndex
                    sUsr = dgMessages.Item("User", dgMessages.CurrentRow.Index).Value
                    sHost = dgMessages.Item("RHost", dgMessages.CurrentRow.Index).Value
                    sMsg = dgMessages.Item("Message", dgMessages.CurrentRow.Index).Value
                Else
                    MsgBox("No message selected, Please select the message to quick reply.", MsgBoxStyle.Information)
                    Exit Sub
                End If
            Else
                MsgBox("No message selected, Please select the message to quick reply.", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' The recipient must be listed under its host key, and that row's user, read through
            ' XMLWriter.GetUser and compared without case, must match the message's sender.
            ' Otherwise the sender is reported offline.
            Dim iItem As Integer = lvConnected.Items.IndexOfKey(sHost.ToUpper)
            If iItem = -1 Then
                MsgBox(sUsr & " appears to be off line, message cannot be sent.", MsgBoxStyle.Information)
                Exit Sub
            ElseIf iItem >= 0 Then
                If XMLWriter.GetUser(lvConnected.Items(iItem).Text).ToUpper <> XMLWriter.GetUser(sUsr).ToUpper Then
                    MsgBox(sUsr & " appears to be off line, message cannot be sent.", MsgBoxStyle.Information)
                    Exit Sub
                End If
            End If

            Dim rtfTxt As New RichTextBox
            rtfTxt.SelectedText = "> "
            Try
                ' Every \par gets "> " after it, so each new paragraph of the quote starts with ">
                ' ". \pard is renamed to \drap for the swap so that it is not altered, then
                ' restored. For example "\par Hi" becomes "\par > Hi".
                rtfTxt.SelectedRtf = rtfGrdMsg.Rtf.Replace("\pard", "\drap").Replace("\par", "\par > ").Replace("\drap", "\pard")
            Catch ex As Exception
                ' If the rewritten RTF is rejected, the quote falls back to plain text with each
                ' line feed replaced by CRLF followed by " > ".
                rtfTxt.SelectedRtf = rtfGrdMsg.Rtf
                Dim strMsg As String = rtfTxt.Text
                rtfTxt.Clear()
                rtfTxt.SelectedText = Trim(Replace(strMsg, vbLf, vbCrLf & " > "))
            End Try
            rtfTxt.SelectAll()
            ' The quoted block is coloured green in the user's font. A line break follows it, and
            ' then the preset's RTF is appended.
            rtfTxt.SelectionColor = Color.Green
            rtfTxt.SelectionFont = New Font(New FontFamily(sFontName), GetFontSize(), FontStyle.Regular)
            rtfTxt.DeselectAll()
            rtfTxt.SelectionStart = rtfTxt.TextLength + 1
            rtfTxt.SelectedText = vbCrLf
            rtfTxt.ScrollToCaret()
            rtfTxt.SelectedRtf = sMsgRtf

            ' The timestamp is UTC in sortable form with no zone suffix.
            Dim sUdt As String = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss")

            Dim sRead As String

            If dgMessages.Item("RMark", iRowIndx).Value = "0" Then
                ShowUnReadMessage(iRowIndx)
            End If

            Dim iRtfBytes As Integer

            sTcpRTFSnd = ""
            sTcpRTFSnd = Trim(rtfTxt.Rtf)
            ' SaveMessageRTF receives the outgoing RTF, and its result is passed to WriteMessage
            ' and to the history log.
            sRead = XMLWriter.SaveMessageRTF(sTcpRTFSnd, False)

            ' The size is counted in UTF-16 bytes, two per character. The limit 57 * 1024 = 58368
            ' bytes is reached at 29184 characters.
            iRtfBytes = System.Text.ASCIIEncoding.Unicode.GetByteCount(sTcpRTFSnd)

            ' At or above the limit, only the plain text is sent over TCP. Below it, a UDP packet
            ' starting with "RM" carries both the plain text and the RTF, with fields joined by
            ' SPL.
            If iRtfBytes >= 57 * 1024 Then
                SendTCPMessage(_LocalMachine & SPL & _LocalUser & SPL & sUdt & SPL & "" & SPL & "R" & SPL & Trim(rtfTxt.Text), sHost, sUsr)
            Else
                startUDPSend("RM" & SPL & _LocalMachine & SPL & _LocalUser _
                & SPL & Trim(rtfTxt.Text) & SPL & sTcpRTFSnd & SPL & sUdt _
                & SPL & "" & SPL & "R", sHost, sUsr)
            End If
            ' The message is saved locally with type "S", meaning sent.
            XMLWriter.WriteMessage(sUsr, sHost, sUdt, rtfTxt.Text, sRead, "", True, "S")
            If UCase(sHost) <> _LocalMachine Then
                Dim dvMessage As DataView = dsMessage.Tables(0).DefaultView
                ' The grid keeps the received filter if it is showing received mail. Otherwise it
                ' switches to sent mail, newest first. It is rebound only when it has no source.
                If dgMessages.Columns("User").HeaderText = "Received From" Then
                    dvMessage.RowFilter = "MType='R'"
                Else
                    dgMessages.Columns("User").HeaderText = "Sent To"
                    dvMessage.RowFilter = "MType='S'"
                    dvMessage.Sort = "DateAndTime Desc"
                End If
                If IsNothing(dgMessages.DataSource) = True Then
                    dgMessages.DataSource = Nothing
                    dgMessages.DataSource = dvMessage
                End If
            End If

            ' The history file is written only when bSentMsg is set.
            If bSentMsg = True Then
                Call XMLWriter.WriteToLogHistoryFile(_LocalUser, sUsr, rtfTxt.Text, sRead, "", "S")
            End If
        Catch ex As Exception
            ' sTcpRTFSnd is cleared on failure so that no outgoing RTF is left behind.
            sTcpRTFSnd = ""
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnShowUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowUser.Click
        ' bUserlist records the new visibility, and ShowHideUserList applies the matching layout.
        lvConnected.Visible = Not lvConnected.Visible
        bUserlist = lvConnected.Visible
        ShowHideUserList(bUserlist)
    End Sub

#End Region

End Class
