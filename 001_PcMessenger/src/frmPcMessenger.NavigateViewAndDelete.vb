' Handles the message window's toolbar and menu commands for moving through the message grid,
' opening the send form, switching between received, sent and draft views, and deleting messages.
' Navigation works on dgMessages row indices, with "next" moving toward row 0, and each successful
' move ends by calling DisplayGridMessage(False, ""). Deletions remove rows from
' dsMessage.Tables(0) and write the whole set to XMLWriter.MMESSAGE. Afterwards they reselect a
' row where one remains, and disable the reply, delete and navigation buttons when nothing is
' selected. Single deletions also copy the row into dsDelMessage and enable tsBtnRestore. View
' commands set flgView to True before calling the view toggle, which makes it take its show
' branch, and then call ViewMessage(False).
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Math


Partial Public Class frmPcMessenger
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Jumps to the row whose DateAndTime cell equals the string NavigatePos(1) returns, scanning
    ''' from row 0 and stopping at the first match. If no row matches, the current cell stays where
    ''' it was but the message is still redisplayed. tsmFirst is disabled afterwards in both cases.
    ''' </summary>
    Private Sub tsmFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmFirst.Click
        Dim iCount As Integer
        Dim sLastpos As String
        Try
            If dgMessages.DataSource IsNot Nothing Then
                If dgMessages.Rows.Count > 0 Then
                    sLastpos = NavigatePos(1)
                    For iCount = 0 To dgMessages.Rows.Count - 1
                        If dgMessages("DateAndTime", iCount).Value = sLastpos Then
                            dgMessages.CurrentCell = dgMessages(0, iCount)
                            Exit For
                        End If
                    Next
                    DisplayGridMessage(False, "")
                    tsmFirst.Enabled = False
                End If
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Like every MouseLeave handler in this file, this only calls ClearStatus; the matching
    ''' MouseMove handlers pass the item's ToolTipText, or a text built from it, to ShowStatus.
    ''' </summary>
    Private Sub tsmFirst_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmFirst.MouseLeave
        ClearStatus()
    End Sub

    ''' <summary>
    ''' Moves one row toward the top of the grid: from row 3 the current cell goes to row 2. On row
    ''' 0 the index check gives -1, so the cell is set to row 0 again and the message redisplayed.
    ''' If CurrentRow is Nothing, the resulting exception goes to ShowError.
    ''' </summary>
    Private Sub tsbtnNext_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnNext.ButtonClick
        Try
            If dgMessages.DataSource IsNot Nothing Then
                If dgMessages.Rows.Count > 0 Then
                    If dgMessages.CurrentRow.Index - 1 >= 0 Then
                        dgMessages.CurrentCell = dgMessages(0, dgMessages.CurrentRow.Index - 1)
                        DisplayGridMessage(False, "")
                    ElseIf dgMessages.CurrentRow.Index - 1 = -1 Then
                        dgMessages.CurrentCell = dgMessages(0, 0)
                        DisplayGridMessage(False, "")
                    End If
                End If
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the split button itself is clicked. It relabels the drop-down item with the
    ''' current row's User value, so tsmNextFrom names the sender it will search for.
    ''' </summary>
    Private Sub tsbtnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnNext.Click
        If dgMessages.Rows.Count > 0 Then
            tsmNextFrom.Text = "Next Messege From " & dgMessages("User", dgMessages.CurrentRow.Index).Value
        End If
    End Sub

    Private Sub tsbtnNext_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnNext.MouseLeave
        ClearStatus()
    End Sub

    Private Sub tsbtnNext_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsbtnNext.MouseMove
        ShowStatus(tsbtnNext.ToolTipText)
    End Sub

    ''' <summary>
    ''' Walks upward from the row above the current one to row 0 and stops at the first row with the
    ''' same User value. Example: on row 5 with sender A, and A also on rows 3 and 1, row 3 is
    ''' chosen. With no earlier match, only the current message is redisplayed. Exceptions are
    ''' caught and dropped with no message.
    ''' </summary>
    Private Sub tsmNextFrom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmNextFrom.Click
        Try
            If dgMessages.Rows.Count > 0 Then
                Dim sLogUser As String = dgMessages("User", dgMessages.CurrentRow.Index).Value
                For count As Integer = dgMessages.CurrentRow.Index - 1 To 0 Step -1
                    If sLogUser = dgMessages("User", count).Value Then
                        dgMessages.CurrentCell = dgMessages(0, count)
                        DisplayGridMessage(False, "")
                        Exit Sub
                    End If
                Next
                DisplayGridMessage(False, "")
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tsmNextFrom_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmNextFrom.MouseLeave
        ClearStatus()
    End Sub
    ''' <summary>
    ''' Sets both the status text and the tooltip from the item's current Text, which
    ''' tsbtnNext_Click rewrites on each click.
    ''' </summary>
    Private Sub tsmNextFrom_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsmNextFrom.MouseMove
        ShowStatus("Display the " + tsmNextFrom.Text)
        tsmNextFrom.ToolTipText = "Display the " + tsmNextFrom.Text
    End Sub

    ''' <summary>
    ''' Searches upward from the row above the current one for the first row whose RMark cell is
    ''' "0". It never looks at rows below the current one or at the current row itself. The grid is
    ''' left unchanged and only redisplayed when none is found.
    ''' </summary>
    Private Sub tsmNextUnread_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmNextUnread.Click
        Try
            If dgMessages.Rows.Count <= 0 Then
                Exit Sub
            End If
            For count As Integer = dgMessages.CurrentRow.Index - 1 To 0 Step -1
                If dgMessages("RMark", count).Value = "0" Then
                    dgMessages.CurrentCell = dgMessages(0, count)
                    DisplayGridMessage(False, "")
                    Exit Sub
                End If
            Next
            DisplayGridMessage(False, "")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub tsmNextUnread_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmNextUnread.MouseLeave
        ClearStatus()
    End Sub
    Private Sub tsmNextUnread_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsmNextUnread.MouseMove
        ShowStatus(tsmNextUnread.ToolTipText)
    End Sub

    ''' <summary>
    ''' Mirror of tsmFirst_Click, using the string from NavigatePos(0) and disabling tsmLast
    ''' afterwards.
    ''' </summary>
    Private Sub tsmLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmLast.Click
        Dim iCount As Integer
        Dim sLastpos As String
        Try
            If dgMessages.DataSource IsNot Nothing Then
                If dgMessages.Rows.Count > 0 Then
                    sLastpos = NavigatePos(0)
                    For iCount = 0 To dgMessages.Rows.Count - 1
                        If dgMessages("DateAndTime", iCount).Value = sLastpos Then
                            dgMessages.CurrentCell = dgMessages(0, iCount)
                            Exit For
                        End If
                    Next
                    DisplayGridMessage(False, "")
                    tsmLast.Enabled = False
                End If
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub tsmLast_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmLast.MouseLeave
        ClearStatus()
    End Sub
    Private Sub tsmLast_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsmLast.MouseMove
        ShowStatus(tsmLast.ToolTipText)
    End Sub

    ''' <summary>
    ''' Opening a send form needs at least one item in lvConnected; otherwise only an information
    ''' box is shown.
    ''' </summary>
    Private Sub tsbtnSend_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnSend.ButtonClick
        Dim flgFormFound As Boolean
        Dim frmAct As Form
        Dim frms As FormCollection
        Dim frmSendMessage As SendMessage
        Try
            If lvConnected.Items.Count > 0 Then
                'Check if SendMessage is already open. If so, activate and bring it up
                frms = Application.OpenForms
                ' Every open form whose Tag is "NMSG", compared in upper case, is restored and
                ' activated. The loop does not stop at the first match, so several such forms
                ' would all be brought up.
                For Each frmAct In frms
                    If UCase(frmAct.Tag) = "NMSG" Then
                        flgFormFound = True
                        frmAct.WindowState = FormWindowState.Normal
                        frmAct.Activate()
                    End If
                Next
                'If form is not open, open it now
                If flgFormFound = False Then
                    frmSendMessage = New SendMessage
                    frmSendMessage.Show()
                    ' The new form is placed 70 pixels right of and 5 pixels above this window's
                    ' corner only when both coordinates are positive. Example: a main window at
                    ' (200, 100) puts the send form at (270, 95). A window at x = 0 leaves the
                    ' send form where Show put it.
                    If Me.Location.X > 0 And Me.Location.Y > 0 Then
                        frmSendMessage.SetBounds(Me.Location.X + 70, Me.Location.Y - 5, frmSendMessage.Width, frmSendMessage.Height)
                    End If
                    frmSendMessage.Activate()
                End If
            Else
                MsgBox("No user appers to be online, message cannot be sent.", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub tsbtnSend_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnSend.MouseLeave
        ClearStatus()
    End Sub

    Private Sub tsbtnSend_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsbtnSend.MouseMove
        ShowStatus(tsbtnSend.ToolTipText)
    End Sub

    ''' <summary>
    ''' Reuses the toolbar send logic with Nothing arguments; that handler does not read them.
    ''' </summary>
    Private Sub tsmNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmNew.Click
        tsbtnSend_ButtonClick(Nothing, Nothing)
    End Sub
    Private Sub tsmNew_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmNew.MouseLeave
        ClearStatus()
    End Sub

    ''' <summary>
    ''' Shows the send button's tooltip, not the menu item's own.
    ''' </summary>
    Private Sub tsmNew_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsmNew.MouseMove
        ShowStatus(tsbtnSend.ToolTipText)
    End Sub

    ''' <summary>
    ''' Fills dgDraft with copies of every dsMessage row whose MType is "D", taking the Message,
    ''' User, RHost, RMSG and Attach columns. While the draft panel is open, tsMain and rtfGrdMsg
    ''' are disabled. The "no saved draft" message can appear three ways: the set has no table, the
    ''' table has no rows, or no row is a draft. In the last case btnClose_Click is called first,
    ''' because the panel has already been disabled and shown.
    ''' </summary>
    Private Sub tsmDraft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmDraft.Click
        If dsMessage.Tables.Count > 0 Then
            If dsMessage.Tables(0).Rows.Count > 0 Then
                tsMain.Enabled = False
                rtfGrdMsg.Enabled = False
                dgDraft.Rows.Clear()
                For iCount As Int32 = 0 To dsMessage.Tables(0).Rows.Count - 1
                    If dsMessage.Tables(0).Rows(iCount)("MType").ToString = "D" Then
                        ' Adds one empty row, then fills the last row, which is the one just
                        ' added.
                        dgDraft.Rows.Add(1)
                        dgDraft.Rows(dgDraft.Rows.Count - 1).Cells("Message1").Value = dsMessage.Tables(0).Rows(iCount)("Message").ToString
                        dgDraft.Rows(dgDraft.Rows.Count - 1).Cells("User1").Value = dsMessage.Tables(0).Rows(iCount)("User").ToString
                        dgDraft.Rows(dgDraft.Rows.Count - 1).Cells("RHost1").Value = dsMessage.Tables(0).Rows(iCount)("RHost").ToString
                        dgDraft.Rows(dgDraft.Rows.Count - 1).Cells("RMSG1").Value = dsMessage.Tables(0).Rows(iCount)("RMSG").ToString
                        dgDraft.Rows(dgDraft.Rows.Count - 1).Cells("Attach1").Value = dsMessage.Tables(0).Rows(iCount)("Attach").ToString
                    End If
                Next
                gbDraft.Visible = True
                If dgDraft.Rows.Count <= 0 Then
                    btnClose_Click(Nothing, Nothing)
                    MsgBox("There is no Saved draft....", MsgBoxStyle.Information)
                End If
            Else
                MsgBox("There is no Saved draft....", MsgBoxStyle.Information)
            End If
        Else
            MsgBox("There is no Saved draft....", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub tsmDraft_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmDraft.MouseLeave
        ClearStatus()
    End Sub

    Private Sub tsmDraft_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsmDraft.MouseMove
        ShowStatus(tsmDraft.ToolTipText)
    End Sub
    ''' <summary>
    ''' Toggles between the list-and-message layout and the message-only layout. With On Error
    ''' Resume Next, any statement that fails is skipped and the rest still run, including
    ''' ShowHideAttachmenList.
    ''' </summary>
    Private Sub tsbtnView_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnView.ButtonClick

        On Error Resume Next

        If flgView = True Then     ' View icon clicked in list view mode
            flgView = False
            spltMain.IsSplitterFixed = False
            ' Splitter distance is an integer, so the half height is rounded half to even. A
            ' height of 301 gives 150, and 303 gives 152.
            spltMain.SplitterDistance = lvConnected.Height / 2
            tsbtnView.ToolTipText = "Hide Message List"
        Else
            flgView = True
            toolStrpCurrentStatus.Text = ""
            spltMain.IsSplitterFixed = True
            ' Hiding pushes the splitter down to the full height of lvConnected and fixes it, so
            ' the list panel below is not seen.
            spltMain.SplitterDistance = lvConnected.Height
            ' Mono's grid cannot move its current row while no row fits in it, so the hidden list
            ' keeps room for its header and rows below the splitter, where they are not seen.
            dgMessages.MinimumSize = New Size(0, dgMessages.ColumnHeadersHeight + 2 * dgMessages.RowTemplate.Height)
            tsbtnView.ToolTipText = "Show Message List"
        End If
        ShowHideAttachmenList()
    End Sub

    Private Sub tsbtnView_MouseLeave_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnView.MouseLeave
        ClearStatus()
    End Sub

    Private Sub tsbtnView_MouseMove1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsbtnView.MouseMove
        ShowStatus(tsbtnView.ToolTipText)
    End Sub

    ''' <summary>
    ''' Sets the view to received messages ("R"). flgView is forced to True so that the toggle call
    ''' below always takes its show branch and unfixes the splitter, whatever the current layout.
    ''' </summary>
    Private Sub tsmReceivedFrom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmReceivedFrom.Click
        _sSentRec = "R"
        flgView = True
        tsbtnView_ButtonClick(Nothing, Nothing)
        ViewMessage(False)
        ' With no selected row after the rebuild, the reply, delete and navigation buttons are
        ' disabled; they are not re-enabled here when a row is selected.
        If dgMessages.SelectedRows.Count = 0 Then
            tsBtnQuick.Enabled = False
            tsBtnReply.Enabled = False
            tsbtnDelete.Enabled = False
            tsbtnBack.Enabled = False
            tsbtnNext.Enabled = False
        End If
    End Sub

    Private Sub tsmReceivedFrom_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmReceivedFrom.MouseLeave
        ClearStatus()
    End Sub
    Private Sub tsmReceivedFrom_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsmReceivedFrom.MouseMove
        ShowStatus(tsmReceivedFrom.ToolTipText)
    End Sub
    ''' <summary>
    ''' Same sequence as the received view, with _sSentRec set to "S".
    ''' </summary>
    Private Sub tsmSentTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSentTo.Click
        _sSentRec = "S"
        flgView = True
        tsbtnView_ButtonClick(Nothing, Nothing)
        ViewMessage(False)
        If dgMessages.SelectedRows.Count = 0 Then
            tsBtnQuick.Enabled = False
            tsBtnReply.Enabled = False
            tsbtnDelete.Enabled = False
            tsbtnBack.Enabled = False
            tsbtnNext.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Draft view. Here _sSentRec is set after the layout toggle, and attachments are cleared
    ''' before ViewMessage. Quick reply and reply are disabled whether or not a row is selected.
    ''' </summary>
    Private Sub tsmDrafts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmDrafts.Click
        flgView = True
        tsbtnView_ButtonClick(Nothing, Nothing)
        _sSentRec = "D"
        lvAttachment.Items.Clear()
        ViewMessage(False)
        tsBtnQuick.Enabled = False
        tsBtnReply.Enabled = False
    End Sub

    Private Sub tsmSentTo_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmSentTo.MouseLeave
        ClearStatus()
    End Sub

    Private Sub tsmSentTo_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsmSentTo.MouseMove
        ShowStatus(tsmSentTo.ToolTipText)
    End Sub

    Private Sub tsmDrafts_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmDrafts.MouseLeave
        ClearStatus()
    End Sub
    Private Sub tsmDrafts_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsmDrafts.MouseMove
        ShowStatus(tsmDrafts.ToolTipText)
    End Sub

    ''' <summary>
    ''' Deletes the grid's current row after confirmation. The copy kept in dsDelMessage is added
    ''' before the live row is removed.
    ''' </summary>
    Private Sub tsbtnDelete_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnDelete.ButtonClick
        Dim i As Short
        Dim iRow, iRowCount As Int32
        Dim NewRow As DataRow
        Try
            If dgMessages.DataSource IsNot Nothing Then
                If dgMessages.Rows.Count > 0 Then
                    If dgMessages.SelectedRows.Count > 0 Then
                        If MsgBox("Are you sure you want to Delete the current Message?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                        ' dsDelMessage gets dsMessage's structure through Clone, with no rows, the
                        ' first time a message is deleted.
                        If dsDelMessage.Tables.Count = 0 Then dsDelMessage = dsMessage.Clone
                        iRow = dgMessages.CurrentRow.Index
                        NewRow = dsDelMessage.Tables(0).NewRow
                        ' Grid cell i is copied into table column i, so the grid's column order
                        ' must match the table's column order. A mismatch stores values under the
                        ' wrong columns, or fails once the grid has more cells than the table has
                        ' columns.
                        For i = 0 To dgMessages.Rows(iRow).Cells.Count - 1
                            NewRow(i) = dgMessages.Rows(iRow).Cells(i).Value
                        Next
                        dsDelMessage.Tables(0).Rows.Add(NewRow)
                        ' The bound row is removed from the table (under Mono, removing the grid's
                        ' row leaves the data), with no current cell meanwhile.
                        Dim drMessage As DataRow = CType(dgMessages.Rows(iRow).DataBoundItem, DataRowView).Row
                        dgMessages.CurrentCell = Nothing
                        dsMessage.Tables(0).Rows.Remove(drMessage)
                        ' The file is written after the row is gone, then AcceptChanges settles
                        ' the table's row states.
                        dsMessage.WriteXml(XMLWriter.MMESSAGE)
                        dsMessage.AcceptChanges()
                        tsBtnRestore.Enabled = True
                        rtfGrdMsg.ResetText()
                        iRowCount = dgMessages.Rows.Count
                        ' After removal the neighbour is chosen with Math.Min(iRow, last index).
                        ' With 5 rows, deleting row 1 leaves 4 and selects new row 1, which was
                        ' the following message. Deleting row 4 gives Math.Min(4, 3) = 3, the new
                        ' last row.
                        If dgMessages.Rows.Count > 0 Then
                            ' The neighbour of the removed row is made current and selected so
                            ' DisplayGridMessage shows it and the checks below see a selection.
                            dgMessages.CurrentCell = dgMessages(0, Math.Min(iRow, dgMessages.Rows.Count - 1))
                            dgMessages.Rows(dgMessages.CurrentRow.Index).Selected = True
                        End If
                        lvAttachment.Items.Clear()
                        DisplayGridMessage(False, "")
                        If dgMessages.SelectedRows.Count = 0 Then
                            tsBtnQuick.Enabled = False
                            tsBtnReply.Enabled = False
                            tsbtnDelete.Enabled = False
                            tsbtnBack.Enabled = False
                            tsbtnNext.Enabled = False
                        End If
                        ' With bMinOnDelete set, deleting the last remaining selected message also
                        ' minimizes the window.
                        If bMinOnDelete = True Then
                            If dgMessages.SelectedRows.Count = 0 Then
                                Me.WindowState = FormWindowState.Minimized
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub tsbtnDelete_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnDelete.MouseLeave
        ClearStatus()
    End Sub
    Private Sub tsbtnDelete_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsbtnDelete.MouseMove
        ShowStatus(tsbtnDelete.ToolTipText)
    End Sub

    ''' <summary>
    ''' The handler name differs from its control, tsbtnDelCurrrent; it delegates to the single
    ''' delete with Nothing arguments.
    ''' </summary>
    Private Sub tsbtnDelCurr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnDelCurrrent.Click
        tsbtnDelete_ButtonClick(Nothing, Nothing)
    End Sub
    Private Sub tsbtnDelCurr_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnDelCurrrent.MouseLeave
        ClearStatus()
    End Sub
    Private Sub tsbtnDelCurr_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsbtnDelCurrrent.MouseMove
        ShowStatus(tsbtnDelete.ToolTipText)
    End Sub

    ''' <summary>
    ''' Removes every received message already read: rows with MType "R" and RMark "1". Like the
    ''' other bulk deletes, it runs only while some grid row is selected and after confirmation.
    ''' </summary>
    Private Sub tsbtnDelReceived_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnDelReceived.Click
        Dim i As Int16
        Try
            If dgMessages.DataSource IsNot Nothing Then
                If dgMessages.Rows.Count > 0 Then
                    If dgMessages.SelectedRows.Count > 0 Then
                        If MsgBox("Are you sure you want to Delete all the read received Messages?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                        If dsMessage.Tables.Count = 0 Then Exit Sub
                        ' Walking from the last index down means RemoveAt never shifts a row that
                        ' is still to be checked. Example: with rows 0 to 3, removing 3 and then 2
                        ' leaves rows 0 and 1 at their indices.
                        For i = dsMessage.Tables(0).Rows.Count - 1 To 0 Step -1
                            If dsMessage.Tables(0).Rows(i)("MType") = "R" And dsMessage.Tables(0).Rows(i)("RMark") = "1" Then
                                dsMessage.Tables(0).Rows.RemoveAt(i)
                            End If
                        Next
                        ' Here AcceptChanges runs before WriteXml, the reverse of the single
                        ' delete; rows taken out by RemoveAt are gone from the table either way.
                        dsMessage.AcceptChanges()
                        dsMessage.WriteXml(XMLWriter.MMESSAGE)
                        rtfGrdMsg.ResetText()
                        If dgMessages.Rows.Count > 0 Then
                            ' Re-sets the current cell on whatever row the grid now reports as
                            ' current and marks it selected, so the checks below see a selection
                            ' when rows remain.
                            If dgMessages.CurrentRow.Index >= 0 Then
                                dgMessages.CurrentCell = dgMessages(0, dgMessages.CurrentRow.Index)
                                dgMessages.Rows(dgMessages.CurrentRow.Index).Selected = True
                            End If
                        End If
                        lvAttachment.Items.Clear()
                        DisplayGridMessage(False, "")
                        If dgMessages.SelectedRows.Count = 0 Then
                            tsBtnQuick.Enabled = False
                            tsBtnReply.Enabled = False
                            tsbtnDelete.Enabled = False
                            tsbtnBack.Enabled = False
                            tsbtnNext.Enabled = False
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors in the bulk deletes are shown with a plain MsgBox rather than ShowError.
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub tsbtnDelReceived_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnDelReceived.MouseLeave
        ClearStatus()
    End Sub
    Private Sub tsbtnDelReceived_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsbtnDelReceived.MouseMove
        ShowStatus(tsbtnDelReceived.ToolTipText)
    End Sub

    ''' <summary>
    ''' Removes every row with MType "S", read or not, then follows the same persist-and-reselect
    ''' steps as the received delete.
    ''' </summary>
    Private Sub tsbtnDelSent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnDelSent.Click
        Dim i As Int16
        Try
            If dgMessages.DataSource IsNot Nothing Then
                If dgMessages.Rows.Count > 0 Then
                    If dgMessages.SelectedRows.Count > 0 Then
                        If MsgBox("Are you sure you want to Delete all the sent Messages?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                        If dsMessage.Tables.Count = 0 Then Exit Sub
                        For i = dsMessage.Tables(0).Rows.Count - 1 To 0 Step -1
                            If dsMessage.Tables(0).Rows(i)("MType") = "S" Then
                                dsMessage.Tables(0).Rows.RemoveAt(i)
                            End If
                        Next
                        dsMessage.AcceptChanges()
                        dsMessage.WriteXml(XMLWriter.MMESSAGE)
                        rtfGrdMsg.ResetText()
                        If dgMessages.Rows.Count > 0 Then
                            If dgMessages.CurrentRow.Index >= 0 Then
                                dgMessages.CurrentCell = dgMessages(0, dgMessages.CurrentRow.Index)
                                dgMessages.Rows(dgMessages.CurrentRow.Index).Selected = True
                            End If
                        End If
                        lvAttachment.Items.Clear()
                        DisplayGridMessage(False, "")
                        If dgMessages.SelectedRows.Count = 0 Then
                            tsBtnQuick.Enabled = False
                            tsBtnReply.Enabled = False
                            tsbtnDelete.Enabled = False
                            tsbtnBack.Enabled = False
                            tsbtnNext.Enabled = False
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub tsbtnDelSent_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnDelSent.MouseLeave
        ClearStatus()
    End Sub
    Private Sub tsbtnDelSent_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsbtnDelSent.MouseMove
        ShowStatus(tsbtnDelSent.ToolTipText)
    End Sub

    ''' <summary>
    ''' Removes every row with MType "D", using the same backward loop, persist and reselect steps.
    ''' </summary>
    Private Sub tsbtnDelDraft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnDelDraft.Click
        Dim i As Short
        Try
            If dgMessages.DataSource IsNot Nothing Then
                If dgMessages.Rows.Count > 0 Then
                    If dgMessages.SelectedRows.Count > 0 Then
                        If MsgBox("Are you sure you want to Delete all the draft Messages?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                        If dsMessage.Tables.Count = 0 Then dsMessage = dsMessage.Clone()
                        For i = dsMessage.Tables(0).Rows.Count - 1 To 0 Step -1
                            If dsMessage.Tables(0).Rows(i)("MType") = "D" Then
                                dsMessage.Tables(0).Rows.RemoveAt(i)
                            End If
                        Next
                        dsMessage.AcceptChanges()
                        dsMessage.WriteXml(XMLWriter.MMESSAGE)
                        rtfGrdMsg.ResetText()
                        If dgMessages.Rows.Count > 0 Then
                            If dgMessages.CurrentRow.Index >= 0 Then
                                dgMessages.CurrentCell = dgMessages(0, dgMessages.CurrentRow.Index)
                                dgMessages.Rows(dgMessages.CurrentRow.Index).Selected = True
                            End If
                        End If
                        lvAttachment.Items.Clear()
                        DisplayGridMessage(False, "")
                        If dgMessages.SelectedRows.Count = 0 Then
                            tsBtnQuick.Enabled = False
                            tsBtnReply.Enabled = False
                            tsbtnDelete.Enabled = False
                            tsbtnBack.Enabled = False
                            tsbtnNext.Enabled = False
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub tsbtnDelDraft_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnDelDraft.MouseLeave
        ClearStatus()
    End Sub
    Private Sub tsbtnDelDraft_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsbtnDelDraft.MouseMove
        ShowStatus(tsbtnDelDraft.ToolTipText)
    End Sub

    ''' <summary>
    ''' Removes every row of dsMessage.Tables(0), whatever its type, and writes the now empty set.
    ''' No row is reselected before DisplayGridMessage runs.
    ''' </summary>
    Private Sub tsbtnDelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnDelAll.Click
        Dim i As Short
        Try
            If dgMessages.DataSource IsNot Nothing Then
                If dgMessages.Rows.Count > 0 Then
                    If dgMessages.SelectedRows.Count > 0 Then
                        If MsgBox("Are you sure you want to Delete all the Messages?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                        For i = dsMessage.Tables(0).Rows.Count - 1 To 0 Step -1
                            dsMessage.Tables(0).Rows.RemoveAt(i)
                        Next
                        dsMessage.AcceptChanges()
                        dsMessage.WriteXml(XMLWriter.MMESSAGE)
                        rtfGrdMsg.ResetText()
                        lvAttachment.Items.Clear()
                        DisplayGridMessage(False, "")
                        If dgMessages.SelectedRows.Count = 0 Then
                            tsBtnQuick.Enabled = False
                            tsBtnReply.Enabled = False
                            tsbtnDelete.Enabled = False
                            tsbtnBack.Enabled = False
                            tsbtnNext.Enabled = False
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub tsbtnDelAll_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnDelAll.MouseLeave
        ClearStatus()
    End Sub

    Private Sub tsbtnDelAll_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsbtnDelAll.MouseMove
        ShowStatus(tsbtnDelAll.ToolTipText)
    End Sub

    ''' <summary>
    ''' Like tsbtnNext_Click, labels tsmMsgFrom with the current row's User value when the back
    ''' button is clicked.
    ''' </summary>
    Private Sub tsbtnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnBack.Click
        If dgMessages.Rows.Count > 0 Then
            tsmMsgFrom.Text = "Previous Messege From " & dgMessages("User", dgMessages.CurrentRow.Index).Value
        End If
    End Sub

    ''' <summary>
    ''' The menu item runs the same one-row move as the next split button.
    ''' </summary>
    Private Sub tsmNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmNext.Click
        tsbtnNext_ButtonClick(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Uses MouseHover rather than MouseMove, so the status text appears only once the pointer
    ''' rests on the item.
    ''' </summary>
    Private Sub tsmNext_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmNext.MouseHover
        ShowStatus(tsmNext.ToolTipText)
    End Sub

    Private Sub tsmNext_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmNext.MouseLeave
        ClearStatus()
    End Sub

End Class
