' M3 Send (group, several), M8 Drafts, M9 Spelling and M10 Presets, through Send Message opened
' on the running main window's thread, as New opens it; the recipient is the tester itself.

<Collection("Messenger")>
Public Class SendTests
    Implements IDisposable
    Private ReadOnly m As Messenger
    Private Shared ReadOnly boxes As New List(Of String)
    Private ReadOnly answerer As Windows.Forms.Timer

    Public Sub New(ByVal m As Messenger)
        Me.m = m
        answerer = m.OnUI(Function() New Windows.Forms.Timer With {.Interval = 200, .Enabled = True})
        AddHandler answerer.Tick, AddressOf CloseMessageBoxes
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m.OnUI(Function()
                   answerer.Dispose()
                   Return True
               End Function)
    End Sub

    ''' <summary>Reads and closes each message box, as a user answers it, so that none blocks the UI thread.</summary>
    Private Shared Sub CloseMessageBoxes()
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
        boxes.Clear()
        m.OnUI(Function()
                   f()
                   Return True
               End Function)
        Return New List(Of String)(boxes)
    End Function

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
        Said(Sub() If Not f.IsDisposed Then f.Close())
    End Sub

    Private Function Rows(ByVal type As String, ByVal text As String) As DataRow()
        Return m.OnUI(Function() Udp.dsMessage.Tables(0).Select("MType='" & type & "' AND Message='" & text & "'"))
    End Function

    Private Shared Sub Handler(ByVal f As Object, ByVal name As String)
        Messenger.CallPrivate(f, name, Nothing, EventArgs.Empty)
    End Sub

    ' M8: Save stores a draft; Retrieve reopens it with its recipient; sending it removes it.
    <Fact>
    Public Sub SavedDraftIsRetrievedAndSendingItRemovesIt()
        Dim text As String = "draft " & Guid.NewGuid.ToString("N")
        Dim f As SendMessage = Open(text)
        Assert.Empty(Said(Sub()
                              f.tscboUsers.ComboBox.SelectedValue = Udp._LocalMachine
                              Handler(f, "tsbtnSave_Click")
                          End Sub))
        Close(f)
        Dim saved As DataRow = Rows("D", text).Single
        Assert.Equal(Udp._LocalMachine, saved("RHost"))
        Assert.True(File.Exists(XMLWriter._StartupPath & saved("RMSG")))

        Dim g As SendMessage = Open("")
        Assert.Empty(Said(Sub()
                              Handler(g, "tsmDraft_Click")
                              For Each r As DataGridViewRow In g.dgDraft.Rows
                                  If r.Cells("Message").Value = text Then g.dgDraft.CurrentCell = r.Cells(0)
                              Next
                              Handler(g, "btnOK_Click")
                          End Sub))
        Assert.Equal(text, m.OnUI(Function() g.txtMessages.Text.Trim))
        Assert.Equal(Udp._LocalMachine, m.OnUI(Function() g.tscboUsers.ComboBox.SelectedValue))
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
                              XMLWriter.WriteMessage(Messenger.UserName, Udp._LocalMachine, "", "a sent one", "", "", False, "S")
                              Handler(f, "tsbtnSave_Click")
                              f.Close()
                              f = New SendMessage
                              f.Show()
                              Handler(f, "tsmDraft_Click")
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
        If File.Exists(XMLWriter.MGROUP) Then File.Delete(XMLWriter.MGROUP)
        XMLWriter.WriteToGroupFile("", "Everyone", Messenger.UserName & "\" & Udp._LocalMachine & "|")
        Dim text As String = "to the group " & Guid.NewGuid.ToString("N")
        Dim f As SendMessage = Open(text)
        Assert.Empty(Said(Sub()
                              Handler(f, "lblGroup_Click")
                              f.tscboUsers.SelectedIndex = 0
                              Handler(f, "tsbtnSend_Buttonclick")
                          End Sub))
        File.Delete(XMLWriter.MGROUP)
        Assert.Equal(Udp._LocalMachine, Rows("S", text).Single()("RHost"))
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
                              Handler(f, "lblMulti_Click")
                              f.TsbtnRecipients.Checked = True
                              Handler(f, "TsbtnRecipients_Click")
                              CType(Application.OpenForms("frmMulti"), frmMulti).lvUsers.Items(Udp._LocalMachine).Checked = True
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
        Assert.Equal({"Please enter message."}, Said(Sub()
                                                         f.tscboUsers.ComboBox.SelectedValue = Udp._LocalMachine
                                                         Handler(f, "tsbtnSend_Buttonclick")
                                                     End Sub))
        Assert.Equal({"No user selected, please select the user."}, Said(Sub()
                                                                             f.txtMessages.Text = text
                                                                             f.tscboUsers.SelectedIndex = -1
                                                                             Handler(f, "tsbtnSend_Buttonclick")
                                                                         End Sub))
        Assert.Equal({"Please select user(s) or group(s) to send message."}, Said(Sub()
                                                                                      Handler(f, "lblMulti_Click")
                                                                                      Handler(f, "tsbtnSend_Buttonclick")
                                                                                  End Sub))
        Assert.False(m.OnUI(Function() f.IsDisposed))
        Close(f)
        Assert.Empty(Rows("S", text))
    End Sub

    ' M9: the spell check shows each misspelled word in frmSpellChecker; Change puts in its suggestion.
    <Fact>
    Public Sub SpellCheckChangesAMisspelledWord()
        XMLWriter.WriteToDictionarySettings("DICTIONARY", False, False, False, False, False, False, "", False, True, False)
        Dim f As SendMessage = Open("This is a speling test")
        Dim shown As String = Nothing, changeTo As String = Nothing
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
                              t.Dispose()
                          End Sub))
        Assert.Equal("speling", shown)
        Assert.NotEmpty(changeTo)
        Assert.Equal("This is a " & changeTo & " test", m.OnUI(Function() f.txtMessages.Text))
        Close(f)
    End Sub

    ' M9: the Spelling options (dictionary, ignore uppercase / numbers / internet addresses, the
    ' custom dictionary) change what the check finds.
    <Fact>
    Public Sub SpellingOptionsChangeWhatTheCheckFinds()
        Const sText As String = "colour NASAX abc123 www.foo.com hola"
        XMLWriter.WriteToDictionarySettings("DICTIONARY", False, False, False, True, True, True, "", False, True, False)
        Assert.Equal(New String() {"colour", "NASAX", "hola"}, Found(sText))
        XMLWriter.WriteToDictionarySettings("DICTIONARY", False, False, True, False, False, True, "", True, False, False)
        Assert.Equal("abc123 www com hola", String.Join(" ", Found(sText)))
        XMLWriter.WriteToDictionarySettings("DICTIONARY", False, False, True, True, True, True, "", False, False, True)
        Assert.Equal(New String() {"colour"}, Found(sText))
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
        Dim sSaved As String = XMLWriter.MUSER & ".fin"
        If File.Exists(XMLWriter.MUSER) Then File.Move(XMLWriter.MUSER, sSaved)
        Try
            Assert.Equal(New String() {"speling"}, Found("a speling test"))
        Finally
            If File.Exists(sSaved) Then File.Copy(sSaved, XMLWriter.MUSER, True) : File.Delete(sSaved)
        End Try
    End Sub

    ''' <summary>The words the spell check of sText shows, each ignored in turn.</summary>
    Private Function Found(ByVal sText As String) As String()
        Dim f As SendMessage = Open(sText)
        Dim words As New List(Of String)
        Dim t As Windows.Forms.Timer = m.OnUI(Function() New Windows.Forms.Timer With {.Interval = 200, .Enabled = True})
        AddHandler t.Tick, Sub()
                               Dim d As Form = Application.OpenForms("frmSpellChecker")
                               If d Is Nothing Then Return
                               words.Add(Messenger.Control(d, "txtBadWord").Text)
                               Messenger.Click(d, "btnIgnore")
                           End Sub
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
                              Dim at As Drawing.Point = f.txtMessages.GetPositionFromCharIndex(4)
                              Messenger.CallPrivate(f, "txtMessages_MouseDown", f.txtMessages, New MouseEventArgs(MouseButtons.Right, 1, at.X + 1, at.Y + 2, 0))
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
                              f.tsBtnPreset.Checked = True
                              Handler(f, "tsBtnPreset_Click")
                              p = Application.OpenForms("FrmPreset")
                              Handler(p, "tsBtnAdd_Click")
                              p.rtfPresetMsg.Text = text
                              Handler(p, "cmdSave_Click")
                              p.dgPreset.CurrentCell = PresetCell(p, text)
                              Messenger.CallPrivate(p, "dgPreset_CellDoubleClick", Nothing, Nothing)
                          End Sub))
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
                              p = New FrmPreset(m.Main)
                              p.Show()
                              Handler(p, "tsBtnAdd_Click")
                              p.rtfPresetMsg.Text = text
                              Handler(p, "cmdSave_Click")
                              p.dgPreset.CurrentCell = PresetCell(p, text)
                              Handler(p, "tsBtnEdit_Click")
                              p.rtfPresetMsg.Text = edited
                              Handler(p, "cmdSave_Click")
                          End Sub))
        Dim xml As String = File.ReadAllText(XMLWriter._CUserPath & "\XML\Settings\Preset.xml")
        Assert.DoesNotContain(text, xml)
        Assert.Contains(edited, xml)
        Assert.Empty(Said(Sub()
                              p.dgPreset.CurrentCell = PresetCell(p, edited)
                              Handler(p, "tsBtnDelete_Click")
                              p.Close()
                          End Sub))
        Assert.DoesNotContain(edited, File.ReadAllText(XMLWriter._CUserPath & "\XML\Settings\Preset.xml"))
    End Sub

    Private Shared Function PresetCell(ByVal p As FrmPreset, ByVal text As String) As DataGridViewCell
        For Each r As DataGridViewRow In p.dgPreset.Rows
            If r.Cells(1).Value = text Then Return r.Cells(1)
        Next
        Return Nothing
    End Function
End Class
