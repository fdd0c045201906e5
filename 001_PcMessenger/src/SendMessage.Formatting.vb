' Runs the rich-text editor of the SendMessage form. Toolbar, combo box and menu events apply
' fonts, colors, pictures and smileys to txtMessages, and SelectionChanged copies the font at the
' caret back into the Bold, Italic, size and font controls and into the shared style field.
' Images, smileys and dropped data reach the control by being put on the clipboard and pasted, and
' most of these paths clear the clipboard afterwards. A right click on a misspelled word fills
' ChkSpellMenu, and blnBadWrd, iWPos and strWord carry that word from MouseDown to the menu click.
' Most handlers send errors to ShowError, which shows a message box and writes a log entry.
Imports System.IO
Imports System.Text.RegularExpressions

Partial Public Class SendMessage
    Inherits System.Windows.Forms.Form

#Region " Variables "
#End Region

#Region " Buttons "

#Region " Emotion Button "
    ''' <summary>
    ''' Inserts the clicked smiley from XMLWriter.imageList, indexed by e.SelectedItem, by pasting
    ''' it through the clipboard. It then unchecks the emotion button so that the next click on it
    ''' opens the popup again.
    ''' </summary>
    Private Sub OnItemClicked(ByVal sender As Object, ByVal e As ImageListPopupEventArgs)
        Try
            ' The True argument keeps the data on the clipboard after the application exits, but
            ' the clipboard is cleared two lines later anyway.
            Clipboard.SetDataObject(XMLWriter.imageList.Images(e.SelectedItem), True)
            txtMessages.Paste()
            Clipboard.Clear()
            tsbtnEmotion.CheckState = CheckState.Unchecked
            txtMessages.Focus()
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' The ilp popup opens only when this click left the button checked. A click that unchecks the
    ''' button shows nothing.
    ''' </summary>
    Private Sub tsbtnEmotion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbtnEmotion.Click
        Try
            If tsbtnEmotion.CheckState = CheckState.Checked Then
                ' The point is the button's left edge and 33 pixels below its bottom. It is mapped
                ' through the form's PointToScreen because Show takes screen coordinates.
                Dim p As New Point(tsbtnEmotion.Bounds.Left, tsbtnEmotion.Bounds.Bottom + 33)
                Dim screenpoint As Point = PointToScreen(p)
                ilp.Show(screenpoint.X, screenpoint.Y)
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
#End Region

#Region " Color Button "
    Private Sub tsbtnColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbtnColor.Click
        Dim MyDialog As New ColorDialog()
        ' Set to True before the modal dialog opens; it is not reset in this method.
        blnSkipActivation = True
        ' Cancelling the dialog leaves the selection color unchanged.
        If MyDialog.ShowDialog() = DialogResult.OK Then txtMessages.SelectionColor = MyDialog.Color
        txtMessages.Focus()
        MyDialog.Dispose()
    End Sub
#End Region

#Region " Bold Button "
    Private Sub tsbtnBold_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbtnBold.Click
        Try
            If tsbtnBold.CheckState = CheckState.Checked Then
                ' Or sets the bit and And Not below clears it. style follows the selection's font,
                ' so the other flags the selection has are kept.
                style = style Or FontStyle.Bold
            Else
                style = style And Not FontStyle.Bold
            End If
            ' SelectionFont is Nothing when the selection spans more than one font. In that case
            ' the family and size come from the combo boxes, and Convert.ToSingle throws on
            ' non-numeric size text, which the Catch reports.
            If Not IsNothing(txtMessages.SelectionFont) Then
                txtMessages.SelectionFont = New Font(txtMessages.SelectionFont.FontFamily.Name, txtMessages.SelectionFont.Size, style)
            Else
                txtMessages.SelectionFont = New Font(New FontFamily(tscboFont.Text), Convert.ToSingle(tscboSize.Text), style)
            End If
            txtMessages.Focus()
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
#End Region

#Region " Italic Button "
    ''' <summary>
    ''' Works the same way as the Bold handler but with the Italic flag, so any bold bit already in
    ''' style is kept.
    ''' </summary>
    Private Sub tsbtnItalic_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbtnItalic.Click
        Try
            If tsbtnItalic.CheckState = CheckState.Checked Then
                style = style Or FontStyle.Italic
            Else
                style = style And Not FontStyle.Italic
            End If

            If Not IsNothing(txtMessages.SelectionFont) Then
                txtMessages.SelectionFont = New Font(txtMessages.SelectionFont.FontFamily.Name, txtMessages.SelectionFont.Size, style)
            Else
                txtMessages.SelectionFont = New Font(New FontFamily(tscboFont.Text), Convert.ToSingle(tscboSize.Text), style)
            End If
            txtMessages.Focus()
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
#End Region

#End Region

#Region " ComboBox Events "
    'Change the text font
    Private Sub tscboFont_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tscboFont.SelectedIndexChanged
        Try
            ' An empty size box ends the handler here, so no font is built from an empty size.
            If tscboSize.Text.Length = 0 Then Exit Sub
            If Not IsNothing(txtMessages.SelectionFont) Then
                ' Only the family changes; the size and style of the selection are kept.
                txtMessages.SelectionFont = New Font(New FontFamily(tscboFont.Text), txtMessages.SelectionFont.Size, txtMessages.SelectionFont.Style)
            Else
                ' No style is passed here, so a mixed-font selection becomes Regular in the chosen
                ' family and size.
                txtMessages.SelectionFont = New Font(New FontFamily(tscboFont.Text), Convert.ToSingle(tscboSize.Text))
            End If
            txtMessages.Focus()
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    'Changes font size
    Private Sub tscboSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tscboSize.SelectedIndexChanged
        Try
            ' Same guard as in the font handler. It also stops Convert.ToSingle from being called
            ' on an empty string.
            If tscboSize.Text.Length = 0 Then Exit Sub
            If Not IsNothing(txtMessages.SelectionFont) Then
                ' Only the size changes; the family name and style of the selection are kept.
                txtMessages.SelectionFont = New Font(txtMessages.SelectionFont.FontFamily.Name, Convert.ToSingle(tscboSize.Text), txtMessages.SelectionFont.Style)
            Else
                txtMessages.SelectionFont = New Font(New FontFamily(tscboFont.Text), Convert.ToSingle(tscboSize.Text))
            End If
            txtMessages.Focus()
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

#End Region

#Region " Toolstrip Events "

#Region " Redo Button "
    'Redoes last action
    Private Sub tsbtnRedo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbtnRedo.Click
        txtMessages.Redo()
    End Sub
#End Region

#Region " Undo Button "
    'Undoes last action
    Private Sub tsbtnUndo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbtnUndo.Click
        txtMessages.Undo()
    End Sub
#End Region

#Region " New Button "
    'Resets text and allows you to start a new
    Private Sub tsbtnNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbtnNew.Click
        txtMessages.ResetText()
        txtMessages.Focus()
    End Sub
#End Region

#Region " SpellCheck Button "
    Private Sub tsbtnSpellCheck_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbtnSpellCheck.Click
        ' Checks all of the control's text, not just the selection.
        oSpell.CheckTextControl(PolarSpellChecker.scrCheckingRange.scrAllText)
    End Sub

    ''' <summary>
    ''' Raised by oSpell for each misspelled word: the dialog's answer and, for the change buttons,
    ''' the new word in Replacement go back to the checker.
    ''' </summary>
    Private Sub SC_OnCustomDialog(ByVal BadWord As String, ByVal Replacement As System.Text.StringBuilder, ByVal CanUndo As Boolean, ByRef Response As PolarSpellChecker.sdaSpellDialogAction)
        ' Response is ByRef, so whatever the dialog leaves in oResponse after it closes is the
        ' answer the checker receives. The checker also sees any change made to the shared
        ' Replacement builder.
        Dim f As New frmSpellChecker
        f.oSpell = oSpell
        f.BadWord = BadWord
        f.Replacement = Replacement
        f.CanUndo = CanUndo
        f.oResponse = Response
        ' Shown modally with this form as owner, so the lines below run only after the dialog
        ' closes.
        f.ShowDialog(Me)
        Response = f.oResponse
        f.Dispose()
    End Sub
#End Region

#Region " Cancel Button "
    ''' <summary>
    ''' CheckedChanged fires on either change of the check state, so checking or unchecking the
    ''' button closes the form.
    ''' </summary>
    Private Sub tsbtnCancel_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tsbtnCancel.CheckedChanged
        Me.Close()
    End Sub
#End Region

#End Region

#Region " SendMessage Button "
    Private Sub SendMessage_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SizeChanged
        ' While the recipients button is checked, ofrmSelected keeps its own width and is placed
        ' against the form's left edge with the same top and height. For example, a form at X=500
        ' and a 200-wide panel give a panel X of 300.
        If TsbtnRecipients.CheckState = CheckState.Checked Then ofrmSelected.SetBounds(Me.Location.X - ofrmSelected.Width, Me.Location.Y, ofrmSelected.Width, Me.Height)
    End Sub
#End Region

#Region " AddListValue - Users "
    ''' <summary>
    ''' Rebuilds lvUHidden from clones of the given items, skipping a name already added, so the
    ''' first item with each name wins. Checked is taken from the source item's Selected state here,
    ''' while the two-argument overload copies Checked.
    ''' </summary>
    Private Sub AddListValue(ByVal UserItems As ListView.ListViewItemCollection)
        Dim NewItem As ListViewItem
        Dim LstItem As ListViewItem
        'clears list then adds users to to listview
        lvUHidden.Items.Clear()
        For Each LstItem In UserItems
            NewItem = LstItem.Clone
            If Not lvUHidden.Items.ContainsKey(NewItem.Name) Then
                NewItem.Name = LstItem.Name
                NewItem.Text = LstItem.Text
                NewItem.Checked = LstItem.Selected
                lvUHidden.Items.Add(NewItem)
            End If
        Next
    End Sub
#End Region

#Region " AddListValue - Users/Groups "
    ''' <summary>
    ''' Both hidden lists are cleared first, then filled with groups and then users, skipping
    ''' duplicate names. The empty Catch swallows errors, so a failure partway leaves the lists
    ''' partly filled with no message.
    ''' </summary>
    Public Sub AddListValue(ByVal GroupItems As ListView.ListViewItemCollection, ByVal UserItems As ListView.ListViewItemCollection)
        Try
            Dim NewItem As ListViewItem
            Dim LstItem As ListViewItem
            'clears list then adds Groups to listview
            lvGHidden.Items.Clear()
            lvUHidden.Items.Clear()
            For Each LstItem In GroupItems
                NewItem = LstItem.Clone
                If Not lvGHidden.Items.ContainsKey(NewItem.Name) Then
                    NewItem.Name = LstItem.Name
                    NewItem.Text = LstItem.Text
                    NewItem.Checked = LstItem.Checked
                    lvGHidden.Items.Add(NewItem)
                End If
            Next
            'adds users to listview
            For Each LstItem In UserItems
                NewItem = LstItem.Clone
                If Not lvUHidden.Items.ContainsKey(NewItem.Name) Then
                    NewItem.Name = LstItem.Name
                    NewItem.Text = LstItem.Text
                    NewItem.Checked = LstItem.Checked
                    lvUHidden.Items.Add(NewItem)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region " Click areas to disable Smileys "
    ''' <summary>
    ''' Clicking the text or either toolstrip unchecks the emotion button, so its next click checks
    ''' it and opens the popup.
    ''' </summary>
    Private Sub txtMessages_Click(ByVal sender As Object, ByVal e As EventArgs) Handles txtMessages.Click
        tsbtnEmotion.CheckState = CheckState.Unchecked
    End Sub

    Private Sub TsFormat_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TsFormat.Click
        tsbtnEmotion.CheckState = CheckState.Unchecked
    End Sub

    Private Sub TsMessage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TsMessage.Click
        tsbtnEmotion.CheckState = CheckState.Unchecked
    End Sub
#End Region

#Region " Show Error Message "
    ''' <summary>
    ''' Shows the message with the given style, then passes _LocalUser, an empty string, the
    ''' formatted current time, the message and the tag "SMSG" to WriteToLogFile.
    ''' </summary>
    Private Sub ShowError(ByVal sError As String, ByVal Msgstyle As MsgBoxStyle)
        MsgBox(sError, Msgstyle)
        WriteToLogFile(_LocalUser, "", FormatDateTime(Now), sError, "SMSG")
    End Sub
#End Region

#Region " Show HyperLink in Browser "
    Private Sub txtMessages_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles txtMessages.LinkClicked
        'If user clicks on link execute in default browser
        System.Diagnostics.Process.Start(e.LinkText)
    End Sub
#End Region

#Region " Format Message "
    ''' <summary>
    ''' Keeps the toolbar in step with the caret, and keeps style in step so the next Bold or Italic
    ''' click starts from the selection's own flags. For a mixed-font selection SelectionFont is
    ''' Nothing, the first access throws, and the empty Catch leaves the controls as they were.
    ''' </summary>
    Private Sub txtMessages_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtMessages.SelectionChanged
        Dim iIndex As Integer
        Try
            'Check if Buttons are enabled/disabled after font style change
            tsbtnBold.Checked = txtMessages.SelectionFont.Bold
            tsbtnItalic.Checked = txtMessages.SelectionFont.Italic
            style = txtMessages.SelectionFont.Style
            ' The size is matched as a rounded string. Math.Round rounds halves to even, so 10.5
            ' looks for "10" and 11.5 looks for "12". A match is found only if the items are
            ' stored as strings.
            iIndex = tscboSize.Items.IndexOf(Math.Round(txtMessages.SelectionFont.Size).ToString)
            ' A value missing from the list (-1) leaves the shown size unchanged.
            If iIndex >= 0 Then
                tscboSize.SelectedIndex = iIndex
            End If
            ' A family name not in the list leaves the shown font as it is.
            iIndex = tscboFont.Items.IndexOf(txtMessages.SelectionFont.FontFamily.Name)
            If iIndex >= 0 Then
                tscboFont.SelectedIndex = iIndex
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region " Determine which radio button is checked "
#Region " User Radio Button "
    ''' <summary>
    ''' Setting Checked in code does not raise the radio button's Click event, so its handler is
    ''' called directly with Nothing for both arguments. The label is unchecked so it does not stay
    ''' pressed.
    ''' </summary>
    Private Sub lblUser_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblUser.Click
        lblUser.Checked = False
        rdoUser.Checked = True
        rdoUser_Click(Nothing, Nothing)
    End Sub
#End Region

#Region " Group Radio Button "
    ''' <summary>
    ''' Same pattern as the user label, for the group radio button.
    ''' </summary>
    Private Sub lblGroup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblGroup.Click
        lblGroup.Checked = False
        rdoGroup.Checked = True
        rdoGroup_Click(Nothing, Nothing)
    End Sub
#End Region

#Region " Multi Radio Button "
    ''' <summary>
    ''' Same pattern as the user label, for the multi radio button.
    ''' </summary>
    Private Sub lblMulti_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblMulti.Click
        lblMulti.Checked = False
        rdoMulti.Checked = True
        rdoMulti_Click(Nothing, Nothing)
    End Sub
#End Region
#End Region

#Region " ContextMenu "

#Region " File "
    Private Sub FileContextMenu_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles FileContextMenu.ItemClicked
        ' The action is chosen by the item's upper-cased caption, so captions other than these two
        ' do nothing.
        Select Case UCase(e.ClickedItem.Text)
            Case "ADD FILE"
                ' The menu is hidden before the action runs.
                FileContextMenu.Hide()
                tsbtnSendFile_Click(Nothing, Nothing)
                Return
            Case "REMOVE FILE"
                FileContextMenu.Hide()
                RemoveAttachment()
                Return
        End Select
    End Sub
#End Region

#Region " Format "
    Private Sub FormatContextMenu_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles FormatContextMenu.ItemClicked
        ' Items are matched by upper-cased caption; any other caption is ignored.
        Select Case UCase(e.ClickedItem.Text)
            Case "UNDO"
                Me.txtMessages.Undo()
                Return
            Case "CUT"
                If Me.txtMessages.SelectedText.Length > 0 Then Me.txtMessages.Cut()
                Return
            Case "COPY"
                If Me.txtMessages.SelectedText.Length > 0 Then Me.txtMessages.Copy()
                Return
            Case "PASTE"
                ' An image on the clipboard is pasted as a bitmap, and text is pasted only when
                ' there is no image. The clipboard is cleared afterwards even if nothing was
                ' pasted.
                If System.Windows.Forms.Clipboard.ContainsImage Then
                    Me.txtMessages.Paste(System.Windows.Forms.DataFormats.GetFormat(System.Windows.Forms.DataFormats.Bitmap))
                Else
                    If System.Windows.Forms.Clipboard.ContainsText Then
                        Me.txtMessages.Paste()
                    End If
                End If
                Clipboard.Clear()
                Return
            Case "DELETE"
                ' With an empty selection nothing is deleted; otherwise assigning an empty string
                ' removes the selected text.
                If Me.txtMessages.SelectedText.Length > 0 Then Me.txtMessages.SelectedText = ""
                Return
            Case "SELECT ALL"
                Me.txtMessages.SelectAll()
                Return
        End Select
    End Sub
#End Region

#Region " Spelling "
    ''' <summary>
    ''' A right click on a misspelled word puts its suggestions in ChkSpellMenu and shows that menu
    ''' instead of the text menu; any other click gives the text menu back.
    ''' </summary>
    Private Sub txtMessages_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtMessages.MouseDown
        ' AndAlso means the checker is asked only on a right click. The character index under the
        ' mouse is what it tests, and ChkSpellMenu_ItemClicked later uses iWPos and strWord as the
        ' word's start and text.
        blnBadWrd = e.Button = Windows.Forms.MouseButtons.Right AndAlso oSpell.IsMisspelledAt(txtMessages.GetCharIndexFromPosition(e.Location), iWPos, strWord)
        If blnBadWrd Then
            ChkSpellMenu.Items.Clear()
            ' Suggestions are numbered from 1 to the count, so a count of zero skips the loop.
            For n As Integer = 1 To oSpell.GetSuggestionCount(strWord)
                ChkSpellMenu.Items.Add(oSpell.GetSuggestion(strWord, n))
            Next
            ' Items.Add returns the new item, so the placeholder can be disabled in the same line.
            ' Because it is disabled, it can never reach the replace code.
            If ChkSpellMenu.Items.Count = 0 Then ChkSpellMenu.Items.Add("( No suggestions )").Enabled = False
            txtMessages.ContextMenuStrip = ChkSpellMenu
        Else
            txtMessages.ContextMenuStrip = FormatContextMenu
        End If
    End Sub

    Private Sub ChkSpellMenu_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ChkSpellMenu.ItemClicked
        If blnBadWrd Then
            ' Replaces exactly strWord.Length characters starting at iWPos. For example, a word of
            ' length 3 at index 12 replaces characters 12 to 14 with the clicked suggestion.
            txtMessages.Select(iWPos, strWord.Length)
            txtMessages.SelectedText = e.ClickedItem.Text
            blnBadWrd = False
        End If
    End Sub

    ''' <summary>
    ''' The word is kept when the menu closes for a click, since the click may come after the
    ''' closing.
    ''' </summary>
    Private Sub ChkSpellMenu_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosingEventArgs) Handles ChkSpellMenu.Closing
        ' Gives the text menu back however the spelling menu closed.
        txtMessages.ContextMenuStrip = FormatContextMenu
        If e.CloseReason <> ToolStripDropDownCloseReason.ItemClicked Then blnBadWrd = False
    End Sub
#End Region
#End Region

    Private Sub tscboUsers_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tscboUsers.KeyUp
        ' Enter in the users box moves the caret to the message.
        If e.KeyCode = Keys.Enter Then txtMessages.Focus()
    End Sub

#Region " Picture Button "
    ''' <summary>
    ''' Loads the chosen image and pastes it into the message through the clipboard. FromFile has no
    ''' Catch here, so a file that cannot be read as an image throws out of the handler.
    ''' </summary>
    Private Sub tsBtnPicture_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnPicture.Click
        Dim MyDialog As New OpenFileDialog()

        MyDialog.Filter = "Images (*.BMP;*.JPG;*.GIF;*.PNG)|*.BMP;*.JPG;*.GIF;*.PNG"
        MyDialog.AddExtension = True
        ' Show the Dialog.
        ' If an image file was selected, paste it into the message.
        MyDialog.ShowDialog()
        ' The dialog result is not checked. A cancelled dialog leaves FileName empty, which skips
        ' the paste.
        If MyDialog.FileName.Length <> 0 Then
            Dim objFile As Bitmap = CType(Bitmap.FromFile(MyDialog.FileName), Bitmap)
            Clipboard.SetDataObject(objFile, True)
            Dim dfImage As DataFormats.Format = DataFormats.GetFormat(DataFormats.Bitmap)
            ' The paste happens only if the control accepts the bitmap format; otherwise a message
            ' is shown.
            If txtMessages.CanPaste(dfImage) Then
                txtMessages.Paste(dfImage)
            Else
                MessageBox.Show("The data format that you attempted to paste is not supported by this control.")
            End If
            Clipboard.Clear()
            objFile.Dispose()
            txtMessages.Focus()
        End If
        MyDialog.Dispose()
    End Sub
#End Region

#Region " Preset Button "
    Private Sub TsMessage_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TsMessage.PreviewKeyDown
        ' PreviewKeyDown fires for any key, so any key without Shift while Cancel is selected
        ' moves focus to the font box.
        If tsbtnCancel.Selected And Not e.Shift Then
            tscboFont.Focus()
        End If
    End Sub

    Private Sub TsFormat_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles TsFormat.PreviewKeyDown
        ' Any key without Shift while the preset button is selected moves focus to the text.
        If tsBtnPreset.Selected And Not e.Shift Then
            txtMessages.Focus()
        End If
    End Sub
#End Region

#Region " Drag Drop Events "
    ''' <summary>
    ''' Pastes each dropped file as an image, then pastes any dropped text. Both can happen in one
    ''' drop.
    ''' </summary>
    Private Sub txtMessages_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtMessages.DragDrop
        Dim sFile As String
        Try
            If Not IsNothing(e.Data.GetData(DataFormats.FileDrop)) Then
                ' Every dropped file is loaded as a bitmap, so a file that is not an image throws on
                ' FromFile, and the error is shown.
                For Each sFile In e.Data.GetData(DataFormats.FileDrop)
                    ' Set to None for each dropped file.
                    e.Effect = DragDropEffects.None
                    Dim objFile As Bitmap = CType(Bitmap.FromFile(sFile), Bitmap)
                    Clipboard.SetImage(objFile)
                    If Clipboard.ContainsImage Then
                        Dim dfImage As DataFormats.Format = DataFormats.GetFormat(DataFormats.Bitmap)
                        If txtMessages.CanPaste(dfImage) Then
                            txtMessages.Paste(dfImage)
                        Else
                            MessageBox.Show("The data format that you attempted to paste is not supported by this control.")
                        End If
                    End If
                    Clipboard.Clear()
                    objFile.Dispose()
                Next
            End If

            If Not IsNothing(e.Data.GetData(DataFormats.Text)) Then
                ' Unlike the image path, the clipboard is not cleared after this paste, so the
                ' dropped text stays on it.
                Clipboard.SetText(e.Data.GetData(DataFormats.Text))
                txtMessages.Paste()
            End If
            txtMessages.Focus()
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub txtMessages_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtMessages.DragEnter
        ' Every drag over the text is accepted as a copy whatever its data. DragDrop then decides
        ' what gets pasted.
        e.Effect = DragDropEffects.Copy
    End Sub
#End Region

    ''' <summary>
    ''' For Ctrl+V, an image is pasted as a bitmap, or text is pasted when there is no image, and
    ''' then the clipboard is cleared.
    ''' </summary>
    Private Sub txtMessages_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMessages.KeyDown
        If e.Control Then
            If e.KeyCode = Keys.V Then
                If Clipboard.ContainsImage Then
                    txtMessages.Paste(DataFormats.GetFormat(DataFormats.Bitmap))
                Else
                    If Clipboard.ContainsText Then
                        txtMessages.Paste()
                    End If
                End If
                Clipboard.Clear()
            End If
        End If
    End Sub
End Class
