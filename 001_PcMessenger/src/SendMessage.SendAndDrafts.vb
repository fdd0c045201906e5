' Sends the typed message and manages drafts and attachments for the message window. The send
' button checks the text and the recipients for the chosen mode (one user, a group, or a
' multi-select). It then calls StartMessageSend once per target machine; that method sends the
' attachments, picks TCP or UDP by the size of the RTF, and records the sent message. A draft is
' saved through XMLWriter as a "D" row and loaded back through the dgDraft panel, which sets
' Udp._DraftmsgID so that a later successful send deletes that row and its RTF file. Attachments
' live in lvAttachment and _sAttachedPaths, while the login and logout handlers keep the recipient
' lists in step with users coming and going.
Imports System.Net.Sockets
Imports System.Text
Imports ImageListPopup
Imports System.Xml
Imports PolarSpellChecker

Partial Public Class SendMessage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' bSend records that a send path finished. Only then is a loaded draft deleted. Every check
    ''' that fails exits before Me.Close, so the typed text and the draft stay in place.
    ''' </summary>
    Private Sub tsbtnSend_Buttonclick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnSend.ButtonClick
        Dim bSend As Boolean = False
        Try
            'If rich textbox has no text, give Information message and exit sub
            If _bAttachment = False Then
                If (txtMessages.TextLength = 0) Then
                    MsgBox("Please enter message.", MsgBoxStyle.Information)
                    txtMessages.Focus()
                    Exit Sub
                End If
            End If

            ' In single-user mode the combo's text is the user name and its SelectedValue is the
            ' host, since FillUserDropDown binds DisplayMember "User" and ValueMember "Host".
            If rdoUser.Checked = True Then
                If tscboUsers.SelectedIndex = -1 Then
                    MsgBox("No user selected, please select the user.", MsgBoxStyle.Information)
                    Exit Sub
                Else
                    ' Each attachment's list name is written into the text box on its own line
                    ' after the existing text. Both the plain text and the RTF that
                    ' StartMessageSend reads then list the files.
                    For i As Integer = 0 To lvAttachment.Items.Count - 1
                        If txtMessages.TextLength <> 0 Then
                            txtMessages.SelectionStart = txtMessages.TextLength + 1
                            txtMessages.SelectedText = vbCrLf
                            txtMessages.ScrollToCaret()
                        End If
                        txtMessages.SelectedText = "Attachment File : " & lvAttachment.Items(i).Name
                        txtMessages.SelectedText = vbCrLf
                        txtMessages.ScrollToCaret()
                    Next

                    Try
                        sslblsndMsg.Text = "  Sending Message to " & tscboUsers.ComboBox.Text & " ... "
                        System.Windows.Forms.Application.DoEvents()
                        ' StartMessageSend rethrows any error, so a failure lands in the catch
                        ' below and the window is not closed.
                        Call StartMessageSend(tscboUsers.ComboBox.Text, tscboUsers.ComboBox.SelectedValue)
                        bSend = True
                    Catch ex As Exception
                        ' The window stays open with the message, as after a failed group send.
                        ShowError(ex.Message, MsgBoxStyle.Critical)
                        Exit Sub
                    End Try

                End If
            ElseIf rdoGroup.Checked Then
                ' Group mode checks only that the combo has entries. Its SelectedValue comes from
                ' the GUser column (see FillGroupDropDown) and is parsed below in the same "|"-
                ' and "\"-separated form as the multi-select list.
                If Me.tscboUsers.Items.Count = 0 Then
                    MsgBox("No group selected, please select the group.", MsgBoxStyle.Information)
                    Exit Sub
                Else
                    _sSelectedRecipients = Me.tscboUsers.ComboBox.SelectedValue
                End If
            ElseIf rdoMulti.Checked Then
                ' Multi mode rebuilds the recipient string from scratch, so ticks from an earlier
                ' attempt do not add up.
                _sSelectedRecipients = ""
                ' The ticks of a still open frmMulti are taken as its closing would hand them back.
                Dim omulti As frmMulti = Application.OpenForms("frmMulti")
                If Not IsNothing(omulti) Then AddListValue(omulti.lvGroups.Items, omulti.lvUsers.Items)
                For Each item As ListViewItem In lvUHidden.CheckedItems
                    ' lvUHidden items are keyed by host (see UserLogIn), so each checked user
                    ' becomes "user\host|", for example "bob\PC7|". A checked group adds only its
                    ' name followed by "|".
                    _sSelectedRecipients &= XMLWriter.GetUser(item.Text) & "\" & item.Name & "|"
                Next
                For Each item As ListViewItem In Me.lvGHidden.CheckedItems
                    _sSelectedRecipients &= item.Name & "|"
                Next
                ' An empty string here means no user or group was ticked.
                If _sSelectedRecipients.Length = 0 Then
                    MsgBox("Please select user(s) or group(s) to send message.", MsgBoxStyle.Information)
                    Exit Sub
                End If

                bSend = True
            End If

            ' Group and multi sends share this path. The attachment lines are added once, before
            ' the loop, so every recipient gets the same text.
            If rdoUser.Checked = False Then
                For i As Integer = 0 To lvAttachment.Items.Count - 1
                    If txtMessages.TextLength <> 0 Then
                        txtMessages.SelectionStart = txtMessages.TextLength + 1
                        txtMessages.SelectedText = vbCrLf
                        txtMessages.ScrollToCaret()
                    End If
                    txtMessages.SelectedText = "Attachment File : " & lvAttachment.Items(i).Name
                    txtMessages.SelectedText = vbCrLf
                    txtMessages.ScrollToCaret()
                Next

                Dim arrSlctMach() As String
                ' RemoveEmptyEntries drops the empty piece after the trailing "|". For example,
                ' "bob\PC7|amy\PC9|" gives two entries.
                arrSlctMach = _sSelectedRecipients.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)

                Dim sMac As String = ""
                Dim strException As String = ""
                Dim arrSentMachines As New ArrayList
                Dim sBuffer As String = ""
                For Each s1 As String In arrSlctMach
                    sMac = s1
                    If sMac.Length <> 0 Then
                        ' An entry with exactly one "\" splits into user and host, so "bob\PC7"
                        ' gives user "bob" and host "PC7". Any other entry is taken whole as the
                        ' host, with an empty user.
                        Dim arrSplMach() As String = sMac.Split("\"c)
                        Dim sRemoteMachine As String = ""
                        Dim sRemoteUser As String = ""
                        If arrSplMach.Length = 2 Then
                            sRemoteUser = arrSplMach(0)
                            sRemoteMachine = arrSplMach(1)
                        Else
                            sRemoteMachine = sMac
                        End If

                        ' A recipient is sent to only if Udp._CollUser holds its host as a key and
                        ' the stored host and user match, ignoring case. Otherwise only its user
                        ' name is added to the failure list, with no reason given.
                        If Udp._CollUser.Contains(sRemoteMachine) Then
                            Dim oAddValue As AddValue
                            oAddValue = CType(Udp._CollUser(sRemoteMachine), AddValue)
                            If UCase(oAddValue.RemoteHost) = UCase(sRemoteMachine) And UCase(oAddValue.RemoteUser) = UCase(sRemoteUser) Then
                                ' arrSentMachines makes sure each machine gets only one copy per send.
                                ' For example, "bob\PC7|bob\PC7|" sends once.
                                If arrSentMachines.Contains(sRemoteMachine) = False Then
                                    ' _iFileCount rises once for each distinct machine tried,
                                    ' whether or not the send then succeeds.
                                    _iFileCount += 1
                                    Try
                                        sslblsndMsg.Text = "  Sending Message to " & sRemoteUser & " ... "
                                        System.Windows.Forms.Application.DoEvents()
                                        Call StartMessageSend(sRemoteUser, sRemoteMachine)

                                    Catch ex As Exception
                                        ' A failed send does not stop the loop. Its error joins
                                        ' the list, and the machine is still marked as done below.
                                        strException &= vbCrLf & sRemoteUser & " : " & ex.Message

                                    End Try
                                    arrSentMachines.Add(sRemoteMachine)
                                End If
                            Else
                                strException &= vbCrLf & sRemoteUser
                            End If
                        Else
                            strException &= vbCrLf & sRemoteUser
                        End If
                    End If

                Next
                ' Any failure shows one box with a line per failed recipient and returns. The
                ' window stays open and the draft is not deleted, even if other recipients were
                ' reached.
                If strException <> "" Then
                    MsgBox("Message cannot be sent to : " & strException, MsgBoxStyle.Information)
                    Exit Sub
                Else
                    bSend = True
                End If
            End If

            ' Udp._DraftmsgID is a row index into the message table and is 0 or more only while a
            ' loaded draft is being edited. RMSG holds the draft's RTF path relative to the
            ' startup folder.
            If bSend = True And Udp._DraftmsgID >= 0 Then   ''delete drafts msg after send.
                If System.IO.File.Exists(Application.StartupPath & dsMessage.Tables(0).Rows(Udp._DraftmsgID).Item("RMSG")) Then
                    System.IO.File.Delete(Application.StartupPath & dsMessage.Tables(0).Rows(Udp._DraftmsgID).Item("RMSG"))
                End If
                Udp.dsMessage.Tables(0).Rows(Udp._DraftmsgID).Delete()
                ' AcceptChanges removes the deleted row from the table, so the indexes of the rows
                ' after it shift down by one. The file is written so the draft stays gone after a
                ' restart.
                Udp.dsMessage.AcceptChanges()
                Udp.dsMessage.WriteXml(XMLWriter.MMESSAGE)
            End If
            ' The shared RTF buffer and the text box are cleared before the close, so nothing from
            ' this message is left behind.
            UploadFile.sTcpRTFSnd = ""
            txtMessages.Clear()
            Application.DoEvents()

            Me.Close()
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' The menu entry runs exactly the same send logic as the toolbar button.
    ''' </summary>
    Private Sub tsmNewMsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmNewMsg.Click
        tsbtnSend_Buttonclick(sender, e)
    End Sub

#Region " Draft "
    ''' <summary>
    ''' Saves the RTF in the draft folder and a "D" row with the chosen recipient, the text and the
    ''' attachment paths (_sAttachedPaths). The window stays open.
    ''' </summary>
    Private Sub tsbtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnSave.Click
        Try
            ' The send time is passed empty for a draft, and XMLWriter.SaveDraft's result is
            ' stored as the RTF reference. _sAttachedPaths keeps its leading "|", which
            ' btnOK_Click drops again by splitting with RemoveEmptyEntries.
            Call XMLWriter.WriteMessage(tscboUsers.ComboBox.Text, tscboUsers.ComboBox.SelectedValue, "", txtMessages.Text, XMLWriter.SaveDraft(txtMessages.Rtf), _sAttachedPaths, False, "D")
            sslblsndMsg.Text = "  Message saved to the Draft Folder"
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the "D" rows of the message table in dgDraft, in table order, as frmPcMessenger does.
    ''' </summary>
    Private Sub tsmDraft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmDraft.Click
        ' The grid is rebuilt on every open, so drafts saved or deleted since the last open show
        ' up. The columns are added in the order Message, User, RMSG, Attach, RHost, RMark, which
        ' btnOK_Click reads by name.
        dgDraft.Rows.Clear()
        If Udp.dsMessage.Tables.Count > 0 Then
            For Each oRow As DataRow In Udp.dsMessage.Tables(0).Rows
                If oRow("MType").ToString = "D" Then
                    dgDraft.Rows.Add(oRow("Message").ToString, oRow("User").ToString, oRow("RMSG").ToString, oRow("Attach").ToString, oRow("RHost").ToString, oRow("RMark").ToString)
                End If
            Next
        End If
        ' When there are no drafts, the box is shown and nothing is disabled.
        If dgDraft.Rows.Count = 0 Then
            MsgBox("There is no Saved draft....", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' The toolbar and the text box stay disabled while the draft panel is open. btnClose_Click
        ' turns them back on.
        TsMessage.Enabled = False
        txtMessages.Enabled = False
        gbDraft.Visible = True
        dgDraft.Focus()
    End Sub

    ''' <summary>
    ''' Puts the selected draft into the message: its RTF file, its recipient and its attachments.
    ''' _DraftmsgID becomes the draft's row in the message table, so that sending deletes it.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If IsNothing(dgDraft.CurrentRow) Then Exit Sub
            ' The grid index counts only "D" rows, so it goes through Udp.GetDraftRow to get the
            ' table row index that the send code later deletes. For example, with rows typed R, D,
            ' S, D, the second draft is grid row 1 but table row 3.
            Udp._DraftmsgID = Udp.GetDraftRow(dgDraft.CurrentRow.Index)
            Dim sFile As String = XMLWriter._StartupPath & dgDraft.CurrentRow.Cells("RMSG").Value
            If System.IO.File.Exists(sFile) Then
                txtMessages.LoadFile(sFile)
            Else
                ' If the RTF file is gone, only the stored plain text is loaded and the formatting
                ' is lost.
                txtMessages.Text = dgDraft.CurrentRow.Cells("Message").Value
            End If
            ' The recipient's host is preselected when the user list is refilled.
            _sNewSelected = dgDraft.CurrentRow.Cells("RHost").Value
            lblUser_Click(Nothing, Nothing)
            ' Paths whose files no longer exist are skipped, because ShowAttachment returns False
            ' for them. Attachments already on the message are kept, and the draft's paths are
            ' added after them.
            For Each sPath As String In dgDraft.CurrentRow.Cells("Attach").Value.ToString.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)
                If ShowAttachment(sPath) Then
                    _sAttachedPaths = _sAttachedPaths & "|" & sPath
                    _bAttachment = True
                End If
            Next
            ' Closing the panel re-enables the toolbar and the text box and returns focus to the
            ' message.
            btnClose_Click(Nothing, Nothing)
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        gbDraft.Visible = False
        TsMessage.Enabled = True
        txtMessages.Enabled = True
        txtMessages.Focus()
    End Sub

    Private Sub dgDraft_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDraft.DoubleClick
        btnOK_Click(sender, e)
    End Sub

    Private Sub dgDraft_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDraft.KeyDown
        'Escape --> close the draft
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            btnClose_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub dgDraft_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgDraft.KeyPress
        ' Chr(13) is the Enter key, so Enter loads the selected draft, just as a double-click
        ' does.
        If e.KeyChar = Chr(13) Then
            btnOK_Click(Nothing, Nothing)
        End If
    End Sub
#End Region

    Private Sub tsbtnSendFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnSendFile.Click
        Dim ofd As New OpenFileDialog
        Try
            ' Cancelling the dialog leaves _sPath, the attachment list and _sAttachedPaths
            ' unchanged.
            If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                _sPath = ofd.FileName
                _sFilename = _sPath.Substring(_sPath.LastIndexOf("\") + 1)
                ' Each attached path is appended with a leading "|".
                If Me.ShowAttachment(_sPath) Then
                    _sAttachedPaths = _sAttachedPaths & "|" & _sPath
                    _bAttachment = True
                End If
            Else
                Exit Sub
            End If

        Catch se As SocketException
            ShowError(se.ErrorCode & " : " & se.Message, MsgBoxStyle.Critical)
            Exit Sub
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the file exists and a new list item was added. It returns False for a
    ''' missing file or a clashing name, and also after an exception, which is swallowed and leaves
    ''' the default False.
    ''' </summary>
    Public Function ShowAttachment(ByVal sFullFile As String) As Boolean
        Try
            If System.IO.File.Exists(sFullFile) Then
                Dim sExtension, sFileName, sName As String
                Dim icoAssociated As Icon
                Dim itmNew As ListViewItem

                ' Both kinds of slash count as separators. With neither present, LastIndexOfAny
                ' gives -1 and the whole string is used as the file name.
                sFileName = sFullFile.Substring(sFullFile.LastIndexOfAny("\/".ToCharArray) + 1)
                ' A file name with no dot has an empty extension.
                sExtension = IO.Path.GetExtension(sFileName).TrimStart("."c)
                sName = IO.Path.GetFileNameWithoutExtension(sFileName)

                ' The list name gets "_" plus the current minutes and seconds before its
                ' extension. For example, "report.pdf" attached at 10:42:07 becomes
                ' "report_4207.pdf". This name is what appears in the text and is sent as the
                ' attachment name.
                sFileName = sName & "_" & Now.ToString("mmss") & IO.Path.GetExtension(sFileName)

                ' The same file attached twice within the same second gets the same name and is
                ' refused. Attached in a different second, it is accepted again under a new name.
                If lvAttachment.Items.ContainsKey(sFileName) = True Then
                    MsgBox(sFileName & "  File name is already attached.", MsgBoxStyle.Information, "File Attachment")
                    Return False
                End If

                Me.lvAttachment.BeginUpdate()
                itmNew = New ListViewItem(New String() {sFileName}, 1)
                icoAssociated = SystemIcons.WinLogo

                ' Icons are cached in imgIcons by extension, so only the first file of each
                ' extension supplies the icon.
                If Not Me.imgIcons.Images.ContainsKey(sExtension) Then
                    icoAssociated = Icon.ExtractAssociatedIcon(sFullFile)
                    Me.imgIcons.Images.Add(sExtension, icoAssociated)
                End If
                itmNew.ImageKey = sExtension
                ' Tag keeps the full source path that SendAttachment uploads from, while Name is
                ' the stamped list name.
                itmNew.Tag = sFullFile
                itmNew.Name = sFileName
                lvAttachment.Items.Add(itmNew)
                Me.lvAttachment.EndUpdate()
                ' The text box at the list's own top means the attachment list is not shown yet.
                ' The text box then moves down 27 and shrinks by the list height. RemoveAttachment undoes exactly this
                ' when the list becomes empty, so the two must stay paired.
                If Me.txtMessages.Location.Y = Me.lvAttachment.Top Then
                    Me.txtMessages.Location = New System.Drawing.Point(0, Me.lvAttachment.Top + 27)
                    Me.txtMessages.Size = New System.Drawing.Size(Me.txtMessages.Width, Me.txtMessages.Height - Me.lvAttachment.Height)
                End If
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' The second FileContextMenu item is disabled on every mouse-up and enabled again only on a
    ''' right-click while at least one attachment is selected. The item under the pointer is
    ''' selected first, so a right-click on it counts.
    ''' </summary>
    Private Sub lvAttachment_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvAttachment.MouseUp
        Me.FileContextMenu.Items(1).Enabled = False
        Dim lItem As ListViewItem = Me.lvAttachment.GetItemAt(e.X, e.Y)
        If (Not lItem Is Nothing) Then
            lItem.Selected = True
        End If
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso Me.lvAttachment.SelectedItems.Count() <> 0 Then
            Me.FileContextMenu.Items(1).Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' When the last item goes, the text box is restored to the list's top and regains the list
    ''' height, undoing ShowAttachment. Clearing _bAttachment means a later send needs text again.
    ''' </summary>
    Private Sub RemoveAttachment()
        If lvAttachment.Items.Count > 0 Then
            Dim litem As ListViewItem
            If lvAttachment.SelectedItems.Count() <> 0 Then
                For Each litem In lvAttachment.SelectedItems
                    lvAttachment.Items.Remove(litem)
                    If Me.lvAttachment.Items.Count = 0 Then
                        Me.txtMessages.Location = New System.Drawing.Point(0, Me.lvAttachment.Top)
                        Me.txtMessages.Size = New System.Drawing.Size(Me.txtMessages.Width, Me.txtMessages.Height + Me.lvAttachment.Height)
                    End If

                Next
                litem = Nothing
            End If
        End If
        If (Me.lvAttachment.Items.Count <= 0) Then
            _bAttachment = False
        End If
    End Sub


#Region " Add New Message to db. "

    ''' <summary>
    ''' The steps run in this order: copy the RTF into the shared UploadFile.sTcpRTFSnd, send the
    ''' attachments, save the RTF locally, send the message, record it, then refresh the main
    ''' window. Any error is rethrown to the send button handler.
    ''' </summary>
    Private Sub StartMessageSend(ByVal sRemoteUser As String, ByVal sRemoteMachine As String)
        Try
            ' The UTC time is taken once, and the same value goes into the message and into the
            ' stored sent record.
            Dim sSendTime As String = DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss")
            Dim sAttchment As String
            UploadFile.sTcpRTFSnd = ""
            UploadFile.sTcpRTFSnd = txtMessages.Rtf

            Dim sRtfFile As String
            sAttchment = "" : sRtfFile = ""
            If _bAttachment = True Then
                ' Attachments go out before the message. If one fails, SendAttachment rethrows and
                ' this recipient gets no message.
                sAttchment = SendAttachment(sRemoteMachine, sRemoteUser)
            End If
            sRtfFile = XMLWriter.SaveMessageRTF(UploadFile.sTcpRTFSnd, False)

            ' The RTF is measured as UTF-16 bytes, so 57344 bytes is 28672 characters. An RTF of
            ' 30000 characters (60000 bytes) goes by TCP without the RTF in its text. A smaller
            ' one goes in one UDP packet that starts with "RM" and carries the RTF inline. The two
            ' formats order their fields differently.
            If Encoding.Unicode.GetByteCount(UploadFile.sTcpRTFSnd) >= 57344 Then
                UploadFile.SendTCPMessage(_LocalMachine & SPL & _LocalUser & SPL & sSendTime & SPL & IIf(_bAttachment = True, sAttchment, "") & SPL & "R" & SPL & txtMessages.Text, sRemoteMachine, sRemoteUser)
            Else
                startUDPSend("RM" & SPL & _LocalMachine & SPL & _LocalUser & SPL & txtMessages.Text & SPL & UploadFile.sTcpRTFSnd & SPL & sSendTime & SPL & IIf(_bAttachment = True, sAttchment, "") & SPL & "R", sRemoteMachine, sRemoteUser)
            End If
            ' The shared buffer stays set until after either send call returns, and is only then
            ' cleared.
            UploadFile.sTcpRTFSnd = ""

            'Write Message detail to xml file
            Call XMLWriter.WriteMessage(sRemoteUser, sRemoteMachine, sSendTime, txtMessages.Text, sRtfFile, "", True, "S")

            ' The main window's grid is refreshed only for sends to another machine. If the grid
            ' is showing received messages it keeps its "R" filter. Otherwise it is switched to
            ' sent messages, newest first.
            If sRemoteMachine.ToUpper <> _LocalMachine.ToUpper Then
                Dim pobjfrmPcMessenger As frmPcMessenger = CType(Application.OpenForms.Item("frmPcMessenger"), frmPcMessenger)
                If Not IsNothing(pobjfrmPcMessenger) Then
                    Dim dv As DataView = Udp.dsMessage.Tables(0).DefaultView
                    If pobjfrmPcMessenger.dgMessages.Columns("User").HeaderText = "Received From" Then
                        dv.RowFilter = ("MType='R'")
                    Else
                        pobjfrmPcMessenger.dgMessages.Columns("User").HeaderText = "Sent To"
                        dv.RowFilter = "MType='S'"
                        dv.Sort = "DateAndTime Desc"
                    End If

                    ' The view is bound only when the grid has no source yet. A grid that is
                    ' already bound picks up the new filter through the shared DefaultView.
                    If (pobjfrmPcMessenger.dgMessages.DataSource Is Nothing) Then
                        pobjfrmPcMessenger.dgMessages.DataSource = Nothing
                        pobjfrmPcMessenger.dgMessages.DataSource = dv
                    End If
                End If
            End If

            ' The history log is written only while bSentMsg is True.
            If bSentMsg = True Then
                Call XMLWriter.WriteToLogHistoryFile(_LocalUser, sRemoteUser, txtMessages.Text, sRtfFile, "", "S")
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' For each attachment, the parameters are the host, the full source path (Tag), the user and
    ''' the stamped name. The result is the names joined with a trailing "|", such as
    ''' "a_0102.txt|b_0102.pdf|". The first failed file ends the loop, so later files are not sent.
    ''' </summary>
    Private Function SendAttachment(ByVal sRemoteMachine As String, ByVal sRemoteUser As String) As String
        'Send attachment over the lan.
        Dim iAttachment As Integer
        Dim sFileNames As String = ""
        For iAttachment = 0 To Me.lvAttachment.Items.Count - 1
            sFileNames = sFileNames & Me.lvAttachment.Items(iAttachment).Name & "|"
            Dim arrParam(3) As String
            arrParam(0) = sRemoteMachine
            arrParam(1) = Me.lvAttachment.Items(iAttachment).Tag
            arrParam(2) = sRemoteUser
            arrParam(3) = Me.lvAttachment.Items(iAttachment).Name
            Try
                UploadFile.SendMesFile(arrParam)
            Catch ex As Exception
                Throw ex
            End Try

        Next iAttachment

        Return sFileNames
    End Function

#End Region

#Region " User Login/Logout "

    ' Both handlers are raised on the listener thread, and run again on the window's own thread.

    Private Sub UserLogIn(ByVal RemoteHost As String, ByVal RemoteUser As String, ByVal DefRemoteUser As String)
        Try
            If InvokeRequired Then
                BeginInvoke(New Action(Of String, String, String)(AddressOf UserLogIn), RemoteHost, RemoteUser, DefRemoteUser)
                Return
            End If
            ' In user mode the combo is refilled only when the new user's name is not yet listed.
            ' The host selected before the refill is then put back, and an empty one becomes no
            ' selection.
            If Me.rdoUser.Checked = True Then
                Try
                    If tscboUsers.FindStringExact(RemoteUser) < 0 Then
                        Dim sVal As String = ""
                        sVal = Me.tscboUsers.ComboBox.SelectedValue
                        Call FillUserDropDown()
                        If Len(sVal) = 0 Then
                            tscboUsers.ComboBox.SelectedIndex = -1
                        Else
                            Me.tscboUsers.ComboBox.SelectedValue = sVal
                        End If
                    End If
                Catch ex As Exception
                End Try
            End If

            ' lvUHidden is keyed by host, with the user as its text, and is the list the
            ' multi-select send reads. A second login from a known host keeps the first entry
            ' unchanged.
            If Me.lvUHidden.Items.ContainsKey(RemoteHost) = False Then
                Me.lvUHidden.Items.Add(RemoteHost, RemoteUser, 0)
            End If

            ' An open frmMulti gets the same new user, so its list matches lvUHidden.
            Dim pobjfrmMulti As frmMulti = CType(Application.OpenForms.Item("frmMulti"), frmMulti)
            If Not IsNothing(pobjfrmMulti) Then
                If pobjfrmMulti.lvUsers.Items.ContainsKey(RemoteHost) = False Then
                    pobjfrmMulti.lvUsers.Items.Add(RemoteHost, RemoteUser, 0)
                End If
            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub UserLogOut(ByVal RemoteHost As String, ByVal RemoteUser As String)
        Try
            If InvokeRequired Then
                BeginInvoke(New Action(Of String, String)(AddressOf UserLogOut), RemoteHost, RemoteUser)
                Return
            End If
            ' Unlike login, a logout always refills the user combo in user mode, then restores the
            ' previous selection in the same way.
            If Me.rdoUser.Checked = True Then
                Try
                    Dim sVal As String = ""
                    sVal = Me.tscboUsers.ComboBox.SelectedValue
                    Call FillUserDropDown()
                    If Len(sVal) = 0 Then
                        tscboUsers.ComboBox.SelectedIndex = -1
                    Else
                        Me.tscboUsers.ComboBox.SelectedValue = sVal
                    End If
                Catch ex As Exception
                End Try
            End If

            ' Users are removed by host from the hidden list and from frmMulti, but from
            ' frmSelected by user name, because that list holds names.
            If Me.lvUHidden.Items.ContainsKey(RemoteHost) = True Then
                Me.lvUHidden.Items.RemoveByKey(RemoteHost)
            End If
            Dim pobjfrmMulti As frmMulti = CType(Application.OpenForms.Item("frmMulti"), frmMulti)
            If Not IsNothing(pobjfrmMulti) Then
                If pobjfrmMulti.lvUsers.Items.ContainsKey(RemoteHost) = True Then
                    pobjfrmMulti.lvUsers.Items.RemoveByKey(RemoteHost)
                End If
            End If

            Dim pobjfrmSelected As frmSelected = CType(Application.OpenForms.Item("frmSelected"), frmSelected)
            If Not IsNothing(pobjfrmSelected) Then
                If pobjfrmSelected.lstRecipients.Items.Contains(RemoteUser) = True Then
                    pobjfrmSelected.lstRecipients.Items.Remove(RemoteUser)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region " Recepient combobox fill "
    ''' <summary>
    ''' The combo is bound to XMLWriter.FillUser, showing users and returning hosts. A non-empty
    ''' _sNewSelected preselects that host. Errors are swallowed, which leaves the combo as it was.
    ''' </summary>
    Private Sub FillUserDropDown()
        Try
            Me.tscboUsers.ComboBox.DataSource = XMLWriter.FillUser
            Me.tscboUsers.ComboBox.DisplayMember = "User"
            Me.tscboUsers.ComboBox.ValueMember = "Host"
            If _sNewSelected.Trim.Length <> 0 Then
                Me.tscboUsers.ComboBox.SelectedValue = _sNewSelected
            Else
                Me.tscboUsers.SelectedIndex = -1
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' The combo is bound to groups, and its value is the GUser member list parsed by the send
    ''' code. The recipients button is turned off because the side list is used only in multi mode.
    ''' </summary>
    Public Sub FillGroupDropDown()
        Try
            Me.tscboUsers.ComboBox.DataSource = XMLWriter.FillGroup
            Me.tscboUsers.ComboBox.DisplayMember = "Group"
            Me.tscboUsers.ComboBox.ValueMember = "GUser"
            Me.tscboUsers.ComboBox.Focus()
            Me.TsbtnRecipients.Enabled = False
            Me.TsbtnRecipients.CheckState = CheckState.Unchecked
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub
#End Region

#Region "Show Preset toolbox"

    ''' <summary>
    ''' Keeps the floating windows docked as the form moves: the preset box under its button, the
    ''' selected-recipients list to the left at full height, and frmMulti under rdoMulti. These
    ''' formulas repeat those in tsBtnPreset_Click, TsbtnRecipients_Click and rdoMulti_Click, so a
    ''' change to one must be made to all.
    ''' </summary>
    Private Sub SendMessage_Move(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Move
        If Me.tsBtnPreset.CheckState = CheckState.Checked Then
            Me.ofrm.Bounds = New Rectangle(Me.Location.X + (Me.TsFormat.Items("tsBtnPreset").Bounds.Left) + 5, Me.Location.Y + Me.TsMessage.Height + Me.TsFormat.Height + 25, Me.ofrm.Width, Me.ofrm.Height)
        End If
        If Me.TsbtnRecipients.CheckState = CheckState.Checked Then
            Me.ofrmSelected.SetBounds(Me.Location.X - ofrmSelected.Width, Me.Location.Y, ofrmSelected.Width, Me.Height)
        End If
        If Me.rdoMulti.Checked = True Then
            Dim omultiform As frmMulti = CType(Application.OpenForms.Item("frmMulti"), frmMulti)
            If Not IsNothing(omultiform) Then
                omultiform.SetBounds(Me.Location.X + Me.rdoMulti.Left, Me.Location.Y + 5 + Me.TsMessage.Height + 25, omultiform.Width, omultiform.Height)
            End If
        End If
    End Sub
#End Region

#Region " Set Forecolor and Fontname,Fontsize,Fontstyle "

#Region " Format "

    Private Sub tsBtnPreset_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnPreset.CheckStateChanged
        ' Unchecking the button by any means closes the preset window.
        If Me.tsBtnPreset.CheckState = CheckState.Unchecked Then
            ofrm.Close()
        End If
    End Sub
    Private Sub tsBtnPreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnPreset.Click
        Try
            If Me.tsBtnPreset.CheckState = CheckState.Checked Then
                ' A new FrmPreset is created every time the button is checked, owned by the format
                ' toolbar and placed below the preset button.
                ofrm = New FrmPreset(Me)
                Me.ofrm.Bounds = New Rectangle(Me.Location.X + (Me.TsFormat.Items("tsBtnPreset").Bounds.Left) + 5, Me.Location.Y + Me.TsMessage.Height + Me.TsFormat.Height + 25, Me.ofrm.Width, Me.ofrm.Height)
                ofrm.Show(Me.TsFormat)
                ofrm.Activate()
            Else
                ofrm.Close()
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

#End Region

#Region " Rdo Click "

    Private Sub rdoUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoUser.Click
        ' Switching to single-user mode closes any open frmMulti or frmSelected and turns off the
        ' recipients button. When replying, the reply machine is selected after the refill,
        ' overriding any preselection.
        Dim omultiform As frmMulti = CType(Application.OpenForms.Item("frmMulti"), frmMulti)
        If Not IsNothing(omultiform) Then
            omultiform.Close()
        End If

        Call FillUserDropDown()
        If Me._bReply = True Then
            Me.tscboUsers.ComboBox.SelectedValue = _sReplyMachine
        End If
        Me.TsbtnRecipients.Enabled = False
        Me.TsbtnRecipients.CheckState = CheckState.Unchecked
        Dim oSelectedForm As Form = Application.OpenForms("frmSelected")
        If Not IsNothing(oSelectedForm) Then
            oSelectedForm.Close()
        End If
    End Sub

    Private Sub rdoGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoGroup.Click
        Dim omultiform As Form = Application.OpenForms("frmMulti")
        If Not IsNothing(omultiform) Then
            omultiform.Close()
        End If

        ' Group mode closes any open frmMulti and frmSelected so no multi-select state stays on
        ' screen.
        Call FillGroupDropDown()
        Dim oSelectedForm As Form = Application.OpenForms("frmSelected")
        If Not IsNothing(oSelectedForm) Then
            oSelectedForm.Close()
        End If
    End Sub

    Private Sub rdoMulti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoMulti.Click
        ' An open frmMulti is only activated, not recreated, so its ticks are kept. Unbinding the
        ' combo clears any user or group choice, leaving the ticked lists as the only recipients.
        Dim omultiform As Form = Application.OpenForms("frmMulti")
        If IsNothing(omultiform) Then
            omultiform = New frmMulti
            omultiform.SetBounds(Me.Location.X + Me.rdoMulti.Left, Me.Location.Y + 5 + Me.TsMessage.Height + 25, omultiform.Width, omultiform.Height)
            omultiform.Show(Me)
            omultiform.Activate()
        Else
            omultiform.Activate()
        End If
        Me.TsbtnRecipients.Enabled = True
        Me.tscboUsers.ComboBox.DataSource = Nothing
    End Sub
#End Region

#Region " tsbtnRecipient Click "
    Private Sub TsbtnRecipients_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbtnRecipients.Click
        ' When checked, frmSelected is created if needed and docked to the left of this window at
        ' its full height. When unchecked, the stored ofrmSelected is closed.
        If Me.TsbtnRecipients.CheckState = CheckState.Checked Then
            Dim oSelectedForm As Form = Application.OpenForms("frmSelected")
            If IsNothing(oSelectedForm) Then
                ofrmSelected = New frmSelected
                ofrmSelected.SetBounds(Me.Location.X - ofrmSelected.Width, Me.Location.Y, ofrmSelected.Width, Me.Height)
                ofrmSelected.Show(Me)
                ofrmSelected.Activate()
                Me.TsbtnRecipients.ToolTipText = "Hide recipient list"
            Else
                ofrmSelected.Activate()
                Me.TsbtnRecipients.ToolTipText = "Hide recipient list"
            End If
        Else
            ofrmSelected.Close()
            Me.TsbtnRecipients.ToolTipText = "Show recipient list"
        End If
    End Sub
#End Region

#End Region


End Class
