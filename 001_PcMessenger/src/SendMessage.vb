' Provides the compose window for new messages, replies and reopened drafts, chosen by the
' constructor through Tag ("NMSG", "RMSG" or a draft row number). The reply constructor quotes the
' main window's current message into the editor before the form loads. Load then fills the font
' list and emoticon popup, restores the saved size and position, and configures the spell checker
' from the saved settings file. After that it picks the recipient mode from the main window's
' selection and, for a draft, reopens that row. Closing saves the window position, closes helper
' forms and unhooks the login/logout events that Load hooked up.
Imports System.Drawing.Printing
Imports System.IO

Partial Public Class SendMessage
    Inherits System.Windows.Forms.Form

    Private _ContextMenu As New ContextMenu
    Public _sSelectedRecipients As String = ""
    Public _bReply As Boolean = False     'denotes if it is a reply msg
    Private _bAttachment As Boolean = False
    ''' <summary>
    ''' Name of the single user selected in the main window, stored before rdoUser_Click runs in
    ''' Load.
    ''' </summary>
    Private _sNewSelected As String = ""
    ''' <summary>
    ''' Lets Activated skip moving the caret once in reply mode; it is cleared on that skipped
    ''' activation.
    ''' </summary>
    Private blnSkipActivation As Boolean = False

    ''' <summary>
    ''' Created with the form, configured and linked to txtMessages in Load, and set to Nothing on a
    ''' normal close.
    ''' </summary>
    Private oSpell As PolarSpellChecker.SpellChecker = New PolarSpellChecker.SpellChecker
    Private blnIgnor As Boolean = False

    Dim style As FontStyle = New FontStyle

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Tag = "NMSG"
    End Sub

    ''' <summary>
    ''' iDraftIndex is the draft row reopened in Load. Tag tells the three modes apart: "NMSG",
    ''' "RMSG" or a number.
    ''' </summary>
    Sub New(ByVal iDraftIndex As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Tag = iDraftIndex
    End Sub

    ''' <summary>
    ''' Builds a reply by quoting the main window's current message, shown green, with the caret
    ''' left on a fresh line below it.
    ''' </summary>
    Sub New(ByVal sReplyMachine As String, ByVal sMessage As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Tag = "RMSG"
        txtMessages.Font = New Font(Udp.sFontName, Udp.GetFontSize())
        txtMessages.DeselectAll()
        txtMessages.SelectedText = "> "
        Try
            ' "\pard" is first renamed to "\drap" so that replacing "\par" does not also hit
            ' "\pard", then it is restored; "\pard x\par y" becomes "\pard x\par > y", which
            ' quotes each new paragraph.
            txtMessages.SelectedRtf = frmPcMessenger.rtfGrdMsg.Rtf.Replace("\pard", "\drap").Replace("\par", "\par > ").Replace("\drap", "\pard")
        Catch ex As Exception
            ' If the changed RTF is rejected, the original RTF is loaded only to read its plain
            ' text, which is re-quoted by turning each line feed into CRLF plus " > ".
            Dim sMsg As String
            txtMessages.SelectedRtf = frmPcMessenger.rtfGrdMsg.Rtf
            sMsg = txtMessages.Text
            txtMessages.Clear()
            txtMessages.SelectedText = Trim(Replace(sMsg, vbLf, vbCrLf & " > "))
        End Try
        ' The whole quote is recoloured and set in the user's font and size, regular style.
        txtMessages.SelectAll()
        txtMessages.SelectionColor = Color.Green
        txtMessages.SelectionFont = New Font(New FontFamily(Udp.sFontName), Udp.GetFontSize(), FontStyle.Regular)
        txtMessages.ScrollToCaret()
        txtMessages.DeselectAll()
        ' A start past the end places the caret after the quote, so the CRLF opens a clean line
        ' for the reply.
        txtMessages.SelectionStart = txtMessages.TextLength + 1
        txtMessages.SelectedText = vbCrLf
        txtMessages.ScrollToCaret()
        _sReplyMachine = sReplyMachine
        _bReply = True

    End Sub

    ''' <summary>
    ''' Runs once before the form is shown; its steps use the mode set in Tag and _bReply.
    ''' </summary>
    Private Sub SendMessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any exception in Load is shown, and skips every later step.
        Try

            ' These subscriptions stay until FormClosing removes them.
            AddHandler Udp.UserLogIn, AddressOf UserLogIn
            AddHandler Udp.UserLogOut, AddressOf UserLogOut

            Dim ff As FontFamily
            Dim iImageCount As Integer
            Dim PrevRow As DataRow
            Dim vUsers As DataView
            'Writing the font names that windows supports to start-of-row "item" in the tool strip.
            For Each ff In FontFamily.Families
                'Here we used (.items.add()) which means an item in the combo box as
                'there is no dropdown property for the font combo box.
                tscboFont.Items.Add(ff.Name)

            Next

            ' The reply constructor has already set this font, so only new and draft messages get
            ' it here.
            If Me.Tag.ToString <> "RMSG" Then
                txtMessages.Font = New Font(Udp.sFontName, Udp.GetFontSize())
            End If

            'Selecting the default values for font and size as of first time.
            'Default Font is Microsoft Sans Serif and Default Size is 9
            If Udp.sFontName.Length <> 0 Then
                tscboFont.SelectedItem = Udp.sFontName
            Else
                tscboFont.SelectedItem = "Microsoft Sans Serif"
            End If

            If Udp.sFontSize.Length <> 0 Then
                tscboSize.SelectedItem = Udp.sFontSize
            Else
                tscboSize.SelectedItem = 9
            End If

            ' With no images loaded, the emoticon button is disabled and no popup or click handler
            ' exists.
            iImageCount = XMLWriter.LoadImages()
            If iImageCount <> 0 Then
                ilp = New ImageListPopup
                'noOfImages, imagesInRow
                ilp.Init(XMLWriter.imageList, 10, 10, Val(iImageCount / 4), 4)
                AddHandler ilp.ItemClick, AddressOf OnItemClicked
            Else
                Me.tsbtnEmotion.Enabled = False
            End If

            'Restore previous size, location.
            PrevRow = XMLWriter.GetScreenSettings(Udp._LocalUser, "MChat")
            ' With no saved row the designer's size and location are kept.
            If Not IsNothing(PrevRow) Then
                Me.Location = New Point(PrevRow("X"), PrevRow("Y"))
                Me.ClientSize = New Size(PrevRow("WIDTH"), PrevRow("HEIGHT"))
            End If

            'spell check - start
            strDDict = XMLWriter._StartupPath & "\spellUs.lex"
            ' The folder chain and the custom dictionary file must exist before
            ' OpenCustomDictionary runs.
            If Not Directory.Exists(Udp._strDcDict & "\PcMessenger") Then Directory.CreateDirectory(Udp._strDcDict & "\PcMessenger")
            If Not Directory.Exists(Udp._strDcDict & "\PcMessenger\Spelling") Then Directory.CreateDirectory(Udp._strDcDict & "\PcMessenger\Spelling")

            If Not File.Exists(Udp._strDcDict & "\PcMessenger\Spelling\custom.dic") Then oSpell.CreateCustomDictionary(Udp._strDcDict & "\PcMessenger\Spelling\custom.dic")
            oSpell.OpenCustomDictionary(Udp._strDcDict & "\PcMessenger\Spelling\custom.dic")
            oSpell.CaseSensitiveCustomDictionaries = False

            ' Spell settings come from the DICTIONARY table of the MUSER file; with the file
            ' present but the table absent, the defaults used are the same as on first run.
            If File.Exists(XMLWriter.MUSER) Then
                Dim dsMSpell As New DataSet
                Dim dtMspell As New DataTable
                dsMSpell.ReadXml(XMLWriter.MUSER)
                dtMspell = dsMSpell.Tables("DICTIONARY")
                If IsNothing(dtMspell) Then
                    oSpell.CheckSpellingAsYouType = True
                    oSpell.IgnoreWordsInUppercase = False
                    Try
                        oSpell.OpenDictionary(strDDict)
                        oSpell.LinkedTextControl = txtMessages
                    Catch ex As Exception
                        MessageBox.Show("Unable to open '" & strDDict & "' :" & ex.Message, "Error")
                        Me.tsbtnSpellCheck.Enabled = False
                        ' A failed dictionary disables the spell button and jumps past the
                        ' OnCustomDialog subscription.
                        GoTo SpellEnd
                    End Try
                Else
                    ' Only row 0 of the settings table is read.
                    If dtMspell.Rows.Count > 0 Then
                        Try
                            ' Older settings without a UKDICT column get the US dictionary;
                            ' otherwise each flagged dictionary is opened, and SPANDICT is read
                            ' only if its column exists.
                            If Not dtMspell.Columns.Contains("UKDICT") Then
                                oSpell.OpenDictionary(XMLWriter._StartupPath & "\spellUs.lex")
                            Else
                                If dtMspell.Rows(0)("UKDICT") Then oSpell.OpenDictionary(XMLWriter._StartupPath & "\SpellUK.lex")
                                If dtMspell.Rows(0)("USDICT") Then oSpell.OpenDictionary(XMLWriter._StartupPath & "\spellUs.lex")
                                If dtMspell.Columns.Contains("SPANDICT") Then
                                    If dtMspell.Rows(0)("SPANDICT") Then oSpell.OpenDictionary(XMLWriter._StartupPath & "\SpellESP.lex")
                                End If
                            End If

                            oSpell.LinkedTextControl = txtMessages
                        Catch ex As Exception
                            MessageBox.Show("Unable to open '" & strDDict & "' :" & ex.Message, "Error")
                            Me.tsbtnSpellCheck.Enabled = False
                            GoTo SpellEnd
                        End Try
                        ' Each flag in row 0 sets the matching checker option directly.
                        If dtMspell.Rows(0)("CSTYPE") Then
                            oSpell.CheckSpellingAsYouType = True
                        Else
                            oSpell.CheckSpellingAsYouType = False
                        End If
                        If dtMspell.Rows(0)("SUGG") Then
                            oSpell.SuggestFromMainDictionariesOnly = True
                        Else
                            oSpell.SuggestFromMainDictionariesOnly = False
                        End If
                        If dtMspell.Rows(0)("IU") Then
                            oSpell.IgnoreWordsInUppercase = True
                        Else
                            oSpell.IgnoreWordsInUppercase = False
                        End If
                        If dtMspell.Rows(0)("INO") Then
                            oSpell.IgnoreWordsWithNumbers = True
                        Else
                            oSpell.IgnoreWordsWithNumbers = False
                        End If
                        If dtMspell.Rows(0)("IIADD") Then
                            oSpell.IgnoreInternetAndFileAdresses = True
                        Else
                            oSpell.IgnoreInternetAndFileAdresses = False
                        End If
                    Else
                        ' With an empty table only checking as you type is switched on; no
                        ' dictionary is opened and the text box is not linked here.
                        oSpell.CheckSpellingAsYouType = True
                    End If
                End If
            Else
                ' This branch has no inner Try, so a failure reaches the outer handler, which
                ' reports it and skips recipient setup and draft loading.
                oSpell.CheckSpellingAsYouType = True
                oSpell.IgnoreWordsInUppercase = False
                ' Before the first settings are saved the US dictionary checks the text.
                oSpell.OpenDictionary(strDDict)
                oSpell.LinkedTextControl = txtMessages
            End If

            AddHandler oSpell.OnCustomDialog, AddressOf SC_OnCustomDialog
SpellEnd:
            'spell check - end


            'set default message selection to group
            If Not _bReply Then
                ' Nothing is set up here when the main window is not open.
                Dim ofrmMain As frmPcMessenger = System.Windows.Forms.Application.OpenForms("frmPcMessenger")
                If Not IsNothing(ofrmMain) Then
                    ' One selected user gives single-user mode with that name; several give multi
                    ' mode filled from every item in the list, not only the selected ones.
                    If ofrmMain.lvConnected.SelectedItems.Count > 0 Then
                        If ofrmMain.lvConnected.SelectedItems.Count = 1 Then
                            rdoUser.Checked = True
                            _sNewSelected = ofrmMain.lvConnected.SelectedItems(0).Name
                            rdoUser_Click(Nothing, Nothing)
                        Else
                            AddListValue(ofrmMain.lvConnected.Items)
                            rdoMulti.Checked = True
                            rdoMulti_Click(Nothing, Nothing)
                        End If
                        ' Tells Activated to focus the message box instead of the user combo.
                        _bSelected = True
                    Else
                        rdoUser.Checked = True
                        rdoUser_Click(Nothing, Nothing)
                        ' With nothing selected the user combo starts empty.
                        tscboUsers.SelectedIndex = -1
                    End If
                End If
            Else
                rdoUser.Checked = True
                rdoUser_Click(Nothing, Nothing)
            End If
            ' Every known user is added to the hidden list, keyed by Host with User as its text,
            ' then sorted.
            vUsers = XMLWriter.FillUser
            For Each oUserRow As DataRow In vUsers.Table.Rows
                lvUHidden.Items.Add(oUserRow("Host"), oUserRow("User"), 0)
            Next
            lvUHidden.Sort()

            ' Only the draft constructor leaves a number in Tag; for Tag 3 the draft view opens,
            ' row 3 becomes current and btnOK_Click loads it.
            If IsNumeric(Me.Tag) Then
                tsmDraft_Click(Nothing, Nothing)
                dgDraft.CurrentCell = dgDraft.Item(0, CInt(Me.Tag))
                btnOK_Click(Nothing, Nothing)
            End If

        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub SendMessage_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Try
            ' Closes with reason None or WindowsShutDown skip saving the position, closing helper
            ' forms, unhooking events and releasing the spell checker.
            If e.CloseReason <> CloseReason.None And e.CloseReason <> CloseReason.WindowsShutDown Then
                ' The position is saved only when both coordinates are positive, so a window at X
                ' 0 or off the top or left edge is not stored.
                If Location.X > 0 And Location.Y > 0 Then
                    XMLWriter.WriteToScreenSettings(Udp._LocalUser, Location.X, Location.Y, ClientSize.Width, ClientSize.Height, 0, "MChat")
                End If
                If Not IsNothing(Me.ofrm) Then ofrm.Close()
                ' Under Mono an owned frmMulti outlives this window, and closing it later would find
                ' no owner to hand its lists to.
                If Not IsNothing(Application.OpenForms("frmMulti")) Then Application.OpenForms("frmMulti").Close()
                RemoveHandler Udp.UserLogIn, AddressOf UserLogIn
                RemoveHandler Udp.UserLogOut, AddressOf UserLogOut
                oSpell = Nothing
            End If

            ' Closing drops the reopened draft, so that a later send deletes no row by a stale index.
            Udp._DraftmsgID = -1
            ' The outgoing RTF kept in UploadFile is cleared whatever the close reason.
            UploadFile.sTcpRTFSnd = ""
            UploadFile.sTcpRTFSnd = Nothing
            txtMessages.Clear()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' In reply mode each activation puts the caret at the end of the text; otherwise focus goes to
    ''' the message if Load chose a recipient, else to the user combo.
    ''' </summary>
    Private Sub SendMessage_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        If _bReply Then
            ' blnSkipActivation skips exactly one activation without moving the caret, then resets.
            If blnSkipActivation Then
                blnSkipActivation = False
            Else
                txtMessages.SelectAll()
                txtMessages.SelectionStart = txtMessages.TextLength + 1
                txtMessages.ScrollToCaret()
                txtMessages.Focus()
            End If
        Else
            If _bSelected Then
                txtMessages.Focus()
            Else
                tscboUsers.ComboBox.Focus()
            End If

        End If

    End Sub

    Private Sub SendMessage_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If e.Alt Then
            Select Case e.KeyCode
                Case Keys.B                             'Alt+B
                    tsbtnBold.Checked = Not (tsbtnBold.Checked)
                    tsbtnBold_Click(Nothing, Nothing)
                Case Keys.I                             'Alt+I
                    tsbtnItalic.Checked = Not (tsbtnItalic.Checked)
                    tsbtnItalic_Click(Nothing, Nothing)
                Case Keys.O                             'Alt+O
                    tsbtnColor_Click(Nothing, Nothing)
                Case Keys.E                             'Alt+E
                    tsbtnEmotion.Checked = Not (tsbtnEmotion.Checked)
                    tsbtnEmotion_Click(Nothing, Nothing)
                Case Keys.N                             'Alt+N
                    tsbtnNew_Click(Nothing, Nothing)
                Case Keys.F                             'Alt+F
                    tsbtnSendFile_Click(Nothing, Nothing)
                Case Keys.U                             'Alt+U
                    lblUser_Click(Nothing, Nothing)
                Case Keys.R                             'Alt+R
                    tsbtnRedo_Click(Nothing, Nothing)
                Case Keys.Y                             'Alt+Y
                    tsbtnUndo_Click(Nothing, Nothing)
                Case Keys.G                             'Alt+G
                    lblGroup_Click(Nothing, Nothing)
                Case Keys.M
                    lblMulti_Click(Nothing, Nothing)
                Case Keys.J
                    tsBtnPicture_Click(Nothing, Nothing)
            End Select
        End If

        ' F7 is checked apart from the Alt keys and opens the spell check.
        If e.KeyValue = Keys.F7 Then
            tsbtnSpellCheck_Click(Nothing, Nothing)
        End If


    End Sub

End Class
