Imports System.Data.OleDb
Imports System.IO
Partial Public Class frmPcMessenger
    Inherits System.Windows.Forms.Form

    '******************************************************************************
    'CONSTANTS AND VARIABLES THAT APPLY TO frmPcMessenger ONLY
    '******************************************************************************

    '******************************************************************************
    'SHOW OR HIDE USER LIST ON MAIN FORM
    '******************************************************************************
    Private Sub ShowHideUserList(ByVal bVisible As Boolean)
        ' One tooltip for the button, however often the list is shown or hidden.
        Static tool As New ToolTip()
        Dim i As Integer
        'Show user list 
        If bVisible Then
            ' While shown, the split container stops at the left edge of the user list. While
            ' hidden, it runs to the list's right edge and covers the list.
            spltMain.Width = lvConnected.Left
            ' 5 pixels are kept between the label and the button. The button is then placed 3
            ' pixels after the label, so 2 pixels stay free on its right.
            lblChat.Width = lvConnected.Left - btnShowUser.Width - 5
            btnShowUser.Text = ">>"
            tool.SetToolTip(btnShowUser, "Hide Users, Alt-U")
        Else
            'Remove selection on the user list
            For i = 0 To lvConnected.Items.Count - 1
                lvConnected.Items(i).Selected = False
            Next
            spltMain.Width = lvConnected.Right
            lblChat.Width = lvConnected.Right - btnShowUser.Width - 5
            btnShowUser.Text = "<<"
            tool.SetToolTip(btnShowUser, "Show Users, Alt-U")
        End If
        btnShowUser.SetBounds(lblChat.Width + 3, btnShowUser.Location.Y, btnShowUser.Width, btnShowUser.Height)
    End Sub

    '************************************************************************
    'LISTVIEW DOUBLE CLICK
    '************************************************************************
    Private Sub lvConnected_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvConnected.DoubleClick
        Dim sHost, sUser As String
        Dim sKey As String
        Dim tempForm As Form
        Try
            If bLog Then
                'User list is visible and one user is selected 
                If lvConnected.Items.Count > 0 Then
                    If lvConnected.SelectedItems.Count = 1 Then
                        'Get the selected user
                        sUser = Trim(lvConnected.SelectedItems(0).Text)
                        sHost = Trim(lvConnected.SelectedItems(0).Name)
                        sUser = GetUser(sUser)
                        sKey = sUser & "\" & sHost
                        'Add the user to the lstConnected listbox
                        If lstConnected.FindStringExact(sKey) = -1 Then
                            ' Text and value are both the key, so FindStringExact finds it on the
                            ' next double click.
                            lstConnected.Items.Add(New AddValue(sKey, sKey))
                            'Create log file for the user.
                            LogUser(sHost, sUser, _LocalUser & _sLocalHost & "|" & sUser & sHost, "", False)
                        Else
                            'User already exist, make the present form active (in view)
                            Dim forms As FormCollection = Application.OpenForms
                            For Each tempForm In forms
                                If UCase(tempForm.Tag) = UCase(sKey) Then
                                    ' The chat runs on a thread of its own, and is activated there.
                                    tempForm.BeginInvoke(New MethodInvoker(AddressOf tempForm.Activate))
                                End If
                            Next
                        End If
                    End If
                    ' With bLog and users listed, nothing more is done here, even when zero or
                    ' several users are selected.
                    Exit Sub
                End If
            Else
                ' Without bLog, a double click acts as the send button.
                Call tsbtnSend_ButtonClick(Nothing, Nothing)
            End If


        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    '************************************************************************
    '                   DGMESSAGES PROCEDURES
    '************************************************************************
    'MOUSE CLICKS ON DATAGRID COLUMN HEADER
    Private Sub dgMessages_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgMessages.ColumnHeaderMouseClick
        'Mouse click on date, display message
        If e.RowIndex = -1 Then
            ' A single click on a header selects the first row and shows it, if any rows exist.
            If dgMessages.Rows.Count <> 0 Then
                dgMessages.CurrentCell = dgMessages(0, 0)
                DisplayGridMessage(False, "")
            End If
        End If
    End Sub
    ''' <summary>
    ''' A double click on the column 0 header cycles the folders R -&gt; S -&gt; D -&gt; R, changing
    ''' the header text each time. It comes as MouseDoubleClick on a header, which both runtimes
    ''' raise once; Mono never raises ColumnHeaderMouseDoubleClick.
    ''' </summary>
    Private Sub dgMessages_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgMessages.MouseDoubleClick
        Dim hit As DataGridView.HitTestInfo = dgMessages.HitTest(e.X, e.Y)
        'Switch to sent messages
        'Mouse click on date, sort messages
        If hit.ColumnIndex = 0 And hit.Type = DataGridViewHitTestType.ColumnHeader Then
            Try
                'Change column 0 header
                If _sSentRec = "D" Then 'Set the header for received messages.
                    dgMessages.Columns("User").HeaderText = "Received From"
                    dgMessages.Columns("User").ToolTipText = "Switch to Folders ALT-W"
                    _sSentRec = "R"
                ElseIf _sSentRec = "S" Then 'coming from sent
                    dgMessages.Columns("User").HeaderText = "Draft(s)"
                    dgMessages.Columns("User").ToolTipText = "Switch to Folders ALT-W"
                    _sSentRec = "D"
                ElseIf _sSentRec = "R" Then 'coming for received
                    dgMessages.Columns("User").HeaderText = "Sent To"
                    dgMessages.Columns("User").ToolTipText = "Switch to Folders ALT-W"
                    _sSentRec = "S"
                End If
                'Sort messages.
                dgMessages.Sort(dgMessages.Columns(2), System.ComponentModel.ListSortDirection.Descending)
            Catch ex As Exception
                'No error
            End Try
        End If
        ' Runs for any header double click, so the first row is selected. DisplayGridMessage is
        ' still called when the grid is empty.
        If hit.Type = DataGridViewHitTestType.ColumnHeader Then
            If dgMessages.Rows.Count <> 0 Then dgMessages.CurrentCell = dgMessages(0, 0)
            DisplayGridMessage(False, "")
        End If
    End Sub

    'FOR REGULAR DISPLAY MESAGES(nOT daily rotation messages
    Public Sub ViewMessage(Optional ByVal newmsg As Boolean = False)
        Try
            If _sSentRec = "R" Then
                dgMessages.Columns("User").HeaderText = "Received From"
                dgMessages.Columns("User").ToolTipText = "Switch to Folders ALT-W"
                tsmMsgFrom.Visible = True
                tsmNextFrom.Visible = True
            End If
            If _sSentRec = "S" Then
                dgMessages.Columns("User").HeaderText = "Sent To"
                dgMessages.Columns("User").ToolTipText = "Switch Folders ALT-W"
                tsmMsgFrom.Visible = True
                tsmNextFrom.Visible = True
            End If
            If _sSentRec = "D" Then
                dgMessages.Columns("User").HeaderText = "Draft(s)"
                dgMessages.Columns("User").ToolTipText = "Switch to Folders ALT-W"
                tsmMsgFrom.Visible = False
                tsmNextFrom.Visible = False
                tsBtnReply.Enabled = False
                tsBtnQuick.Enabled = False
            Else
                tsBtnReply.Enabled = True
                tsBtnQuick.Enabled = True
            End If
            ' DisplayGridMessage is called even when there are no rows and no current cell is set.
            If dgMessages.Rows.Count <> 0 Then dgMessages.CurrentCell = dgMessages(0, 0)
            DisplayGridMessage(newmsg, "")
            ' Set again after DisplayGridMessage, so the final Reply and Quick state always
            ' follows the folder: off for drafts, on otherwise.
            If _sSentRec = "D" Then
                tsBtnReply.Enabled = False
                tsBtnQuick.Enabled = False
            Else
                tsBtnReply.Enabled = True
                tsBtnQuick.Enabled = True
            End If

        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Sub dgMessages_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMessages.CellClick
        ' The header row has index -1 and shows no message.
        If e.RowIndex = -1 Then Exit Sub
        Try
            'Cell click Display message
            DisplayGridMessage(False, "")
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Sub dgMessages_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgMessages.KeyUp
        ' And binds tighter than Or in VB, so Home and End count only together with Ctrl. Up,
        ' Down, Enter and the page keys count on their own.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.PageUp Or e.Control And e.KeyCode = Keys.Home Or e.Control And e.KeyCode = Keys.End Then
            DisplayGridMessage(False, "")
        End If
    End Sub
    Private Sub dgMessages_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMessages.CellDoubleClick
        'A U T O - R E P L Y (Auto-reply with quickmessage)
        If e.RowIndex = -1 Or _sSentRec = "D" Then Exit Sub
        Dim k As Integer
        Dim sSender, sHost, sKey As String
        Dim tempForm As Form

        Try
            If dgMessages.DataSource Is Nothing = False Then
                If dgMessages.Rows.Count > 0 Then
                    sSender = Trim(CStr(dgMessages.CurrentRow.Cells(0).Value))
                    sHost = Trim(CStr(dgMessages.CurrentRow.Cells(3).Value))
                    ' Online users are keyed by the upper-case host name, so -1 means the user is
                    ' not in the list.
                    k = lvConnected.Items.IndexOfKey(sHost.ToUpper)
                    If k = -1 Then
                        MsgBox(sSender & " appears to be off line, message cannot be sent.", MsgBoxStyle.Information)
                        Exit Sub
                    ElseIf k >= 0 Then
                        ' A user counts as online only when the listed entry also matches the
                        ' sender's host. The same name on another host is treated as off line.
                        If GetUser(lvConnected.Items(k).Text).ToUpper <> GetUser(sSender).ToUpper Then
                            MsgBox(sSender & " appears to be off line, message cannot be sent.", MsgBoxStyle.Information)
                            Exit Sub
                        End If
                    End If
                    'Add the user to the lstConnected listbox
                    If bLog Then
                        sKey = sSender & "\" & sHost
                        If lstConnected.FindStringExact(sKey) = -1 Then
                            lstConnected.Items.Add(New AddValue(sKey, sKey))
                            'Create log file for the user.
                            LogUser(sHost, sSender, _LocalUser & _sLocalHost & "|" & sSender & sHost, "", False)
                        Else
                            'User already exist, make the present form active (in view)
                            Dim forms As FormCollection = Application.OpenForms
                            For Each tempForm In forms
                                If UCase(tempForm.Tag) = UCase(sKey) Then
                                    ' The chat runs on a thread of its own, and is activated there.
                                    tempForm.BeginInvoke(New MethodInvoker(AddressOf tempForm.Activate))
                                End If
                            Next
                        End If
                    Else
                        ' Without bLog, the reply goes through the send button with only this user
                        ' selected.
                        lvConnected.SelectedItems.Clear()
                        Dim sName As String = Trim(CStr(dgMessages.CurrentRow.Cells(3).Value))
                        If lvConnected.Items.ContainsKey(sName) Then
                            lvConnected.Items(sName).Selected = True
                            Call tsbtnSend_ButtonClick(Nothing, Nothing)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    Private Sub dgMessages_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgMessages.CellFormatting
        Try
            If e.ColumnIndex = 2 Then
                ' Stored times are shown in local time. A value CDate cannot convert raises an
                ' information message instead of breaking the paint.
                e.Value = CDate(e.Value).ToLocalTime
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    ''' <summary>
    ''' An empty handler stops the DataGridView from showing its default data error dialog.
    ''' </summary>
    Private Sub dgMessages_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgMessages.DataError
    End Sub

    'IMPORTANT, NOT SURE IF IT DOES WHAT IT SUPPOSE TO DO.
    Private Sub dgMessages_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgMessages.DataBindingComplete
        bComplete = True
    End Sub

    'Received message, get data from udp receiving port
    Private Sub ReplyMessageReceived(ByVal RemoteHost As String, ByVal RemoteUser As String, ByVal data As String, ByVal RtdData As String, ByVal CurDateTime As String, ByVal sFilename As String, ByVal sMsgType As String)
        'UDP revieved data
        Try
            'ReceiveData ready for the main form to display to the user
            Dim RTFData As String
            Dim dv As DataView

            '***********************************************************************************
            'DATA SAVED IN RTD FILE. Saving message/writing message to file/datagrid is reached
            '***********************************************************************************
            'Save the to XML DOC, File (Received)
            RTFData = RtdData
            ' Sender, host and time are trimmed before storage, and _bRestore is passed on
            ' unchanged.
            WriteMessage(Trim(RemoteUser), Trim(RemoteHost), Trim(CurDateTime), data, RTFData, sFilename, _bRestore, sMsgType)
            'Set the data for the received message in the Data Table/Dataview link to dgMessages
            dv = dsMessage.Tables(0).DefaultView
            _sSentRec = "R"
            ' Only rows whose MType equals _sSentRec stay visible, and _sSentRec is forced to "R"
            ' just above, so an incoming UDP message always switches the view to received
            ' messages.
            dv.RowFilter = "MType='" & _sSentRec & "'"
            dv.Sort = "DateAndTime desc"
            ' The grid is bound to the DataView only once. Later messages appear through the same
            ' view because it filters the live table.
            If dgMessages.DataSource Is Nothing Then
                dgMessages.DataSource = Nothing
                dgMessages.DataSource = dv
            End If

            'Save to main DataGridView (dgMessages)
            If bComplete = True Then
                'If there is no active user, get the first connected Received From user.
                ApplyReceiveOptions(RemoteUser)

                'Check for doubleclick here and also set the CurrentCell here to row 0
                If dgMessages.Columns("User").HeaderText = "Sent To" And _bRestore = False Then
                    ViewMessage(True)
                ElseIf dgMessages.Columns("User").HeaderText = "Draft(s)" Then
                    ViewMessage(True)
                Else
                    If dgMessages.Rows.Count <> 0 Then dgMessages.CurrentCell = dgMessages(0, 0)
                    DisplayGridMessage(True, "")
                End If

                ' Not cleared: Mono raises DataBindingComplete only when the grid is bound, not for
                ' each row added to the bound view as .NET does.
            End If

            'Write to user log/ user folder / log received message (write to log file)
            If bIncominMsg And _bRestore = False Then
                ' Restored messages (_bRestore True) are not written to the history log again, and
                ' nothing is logged when bIncominMsg is off.
                WriteToLogHistoryFile(Trim(RemoteUser), _LocalUser, data, RTFData, sFilename, "R")
            End If

            '************************************************************************
        Catch ex_IndexOutOfRangeException As IndexOutOfRangeException
        Catch exThreadAbort As Threading.ThreadAbortException
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    'RECEIVE MESSAGE VIA TCP. If bActiveTCP=True
    Private Sub ReplyMessageReceivedTCP(ByVal RemoteHost As String, ByVal RemoteUser As String, ByVal CurDateTime As String, ByVal sFilename As String, ByVal sMsgType As String, ByVal sRTF_TCP As String, ByVal sRTF_Text As String)
        Try
            'ReceiveData ready for the main form to display to the user
            Dim RTFData As String
            Dim dv As DataView
            '***********************************************************************************
            'MESSAGE SAVED TO RXT AND RTD FILES. Saving message/writing message to file/datagrid is reached
            '***********************************************************************************
            'Save the to XML DOC, File (Received)
            RTFData = sRTF_TCP
            WriteMessage(Trim(RemoteUser), Trim(RemoteHost), Trim(CurDateTime), sRTF_Text, RTFData, sFilename, _bRestore, sMsgType)
            'Save to main DataGridView (dgMessages)
            If dgMessages.DataSource Is Nothing Then
                dgMessages.DataSource = Nothing
                dv = dsMessage.Tables(0).DefaultView
                ' Unlike the UDP path, the filter keeps the current folder. The folder only
                ' switches to received messages in the check below.
                dv.RowFilter = "MType='" & _sSentRec & "'"
                dv.Sort = "DateAndTime desc"
                dgMessages.DataSource = dv
            End If
            'If there is no active user, get the first connected Received From user.
            ApplyReceiveOptions(RemoteUser)

            'Check for doubleclick here and also set the CurrentCell here to row 0 
            If dgMessages.Columns("User").HeaderText <> "Received From" And _bRestore = False Then
                _sSentRec = "R"
                ViewMessage(False)
            Else
                If dgMessages.Rows.Count <> 0 Then dgMessages.CurrentCell = dgMessages(0, 0)
                DisplayGridMessage(True, "")
            End If

            'Write to user log/ user folder / log received message (write to log file)
            If bIncominMsg And _bRestore = False Then
                WriteToLogHistoryFile(Trim(RemoteUser), _LocalUser, sRTF_Text, RTFData, sFilename, "R")
            End If

            ' sRTF_TCP is passed ByVal, so clearing it only drops this method's reference and
            ' leaves the caller's string unchanged.
            sRTF_TCP = ""
            sRTF_TCP = Nothing
        Catch exThreadAbort As Threading.ThreadAbortException
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
End Class
