' Lets a user keep a personal list of preset messages in a shared XML file and insert one into
' whichever form opened this window. FillPresetGrid loads the file into dsXml, creating it with a
' placeholder record if it is missing or empty, and shows only the current user's rows through the
' DataView dv; add, edit and delete change dsXml and rewrite the whole file. The rich-text editor
' panel grpRtf opens for adding or editing, and sMode records which of the two cmdSave should
' perform. Choosing a row by double-click or Enter dispatches on the host form's Name: Chat,
' Conference and SendMessage get the preset's RTF appended, frmPcMessenger sends it as a quick
' reply quoting the selected message, and frmOptions opens it for editing.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.IO

Public Class FrmPreset

#Region " VARIABLES "

    ''' <summary>
    ''' View over the preset table, filtered to the local user and sorted by message text; it is the
    ''' grid's data source, so rows added to or removed from dsXml show up in the grid without
    ''' rebinding.
    ''' </summary>
    Private dv As DataView
    ''' <summary>
    ''' Holds every user's presets from the file, not only the filtered rows, because WriteXml
    ''' rewrites the whole file from this DataSet.
    ''' </summary>
    Private dsXml As New DataSet
    Private sAppPath As String = XMLWriter._CUserPath
    ''' <summary>
    ''' Per-user settings file; FillPresetGrid creates the XML and Settings folders before this path
    ''' is read or written.
    ''' </summary>
    Private sPresetFile As String = sAppPath & "\XML" & "\Settings" & "\Preset.xml"
    ''' <summary>
    ''' Empty, "ADD" or "EDIT"; set by the Add and Edit buttons and read by cmdSave_Click, which
    ''' resets it after saving.
    ''' </summary>
    Private sMode As String
    ''' <summary>
    ''' Host form whose Name decides what choosing a preset does and which toggle button Escape
    ''' resets.
    ''' </summary>
    Private ofrmMes As Form
    ''' <summary>
    ''' Emoticon picker; stays Nothing when no images load, in which case the emoticon button is
    ''' disabled so btnEmoticon_Click cannot show it.
    ''' </summary>
    Dim ilp As ImageListPopup
    ''' <summary>
    ''' Bold and italic flags kept between toolbar clicks; resynced from the caret's font in
    ''' rtfPresetMsg_SelectionChanged.
    ''' </summary>
    Private style As FontStyle = New FontStyle

#End Region


#Region "CONSTRUCTORS"

    ''' <summary>
    ''' Handlers that dispatch on ofrmMes.Name read the form passed here; the parameterless
    ''' constructor leaves it Nothing.
    ''' </summary>
    Public Sub New(ByVal _ofrmForm As Form)
        InitializeComponent()
        ofrmMes = _ofrmForm
    End Sub

    ''' <summary>
    ''' Parameterless constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        InitializeComponent()
    End Sub

#End Region


#Region " HANDLES "

    Private Sub FrmPreset_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
    End Sub

    ''' <summary>
    ''' Loads the grid first, then the emoticon popup, then fills the font list and applies the
    ''' user's saved font to the editor; any failure is shown in a message box and the rest of the
    ''' load is skipped.
    ''' </summary>
    Private Sub FrmPreset_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            'Fill Preset Message Data grid
            FillPresetGrid(Udp._LocalUser)

            'Load Images
            Dim nImageCount As Integer = XMLWriter.LoadImages
            ' An Integer in an If is True for any nonzero count, so zero images disables the
            ' emoticon button.
            If nImageCount Then
                ilp = New ImageListPopup
                ' The fourth argument is the image count divided by four, rounded by CInt, which
                ' rounds halves to even: 10 images give 2.5 and become 2, 14 give 3.5 and become
                ' 4.
                ilp.Init(XMLWriter.imageList, 10, 10, CInt(Val(nImageCount / 4)), 4)
                AddHandler ilp.ItemClick, New ImageListPopupEventHandler(AddressOf OnItemClicked)
            Else
                btnEmoticon.Enabled = False
            End If

            'Fill Font and size combo box values
            Dim ff As FontFamily
            ' Lists every font family installed on the machine so the editor's font box can select
            ' the saved font by name.
            For Each ff In FontFamily.Families
                Me.tscboFont.Items.Add(ff.Name)
            Next

            ' Falls back to Microsoft Sans Serif and size 9 when the user has no saved font name
            ' or size.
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

            rtfPresetMsg.Font = New Font(Udp.sFontName, Udp.GetFontSize())

            dgPreset.Focus()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Ensures the folders and file exist, then binds the filtered view to the grid. Column indexes
    ''' below follow the field order of the record written by WriteToFile: 0 ID, 1 Message, 2
    ''' MessageRtf, 3 UserName; only the message text is shown.
    ''' </summary>
    Private Sub FillPresetGrid(ByVal _sUserName As String)
        Try
            If Directory.Exists(sAppPath & "\XML") = False Then
                Directory.CreateDirectory(sAppPath & "\XML")
            End If
            If Directory.Exists(sAppPath & "\XML" & "\Settings") = False Then
                Directory.CreateDirectory(sAppPath & "\XML" & "\Settings")
            End If

            Dim fi As FileInfo
            fi = New FileInfo(sPresetFile)
            ' A missing or zero-length file is replaced with the seed record, so ReadXml always
            ' finds at least one table to take as Tables(0).
            If fi.Exists = False Then
                WriteToFile(fi)
            Else
                If fi.Length = 0 Then
                    WriteToFile(fi)
                End If
            End If
            fi = Nothing

            dsXml.ReadXml(sPresetFile)
            dv = dsXml.Tables(0).DefaultView
            ' Single quotes are doubled for the filter expression, so a user named O'Neil becomes
            ' UserName = 'O''Neil'. The seed record's UserName is "*", so it is hidden for any
            ' real user name.
            dv.RowFilter = "UserName = '" & Replace(_sUserName, "'", "''") & "'"
            dv.Sort = "Message asc"
            dgPreset.DataSource = dv
            dgPreset.Columns(0).Visible = False
            dgPreset.Columns(1).Visible = True
            dgPreset.Columns(1).Width = 292
            dgPreset.Columns(1).HeaderText = "Preset Message"
            dgPreset.ColumnHeadersVisible = False
            dgPreset.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
            dgPreset.Columns(2).Visible = False
            dgPreset.Columns(3).Visible = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Also called directly with Nothing arguments from the Enter key and never reads e; the chosen
    ''' preset is always the grid's current row, read from column 1 (text) and column 2 (RTF).
    ''' </summary>
    Private Sub dgPreset_CellDoubleClick(ByVal sender As Object, _
                            ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
                                Handles dgPreset.CellDoubleClick
        Try
            If Not IsNothing(dgPreset.DataSource) Then
                If dgPreset.RowCount > 0 Then
                    ' Quick reply from the main window: the reply goes to the user and host of the
                    ' row selected in dgMessages, and it quotes that message's RTF from rtfGrdMsg.
                    If ofrmMes.Name = "frmPcMessenger" Then

                        CType(ofrmMes, frmPcMessenger).rtfGrdMsg.SelectionStart = CType(ofrmMes, frmPcMessenger).rtfGrdMsg.TextLength + 1
                        Dim sMsg As String = CStr(dgPreset.Item(1, dgPreset.CurrentRow.Index).Value)
                        Dim sMsgRtf As String = CStr(dgPreset.Item(2, dgPreset.CurrentRow.Index).Value)
                        Dim sUser As String = ""
                        Dim sHost As String = ""
                        Dim iRow As Integer
                        Try
                            If Not IsNothing(CType(ofrmMes, frmPcMessenger).dgMessages.DataSource) Then
                                ' Both a row in dgMessages and some text in rtfGrdMsg are
                                ' required; otherwise the user is told to pick a message and
                                ' nothing is sent.
                                If CType(ofrmMes, frmPcMessenger).dgMessages.Rows.Count > 0 And CType(ofrmMes, frmPcMessenger).rtfGrdMsg.TextLength > 0 Then
                                    iRow = CType(ofrmMes, frmPcMessenger).dgMessages.CurrentCell.RowIndex
                                    sUser = CStr(CType(ofrmMes, frmPcMessenger).dgMessages.Item("User", CType(ofrmMes, frmPcMessenger).dgMessages.CurrentRow.Index).Value)
                                    sHost = CStr(CType(ofrmMes, frmPcMessenger).dgMessages.Item("RHost", CType(ofrmMes, frmPcMessenger).dgMessages.CurrentRow.Index).Value)
                                    sMsg = CStr(CType(ofrmMes, frmPcMessenger).dgMessages.Item("Message", CType(ofrmMes, frmPcMessenger).dgMessages.CurrentRow.Index).Value)
                                Else
                                    MsgBox("No message selected, Please select the message to quick reply.", MsgBoxStyle.Information)
                                    Exit Sub
                                End If
                            Else
                                MsgBox("No message selected, Please select the message to quick reply.", MsgBoxStyle.Information)
                                Exit Sub
                            End If

                            ' lvConnected is keyed by the upper-cased host name; a missing key, or
                            ' a connected entry whose user differs from the message's user after
                            ' XMLWriter.GetUser, is treated as off line and stops the send.
                            Dim index As Integer = CType(ofrmMes, frmPcMessenger).lvConnected.Items.IndexOfKey(sHost.ToUpper())
                            If index = -1 Then
                                MsgBox(sUser & " appears to be off line, message cannot be sent.", MsgBoxStyle.Information)
                                Exit Sub
                            ElseIf index >= 0 Then
                                If (XMLWriter.GetUser(CType(ofrmMes, frmPcMessenger).lvConnected.Items(index).Text)).ToUpper <> XMLWriter.GetUser(sUser).ToUpper Then
                                    MsgBox(sUser & " appears to be off line, message cannot be sent.", MsgBoxStyle.Information)
                                    Exit Sub
                                End If
                            End If

                            'copy message to chat window
                            Dim rtfMsgs As RichTextBox = New RichTextBox
                            ' Builds the outgoing message in a scratch RichTextBox: a "> " prefix,
                            ' the quoted message, a line break, then the preset's RTF.
                            rtfMsgs.SelectedText = "> "

                            Try
                                ' Puts "> " after each paragraph mark; \pard is swapped to \drap
                                ' and back so the \par replacement does not also hit it. Example:
                                ' "\pard Hi\par Bye" becomes "\pard Hi\par > Bye".
                                rtfMsgs.SelectedRtf = CType(ofrmMes, frmPcMessenger).rtfGrdMsg.Rtf.Replace("\pard", "\drap").Replace("\par", "\par > ").Replace("\drap", "\pard")
                            Catch ex As Exception
                                ' If the edited RTF is rejected, the original RTF is loaded to get
                                ' its plain text, which is then prefixed line by line with " > "
                                ' and inserted as unformatted text.
                                rtfMsgs.SelectedRtf = CType(ofrmMes, frmPcMessenger).rtfGrdMsg.Rtf
                                Dim str As String = rtfMsgs.Text
                                rtfMsgs.Clear()
                                rtfMsgs.SelectedText = Trim(Replace(str, vbLf, "" & vbCrLf & " > "))
                            End Try

                            ' Only the quoted part exists at this point, so the green color and
                            ' the user's regular font apply to the quote alone; the preset
                            ' appended after keeps its own formatting.
                            rtfMsgs.SelectAll()
                            rtfMsgs.SelectionColor = Color.Green
                            rtfMsgs.SelectionFont = New Font(New FontFamily(Udp.sFontName), Udp.GetFontSize(), FontStyle.Regular)
                            rtfMsgs.DeselectAll()

                            rtfMsgs.SelectionStart = rtfMsgs.TextLength + 1
                            rtfMsgs.SelectedText = vbCrLf
                            rtfMsgs.ScrollToCaret()
                            rtfMsgs.SelectedRtf = sMsgRtf

                            ' UTC timestamp in sortable ISO form, sent with the message and stored
                            ' in the local record.
                            Dim sTCPDate As String = Date.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss")
                            If CType(ofrmMes, frmPcMessenger).dgMessages.Item("RMark", iRow).Value = "0" Then
                            End If
                            UploadFile.sTcpRTFSnd = ""
                            UploadFile.sTcpRTFSnd = Trim(rtfMsgs.Rtf)
                            Dim sRtfDB As String = XMLWriter.SaveMessageRTF(UploadFile.sTcpRTFSnd, False)
                            ' UTF-16 uses two bytes per character, so the threshold of 57344 bytes
                            ' is reached at 28672 characters of RTF. At or above it the message
                            ' goes through UploadFile.SendTCPMessage with plain text only; below
                            ' it a UDP "RM" packet carries both plain text and RTF, fields joined
                            ' by Udp.SPL.
                            If System.Text.Encoding.Unicode.GetByteCount(UploadFile.sTcpRTFSnd) >= 57344 Then
                                UploadFile.SendTCPMessage("" & Udp._LocalMachine & Udp.SPL & _
                                                                        Udp._LocalUser & Udp.SPL & _
                                                                        sTCPDate & Udp.SPL & _
                                                                        "" & Udp.SPL & _
                                                                        "R" & Udp.SPL & _
                                                                        Trim(rtfMsgs.Text), _
                                                                        sHost, sUser)
                            Else
                                Dim Mymsg As String = "RM" & Udp.SPL &
                                                          Udp._LocalMachine & Udp.SPL &
                                                          Udp._LocalUser & Udp.SPL &
                                                          Trim(rtfMsgs.Text) & Udp.SPL &
                                                          UploadFile.sTcpRTFSnd & Udp.SPL & sTCPDate & Udp.SPL & "" & Udp.SPL & "R"

                                Udp.startUDPSend(Mymsg, sHost, sUser)
                            End If

                            ' Records the reply as sent ("S") with the RTF reference returned by
                            ' XMLWriter.SaveMessageRTF.
                            XMLWriter.WriteMessage(sUser, sHost, sTCPDate, rtfMsgs.Text, sRtfDB, "", True, "S")
                            ' When the reply goes to another machine, the main grid's view is
                            ' refiltered: the received list stays received, any other state
                            ' switches to the sent list, newest first.
                            If UCase(sHost) <> Udp._LocalMachine Then
                                Dim dView As DataView = Udp.dsMessage.Tables(0).DefaultView
                                If CType(ofrmMes, frmPcMessenger).dgMessages.Columns.Item("User").HeaderText = "Received From" Then
                                    dView.RowFilter = "MType='R'"

                                Else
                                    CType(ofrmMes, frmPcMessenger).dgMessages.Columns.Item("User").HeaderText = "Sent To"
                                    dView.RowFilter = "MType='S'"

                                    dView.Sort = "DateAndTime Desc"
                                End If
                                ' Only rebinds the main grid when it has no data source; an
                                ' existing binding is left in place.
                                If CType(ofrmMes, frmPcMessenger).dgMessages.DataSource Is Nothing Then
                                    CType(ofrmMes, frmPcMessenger).dgMessages.DataSource = Nothing
                                    CType(ofrmMes, frmPcMessenger).dgMessages.DataSource = dView
                                End If
                            End If

                            ' Writes to the history log only when Udp.bSentMsg is True.
                            If Udp.bSentMsg = True Then
                                XMLWriter.WriteToLogHistoryFile(Udp._LocalUser, sUser, rtfMsgs.Text, sRtfDB, "", "S")
                            End If
                            Me.Close()

                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Critical, "Preset")
                            Me.Close()
                        End Try
                    ElseIf ofrmMes.Name = "Chat" Then

                        ' Appends the preset's RTF at the end of the host's message box, then
                        ' unchecks the host's preset toggle.
                        CType(ofrmMes, Chat).txtMessages.SelectionStart = _
                        CType(ofrmMes, Chat).txtMessages.TextLength + 1
                        CType(ofrmMes, Chat).txtMessages.SelectedRtf = CStr(Me.dgPreset.Item(2, Me.dgPreset.CurrentRow.Index).Value)
                        CType(ofrmMes, Chat).tsbtnPreset.CheckState = CheckState.Unchecked
                        CType(ofrmMes, Chat).txtMessages.Focus()
                    ElseIf ofrmMes.Name = "Conference" Then

                        CType(ofrmMes, Conference).txtMessages.SelectionStart = _
                        CType(ofrmMes, Conference).txtMessages.TextLength + 1
                        CType(ofrmMes, Conference).txtMessages.SelectedRtf = CStr(Me.dgPreset.Item(2, Me.dgPreset.CurrentRow.Index).Value)
                        CType(ofrmMes, Conference).tsBtnPreset.CheckState = CheckState.Unchecked
                        CType(ofrmMes, Conference).txtMessages.Focus()

                    ElseIf ofrmMes.Name = "SendMessage" Then

                        CType(ofrmMes, SendMessage).txtMessages.SelectionStart = _
                            CType(ofrmMes, SendMessage).txtMessages.TextLength + 1
                        CType(ofrmMes, SendMessage).txtMessages.SelectedRtf = CStr(Me.dgPreset.Item(2, Me.dgPreset.CurrentRow.Index).Value)
                        CType(ofrmMes, SendMessage).tsBtnPreset.CheckState = CheckState.Unchecked
                        CType(ofrmMes, SendMessage).txtMessages.Focus()
                    ElseIf ofrmMes.Name = "frmOptions" Then
                        ' In the options form, choosing a preset opens it in the editor instead of
                        ' sending it.
                        Call tsBtnEdit_Click(Nothing, Nothing)
                    End If
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Shortcut keys. Due to operator precedence the first test is (Not Alt) Or Control, so the
    ''' plain-key shortcuts run without Alt or whenever Control is held. All of them except Escape
    ''' require the editor panel to be hidden, so typing Delete, minus, plus or Insert in the editor
    ''' is not taken as a command.
    ''' </summary>
    Private Sub FrmPreset_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            If Not e.Alt = True Or e.Control = True Then
                If e.KeyData = System.Windows.Forms.Keys.Enter And grpRtf.Visible = False Then
                    ' Enter sends or inserts the current preset through the double-click handler.
                    If dgPreset.RowCount > 0 Then dgPreset_CellDoubleClick(Nothing, Nothing)
                    e.Handled = True
                ElseIf e.KeyData = System.Windows.Forms.Keys.Insert And grpRtf.Visible = False Then
                    Call tsBtnEdit_Click(Nothing, Nothing)
                ElseIf (e.KeyData = System.Windows.Forms.Keys.Add Or e.KeyData = System.Windows.Forms.Keys.Oemplus) And grpRtf.Visible = False Then
                    Call tsBtnAdd_Click(Nothing, Nothing)
                ElseIf (e.KeyData = System.Windows.Forms.Keys.Delete Or e.KeyData = System.Windows.Forms.Keys.OemMinus Or e.KeyData = System.Windows.Forms.Keys.Subtract Or e.KeyData = System.Windows.Forms.Keys.Decimal) And grpRtf.Visible = False Then
                    Call tsBtnDelete_Click(Nothing, Nothing)
                ElseIf e.KeyData = System.Windows.Forms.Keys.Escape Then
                    Call tsBtnEscape_Click(Nothing, Nothing)
                End If
            End If
            If e.Alt = True Then
                Select Case e.KeyCode
                    Case Keys.B
                        ' The toolbar button is toggled first because the click handlers read its
                        ' CheckState to decide whether to add or remove the style flag.
                        Me.tsbtnBold.Checked = Not (Me.tsbtnBold.Checked)
                        Call tsbtnBold_Click(Nothing, Nothing)
                    Case Keys.I
                        e.Handled = False
                        Me.tsbtnItalic.Checked = Not (Me.tsbtnItalic.Checked)
                        Call tsbtnItalic_Click(Nothing, Nothing)
                    Case Keys.O
                        Call Color_Click(Nothing, Nothing)

                End Select
            End If
            e.Handled = False
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub


    ''' <summary>
    ''' Empty editor text saves nothing; either way the mode is cleared and the editor closed.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If Me.rtfPresetMsg.TextLength <> 0 Then
            If sMode = "EDIT" Then
                EditPresetMsg()
            ElseIf sMode = "ADD" Then
                AddPresetMsg()
            End If
        End If
        sMode = ""
        FormCollapse()
    End Sub

    Private Sub AddPresetMsg()
        Try
            ' The ID is the local time to the second, so two presets added within the same second
            ' share an ID and Select(...)(0) in edit and delete takes the first of them.
            Dim sID As String = Format(Now, "ddMMyyyyHHmmss")
            Dim nR As DataRow = dsXml.Tables(0).NewRow

            nR("ID") = sID
            nR("Message") = Me.rtfPresetMsg.Text
            nR("MessageRtf") = Me.rtfPresetMsg.Rtf
            nR("UserName") = Udp._LocalUser
            ' AcceptChanges marks the table unchanged and WriteXml rewrites the full file,
            ' including other users' presets.
            dsXml.Tables(0).Rows.Add(nR)
            dsXml.Tables(0).AcceptChanges()
            dsXml.WriteXml(sPresetFile)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub DeletePresetMsg()
        Try
            ' The hidden column 0 of the current row holds the ID used to find the row in the
            ' unfiltered table.
            Dim sID As String = CStr(dgPreset.Item(0, dgPreset.CurrentRow.Index).Value)
            ' Select returns an empty array when no row matches; indexing it throws, which the
            ' Catch reports and nothing is removed or written.
            Dim dr As DataRow = dsXml.Tables(0).Select("ID='" & Replace(sID, "'", "''") & "'")(0)
            dsXml.Tables(0).Rows.Remove(dr)
            dsXml.Tables(0).AcceptChanges()
            dsXml.WriteXml(sPresetFile)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub EditPresetMsg()
        Try
            Dim sID As String = CStr(dgPreset.Item(0, dgPreset.CurrentRow.Index).Value)
            Dim dr As DataRow = dsXml.Tables(0).Select("ID='" & Replace(sID, "'", "''") & "'")(0)
            ' Only the text and RTF change; ID and UserName are kept.
            dr.BeginEdit()
            dr("Message") = Me.rtfPresetMsg.Text
            dr("MessageRtf") = Me.rtfPresetMsg.Rtf
            dr.EndEdit()
            dsXml.Tables(0).AcceptChanges()
            dsXml.WriteXml(sPresetFile)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Hides the editor and shrinks the form; KeyUp uses grpRtf.Visible to tell whether the editor
    ''' is open.
    ''' </summary>
    Private Sub FormCollapse()
        Try
            Me.rtfPresetMsg.Clear()
            sMode = ""
            Me.Height = 260
            Me.grpRtf.Visible = False
            Me.dgPreset.Focus()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the editor before showing it, so callers that load content must do so after this
    ''' call.
    ''' </summary>
    Private Sub FormExpand()
        Try
            Me.rtfPresetMsg.Clear()
            Me.Height = 280
            Me.grpRtf.Visible = True
            Me.rtfPresetMsg.Focus()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Color_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnColor.Click
        Dim c As ColorDialog = New ColorDialog
        If c.ShowDialog() = DialogResult.OK Then rtfPresetMsg.SelectionColor = c.Color
        rtfPresetMsg.Focus()
        c.Dispose()
    End Sub

    ''' <summary>
    ''' Sets or clears the bold bit in the shared style: with Bold and Italic set, unchecking bold
    ''' leaves only Italic. SelectionFont is Nothing when the selection mixes fonts, so the font and
    ''' size boxes supply the base font.
    ''' </summary>
    Private Sub tsbtnBold_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnBold.Click
        Try
            If Me.tsbtnBold.CheckState = CheckState.Checked Then
                style = style Or FontStyle.Bold
            Else
                style = style And Not FontStyle.Bold
            End If

            If Not IsNothing(rtfPresetMsg.SelectionFont) Then
                rtfPresetMsg.SelectionFont = New Font(rtfPresetMsg.SelectionFont.FontFamily.Name, rtfPresetMsg.SelectionFont.Size, style)
            Else
                rtfPresetMsg.SelectionFont = New Font(New FontFamily(Me.tscboFont.Text), _
                                                       System.Convert.ToSingle(Me.tscboSize.Text), style)
            End If
            rtfPresetMsg.Focus()
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the bold handler, for the italic bit.
    ''' </summary>
    Private Sub tsbtnItalic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnItalic.Click
        Try
            If Me.tsbtnItalic.CheckState = CheckState.Checked Then
                style = style Or FontStyle.Italic
            Else
                style = style And Not FontStyle.Italic
            End If

            If Not IsNothing(rtfPresetMsg.SelectionFont) Then
                rtfPresetMsg.SelectionFont = New Font(rtfPresetMsg.SelectionFont.FontFamily.Name, rtfPresetMsg.SelectionFont.Size, style)
            Else
                rtfPresetMsg.SelectionFont = New Font(New FontFamily(Me.tscboFont.Text), _
                                                       System.Convert.ToSingle(Me.tscboSize.Text), style)
            End If
            rtfPresetMsg.Focus()
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the selection's size and style and changes only the family; with a mixed selection,
    ''' the size box's value and a regular style are used.
    ''' </summary>
    Private Sub tscboFont_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscboFont.SelectedIndexChanged
        Try
            If Not IsNothing(rtfPresetMsg.SelectionFont) Then
                rtfPresetMsg.SelectionFont = New Font(New FontFamily(Me.tscboFont.Text), _
                                        rtfPresetMsg.SelectionFont.Size, rtfPresetMsg.SelectionFont.Style)
            Else
                rtfPresetMsg.SelectionFont = New Font(New FontFamily(Me.tscboFont.Text), _
                                                       System.Convert.ToSingle(Me.tscboSize.Text))
            End If
            rtfPresetMsg.Focus()
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the selection's family and style and changes only the size.
    ''' </summary>
    Private Sub tscboSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscboSize.SelectedIndexChanged
        Try
            If Not IsNothing(rtfPresetMsg.SelectionFont) Then
                rtfPresetMsg.SelectionFont = New Font(rtfPresetMsg.SelectionFont.FontFamily.Name, _
                                       System.Convert.ToSingle(Me.tscboSize.Text), rtfPresetMsg.SelectionFont.Style)
            Else
                rtfPresetMsg.SelectionFont = New Font(New FontFamily(Me.tscboFont.Text), _
                                                      System.Convert.ToSingle(Me.tscboSize.Text))
            End If
            rtfPresetMsg.Focus()
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Redo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnRedo.Click
        rtfPresetMsg.Redo()
    End Sub

    Private Sub Undo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnUndo.Click
        rtfPresetMsg.Undo()
    End Sub

    ''' <summary>
    ''' Shows the error and also writes it to the log file tagged "PSET" with the local user and
    ''' current time.
    ''' </summary>
    Private Sub ShowError(ByVal sError As String, ByVal Msgstyle As MsgBoxStyle)
        MsgBox(sError, Msgstyle)
        XMLWriter.WriteToLogFile(Udp._LocalUser, "", FormatDateTime(Now, DateFormat.GeneralDate), sError, "PSET")
    End Sub

    ''' <summary>
    ''' Pastes the chosen emoticon through the clipboard, then clears the clipboard, so whatever the
    ''' user had copied is lost; the toggle button is reset so the next click shows the popup again.
    ''' </summary>
    Private Sub OnItemClicked(ByVal sender As Object, ByVal e As ImageListPopupEventArgs)
        Try
            Clipboard.SetDataObject(XMLWriter.imageList.Images(e.SelectedItem), True)
            rtfPresetMsg.Paste()
            Clipboard.Clear()
            btnEmoticon.CheckState = CheckState.Unchecked
            rtfPresetMsg.Focus()
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the popup below the button's left edge, converted from toolstrip to screen
    ''' coordinates; it opens only when the click leaves the button checked.
    ''' </summary>
    Private Sub btnEmoticon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmoticon.Click
        If btnEmoticon.CheckState = CheckState.Checked Then
            Dim p As Point = TsFormat.PointToScreen(New Point(btnEmoticon.Bounds.Left, btnEmoticon.Bounds.Bottom))
            ilp.Show(p.X, p.Y)
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        FormCollapse()
    End Sub

    ''' <summary>
    ''' Seeds the file with one placeholder record whose fields (ID, Message, MessageRtf, UserName)
    ''' define the table's columns and their order for the grid.
    ''' </summary>
    Private Sub WriteToFile(ByVal fi As FileInfo)
        Dim sw As StreamWriter = fi.CreateText()
        sw.WriteLine("<?xml version=""1.0"" standalone=""yes""?>")
        sw.WriteLine("<Root>")
        sw.WriteLine("<Rec>")
        sw.WriteLine("<ID>-1</ID>")
        sw.WriteLine("<Message>Add/Edit/Delete</Message>")
        sw.WriteLine("<MessageRtf>Add/Edit/Delete</MessageRtf>")
        sw.WriteLine("<UserName>*</UserName>")
        sw.WriteLine("</Rec>")
        sw.WriteLine("</Root>")
        sw.Flush()
        sw.Close()
        fi = Nothing
    End Sub

    Private Sub rtfPresetMsg_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles rtfPresetMsg.LinkClicked
        ' Hands the clicked link text to the shell, which opens it with the default program for
        ' that kind of link.
        System.Diagnostics.Process.Start(e.LinkText)
    End Sub

    ''' <summary>
    ''' Mirrors the caret's font on the toolbar. Setting the combo indexes raises their
    ''' SelectedIndexChanged handlers, which reapply the font to the selection. Errors, such as
    ''' SelectionFont being Nothing for a mixed selection, are ignored.
    ''' </summary>
    Private Sub rtfPresetMsg_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtfPresetMsg.SelectionChanged
        Try
            tsbtnBold.Checked = rtfPresetMsg.SelectionFont.Bold
            tsbtnItalic.Checked = rtfPresetMsg.SelectionFont.Italic
            style = rtfPresetMsg.SelectionFont.Style

            ' Size items are found by the whole-number string, so a 9.75 pt selection looks for
            ' "10"; sizes not in the list leave the box unchanged.
            Dim i As Integer = tscboSize.Items.IndexOf(Math.Round(rtfPresetMsg.SelectionFont.Size).ToString())
            If i >= 0 Then tscboSize.SelectedIndex = i

            i = tscboFont.Items.IndexOf(rtfPresetMsg.SelectionFont.FontFamily.Name)
            If i >= 0 Then tscboFont.SelectedIndex = i
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tsBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnAdd.Click
        sMode = "ADD"
        FormExpand()
    End Sub

    ''' <summary>
    ''' FormExpand clears the editor, so the current row's RTF is loaded after it and the mode is
    ''' set to EDIT for cmdSave.
    ''' </summary>
    Private Sub tsBtnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnEdit.Click
        If dgPreset.RowCount = 0 Then
            MsgBox("Please select message to edit.")
            Exit Sub
        Else

            FormExpand()
            sMode = "EDIT"
            Me.rtfPresetMsg.Rtf = CStr(Me.dgPreset.Item(2, Me.dgPreset.CurrentRow.Index).Value)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the grid's current row from the file and closes the editor if it was open.
    ''' </summary>
    Private Sub tsBtnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnDelete.Click
        If dgPreset.RowCount = 0 Then
            MsgBox("Please select message to delete.")
            Exit Sub
        Else
            DeletePresetMsg()
            FormCollapse()
        End If

    End Sub

    ''' <summary>
    ''' Cancels from whichever host opened this window: chat-style hosts get their preset toggle
    ''' unchecked, the options form returns to its first tab, and only the main messenger form
    ''' closes this window.
    ''' </summary>
    Private Sub tsBtnEscape_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnEscape.Click
        If ofrmMes.Name = "Chat" Then
            CType(ofrmMes, Chat).tsbtnPreset.CheckState = CheckState.Unchecked
        ElseIf ofrmMes.Name = "Conference" Then
            CType(ofrmMes, Conference).tsBtnPreset.CheckState = CheckState.Unchecked
        ElseIf ofrmMes.Name = "SendMessage" Then
            CType(ofrmMes, SendMessage).tsBtnPreset.CheckState = CheckState.Unchecked
        ElseIf ofrmMes.Name = "frmOptions" Then
            CType(ofrmMes, frmOptions).tabSettings.SelectedIndex = 0
        End If
        If ofrmMes.Name = "frmPcMessenger" Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Letter search: moves the selection to the first row whose message starts with the pressed
    ''' letter, compared upper case with the key name, so H matches "hello". Digits have key names
    ''' such as D1 and keys with modifiers include them in the name, so neither matches.
    ''' </summary>
    Private Sub dgPreset_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgPreset.KeyDown
        Dim sMessage As String
        Dim i As Integer
        Try
            If e.KeyCode = Keys.Enter Then
                ' Enter is marked handled so the grid does not move to the next row; the form's
                ' KeyUp handler then acts on the current row.
                e.Handled = True
            Else
                e.Handled = False 'complete for different character search
            End If

            For i = 0 To dgPreset.Rows.Count - 1
                sMessage = dgPreset.Item(1, i).Value.ToString
                If sMessage.Length >= 1 Then
                    If UCase(sMessage.Substring(0, 1)) = e.KeyData.ToString() Then
                        dgPreset.Item(1, i).Selected = True
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Escape on key down runs the same cancel as the Escape toolbar button.
    ''' </summary>
    Private Sub FrmPreset_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Call tsBtnEscape_Click(Nothing, Nothing)
        End If
    End Sub

#End Region
End Class
