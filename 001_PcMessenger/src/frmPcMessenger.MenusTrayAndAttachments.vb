Imports eWebSDKLib
Imports System.IO

Partial Public Class frmPcMessenger
    Inherits System.Windows.Forms.Form

#Region "Event Procedure For RichTextBox"

''' <summary>
''' Every typed character is marked handled before the box can insert it, so the message view cannot
''' be edited by typing.
''' </summary>
Private Sub rtfGrdMsg_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rtfGrdMsg.KeyPress
        e.Handled = True
    End Sub
    Private Sub rtfGrdMsg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtfGrdMsg.KeyDown
        ' KeyPress keeps the box read-only; copying and selecting still work from the keyboard.
        If e.Control Then
            ' Handled is set for both shortcuts even when nothing gets copied, so the box never
            ' acts on Ctrl+C or Ctrl+A itself.
            Select Case e.KeyCode
                Case Keys.C
                    If rtfGrdMsg.SelectedText.Length > 0 Then rtfGrdMsg.Copy()
                    e.Handled = True
                Case Keys.A
                    rtfGrdMsg.SelectAll()
                    e.Handled = True
            End Select
        End If
    End Sub
    Private Sub rtfGrdMsg_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles rtfGrdMsg.LinkClicked
        Process.Start(e.LinkText)
    End Sub

    ''' <summary>
    ''' Only a right click changes the format menu. An empty view disables items 0, 1, 3 and 4.
    ''' Otherwise only item 0 is set, on when a selection exists and off when it does not; the other
    ''' three are left as they were.
    ''' </summary>
    Private Sub rtfGrdMsg_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rtfGrdMsg.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If rtfGrdMsg.TextLength = 0 Then
                FormatContextMenu.Items(0).Enabled = False
                FormatContextMenu.Items(1).Enabled = False
                FormatContextMenu.Items(3).Enabled = False
                FormatContextMenu.Items(4).Enabled = False
            Else
                If rtfGrdMsg.SelectedText.Length > 0 Then
                    FormatContextMenu.Items(0).Enabled = True
                Else
                    FormatContextMenu.Items(0).Enabled = False
                End If
            End If
        End If

    End Sub
#End Region

#Region "Validate Registration..."
    ''' <summary>
    ''' ID 1000 is the first ID that SubclassedSystemMenu hands out, so the first system-menu item
    ''' created opens About and every later ID opens the license form.
    ''' </summary>
    Private Sub mobjSubclassedSystemMenu_LaunchDialog(ByVal ID As Integer) Handles mobjSubclassedSystemMenu.LaunchDialog
        If ID = 1000 Then
            About.ShowDialog(Me)
        Else
            frmLicense.ShowDialog(Me)
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the stored serial passes validation and then passes activation for
    ''' its prefix. Every other path, including an exception, ends without a Return and yields the
    ''' Boolean default, False.
    ''' </summary>
    Private Function IsValidRegistredUser() As Boolean
        Try
            Dim strDecryptKey As String
            Dim objSDKLicense As eWebSDKLib.eWebSDK
            Dim sDisplay As String
            Dim result As eWebSDKLib.eWeb_ReturnValues
            Dim sRegNumber As String
            strDecryptKey = ""
            objSDKLicense = New eWebSDKLib.eWebSDKClass
            objSDKLicense = CreateObject("eWebSDK")
            ' Registry.GetValue yields the default "nonreg" when the value name is missing under
            ' an existing key, and Nothing when the key itself is absent. The next test treats
            ' both as unregistered.
            sRegNumber = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\TalleviaPcMessenger", "1", "nonreg")

            ' Determine the registration due to product. The last digits determine the product.
            If sRegNumber = "nonreg" Or sRegNumber Is Nothing Then
                ' Skips the SDK call and forces the not-valid result, so the activation step below
                ' is never reached.
                result = eWebSDKLib.eWeb_ReturnValues.E_INVALID_SN
            Else
                result = objSDKLicense.eWeb_ValidateSerialNumber(sRegNumber, "", "", "YOUR_PUBLISHER_KEY")
            End If
            ' Only a result strictly above S_OK goes on to activation. Anything else falls through
            ' to the end of the Try and the function returns False.
            If result > eWeb_ReturnValues.S_OK Then
                ' The first seven characters choose the activation ID. For a serial beginning
                ' "PcMg020", sDisplay is "PcMg020" and the second activation ID is used.
                sDisplay = Mid(sRegNumber, 1, 7)
                ''The registration was successful.
                Select Case sDisplay

                    ' Each known prefix pairs the same publisher ID with its own activation ID.
                    ' Adding a product means adding a Case here.
                    Case "PcMg002"
                        result = objSDKLicense.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_1", sRegNumber)
                    Case "PcMg020"
                        result = objSDKLicense.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_2", sRegNumber)
                    Case "PcMg005"
                        result = objSDKLicense.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_3", sRegNumber)
                    Case "PcMg050"
                        result = objSDKLicense.eWeb_ValidateActivation("YOUR_PUBLISHER_ID", "YOUR_ACTIVATION_ID_4", sRegNumber)
                    ' An unrecognised prefix gets the unknown-serial code, so it reaches the same
                    ' message as an unknown serial.
                    Case Else
                        result = eWeb_ReturnValues.E_ACTIVATESN_UNKNOWN_SN
                End Select

                ' A negative result is a failed activation. Zero or above takes the Else branch,
                ' the only way this function returns True.
                If result < 0 Then

                    ' An error occurred during activation.
                    ' You can handle it in many different ways such as:
                    ' 1 Display the form that allows the user to type in the serial number.
                    ' 2 Show the error and reason that you get back from calling the eWebSDK.

                    Select Case result

                        ' Each listed error code shows its own message box. Any other negative
                        ' code shows nothing, and the function still returns False.
                        Case eweb_returnvalues.E_ACTIVATION_INVALID_ACTIVATION_KEY
                            result = MsgBox("Product activation for PcMessenger failed. Please contact the makers of PcMessenger for further information." & "\n\n(Error = E_ACTIVATION_INVALID_ACTIVATION_KEY)", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
                        Case eweb_returnvalues.E_ACTIVATESN_UNKNOWN_SN
                            result = MsgBox("Product activation for PcMessenger failed. Our server may not have finished processing your order yet. Please recheck your serial number and try again in a few minutes." & "\n\n(Error = E_ACTIVATESN_UNKNOWN_SN", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
                        Case eweb_returnvalues.E_ACTIVATESN_BLACKLISTED_SN
                            result = MsgBox("Product activation for PcMessenger failed. Please contact the makers of PcMessenger for further information." & "\n\n(Error = E_ACTIVATESN_BLACKLISTED_SN)", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
                        Case eweb_returnvalues.E_ACTIVATESN_INVALID_ORDER
                            result = MsgBox("Product activation for PcMessenger failed. Please contact the makers of PcMessenger for further information." & "\n\n(Error = E_ACTIVATESN_INVALID_ORDER)", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
                        Case eweb_returnvalues.E_ACTIVATESN_LIMIT_MET
                            result = MsgBox("Product activation for PcMessenger failed. PcMessenger has already been registered on another computer. Please contact the makers of PcMessenger for further information." & "\n\n(Error = E_ACTIVATESN_LIMIT_MET", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
                        Case eweb_returnvalues.E_ACTIVATESN_NOT_UNIQUE
                            result = MsgBox("Product activation for PcMessenger failed. PcMessenger has already been registered on another computer. Please contact the makers of PcMessenger for further information." & "\n\n(Error = E_ACTIVATESN_NOT_UNIQUE", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
                    End Select

                Else
                    ' The single success exit: the serial validated and activation for its prefix
                    ' returned a non-negative code.
                    Return True
                End If

            End If
            ' Reached on every failed path. After this the function ends and returns the default
            ' False.
            objSDKLicense = Nothing
        Catch ex As Exception
            ' Any exception gives False, for example when CreateObject cannot create the COM
            ' class.
            Return False
        End Try
    End Function

#End Region

#Region "Show Error"
    ''' <summary>
    ''' Shows the error to the user first, then passes the same text to XMLWriter.WriteToLogFile
    ''' with the local user, the current time as GeneralDate text and the "MAIN" category.
    ''' </summary>
    Private Sub ShowError(ByVal sError As String, ByVal Msgstyle As MsgBoxStyle)

        MsgBox(sError, Msgstyle)
        XMLWriter.WriteToLogFile(Udp._LocalUser, "", FormatDateTime(Now, DateFormat.GeneralDate), sError, "MAIN")

    End Sub
#End Region

#Region "Show Current Message in Statusbar"
    ''' <summary>
    ''' Called from every toolbar MouseLeave handler, so the status bar is blank whenever the
    ''' pointer is off a button.
    ''' </summary>
    Private Sub ClearStatus()
        toolStrpCurrentStatus.Text = "" ' clear the text on the status bar
    End Sub
    ''' <summary>
    ''' The MouseMove handlers pass each button's ToolTipText here. MouseMove fires repeatedly while
    ''' hovering and rewrites the same text each time.
    ''' </summary>
    Private Sub ShowStatus(ByVal sText As String)
        toolStrpCurrentStatus.Text = sText
    End Sub
#End Region

#Region "ToolBar"

    ''' <summary>
    ''' Each toolbar button below uses the same pair: MouseMove puts its tooltip in the status bar
    ''' and MouseLeave clears it.
    ''' </summary>
    Private Sub tsBtnReply_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnReply.MouseLeave

        ClearStatus()
    End Sub

    Private Sub tsBtnReply_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsBtnReply.MouseMove
        ShowStatus(tsBtnReply.ToolTipText)
    End Sub

    Private Sub tsBtnQuick_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnQuick.MouseLeave
        ClearStatus()
    End Sub

    Private Sub tsBtnQuick_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsBtnQuick.MouseMove
        ShowStatus(tsBtnQuick.ToolTipText)
    End Sub

    Private Sub tsBtnRestore_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnRestore.MouseLeave
        ClearStatus()
    End Sub

    Private Sub tsBtnRestore_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsBtnRestore.MouseMove

        ShowStatus(tsBtnRestore.ToolTipText)

    End Sub

    Private Sub tsBtnView_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        ClearStatus()
    End Sub

    Private Sub tsBtnView_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ShowStatus(tsbtnView.ToolTipText)
    End Sub

    Private Sub tsBtnFind_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnFind.MouseLeave
        ClearStatus()
    End Sub

    Private Sub tsBtnFind_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsBtnFind.MouseMove
        ShowStatus(tsBtnFind.ToolTipText)
    End Sub

    Private Sub tsBtnOptions_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnOptions.MouseLeave
        ClearStatus()
    End Sub

    Private Sub tsBtnOptions_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsBtnOptions.MouseMove
        ShowStatus(tsBtnOptions.ToolTipText)
    End Sub

    Private Sub tsbtnConference_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnConference.MouseLeave
        ClearStatus()
    End Sub

    Private Sub tsbtnConference_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsbtnConference.MouseMove
        ShowStatus(tsbtnConference.ToolTipText)
    End Sub

    Private Sub tsBtnPrint_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnPrint.MouseLeave
        ClearStatus()
    End Sub

    Private Sub tsBtnPrint_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsBtnPrint.MouseMove
        ShowStatus(tsBtnPrint.ToolTipText)
    End Sub

    Private Sub tsBtnExit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnExit.MouseLeave
        ClearStatus()
    End Sub

    Private Sub tsBtnExit_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsBtnExit.MouseMove
        ShowStatus(tsBtnExit.ToolTipText)
    End Sub

    ''' <summary>
    ''' Items are matched by upper-cased caption, so matching ignores case but depends on the exact
    ''' wording. Renaming a menu item silently disables its Case.
    ''' </summary>
    Private Sub FileContextMenu_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles FileContextMenu.ItemClicked
        Dim sSelectedMnuItem As String
        sSelectedMnuItem = UCase(e.ClickedItem.Text)

        Select Case sSelectedMnuItem

            Case "SAVE FILE"
                ' The menu is hidden before each action so it does not stay on screen over the
                ' dialogs those actions open.
                FileContextMenu.Hide()
                SaveAttachment()
            Case "OPEN FILE"
                FileContextMenu.Hide()
                OpenAttachment()
            Case "SAVE ALL FILES"
                FileContextMenu.Hide()
                SaveAllAttachment()

        End Select

    End Sub

    ''' <summary>
    ''' Items are matched by upper-cased caption, as in the file menu. The menu is hidden first,
    ''' before any dialog below can open.
    ''' </summary>
    Private Sub FormatContextMenu_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles FormatContextMenu.ItemClicked
        Dim sSelectedMnuItem As String
        sSelectedMnuItem = UCase(e.ClickedItem.Text)
        FormatContextMenu.Hide()

        Select Case sSelectedMnuItem

            Case "COPY"
                If rtfGrdMsg.SelectedText.Length > 0 Then rtfGrdMsg.Copy()
            Case "SELECT ALL"
                rtfGrdMsg.SelectAll()
            Case "SAVE AS..."
                ' OverwritePrompt makes the dialog confirm before an existing file is replaced.
                ' SaveFile writes the whole box as RTF, formatting included.
                Dim vDlg As SaveFileDialog = New SaveFileDialog
                vDlg.Title = "Save As"
                vDlg.OverwritePrompt = True
                vDlg.Filter = "Rich Text Format (*.rtf)|*.rtf"
                If vDlg.ShowDialog = DialogResult.OK Then
                    rtfGrdMsg.SaveFile(vDlg.FileName, RichTextBoxStreamType.RichText)
                End If
                ' Disposed whether or not the user pressed OK.
                vDlg.Dispose()
            Case "PRINT..."
                ' The print button's handler acts when the button becomes checked.
                tsBtnPrint.Checked = True

        End Select

    End Sub

    ''' <summary>
    ''' Only a left click restores the window; other buttons do nothing in this handler.
    ''' </summary>
    Private Sub NotIconMessenger_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotIconMessenger.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            RestoreFromTray()
        End If
    End Sub

    ''' <summary>
    ''' Refreshed on every hover, so the tooltip shows the current count. NotifyIcon.Text throws if
    ''' it exceeds 63 characters.
    ''' </summary>
    Private Sub NotIconMessenger_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotIconMessenger.MouseMove
        ' The same unread count as the title.
        NotIconMessenger.Text = "PcMessenger [" & _iTotUnread & " unread]"
    End Sub

    ''' <summary>
    ''' Captions are matched upper-cased, as in the other menus. "SEND MESSAGE" calls the send
    ''' handler with Nothing for both arguments, so that handler must not rely on sender or e.
    ''' "SETTINGS..." works by checking the Options button, as Print does.
    ''' </summary>
    Private Sub NotFyContextMenu_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles NotFyContextMenu.ItemClicked
        Dim sSelectedMnuItem As String
        sSelectedMnuItem = UCase(e.ClickedItem.Text)
        NotFyContextMenu.Hide()

        Select Case sSelectedMnuItem

            Case "RESTORE"
                RestoreFromTray()
            Case "SEND MESSAGE"
                tsbtnSend_ButtonClick(Nothing, Nothing)
            Case "LICENSE..."
                frmLicense.ShowDialog(Me)
            Case "ABOUT..."
                About.ShowDialog(Me)
            Case "SETTINGS..."
                tsBtnOptions.Checked = True
            Case "EXIT"
                ' Exit from the tray skips the Close-button setting.
                _bTaskClose = True
                Me.Close()

        End Select

    End Sub

    ''' <summary>
    ''' Show comes first because the form may be hidden in the tray. The saved m_windowState is
    ''' applied only when the window is minimized, so a normal or maximized window keeps its state.
    ''' Activate brings it to the front.
    ''' </summary>
    Private Sub RestoreFromTray()
        Me.Show()
        If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = m_windowState
        Me.Activate()
    End Sub

    ''' <summary>
    ''' Copies every listed attachment from the Receive folder under XMLWriter._StartupPath into the
    ''' chosen folder, using each item's trimmed Name as the file name. Items whose file is missing
    ''' from Receive are skipped without notice.
    ''' </summary>
    Private Sub SaveAllAttachment()

        If lvAttachment.Items.Count > 0 Then
            Dim fd As New FolderBrowserDialog
            Dim sSelPath As String
            sSelPath = ""
            If fd.ShowDialog() = DialogResult.OK Then

                sSelPath = fd.SelectedPath
                fd.Dispose()

                For index As Integer = 0 To lvAttachment.Items.Count - 1
                    Dim filename As String = Trim(lvAttachment.Items(index).Name)
                    Dim sPath As String = XMLWriter._StartupPath & "\Receive\" & filename
                    If File.Exists(sPath) Then
                        ' FileMode.Create replaces any file of the same name in the target folder
                        ' without asking.
                        Dim vFile As Stream = New FileStream(sSelPath & "\" & filename, FileMode.Create, FileAccess.Write)
                        If Not (vFile Is Nothing) Then
                            Dim vBrCheckOut As FileStream = New FileStream(sPath, FileMode.Open, FileAccess.Read)
                            Dim reader As BinaryReader = New BinaryReader(vBrCheckOut)
                            ' The whole file is read into memory in one call. Converting Length to
                            ' Integer throws OverflowException for files of 2 GB or more, and the
                            ' exception leaves this method.
                            Dim vBuffer As Byte() = reader.ReadBytes(CType(vBrCheckOut.Length, Integer))
                            reader.Close()
                            vFile.Write(vBuffer, 0, vBuffer.Length)
                            vFile.Close()
                            vBrCheckOut.Close()
                            vBrCheckOut = Nothing
                            reader = Nothing
                            vFile = Nothing
                        End If
                    End If
                Next
            End If
        End If


    End Sub
    ''' <summary>
    ''' Acts only when exactly one attachment is selected and its file still exists in Receive. The
    ''' dialog proposes the original name, and its overwrite prompt is the only confirmation before
    ''' FileMode.Create replaces a file.
    ''' </summary>
    Private Sub SaveAttachment()
        If lvAttachment.Items.Count > 0 Then
            If lvAttachment.SelectedItems.Count = 1 Then
                Dim filename As String = Trim(lvAttachment.SelectedItems(0).Name)
                Dim sPath As String = XMLWriter._StartupPath & "\Receive\" & filename
                If File.Exists(sPath) Then
                    Dim vDlg As SaveFileDialog = New SaveFileDialog
                    vDlg.FileName = filename
                    vDlg.Title = "Save As"
                    vDlg.OverwritePrompt = True
                    vDlg.Filter = "All files (*.*)|*.*"

                    If vDlg.ShowDialog = DialogResult.OK Then
                        Dim sSaveFPath As String = vDlg.FileName
                        vDlg.Dispose()
                        Dim vFile As Stream = New FileStream(sSaveFPath, FileMode.Create, FileAccess.Write)
                        If Not (vFile Is Nothing) Then
                            Dim vBrCheckOut As FileStream = New FileStream(sPath, FileMode.Open, FileAccess.Read)
                            Dim reader As BinaryReader = New BinaryReader(vBrCheckOut)
                            Dim vBuffer As Byte() = reader.ReadBytes(CType(vBrCheckOut.Length, Integer))
                            reader.Close()
                            vFile.Write(vBuffer, 0, vBuffer.Length)
                            vFile.Close()
                            vBrCheckOut.Close()
                            vBrCheckOut = Nothing
                            reader = Nothing
                            vFile = Nothing
                        End If


                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Guards for the shared overload: it does nothing when no item or more than one item is
    ''' selected, or when the received file is gone.
    ''' </summary>
    Private Sub OpenAttachment()
        If lvAttachment.Items.Count > 0 Then
            If lvAttachment.SelectedItems.Count = 1 Then
                Dim filename As String = Trim(lvAttachment.SelectedItems(0).Name)
                Dim sPath As String = XMLWriter._StartupPath & "\Receive\" & filename
                If File.Exists(sPath) Then
                    OpenAttachment(sPath)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens a received file in its program; Find opens a message's attachment through it too.
    ''' </summary>
    Friend Shared Sub OpenAttachment(ByVal sPath As String)
        Try
            ' Concatenating empty strings leaves sPath unchanged. Process.Start with a data file
            ' hands it to the shell, which opens it in the associated program.
            Diagnostics.Process.Start(String.Concat("", sPath, ""))
        Catch exp As Exception
            ' Mono starts no program for a data file (Access denied); xdg-open opens it.
            Process.Start("xdg-open", """" & sPath.Replace("\", "/") & """")
        End Try
    End Sub
    ''' <summary>
    ''' The press before a double-click has already selected the item, so OpenAttachment finds
    ''' exactly one selection when the double-click lands on an item.
    ''' </summary>
    Private Sub lvAttachment_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvAttachment.MouseDoubleClick
        OpenAttachment()
    End Sub

    ''' <summary>
    ''' Items 0 and 1 are turned off on every mouse-up and turned back on only for a right-click
    ''' that leaves a selection. Any other item is not touched here.
    ''' </summary>
    Private Sub lvAttachment_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvAttachment.MouseUp

        Try
            Dim itemSelected As ListViewItem
            FileContextMenu.Items(0).Enabled = False
            FileContextMenu.Items(1).Enabled = False

            itemSelected = lvAttachment.GetItemAt(e.X, e.Y) 'The item where the mouse was clicked. MouseEventArgs from the click event contains a X and Y property which represent the coordinates for the MouseClick.

            If Not itemSelected Is Nothing Then
                ' Selecting the item under the pointer makes a right-click act on that item rather
                ' than on an earlier selection.
                itemSelected.Selected = True 'If the click was over an item select the item and perform any other action at this point.

            End If

            If e.Button = Windows.Forms.MouseButtons.Right Then 'If you clicked the right mouse button
                If lvAttachment.SelectedItems.Count <> 0 Then
                    FileContextMenu.Items(0).Enabled = True
                    FileContextMenu.Items(1).Enabled = True

                End If

            End If

        Catch Ex As Exception
            ShowError(Ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Optionally marks one grid row read, then saves the message dataset to XML and accepts
    ''' changes. It recounts unread rows from the dataset, not the grid, and updates the window
    ''' title and tray icon. For example, 12 grid rows with 3 unread give a title ending "[12
    ''' Message(s), 3 unread] " and the 3.ICO tray icon.
    ''' </summary>
    Private Sub ShowUnReadMessage(ByVal intCurRow As Integer, Optional ByVal bMarkRead As Boolean = True)
        Dim iTot As Integer
        iTot = dgMessages.Rows.Count

        If iTot > 0 Then
            ' RMark holds text, so it is compared with the string "0". With bMarkRead False the
            ' row and the XML file are left alone, and only the counts and icon are refreshed.
            If bMarkRead AndAlso dgMessages.Item("RMark", intCurRow).Value = "0" Then 'Sometimes due to unwanted reason Mark read mesg as unread ,So mark it read
                dgMessages.Item("RMark", intCurRow).Value = "1"
                ' The file is written before AcceptChanges, so the saved XML already has the new
                ' mark when the row state is reset.
                Udp.dsMessage.WriteXml(XMLWriter.MMESSAGE)
                Udp.dsMessage.AcceptChanges()
            End If
            ' Count Unread message 

            _iTotUnread = Udp.dsMessage.Tables(0).Select("RMark='0' and MType='" & _sSentRec & "'").Length
            ' Kept so the old icon can be released once a new one is assigned. Every branch loads
            ' a fresh Icon from the icons folder.
            Dim icoOld As Icon = NotIconMessenger.Icon
            If _iTotUnread <= 0 Then
                Me.Text = "PcMessenger" & " [" & CStr(iTot) & " Message(s), " & "0 unread] "
                NotIconMessenger.Icon = New Icon(Application.StartupPath & "\icons\SIGNL.ICO")
            Else
                Me.Text = "PcMessenger" & " [" & CStr(iTot) & " Message(s), " & _iTotUnread & " unread] "
                Select Case _iTotUnread
                    Case 1
                        NotIconMessenger.Icon = New Icon(Application.StartupPath & "\icons\1.ICO")
                    Case 2
                        NotIconMessenger.Icon = New Icon(Application.StartupPath & "\icons\2.ICO")
                    Case 3
                        NotIconMessenger.Icon = New Icon(Application.StartupPath & "\icons\3.ICO")
                    Case 4
                        NotIconMessenger.Icon = New Icon(Application.StartupPath & "\icons\4.ICO")
                    Case 5
                        NotIconMessenger.Icon = New Icon(Application.StartupPath & "\icons\5.ICO")
                    Case 6
                        NotIconMessenger.Icon = New Icon(Application.StartupPath & "\icons\6.ICO")
                    Case 7
                        NotIconMessenger.Icon = New Icon(Application.StartupPath & "\icons\7.ICO")
                    Case 8
                        NotIconMessenger.Icon = New Icon(Application.StartupPath & "\icons\8.ICO")
                    Case 9
                        NotIconMessenger.Icon = New Icon(Application.StartupPath & "\icons\9.ICO")
                    Case 10
                        NotIconMessenger.Icon = New Icon(Application.StartupPath & "\icons\10.ICO")
                    ' Counts of 11 or more share one icon. For example, 14 unread shows Star.ico.
                    Case Is > 10
                        NotIconMessenger.Icon = New Icon(Application.StartupPath & "\icons\Star.ico")
                End Select
            End If
            ' The icon just replaced is released at once.
            If Not IsNothing(icoOld) AndAlso Not icoOld Is NotIconMessenger.Icon Then icoOld.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' With no attachments the message box starts at the top and fills the splitter's top height.
    ''' With attachments it starts 27 pixels down and loses the list's height. For example,
    ''' SplitterDistance 300 and a list 27 high give a box at (0,27) with height 273.
    ''' </summary>
    Private Sub ShowHideAttachmenList()

        If lvAttachment.Items.Count = 0 Then
            rtfGrdMsg.Location = New Point(0, 0)

            rtfGrdMsg.Size = New Size(rtfGrdMsg.Width, spltMain.SplitterDistance)
        Else
            rtfGrdMsg.Location = New Point(0, 27)
            rtfGrdMsg.Size = New Size(rtfGrdMsg.Width, spltMain.SplitterDistance - lvAttachment.Height)

        End If

    End Sub

    Private Sub tsDraft_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        ClearStatus()
    End Sub


    ''' <summary>
    ''' Requires at least one connected user. It closes the first open form tagged "NMSG"
    ''' (case-insensitive), so only one such window remains. It then opens SendMessage for the
    ''' selected draft and hides the draft panel. An exception, such as a missing current row, is
    ''' shown through ShowError.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim _frm As Form
        Try
            If lvConnected.Items.Count > 0 Then
                Dim openForms As FormCollection = Application.OpenForms
                For Each _frm In openForms
                    If UCase(_frm.Tag) = "NMSG" Then
                        _frm.Close()
                        Exit For
                    End If
                Next

                ' keep a row no of draft message (dgDraft.CurrentRow.Index) start from zero 
                Udp._DraftmsgID = Udp.GetDraftRow(dgDraft.CurrentRow.Index)
                Dim frmSendMsg As New SendMessage(dgDraft.CurrentRow.Index)
                frmSendMsg.Show()
                ' Repositioned only when both coordinates are positive. A minimized main form sits
                ' at large negative coordinates, so in that case the new form keeps its default
                ' place.
                If Me.Location.X > 0 And Me.Location.Y > 0 Then
                    frmSendMsg.SetBounds(Me.Location.X + 70, Me.Location.Y - 5, frmSendMsg.Width, frmSendMsg.Height)
                End If
                frmSendMsg.Activate()
                btnClose_Click(Nothing, Nothing)
            End If

        Catch Ex As Exception
            ShowError(Ex.Message, MsgBoxStyle.Critical)
        End Try


    End Sub

    ''' <summary>
    ''' Enter (character 13) in the draft grid acts like the OK button.
    ''' </summary>
    Private Sub dgDraft_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgDraft.KeyPress
        If e.KeyChar = Chr(13) Then
            btnOK_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub dgDraft_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDraft.KeyDown
        'Escape --> close the draft
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape hides the draft panel without opening a message.
            btnClose_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Hides the draft panel and re-enables the toolbar and message box. OK and Escape both end
    ''' here.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        gbDraft.Visible = False
        tsMain.Enabled = True
        rtfGrdMsg.Enabled = True
    End Sub

    ''' <summary>
    ''' A double-click on a draft opens it, the same as OK.
    ''' </summary>
    Private Sub dgDraft_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDraft.DoubleClick
        btnOK_Click(sender, e)
    End Sub

    Private Sub tsdbtnBack_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        ClearStatus()
    End Sub

    Private Sub tsdbtnNext_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        ClearStatus()
    End Sub

    Private Sub tsmFirst_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsmFirst.MouseMove
        ShowStatus(tsmFirst.ToolTipText)
    End Sub

    Private Sub tsdbtnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If dgMessages.Rows.Count > 0 Then
            tsmMsgFrom.Text = "Previous Messege From " & dgMessages.Item("User", dgMessages.CurrentRow.Index).Value
        End If

    End Sub

    Private Sub tsdbtnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If dgMessages.Rows.Count > 0 Then
            tsmNextFrom.Text = "Next Messege From " & dgMessages.Item("User", dgMessages.CurrentRow.Index).Value
        End If

    End Sub

    ''' <summary>
    ''' Bounds sets the size and a first position, then Top and Left override that position. A main
    ''' form at (100,50) puts the preset window at (196,120). Show(tsMain) makes the toolbar its
    ''' owner.
    ''' </summary>
    Private Sub tsmEditQuick_Click()
        Try

            Dim frmQuickReply As New FrmPreset(Me)
            frmQuickReply.Bounds = New Rectangle(Me.Location.X + 10, Me.Location.Y + 27, frmQuickReply.Width, frmQuickReply.Height)
            frmQuickReply.Top = Me.Top + 70
            frmQuickReply.Left = Me.Left + 96

            frmQuickReply.Show(tsMain)
            frmQuickReply.Activate()

        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Critical, "Edit Quick Reply")
        End Try
    End Sub

    ''' <summary>
    ''' Works on a copy of the message dataset so the filter and sort do not disturb any view bound
    ''' to the original. Find searches the DateAndTime sort key of the filtered, descending view and
    ''' returns that row's index, or -1 when no row matches.
    ''' </summary>
    Private Function CurRecPos(ByVal _User As String, ByVal _Date As String) As Integer
        Dim _dataset As DataSet = Udp.dsMessage.Copy
        Dim dv As DataView = _dataset.Tables(0).DefaultView
        dv.RowFilter = "MType='" & _sSentRec & "'"
        dv.Sort = "DateAndTime desc"
        CurRecPos = dv.Find(_Date)
    End Function

    ''' <summary>
    ''' _Mov 0 returns the first row of the descending view, the newest DateAndTime; any other value
    ''' returns the last row, the oldest. On an empty view the indexer throws and the result is "0".
    ''' The view is disposed in Finally on both paths.
    ''' </summary>
    Private Function NavigatePos(ByVal _Mov As Short) As String
        Dim _dataset As DataSet
        Dim dv As New DataView
        _dataset = New DataSet
        Try
            ' Copy Existing dataset
            _dataset = Udp.dsMessage.Copy
            dv = _dataset.Tables(0).DefaultView
            dv.RowFilter = "MType='" & _sSentRec & "'"
            dv.Sort = "DateAndTime desc"
            If _Mov = 0 Then
                NavigatePos = dv(0)("DateAndTime").ToString
            Else
                NavigatePos = dv(dv.Count - 1)("DateAndTime").ToString
            End If
        Catch Ex As Exception
            NavigatePos = 0
        Finally
            dv.Dispose()
        End Try
    End Function
#End Region


    ''' <summary>
    ''' Moves the current cell to column 0 of the next higher row index and redisplays. At the last
    ''' row nothing moves, and the message is redisplayed only when the grid has a single row.
    ''' </summary>
    Private Sub tsbtnBack_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnBack.ButtonClick
        Try
            If Not dgMessages.DataSource Is Nothing Then
                If dgMessages.Rows.Count > 0 Then
                    If (dgMessages.CurrentRow.Index + 1) <= dgMessages.Rows.Count - 1 Then
                        dgMessages.CurrentCell = dgMessages.Item(0, dgMessages.CurrentRow.Index + 1)
                        DisplayGridMessage(False, "")
                    Else
                        ' Index + 1 = 1 means the current row is row 0 and is also the last, so
                        ' the grid has exactly one row.
                        If (dgMessages.CurrentRow.Index + 1) = 1 Then
                            DisplayGridMessage(False, "")
                        End If
                    End If
                End If
            End If
        Catch Ex As Exception
            ShowError(Ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub tsbtnBack_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnBack.MouseLeave
        ClearStatus()
    End Sub

    Private Sub tsbtnBack_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsbtnBack.MouseMove

        ShowStatus(tsbtnBack.ToolTipText)
    End Sub


    Private Sub tsmPrv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmPrv.Click
        ' The menu item reuses the toolbar handler, so both move the same way.
        tsbtnBack_ButtonClick(Nothing, Nothing)
    End Sub

    Private Sub tsmPrv_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmPrv.MouseLeave
        ClearStatus()
    End Sub

    Private Sub tsmPrv_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsmPrv.MouseMove
        ShowStatus(tsbtnBack.ToolTipText)
    End Sub

    Private Sub tsmMsgFrom_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmMsgFrom.MouseLeave
        ClearStatus()
    End Sub

    ''' <summary>
    ''' The caption changes with the user it names, so the status text and tooltip are rebuilt from
    ''' it on each hover.
    ''' </summary>
    Private Sub tsmMsgFrom_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsmMsgFrom.MouseMove
        ShowStatus("Display the " & tsmMsgFrom.Text)
        tsmMsgFrom.ToolTipText = "Display the " & tsmMsgFrom.Text
    End Sub

    ''' <summary>
    ''' Searches the rows after the current one for the same User and jumps to the first match. With
    ''' no match the current message is redisplayed. Any exception is ignored.
    ''' </summary>
    Private Sub tsmMsgFrom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmMsgFrom.Click
        Try
            If dgMessages.Rows.Count > 0 Then
                Dim _User As String
                Dim i As Integer
                _User = dgMessages.Item("User", dgMessages.CurrentRow.Index).Value
                For i = dgMessages.CurrentRow.Index + 1 To dgMessages.Rows.Count - 1
                    If _User = dgMessages.Item("User", i).Value Then
                        dgMessages.CurrentCell = dgMessages.Item(0, i)
                        DisplayGridMessage(False, "")
                        Exit Sub
                    End If
                Next
                DisplayGridMessage(False, "")

            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Scans the higher row indexes for the first row whose RMark is "0" and shows it. If none is
    ''' found the current message is redisplayed. An empty grid exits at once, and any exception is
    ''' ignored.
    ''' </summary>
    Private Sub tsmPrevUnread_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmPrevUnread.Click
        Try

            If dgMessages.Rows.Count <= 0 Then Exit Sub

            For i As Integer = dgMessages.CurrentRow.Index + 1 To dgMessages.Rows.Count - 1

                If dgMessages.Item("RMark", i).Value = "0" Then
                    dgMessages.CurrentCell = dgMessages.Item(0, i)
                    DisplayGridMessage(False, "")
                    Exit Sub
                End If
            Next
            DisplayGridMessage(False, "")

        Catch

        End Try
    End Sub

    Private Sub tsmPrevUnread_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmPrevUnread.MouseLeave

        ClearStatus()
    End Sub

    Private Sub tsmPrevUnread_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsmPrevUnread.MouseMove
        ShowStatus(tsmPrevUnread.ToolTipText)
    End Sub


End Class
