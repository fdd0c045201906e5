' M3 Send (group, several), M8 Drafts, M9 Spelling and M10 Presets, through Send Message opened
' on the running main window's thread, as New opens it; the recipient is the tester itself.

<Collection("Messenger")>
Public Class SendTests
    Implements IDisposable
    ''' <summary>
    ''' Shared test fixture; OnUI runs a function on the main window's thread and hands back its
    ''' result, so every touch of a form or of the shared tables below goes through it.
    ''' </summary>
    Private ReadOnly m As Messenger
    ''' <summary>
    ''' Shared so that the Shared tick handler can fill it. It holds the texts of the boxes closed
    ''' since the last call to Said, in the order they were shown.
    ''' </summary>
    Private Shared ReadOnly boxes As New List(Of String)
    ''' <summary>
    ''' A WinForms timer raises Tick on the thread that created it. Because this one is made on the
    ''' UI thread, it also ticks inside the modal loop of a message box shown there, which lets it
    ''' close that box.
    ''' </summary>
    Private ReadOnly answerer As Windows.Forms.Timer

    Public Sub New(ByVal m As Messenger)
        Me.m = m
        ' Each tick, every 200 ms, closes at most one box. A handler that shows several boxes is
        ' answered in turn, one tick apart.
        answerer = m.OnUI(Function() New Windows.Forms.Timer With {.Interval = 200, .Enabled = True})
        AddHandler answerer.Tick, AddressOf CloseMessageBoxes
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The timer is disposed on the thread that owns it. The lambda returns True only because
        ' OnUI takes a Function.
        m.OnUI(Function()
                   answerer.Dispose()
                   Return True
               End Function)
    End Sub

    ''' <summary>Reads and closes each message box, as a user answers it, so that none blocks the UI thread.</summary>
    Private Shared Sub CloseMessageBoxes()
        ' The loop stops after the first box it closes, because closing a form changes
        ' Application.OpenForms while it is being enumerated. Any later box is left for the next
        ' tick.
        For Each o As Form In Application.OpenForms
            If o.GetType.Name = "MessageBoxForm" Then
                boxes.Add(Messenger.BoxText(o))
                o.Close()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>Runs f on the UI thread; returns the texts of the message boxes it showed.</summary>
    Private Function Said(ByVal f As Action) As List(Of String)
        ' Clearing first limits the result to boxes shown while f runs. OnUI returns only after f
        ' has finished, including every modal box it opened.
        boxes.Clear()
        m.OnUI(Function()
                   f()
                   Return True
               End Function)
        ' A copy is returned so that boxes closed later, during another call, cannot change a list
        ' a test is still checking.
        Return New List(Of String)(boxes)
    End Function

    ''' <summary>
    ''' Opening the window must show no message box. The text is set only after Show, so whatever
    ''' the window's load puts in the box is replaced.
    ''' </summary>
    Private Function Open(ByVal text As String) As SendMessage
        Dim f As SendMessage = Nothing
        Assert.Empty(Said(Sub()
                              f = New SendMessage
                              f.Show()
                              f.txtMessages.Text = text
                          End Sub))
        Return f
    End Function

    Private Sub Close(ByVal f As Form)
        ' Some actions already close the window, such as a successful send or a retrieved draft.
        ' Those are skipped here, and any box the closing raises is still answered.
        Said(Sub() If Not f.IsDisposed Then f.Close())
    End Sub

    Private Function Rows(ByVal type As String, ByVal text As String) As DataRow()
        ' The text is placed between single quotes in the filter, so callers pass GUID-based texts
        ' with no apostrophe. MType is "D" for a draft, "S" for a sent message and "R" for a
        ' received one, as the tests below use them.
        Return m.OnUI(Function() Udp.dsMessage.Tables(0).Select("MType='" & type & "' AND Message='" & text & "'"))
    End Function

    Private Shared Sub Handler(ByVal f As Object, ByVal name As String)
        ' Runs the named handler as a click would, with no sender and EventArgs.Empty. Handlers
        ' that need real arguments are called through CallPrivate directly.
        Messenger.CallPrivate(f, name, Nothing, EventArgs.Empty)
    End Sub

    ' M8: Save stores a draft; Retrieve reopens it with its recipient; sending it removes it.
    <Fact>
    Public Sub SavedDraftIsRetrievedAndSendingItRemovesIt()
        ' The GUID keeps this text unique in the message table that all tests share, so Single
        ' below finds only this run's row.
        Dim text As String = "draft " & Guid.NewGuid.ToString("N")
        Dim f As SendMessage = Open(text)
        Assert.Empty(Said(Sub()
                              f.tscboUsers.ComboBox.SelectedValue = Udp._LocalMachine
                              Handler(f, "tsbtnSave_Click")
                          End Sub))
        Close(f)
        ' Single fails if the save stored no draft row or more than one.
        Dim saved As DataRow = Rows("D", text).Single
        Assert.Equal(Udp._LocalMachine, saved("RHost"))
        ' RMSG holds a path relative to the startup folder, pointing at the stored body of the
        ' draft.
        Assert.True(File.Exists(XMLWriter._StartupPath & saved("RMSG")))

        Dim g As SendMessage = Open("")
        Assert.Empty(Said(Sub()
                              Handler(g, "tsmDraft_Click")
                              ' The draft grid may list drafts from earlier tests, so the row
                              ' showing this text is made current before OK retrieves it.
                              For Each r As DataGridViewRow In g.dgDraft.Rows
                                  If r.Cells("Message").Value = text Then g.dgDraft.CurrentCell = r.Cells(0)
                              Next
                              Handler(g, "btnOK_Click")
                          End Sub))
        ' The text is compared trimmed, and the recipient is checked too, because retrieving must
        ' restore both.
        Assert.Equal(text, m.OnUI(Function() g.txtMessages.Text.Trim))
        Assert.Equal(Udp._LocalMachine, m.OnUI(Function() g.tscboUsers.ComboBox.SelectedValue))
        ' A successful send closes the window. It must also turn the draft row into a sent row,
        ' which the next three asserts check.
        Assert.Empty(Said(Sub() Handler(g, "tsbtnSend_Buttonclick")))
        Assert.True(m.OnUI(Function() g.IsDisposed))
        Assert.Empty(Rows("D", text))
        Assert.Single(Rows("S", text))
    End Sub

    ' The retrieved draft is the n-th "D" row of the table, whatever rows lie between.
    <Fact>
    Public Sub RetrievedDraftPointsAtItsOwnRow()
        Dim text As String = "second draft " & Guid.NewGuid.ToString("N")
        Dim f As SendMessage = Open(text)
        Dim pointed As String = Nothing
        Assert.Empty(Said(Sub()
                              ' A sent row is written before the draft is saved, so that a
                              ' non-draft row lies between the drafts in the table and the draft's
                              ' grid position differs from its table row.
                              XMLWriter.WriteMessage(Messenger.UserName, Udp._LocalMachine, "", "a sent one", "", "", False, "S")
                              Handler(f, "tsbtnSave_Click")
                              f.Close()
                              f = New SendMessage
                              f.Show()
                              Handler(f, "tsmDraft_Click")
                              ' The newest draft is the last row of the draft grid.
                              f.dgDraft.CurrentCell = f.dgDraft.Rows(f.dgDraft.Rows.Count - 1).Cells(0)
                              Handler(f, "btnOK_Click")
                              pointed = Udp.dsMessage.Tables(0).Rows(Udp._DraftmsgID)("Message").ToString
                              f.Close()
                          End Sub))
        Assert.Equal(text, pointed)
        Assert.Equal(-1, Udp._DraftmsgID)
    End Sub

    ' M3: a message to a group reaches each of its users.
    <Fact>
    Public Sub MessageToAGroupReachesItsUsers()
        ' The group file is removed so that "Everyone" is the only group and lands at index 0 of
        ' the combo.
        If File.Exists(XMLWriter.MGROUP) Then File.Delete(XMLWriter.MGROUP)
        ' The group's one member is this tester, written as user name, backslash, host, ending in
        ' "|".
        XMLWriter.WriteToGroupFile("", "Everyone", Messenger.UserName & "\" & Udp._LocalMachine & "|")
        Dim text As String = "to the group " & Guid.NewGuid.ToString("N")
        Dim f As SendMessage = Open(text)
        Assert.Empty(Said(Sub()
                              ' The group label switches the recipient list to groups, so
                              ' SelectedIndex 0 picks the group rather than a user.
                              Handler(f, "lblGroup_Click")
                              f.tscboUsers.SelectedIndex = 0
                              Handler(f, "tsbtnSend_Buttonclick")
                          End Sub))
        ' The file is removed right after the send so that later tests see no groups.
        File.Delete(XMLWriter.MGROUP)
        Assert.Equal(Udp._LocalMachine, Rows("S", text).Single()("RHost"))
        ' The received copy arrives through the network after the send returns, so WaitFor polls
        ' until exactly one "R" row with this text exists.
        Assert.True(m.WaitFor(Function() Udp.dsMessage.Tables(0).Select("MType='R' AND Message='" & text & "'").Length = 1))
    End Sub

    ' M3: users ticked in frmMulti are listed in frmSelected, and each gets the message sent
    ' while frmMulti is still open.
    <Fact>
    Public Sub MessageToSeveralUsersReachesEachTicked()
        Dim text As String = "to several " & Guid.NewGuid.ToString("N")
        Dim f As SendMessage = Open(text)
        Dim listed As Boolean
        Assert.Empty(Said(Sub()
                              ' The multi label switches the window to several recipients.
                              ' Checking the recipients button then opens frmSelected next to
                              ' frmMulti.
                              Handler(f, "lblMulti_Click")
                              f.TsbtnRecipients.Checked = True
                              Handler(f, "TsbtnRecipients_Click")
                              ' frmMulti's list items are keyed by host, so this ticks the
                              ' tester's own entry.
                              CType(Application.OpenForms("frmMulti"), frmMulti).lvUsers.Items(Udp._LocalMachine).Checked = True
                              ' This is read before the send, because frmSelected should list the
                              ' ticked user by name while frmMulti is still open.
                              listed = CType(Application.OpenForms("frmSelected"), frmSelected).lstRecipients.Items.Contains(Messenger.UserName)
                              Handler(f, "tsbtnSend_Buttonclick")
                          End Sub))
        Assert.True(listed)
        Assert.Equal(Udp._LocalMachine, Rows("S", text).Single()("RHost"))
        Assert.True(m.WaitFor(Function() Udp.dsMessage.Tables(0).Select("MType='R' AND Message='" & text & "'").Length = 1))
    End Sub

    ' Empty text, no user, or nothing ticked is refused with a message, and nothing is sent.
    <Fact>
    Public Sub EmptyTextOrNoRecipientIsRefused()
        Dim f As SendMessage = Open("")
        Dim text As String = "nobody " & Guid.NewGuid.ToString("N")
        ' Each of the three refusals must show exactly one box with its own text. A second box or
        ' a different wording fails the assert.
        Assert.Equal({"Please enter message."}, Said(Sub()
                                                         f.tscboUsers.ComboBox.SelectedValue = Udp._LocalMachine
                                                         Handler(f, "tsbtnSend_Buttonclick")
                                                     End Sub))
        Assert.Equal({"No user selected, please select the user."}, Said(Sub()
                                                                             f.txtMessages.Text = text
                                                                             ' SelectedIndex -1 clears the user while the text is
                                                                             ' now present, so only the missing recipient is
                                                                             ' refused.
                                                                             f.tscboUsers.SelectedIndex = -1
                                                                             Handler(f, "tsbtnSend_Buttonclick")
                                                                         End Sub))
        Assert.Equal({"Please select user(s) or group(s) to send message."}, Said(Sub()
                                                                                      ' In multi mode with nothing ticked, a third refusal
                                                                                      ' is expected even though the single-user choice was
                                                                                      ' cleared before.
                                                                                      Handler(f, "lblMulti_Click")
                                                                                      Handler(f, "tsbtnSend_Buttonclick")
                                                                                  End Sub))
        ' None of the refusals closes the window.
        Assert.False(m.OnUI(Function() f.IsDisposed))
        Close(f)
        ' The text was typed only from the second attempt on. No sent row with it may exist after
        ' all three refusals.
        Assert.Empty(Rows("S", text))
    End Sub

    ' M3: a send to one user that fails says why and leaves the window open with the message.
    <Fact>
    Public Sub AFailedSendKeepsTheWindowAndTheMessage()
        ' A host with no route from here: the check that it can be reached fails at once.
        Messenger.SendUdp("LI", "10.77.9.50", "ghost", "ghost")
        ' The "LI" packet adds the host to the main window's connected list. That happens
        ' asynchronously, so the test waits for the item before choosing it as a recipient.
        Assert.True(m.WaitFor(Function() m.Main.lvConnected.Items.ContainsKey("10.77.9.50")))
        Dim text As String = "unsent " & Guid.NewGuid.ToString("N")
        Dim f As SendMessage = Open(text)
        Try
            ' Exactly one box must name the user as not reachable. The Finally block logs the host
            ' out with "LO" even if an assert fails, so later tests do not see it.
            Assert.Equal({"ghost is not reachable."}, Said(Sub()
                                                               f.tscboUsers.ComboBox.SelectedValue = "10.77.9.50"
                                                               Handler(f, "tsbtnSend_Buttonclick")
                                                           End Sub))
            Assert.False(m.OnUI(Function() f.IsDisposed))
            Assert.Equal(text, m.OnUI(Function() f.txtMessages.Text))
        Finally
            Close(f)
            Messenger.SendUdp("LO", "10.77.9.50", "ghost", "ghost")
        End Try
        ' A failed send must store no sent row.
        Assert.Empty(Rows("S", text))
    End Sub

    ' M3/M10: Bold or Italic clicked on selected text that has it takes it off, and keeps the
    ' other style, in Send Message and in the preset editor.
    <Fact>
    Public Sub BoldAndItalicComeOffSelectedTextThatHasThem()
        Dim f As SendMessage = Open("")
        Dim styles As New List(Of Drawing.FontStyle)
        ' The same steps run in both editors, each adding two styles to the shared list.
        Dim Toggle As Action(Of RichTextBox, ToolStripButton, ToolStripButton) =
            Sub(box, bold, italic)
                box.Text = "plain styled words"
                ' Characters 6 to 17 are "styled words", which are made bold and italic.
                box.Select(6, 12)
                box.SelectionFont = New Drawing.Font(box.Font, Drawing.FontStyle.Bold Or Drawing.FontStyle.Italic)
                ' A user then selects some of the styled words.
                box.Select(0, 0)
                ' Select(7, 11) covers "tyled words", wholly inside the styled part. The Select(0,
                ' 0) before it moves the selection away first, as a user's fresh selection would.
                box.Select(7, 11)
                ' Bold on text that is bold and italic should leave Italic, and Italic then leaves
                ' Regular. So each editor adds Italic followed by Regular.
                bold.PerformClick()
                styles.Add(box.SelectionFont.Style)
                italic.PerformClick()
                styles.Add(box.SelectionFont.Style)
            End Sub
        Assert.Empty(Said(Sub()
                              Toggle(f.txtMessages, f.tsbtnBold, f.tsbtnItalic)
                              Dim p As New FrmPreset(m.Main)
                              p.Show()
                              ' Add is run first, as a user starting a new preset would, before
                              ' typing in the preset editor.
                              Handler(p, "tsBtnAdd_Click")
                              Toggle(p.rtfPresetMsg, p.tsbtnBold, p.tsbtnItalic)
                              p.Close()
                          End Sub))
        Close(f)
        Assert.Equal({Drawing.FontStyle.Italic, Drawing.FontStyle.Regular, Drawing.FontStyle.Italic, Drawing.FontStyle.Regular}, styles.ToArray())
    End Sub

    ' M3: Cancel in the colour dialog leaves the colour, and a dropped file that is no picture is
    ' refused with a message.
    <Fact>
    Public Sub ColourCancelAndADroppedNonPictureLeaveTheMessageAsItWas()
        Dim f As SendMessage = Open("red words")
        Dim sFile As String = Path.GetTempFileName()
        File.WriteAllText(sFile, "not a picture")
        ' The timer is made on the UI thread so it ticks inside the colour dialog's modal loop. It
        ' presses Cancel on the first dialog that has a Cancel button.
        Dim t As Windows.Forms.Timer = m.OnUI(Function() New Windows.Forms.Timer With {.Interval = 200, .Enabled = True})
        AddHandler t.Tick, Sub()
                               For Each d As Form In Application.OpenForms
                                   If d.GetType().Name = "DialogForm" AndAlso d.CancelButton IsNot Nothing Then d.CancelButton.PerformClick() : Return
                               Next
                           End Sub
        Dim colour As Drawing.Color
        Assert.Empty(Said(Sub()
                              f.txtMessages.SelectAll()
                              f.txtMessages.SelectionColor = Drawing.Color.Red
                              Handler(f, "tsbtnColor_Click")
                              ' The timer is disposed as soon as the colour handler returns, so it
                              ' cannot cancel a dialog in a later step.
                              t.Dispose()
                              ' A part of the red text is selected so that its colour can be read
                              ' back after the cancelled dialog.
                              f.txtMessages.Select(1, 3)
                              colour = f.txtMessages.SelectionColor
                          End Sub))
        ' The colours are compared as ARGB values, because Color equality also compares whether a
        ' colour is named, and a colour read back from the box is not.
        Assert.Equal(Drawing.Color.Red.ToArgb(), colour.ToArgb())
        ' A file-drop data object carries the path of a text file, which the drop handler must
        ' turn down.
        Dim drop As New DataObject(DataFormats.FileDrop, New String() {sFile})
        ' Single requires exactly one refusal box. The text asserted next must be unchanged.
        Assert.Single(Said(Sub() Messenger.CallPrivate(f, "txtMessages_DragDrop", f.txtMessages, New DragEventArgs(drop, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None))))
        Assert.Equal("red words", m.OnUI(Function() f.txtMessages.Text))
        Close(f)
        File.Delete(sFile)
    End Sub

    ' M3/M10: an empty stored font size stands for 9, and a file in the smiley folder that is no
    ' picture is passed over: Send Message and the preset window load whole, with no message.
    <Fact>
    Public Sub EmptyFontSizeAndAStrayFileInTheSmileysLeaveTheWindowsWhole()
        ' The stored font size is kept here and put back in the Finally block, so later tests keep
        ' their setting.
        Dim sSize As String = Udp.sFontSize
        ' A file with no picture inside is placed in the smiley folder, which both windows read
        ' while loading.
        Dim sStray As String = XMLWriter._StartupPath & "\smiley\readme"
        File.WriteAllText(sStray, "x")
        Udp.sFontSize = ""
        Try
            Dim f As SendMessage = Open("")
            Assert.Equal(9.0F, m.OnUI(Function() f.txtMessages.Font.Size))
            ' The emotion button is enabled and rdoUser is checked, taken as signs that the load
            ' ran to its end despite the stray file.
            Assert.True(m.OnUI(Function() f.tsbtnEmotion.Enabled And f.rdoUser.Checked))
            Close(f)
            Dim size As Single
            ' The preset window must show no box either, and its editor must also fall back to
            ' size 9.
            Assert.Empty(Said(Sub()
                                  Dim p As New FrmPreset(m.Main)
                                  p.Show()
                                  size = p.rtfPresetMsg.Font.Size
                                  p.Close()
                              End Sub))
            Assert.Equal(9.0F, size)
        Finally
            Udp.sFontSize = sSize
            File.Delete(sStray)
        End Try
    End Sub

    ' M3/M4: a message stored while its file is held by another is written once the file is free.
    <Fact>
    Public Sub AMessageStoredWhileItsFileIsHeldIsWrittenLater()
        Dim text As String = "held " & Guid.NewGuid.ToString("N")
        ' FileShare.None keeps every other open of the message file out until the stream is
        ' disposed.
        Dim held As New FileStream(XMLWriter.MMESSAGE, FileMode.Open, FileAccess.Read, FileShare.None)
        ' After 2000 ms a thread-pool timer releases the file. The UI thread is meanwhile busy
        ' inside WriteMessage.
        Dim release As New Threading.Timer(Sub(o) held.Dispose(), Nothing, 2000, Threading.Timeout.Infinite)
        ' The assert right after needs the text in the file once WriteMessage returns, so
        ' WriteMessage must wait for the file to be free rather than give up.
        m.OnUI(Function()
                   XMLWriter.WriteMessage(Messenger.UserName, Udp._LocalMachine, "", text, "", "", False, "S")
                   Return True
               End Function)
        release.Dispose()
        Assert.Contains(text, File.ReadAllText(XMLWriter.MMESSAGE))
    End Sub

    ' M9: the spell check shows each misspelled word in frmSpellChecker; Change puts in its suggestion.
    <Fact>
    Public Sub SpellCheckChangesAMisspelledWord()
        ' These dictionary settings make a plain misspelling like "speling" count as a fault.
        XMLWriter.WriteToDictionarySettings("DICTIONARY", False, False, False, False, False, False, "", False, True, False)
        Dim f As SendMessage = Open("This is a speling test")
        Dim shown As String = Nothing, changeTo As String = Nothing
        ' The timer polls every 200 ms for frmSpellChecker, which runs modally inside the check.
        ' It records the word and the suggestion shown, then presses Change.
        Dim t As Windows.Forms.Timer = m.OnUI(Function() New Windows.Forms.Timer With {.Interval = 200, .Enabled = True})
        AddHandler t.Tick, Sub()
                               Dim d As Form = Application.OpenForms("frmSpellChecker")
                               If d Is Nothing Then Return
                               shown = Messenger.Control(d, "txtBadWord").Text
                               changeTo = Messenger.Control(d, "txtChangeTo").Text
                               Messenger.Click(d, "btnChange")
                           End Sub
        Assert.Empty(Said(Sub()
                              Handler(f, "tsbtnSpellCheck_Click")
                              ' The timer is disposed once the check returns, so it cannot act on
                              ' a later check's dialog.
                              t.Dispose()
                          End Sub))
        Assert.Equal("speling", shown)
        Assert.NotEmpty(changeTo)
        ' Change must put the suggestion in place of the word and leave the rest of the sentence
        ' as it was.
        Assert.Equal("This is a " & changeTo & " test", m.OnUI(Function() f.txtMessages.Text))
        Close(f)
    End Sub

    ' M9: the Spelling options (dictionary, ignore uppercase / numbers / internet addresses, the
    ' custom dictionary) change what the check finds.
    <Fact>
    Public Sub SpellingOptionsChangeWhatTheCheckFinds()
        Const sText As String = "colour NASAX abc123 www.foo.com hola"
        XMLWriter.WriteToDictionarySettings("DICTIONARY", False, False, False, True, True, True, "", False, True, False)
        ' Each settings line is followed by the words the check then shows, in order of
        ' appearance.
        Assert.Equal(New String() {"colour", "NASAX", "hola"}, Found(sText))
        XMLWriter.WriteToDictionarySettings("DICTIONARY", False, False, True, False, False, True, "", True, False, False)
        ' With these settings "abc123" is reported, and the address is split so that "www" and
        ' "com" are reported as separate words.
        Assert.Equal("abc123 www com hola", String.Join(" ", Found(sText)))
        XMLWriter.WriteToDictionarySettings("DICTIONARY", False, False, True, True, True, True, "", False, False, True)
        Assert.Equal(New String() {"colour"}, Found(sText))
        ' Writing "colour" into the custom dictionary makes the check accept it. The file's old
        ' words are written back in the Finally block.
        Dim sCustom As String = Udp._strDcDict & "\PcMessenger\Spelling\custom.dic"
        Dim sWords As String = File.ReadAllText(sCustom)
        File.WriteAllText(sCustom, "colour" & vbCrLf)
        Try
            Assert.Empty(Found(sText))
        Finally
            File.WriteAllText(sCustom, sWords)
        End Try
    End Sub

    ' M9: before any settings are saved (no Settings.xml) the check still finds misspelled words.
    <Fact>
    Public Sub SpellCheckWorksBeforeSettingsAreSaved()
        ' The settings file is moved aside so the check runs as before any save.
        Dim sSaved As String = XMLWriter.MUSER & ".fin"
        If File.Exists(XMLWriter.MUSER) Then File.Move(XMLWriter.MUSER, sSaved)
        Try
            Assert.Equal(New String() {"speling"}, Found("a speling test"))
        Finally
            ' Copy overwrites, because the check may have created a new settings file in the
            ' meantime. The moved file is then deleted.
            If File.Exists(sSaved) Then File.Copy(sSaved, XMLWriter.MUSER, True) : File.Delete(sSaved)
        End Try
    End Sub

    ''' <summary>The words the spell check of sText shows, each ignored in turn.</summary>
    Private Function Found(ByVal sText As String) As String()
        ' Each call opens its own window and closes it. The timer presses Ignore on every shown
        ' word, so the check goes through the whole text.
        Dim f As SendMessage = Open(sText)
        Dim words As New List(Of String)
        Dim t As Windows.Forms.Timer = m.OnUI(Function() New Windows.Forms.Timer With {.Interval = 200, .Enabled = True})
        AddHandler t.Tick, Sub()
                               Dim d As Form = Application.OpenForms("frmSpellChecker")
                               If d Is Nothing Then Return
                               words.Add(Messenger.Control(d, "txtBadWord").Text)
                               Messenger.Click(d, "btnIgnore")
                           End Sub
        ' No message box may appear during the check. A box shown when the check ends would fail
        ' this assert.
        Assert.Empty(Said(Sub()
                              Handler(f, "tsbtnSpellCheck_Click")
                              t.Dispose()
                          End Sub))
        Close(f)
        Return words.ToArray
    End Function

    ' A right-click on a misspelled word lists its suggestions; choosing one replaces the word.
    <Fact>
    Public Sub RightClickSuggestionReplacesTheWord()
        XMLWriter.WriteToDictionarySettings("DICTIONARY", False, False, False, False, False, False, "", False, True, False)
        Dim f As SendMessage = Open("a speling test")
        Dim chosen As String = Nothing
        Assert.Empty(Said(Sub()
                              ' Character 4 lies inside "speling". The point is nudged right and
                              ' down so the click falls within the word rather than on its edge.
                              Dim at As Drawing.Point = f.txtMessages.GetPositionFromCharIndex(4)
                              Messenger.CallPrivate(f, "txtMessages_MouseDown", f.txtMessages, New MouseEventArgs(MouseButtons.Right, 1, at.X + 1, at.Y + 2, 0))
                              ' The right-click fills the spelling menu, and its first item is
                              ' taken as the chosen suggestion.
                              Dim first As ToolStripItem = f.ChkSpellMenu.Items(0)
                              chosen = first.Text
                              Messenger.CallPrivate(f, "ChkSpellMenu_ItemClicked", f.ChkSpellMenu, New ToolStripItemClickedEventArgs(first))
                          End Sub))
        Assert.Equal("a " & chosen & " test", m.OnUI(Function() f.txtMessages.Text))
        Close(f)
    End Sub

    ' M10: a preset added in the preset window is inserted into Send Message by double-click.
    <Fact>
    Public Sub AddedPresetIsInsertedIntoTheMessage()
        Dim text As String = "preset " & Guid.NewGuid.ToString("N")
        Dim f As SendMessage = Open("")
        Dim p As FrmPreset = Nothing
        Assert.Empty(Said(Sub()
                              ' The preset button is checked before its handler runs, as a click
                              ' would leave it, so the handler opens FrmPreset.
                              f.tsBtnPreset.Checked = True
                              Handler(f, "tsBtnPreset_Click")
                              p = Application.OpenForms("FrmPreset")
                              Handler(p, "tsBtnAdd_Click")
                              p.rtfPresetMsg.Text = text
                              Handler(p, "cmdSave_Click")
                              ' PresetCell finds the grid cell of the new preset, so that the
                              ' double-click acts on it.
                              p.dgPreset.CurrentCell = PresetCell(p, text)
                              ' The double-click handler is called with no sender and no
                              ' arguments. It must insert the current preset and close the preset
                              ' window.
                              Messenger.CallPrivate(p, "dgPreset_CellDoubleClick", Nothing, Nothing)
                          End Sub))
        ' The save must also write the preset to the user's Preset.xml, and the next asserts check
        ' the insertion.
        Assert.Contains(text, File.ReadAllText(XMLWriter._CUserPath & "\XML\Settings\Preset.xml"))
        Assert.Equal(text, m.OnUI(Function() f.txtMessages.Text.Trim))
        Assert.True(m.OnUI(Function() p.IsDisposed))
        Close(f)
    End Sub

    ' A preset is edited and deleted in the preset window, and the file follows.
    <Fact>
    Public Sub PresetIsEditedAndDeleted()
        Dim text As String = "old " & Guid.NewGuid.ToString("N"), edited As String = "new " & Guid.NewGuid.ToString("N")
        Dim p As FrmPreset = Nothing
        ' A preset's ID is the time to the second, so this one must not share the other test's.
        Threading.Thread.Sleep(1000)
        Assert.Empty(Said(Sub()
                              ' This test runs the preset window without Send Message, as its own
                              ' window tied to the main one.
                              p = New FrmPreset(m.Main)
                              p.Show()
                              Handler(p, "tsBtnAdd_Click")
                              p.rtfPresetMsg.Text = text
                              Handler(p, "cmdSave_Click")
                              p.dgPreset.CurrentCell = PresetCell(p, text)
                              ' Edit acts on the current cell, so the preset just saved is
                              ' selected first.
                              Handler(p, "tsBtnEdit_Click")
                              p.rtfPresetMsg.Text = edited
                              ' Keys typed into the editor stay text: = and Insert start no other mode.
                              Messenger.CallPrivate(p, "FrmPreset_KeyUp", p, New KeyEventArgs(Keys.Oemplus))
                              Messenger.CallPrivate(p, "FrmPreset_KeyUp", p, New KeyEventArgs(Keys.Insert))
                              Handler(p, "cmdSave_Click")
                          End Sub))
        ' The edited preset must replace the old text in the file, not sit beside it.
        Dim xml As String = File.ReadAllText(XMLWriter._CUserPath & "\XML\Settings\Preset.xml")
        Assert.DoesNotContain(text, xml)
        Assert.Contains(edited, xml)
        Assert.Empty(Said(Sub()
                              p.dgPreset.CurrentCell = PresetCell(p, edited)
                              ' Delete acts on the current cell and must remove the preset from
                              ' the file.
                              Handler(p, "tsBtnDelete_Click")
                              p.Close()
                          End Sub))
        Assert.DoesNotContain(edited, File.ReadAllText(XMLWriter._CUserPath & "\XML\Settings\Preset.xml"))
    End Sub

    ''' <summary>
    ''' Column 1 of the preset grid holds the preset text. Nothing is returned when no row shows the
    ''' text, which leaves no current cell.
    ''' </summary>
    Private Shared Function PresetCell(ByVal p As FrmPreset, ByVal text As String) As DataGridViewCell
        For Each r As DataGridViewRow In p.dgPreset.Rows
            If r.Cells(1).Value = text Then Return r.Cells(1)
        Next
        Return Nothing
    End Function
End Class
