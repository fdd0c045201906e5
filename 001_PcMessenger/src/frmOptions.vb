' Loads user preferences into the tabs of an options dialog, lets the user edit them, and writes
' them back through XMLWriter. The values come from shared variables such as bPopup, sFontName,
' sSound and sSchedule, from the owner form's connected-user list, and from the DICTIONARY table
' of the XMLWriter.MUSER file. Each tab has its own save button. Every save button calls all five
' Save_ functions, starting with its own tab's function, and stops at the first one that returns
' False, so the dialog closes only when every section has validated and saved. Group members are
' held as "user\machine|" strings: Save_Group builds them and AssingListValue parses them. While
' tab index 3 is selected, a FrmPreset window floats over TabPage4 and follows the dialog when it
' moves.
Imports System.Data
Imports System.Windows.Forms
Imports System.Xml
Imports System.xml.XPath
Imports PolarSpellChecker
Public Class frmOptions
    Private sOfflineUser As String = ""
    ''' <summary>
    ''' GUser value of the last existing group picked in cboGroup.
    ''' </summary>
    Private sPrevKey As String = ""
    ''' <summary>
    ''' Scratch flag shared by btnAdd_Click and AssingListValue; each search resets it before
    ''' looking.
    ''' </summary>
    Private bFound As Boolean = False
    ''' <summary>
    ''' Name of the group last saved or deleted; Save_Group uses it to find the matching entry in an
    ''' open SendMessage form.
    ''' </summary>
    Private sGroup As String = ""
    ''' <summary>
    ''' User part of the pair that AssingListValue is processing. Match reads it, so it must be set
    ''' before Array.FindAll runs.
    ''' </summary>
    Private sRUser As String
    ''' <summary>
    ''' Display name as it was at load; Save_Interface compares against it to decide whether to
    ''' re-announce the user.
    ''' </summary>
    Private sPrevUser As String
    ''' <summary>
    ''' Preset window shown over TabPage4; it is recreated each time tab 3 is selected.
    ''' </summary>
    Private ofrm As FrmPreset
    ''' <summary>
    ''' Three separate Try blocks let a failure in one section leave the others loaded. Errors in
    ''' the first block are discarded without a message.
    ''' </summary>
    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            chkPopup.Checked = bPopup
            chkMinOnExit.Checked = bMinOnDelete
            chkRecMsg.Checked = bRecMsg
            chkLog.Checked = bLog
            chkStartMin.Checked = bStartMin
            txtDisplayname.Text = _LocalUser
            sPrevUser = txtDisplayname.Text
            cboCloseSetting.SelectedIndex = sClose
            ' A port saved this session (_sTempPort, set by Save_Interface and Save_Networking) is
            ' shown in preference to the port in use (_iPort).
            If Trim(_sTempPort).Length = 0 Then
                txtPort.Text = _iPort
            Else
                txtPort.Text = _sTempPort
            End If
            chkSetRecMsgStyle.Checked = bRecMsgStyle
            ' The font list must be filled before SelectedItem is set, because SelectedItem only
            ' selects a name that is already in the list.
            For Each ff As FontFamily In FontFamily.Families
                cboFontName.Items.Add(ff.Name)
            Next

            If Trim(sFontName).Length = 0 Then
                cboFontName.SelectedItem = "Microsoft Sans Serif"
            Else
                cboFontName.SelectedItem = sFontName
            End If

            ' A blank font size is treated as unset: the size defaults to 9 and the popup option
            ' is forced on.
            If Trim(sFontSize).Length = 0 Then
                cboFontSize.Text = "9"
                chkPopup.Checked = True
            Else
                cboFontSize.Text = sFontSize
            End If
            ' sSound is written by Save_Interface as flag and path, for example
            ' "True|C:\ding.wav", which splits into {"True", "C:\ding.wav"}. Any value that does
            ' not split into exactly two parts leaves the controls at their defaults.
            If Trim(sSound).Length <> 0 Then
                Dim s() As String
                s = sSound.Split("|")
                If s.Length = 2 Then
                    chkSound.Checked = CBool(s(0))
                    txtSoundFile.Text = s(1)
                End If
            End If
            ' Same enable rule as chkSound_Click.
            If chkSound.Checked = True Then
                txtSoundFile.Enabled = True
            Else
                txtSoundFile.Enabled = False
            End If
        Catch ex As Exception
        End Try
        Try
            ' If the owner is not a frmPcMessenger, c is Nothing and the next line throws; the
            ' Catch reports the error and the group list stays empty.
            Dim c As frmPcMessenger = CType(Me.Owner, frmPcMessenger)
            For Each it As ListViewItem In c.lvConnected.Items
                ' Each connected item's Name becomes the key of the new item, and its Text becomes
                ' the caption.
                lvUsers.Items.Add(it.Name, it.Text, 0)
            Next
            ' The column is sized to its header before the groups load, then trimmed by 2 pixels.
            lvUsers.Columns(0).AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
            FillUserGroup()
            lvUsers.Columns(0).Width = lvUsers.Columns(0).Width - 2
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
        Try
            chkIncoming.Checked = bIncominMsg
            chkSent.Checked = bSentMsg
            txtBrowse.Text = sFileLocation
            ' With no saved location, the log folder defaults to PcMessenger\Logs under My
            ' Documents.
            If Trim(sFileLocation).Length = 0 Then
                txtBrowse.Text = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\PcMessenger\Logs"
            End If
            ' The schedule panel is shown only when at least one logging box is checked;
            ' chkIncoming_Click and chkSent_Click apply the same rule.
            If chkIncoming.Checked = False And chkSent.Checked = False Then
                pnlSchedule.Visible = False
            Else
                pnlSchedule.Visible = True
            End If

            ' sSchedule holds kind and number, as written by Save_LogHistory: "M|0", "W|0" or
            ' "F|n". For example, "F|10" checks the file-size option, enables the number box and
            ' sets it to 10. A value that is not two parts falls back to monthly with 0.
            If Not String.IsNullOrEmpty(sSchedule) Then
                Dim sScheduleParts() As String
                sScheduleParts = sSchedule.Split("|")
                If sScheduleParts.Length = 2 Then
                    If sScheduleParts(0) = "M" Then
                        UpDownNum.Enabled = False
                        rdoMonthly.Checked = True
                    ElseIf sScheduleParts(0) = "W" Then
                        UpDownNum.Enabled = False
                        rdoWeekly.Checked = True
                    Else
                        UpDownNum.Enabled = True
                        rdoFileSize.Checked = True
                        UpDownNum.Value = CDec(sScheduleParts(1))

                    End If
                Else
                    rdoMonthly.Checked = True
                    UpDownNum.Value = 0
                End If
            End If
            ' Makes sure the Spelling folder and an empty custom.dic exist before the dictionary
            ' settings refer to that file.
            If Not IO.Directory.Exists(_strDcDict & "\PcMessenger") Then
                IO.Directory.CreateDirectory(_strDcDict & "\PcMessenger")
            End If
            If Not IO.Directory.Exists(_strDcDict & "\PcMessenger\Spelling") Then
                IO.Directory.CreateDirectory(_strDcDict & "\PcMessenger\Spelling")

            End If
            If Not IO.File.Exists(_strDcDict & "\PcMessenger\Spelling\custom.dic") Then
                Dim obj As New SpellChecker
                obj.CreateCustomDictionary(_strDcDict & "\PcMessenger\Spelling\custom.dic")
            End If
            ' If the settings file has no DICTIONARY table, or the table has no rows, defaults are
            ' written. Their positional order matches the columns read below: CSTYPE, SUGG, IU,
            ' INO, IIADD, SDCD = True, True, False, True, True, True; then the path; then UK =
            ' False, US = True, SPAN = False.
            If IO.File.Exists(XMLWriter.MUSER) Then
                Dim ds As New DataSet
                ds.ReadXml(XMLWriter.MUSER)
                Dim dt As New DataTable
                dt = ds.Tables("DICTIONARY")
                If IsNothing(dt) Then
                    txtDPath.Text = _strDcDict & "\PcMessenger\Spelling\custom.dic"
                    XMLWriter.WriteToDictionarySettings("DICTIONARY", True, True, False, True, True, True, txtDPath.Text, False, True, False)
                Else
                    If dt.Rows.Count > 0 Then
                        chkCSType.Checked = CBool(dt.Rows(0).Item("CSTYPE"))
                        chkSuggest.Checked = CBool(dt.Rows(0).Item("SUGG"))
                        chkIgnoreUCase.Checked = CBool(dt.Rows(0).Item("IU"))
                        chkIgnoreNo.Checked = CBool(dt.Rows(0).Item("INO"))
                        chkIgnorIAdd.Checked = CBool(dt.Rows(0).Item("IIADD"))
                        ' Setting chkSetDcDict raises chkSetDcDict_CheckedChanged when the value
                        ' changes, which resets txtDPath to the default path. The next lines set
                        ' it to the same path in any case.
                        chkSetDcDict.Checked = CBool(dt.Rows(0).Item("SDCD"))
                        txtDPath.Text = _strDcDict & "\PcMessenger\Spelling\custom.dic"
                        ' A file without a UKDICT column gets US only. SPANDICT is checked
                        ' separately because a file can have UKDICT without it.
                        If Not dt.Columns.Contains("UKDICT") Then
                            chkUkDict.Checked = False
                            chkSpanDict.Checked = False
                            chkUSDict.Checked = True
                        Else
                            chkUkDict.Checked = CBool(dt.Rows(0).Item("UKDICT"))
                            chkUSDict.Checked = CBool(dt.Rows(0).Item("USDICT"))
                            ' Spanish is set last on purpose: checking it raises
                            ' chkSpanDict_CheckedChanged, which clears and disables UK and US.
                            ' Unchecking it only has an effect if it was checked before, and then
                            ' it forces US back on.
                            If dt.Columns.Contains("SPANDICT") Then
                                chkSpanDict.Checked = CBool(dt.Rows(0).Item("SPANDICT"))
                            Else
                                chkSpanDict.Checked = False
                            End If
                        End If

                    Else
                        txtDPath.Text = _strDcDict & "\PcMessenger\Spelling\custom.dic"
                        XMLWriter.WriteToDictionarySettings("DICTIONARY", True, True, False, True, True, True, txtDPath.Text, False, True, False)
                    End If
                End If
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Each Save_ function shows its own message and focuses the bad field before returning False.
    ''' Sections saved before the failing one stay written.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Save_Interface() = False Then Exit Sub

        If Save_Group() = False Then Exit Sub
        If Save_LogHistory() = False Then Exit Sub
        If Save_Networking() = False Then Exit Sub
        If Save_DictionrySettings() = False Then Exit Sub
        Me.Close()
    End Sub

    ''' <summary>
    ''' An item counts as a duplicate when both its Name and its XMLWriter.GetUser user part match,
    ''' ignoring case. The user part goes into Tag because Save_Group builds the member string from
    ''' Tag and Name.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        For Each lst As ListViewItem In lvUsers.SelectedItems
            Dim Litem As ListViewItem = New ListViewItem
            bFound = False
            For Each Litem In lvAssignList.Items
                If Litem.Name.ToUpper = lst.Name.ToUpper And XMLWriter.GetUser(Litem.Text).ToUpper = XMLWriter.GetUser(lst.Text).ToUpper Then
                    bFound = True
                    Exit For
                End If
            Next
            If bFound = False Then
                Dim l As New ListViewItem
                l.Tag = XMLWriter.GetUser(lst.Text)
                l.Text = lst.Text
                l.Name = lst.Name
                l.ImageIndex = 0
                lvAssignList.Items.Add(l)
                lvAssignList.Columns(0).AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
                lvAssignList.Columns(0).Width = lvAssignList.Columns(0).Width - 2
            End If

        Next
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        For Each lVit As ListViewItem In lvAssignList.SelectedItems
            lvAssignList.Items.Remove(lVit)
        Next
    End Sub
    ''' <summary>
    ''' The view from XMLWriter.FillGroup gets an extra row with "..Add New Group.." in column 0 and
    ''' "-1" in column 1. This assumes those columns are the ones bound below as Group and GUser.
    ''' Setting SelectedValue in code does not raise SelectionChangeCommitted, so callers that need
    ''' the matching panel state call that handler themselves.
    ''' </summary>
    Private Sub FillUserGroup()
        Dim dvGroup As DataView
        Dim drv As DataRow
        dvGroup = XMLWriter.FillGroup()
        drv = dvGroup.Table.NewRow
        drv(0) = "..Add New Group.."
        drv(1) = "-1"
        dvGroup.Table.Rows.Add(drv)
        cboGroup.DisplayMember = "Group"
        cboGroup.ValueMember = "GUser"
        cboGroup.DataSource = dvGroup
        cboGroup.SelectedValue = "-1"
    End Sub

    ''' <summary>
    ''' The sentinel "-1" switches the tab to new-group entry, with the delete button disabled. Any
    ''' other value is the group's member string, which is loaded into lvAssignList.
    ''' </summary>
    Private Sub cboGroup_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGroup.SelectionChangeCommitted
        lvAssignList.Items.Clear()
        If cboGroup.SelectedValue = "-1" Then
            pnlGroup.Visible = True
            btnDelete.Enabled = False
            lvAssignList.Items.Clear()
            txtGroup.Clear()
            txtGroup.Focus()
        Else
            pnlGroup.Visible = False
            btnDelete.Enabled = True
            sPrevKey = cboGroup.SelectedValue
            AssingListValue(cboGroup.SelectedValue)

        End If
    End Sub
    ''' <summary>
    ''' Parses a member string such as "bob\PC1|alice\PC2|". Splitting on '|' and '\' with empty
    ''' entries removed gives {bob, PC1, alice, PC2}, which is read in steps of 2 as user and
    ''' machine. An odd token count makes sSplit(count + 1) throw, and the Catch reports it.
    ''' </summary>
    Private Sub AssingListValue(ByVal sUser As String)
        Try
            ' A non-zero length converts to True, so an empty string adds nothing.
            If sUser.Length Then
                Dim count As Integer
                Dim sSplit() As String
                Dim cSeparators() As Char = {"|", "\"}
                Dim sMachine As String = ""

                sSplit = sUser.Split(cSeparators, StringSplitOptions.RemoveEmptyEntries)

                For count = 0 To sSplit.Length - 1 Step 2
                    sRUser = sSplit(count)
                    sMachine = sSplit(count + 1)
                    ' Counts how many tokens equal this user name, with machine tokens included.
                    ' For example, "bob\PC1|bob\PC2|" gives 2.
                    Dim s() As String = Array.FindAll(sSplit, AddressOf Match)
                    Dim k As New ListViewItem
                    ' If the name occurs once, the caption is built with XMLWriter.SetUser only
                    ' when a connected entry contains the name followed by "["; otherwise the
                    ' plain name is shown.
                    If s.Length = 1 Then
                        bFound = False
                        For Each m As ListViewItem In lvUsers.Items
                            If m.Text.IndexOf(sRUser & "[") <> -1 Then
                                bFound = True
                                Exit For
                            End If
                        Next
                        If bFound Then
                            k.Name = sMachine
                            k.Tag = sRUser
                            k.Text = XMLWriter.SetUser(sRUser, sMachine)
                            k.ImageIndex = 0
                        Else
                            k.Name = sMachine
                            k.Tag = sRUser
                            k.Text = sRUser
                            k.ImageIndex = 0
                        End If

                    Else
                        k.Name = sMachine
                        k.Tag = sRUser
                        k.Text = XMLWriter.SetUser(sRUser, sMachine)
                        k.ImageIndex = 0
                        For Each l As ListViewItem In lvUsers.Items
                            If UCase(l.Text) = UCase(k.Tag) Then
                                l.Text = XMLWriter.SetUser(l.Text, l.Name)
                            End If
                        Next
                    End If
                    lvAssignList.Items.Add(k)
                Next
            End If
          
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Predicate for Array.FindAll. It takes only the element, so the name to compare against comes
    ''' from the sRUser field.
    ''' </summary>
    Private Function Match(ByVal s As String) As Boolean
        If s = sRUser Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Save button of the group tab, so Save_Group runs first.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If Save_Group() = False Then Exit Sub
        If Save_Interface() = False Then Exit Sub
        If Save_LogHistory() = False Then Exit Sub
        If Save_Networking() = False Then Exit Sub
        If Save_DictionrySettings() = False Then Exit Sub
        Me.Close()
    End Sub

    ''' <summary>
    ''' The group's table in the XMLWriter.MGROUP file is found by the combo's text and its rows are
    ''' cleared before the file is rewritten. If no table has that name, Tables returns Nothing and
    ''' the Clear call throws, which is reported.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        sGroup = cboGroup.Text
        Dim dsGroup As New DataSet
        Try
            dsGroup.ReadXml(XMLWriter.MGROUP)
            dsGroup.Tables(sGroup).Clear()
            dsGroup.WriteXml(XMLWriter.MGROUP)
            ' The refilled combo sits on the sentinel, so the handler is called directly to put
            ' the tab into new-group state.
            FillUserGroup()
            Call cboGroup_SelectionChangeCommitted(Nothing, Nothing)
            ' Application.OpenForms finds the open form by its Name. Its group list is refreshed
            ' only when it is in group mode.
            Dim message As SendMessage = CType(Application.OpenForms("SendMessage"), SendMessage)
            If Not IsNothing(message) Then
                If message.rdoGroup.Checked = True Then
                    message.FillGroupDropDown()
                End If
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Shows the message and also writes it, with the current time and the "OPTIONS" source, to the
    ''' log file.
    ''' </summary>
    Private Sub ShowError(ByVal sError As String, ByVal Msgstyle As MsgBoxStyle)
        MsgBox(sError, Msgstyle)
        XMLWriter.WriteToLogFile(_LocalUser, "", FormatDateTime(Now, DateFormat.GeneralDate), sError, "OPTIONS")
    End Sub
    ''' <summary>
    ''' The dialog result is not checked. On Cancel, SelectedPath keeps the preset path, so the box
    ''' keeps its text.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim fBrowse As New FolderBrowserDialog
        If txtBrowse.Text.Trim.Length Then
            fBrowse.SelectedPath = txtBrowse.Text
        End If
        fBrowse.ShowDialog()
        If fBrowse.SelectedPath.Length Then
            txtBrowse.Text = fBrowse.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Save button of the logging tab, so Save_LogHistory runs first.
    ''' </summary>
    Private Sub btnLSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLSave.Click
        If Save_LogHistory() = False Then Exit Sub
        If Save_Interface() = False Then Exit Sub
        If Save_Group() = False Then Exit Sub
        If Save_Networking() = False Then Exit Sub
        If Save_DictionrySettings() = False Then Exit Sub
        Me.Close()
    End Sub

    Private Sub rdoFileSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoFileSize.Click
        UpDownNum.Enabled = True
    End Sub

    Private Sub rdoMonthly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoMonthly.Click
        UpDownNum.Enabled = False
    End Sub
    Private Sub rdoWeekly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoWeekly.Click
        UpDownNum.Enabled = False
    End Sub
    Private Sub btnlClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlClose.Click
        Me.Close()
    End Sub

    Private Sub chkIncoming_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIncoming.Click
        If chkIncoming.Checked = True Or chkSent.Checked = True Then
            pnlSchedule.Visible = True
        Else
            pnlSchedule.Visible = False
        End If
    End Sub
    Private Sub chkSent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSent.Click
        If chkIncoming.Checked = True Or chkSent.Checked = True Then
            pnlSchedule.Visible = True
        Else
            pnlSchedule.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' The shared variables are assigned before validation, so a failed check still leaves them
    ''' changed even though nothing is written.
    ''' </summary>
    Private Function Save_Interface() As Boolean
        Try
            sClose = cboCloseSetting.SelectedIndex
            sFontSize = cboFontSize.Text
            sFontName = cboFontName.Text
            bMinOnDelete = chkMinOnExit.Checked
            bRecMsg = chkRecMsg.Checked
            bPopup = chkPopup.Checked
            bLog = chkLog.Checked
            bStartMin = chkStartMin.Checked
            bSound = chkSound.Checked
            bRecMsgStyle = chkSetRecMsgStyle.Checked
            If Trim(txtDisplayname.Text).Length = 0 Then
                tabSettings.SelectTab(0)
                MessageBox.Show("Please enter display name.")
                txtDisplayname.Focus()
                Return False
            ElseIf bSound = True AndAlso Trim(txtSoundFile.Text).Length = 0 Then
                tabSettings.SelectTab(0)
                MessageBox.Show("Please enter sound file.")
                txtSoundFile.Focus()
                Return False
            End If
            ' The Boolean converts to "True" or "False", which gives the "True|path" form that the
            ' load step splits.
            sSound = bSound & "|" & Trim(txtSoundFile.Text)
            _LocalUser = Trim(txtDisplayname.Text)
            ' Val reads leading digits only; for example, "11000x" gives 11000. The full port
            ' check happens in Save_Networking.
            _sTempPort = Val(txtPort.Text)
            XMLWriter.WriteToSettingFile("Configure", sClose, bMinOnDelete, bRecMsg, bPopup, bLog, sFontSize, bUserlist, bStartMin, sFontName, sSound, bRecMsgStyle)

            ' When the name changes, ignoring case and surrounding spaces, the profile is written
            ' under "USERNAME\MACHINENAME" in upper case. The login and logout messages are
            ' rebuilt from parts joined by SPL, both with the new name, and sent with the logout
            ' first.
            If UCase(Trim(sPrevUser)) <> UCase(Trim(txtDisplayname.Text)) Then

                XMLWriter.WriteToUserProfile(Trim(txtDisplayname.Text), UCase(Environment.UserName & "\" & Environment.MachineName))
                _sLoginMessage = "LI" & SPL & _sLocalHost & SPL & _LocalUser & SPL & Environment.UserName
                _sLogoutMessage = "LO" & SPL & _sLocalHost & SPL & _LocalUser & SPL & Environment.UserName
                startUDPSend(_sLogoutMessage, "", True)
                startUDPSend(_sLoginMessage, "", True)
            End If

            Return True
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    Private Function Save_Group() As Boolean
        Dim sUser As String = ""
        Try
            ' When the group tab is not the selected tab and the sentinel is selected, the
            ' function returns True without saving, so saving from another tab never creates a
            ' group. From the group tab, it goes on to validate the new name.
            If tabSettings.SelectedIndex = 1 Then

            ElseIf cboGroup.SelectedValue = "-1" Then
                Return True
            End If
            Dim item As ListViewItem
            For Each item In lvAssignList.Items
                ' Chr(92) is the backslash. Each member adds "tag\name|", the format
                ' AssingListValue parses.
                sUser += item.Tag & Chr(92) & item.Name & "|"
            Next
            ' A visible name panel means a new group. Otherwise the existing group is rewritten,
            ' with its current name passed as both the old and the new name.
            If pnlGroup.Visible = True Then
                If Trim(txtGroup.Text).Length = 0 Then
                    MsgBox("Please enter group name.")
                    txtGroup.Focus()
                    Return False
                Else
                    sGroup = Trim(txtGroup.Text)
                    XMLWriter.WriteToGroupFile("", txtGroup.Text, sUser)
                End If
            Else
                sGroup = cboGroup.Text
                XMLWriter.WriteToGroupFile(cboGroup.Text, cboGroup.Text, sUser)
            End If
            ' After the refresh, the combo sits on the sentinel again, so the explicit handler
            ' call clears the member list and opens the new-group panel.
            Call FillUserGroup()
            Call cboGroup_SelectionChangeCommitted(Nothing, Nothing)
            Try
                ' Keeps an open SendMessage form in step with the change. In group mode its
                ' dropdown is reloaded; in multi mode the hidden entry whose text matches the
                ' group gets the new member string as its Name. Errors here are discarded so the
                ' save still counts as done.
                Dim message As SendMessage = CType(Application.OpenForms("SendMessage"), SendMessage)
                If Not IsNothing(message) Then
                    If message.rdoGroup.Checked = True Then
                        message.FillGroupDropDown()
                    ElseIf message.rdoMulti.Checked = True Then
                        For Each l As ListViewItem In message.lvGHidden.Items
                            If UCase(l.Text) = UCase(sGroup) Then
                                l.Name = sUser
                                Exit For
                            End If
                        Next
                    End If

                End If

            Catch ex As Exception
                
            End Try

            Return True

        Catch ex As Data.DuplicateNameException
            MsgBox(txtGroup.Text & " Group already exists.")
            Return False
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try

    End Function
    Private Function Save_LogHistory() As Boolean
        Try
            Dim sSign As String = ""
            ' Builds the schedule code; for example, file size with 0 in the box becomes "F|5". If
            ' no option is checked, the code stays empty.
            If rdoWeekly.Checked Then
                sSign = "W" & "|" & "0"
            ElseIf rdoMonthly.Checked Then
                sSign = "M" & "|" & "0"
            ElseIf rdoFileSize.Checked Then
                sSign = "F" & "|" & IIf(UpDownNum.Value = 0, 5, UpDownNum.Value)
            End If
            Dim sPath As String = ""
            ' The folder is checked and created only when some logging is on; otherwise an empty
            ' path is saved, and the next load shows the My Documents default.
            If chkIncoming.Checked = True Or chkSent.Checked = True Then
                If Trim(txtBrowse.Text).Length = 0 Then
                    MsgBox("Please enter a correct folder path.")
                    txtBrowse.Focus()
                    Return False
                Else
                    If Not IO.Directory.Exists(txtBrowse.Text) Then
                        IO.Directory.CreateDirectory(txtBrowse.Text)
                    End If
                    sPath = Trim(txtBrowse.Text)
                    ' A trailing backslash is ensured, so "C:\Logs" is stored as "C:\Logs\".
                    If sPath.EndsWith("\") = False Then
                        sPath += "\"
                    End If
                End If
            End If
            bIncominMsg = chkIncoming.Checked
            bSentMsg = chkSent.Checked
            sFileLocation = sPath
            sSchedule = sSign
            XMLWriter.WriteToLoggingFile("LOGGING", chkIncoming.Checked, chkSent.Checked, sSign, sPath)
            Return True
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The checks run in order: the port must be present, numeric, and then within 0 to 65535 after
    ''' CInt. A value too large for Integer makes CInt throw, which the Catch reports. Each failure
    ''' switches to tab 4.
    ''' </summary>
    Private Function Save_Networking() As Boolean
        Try
            If Trim(txtPort.Text).Length = 0 Then
                tabSettings.SelectTab(4)
                MessageBox.Show("Please enter port.")
                txtPort.Focus()
                Return False
            ElseIf Not (IsNumeric(Trim(txtPort.Text))) Then
                tabSettings.SelectTab(4)
                MessageBox.Show("Please enter valid port number between 0 - 65535.")
                txtPort.Focus()
                Return False
            ElseIf CInt(Trim(txtPort.Text)) > 65535 Or CInt(Trim(txtPort.Text)) < 0 Then
                tabSettings.SelectTab(4)
                MessageBox.Show("Please enter valid port number between 0 - 65535.")
                txtPort.Focus()
                Return False
            End If
            ' Saved as _sTempPort, which the next load shows in preference to _iPort.
            _sTempPort = Val(txtPort.Text)
            XMLWriter.WriteToNetworkSettings("Networking", _sTempPort)
            Return True
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try


    End Function
    ''' <summary>
    ''' The path is checked only when a custom dictionary is enabled, and it is written only then;
    ''' otherwise an empty path is saved. There is no Try here, so an error from the write reaches
    ''' the calling button handler.
    ''' </summary>
    Private Function Save_DictionrySettings() As Boolean
        If chkSetDcDict.Checked Then
            If Trim(txtDPath.Text).Length = 0 Then
                MsgBox("Please Specify your Custome Dictionary...", MsgBoxStyle.Information)
                txtDPath.Focus()
                Return False
            ElseIf Not IO.File.Exists(txtDPath.Text) Then
                MsgBox("Specified Custome Dictionary file doesnot exist on the specified location...", MsgBoxStyle.Information)
                txtDPath.Focus()
                Return False
            End If
        End If
        XMLWriter.WriteToDictionarySettings("DICTIONARY", chkCSType.Checked, chkSuggest.Checked, chkIgnoreUCase.Checked, chkIgnoreNo.Checked, chkIgnorIAdd.Checked, chkSetDcDict.Checked, IIf(chkSetDcDict.Checked = True, txtDPath.Text, ""), chkUkDict.Checked, chkUSDict.Checked, chkSpanDict.Checked)
        Return True
    End Function

    ''' <summary>
    ''' Entering tab 3 creates and shows a new preset window owned by TabPage4, offset (53, 27) from
    ''' the dialog's top-left plus the page's position. Leaving the tab closes it if it is still
    ''' visible.
    ''' </summary>
    Private Sub tabSettings_Selected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tabSettings.Selected

        If e.TabPageIndex = 3 Then
            Try
                ofrm = New FrmPreset(Me)
                ofrm.Bounds = New Rectangle(Me.Location.X + TabPage4.Bounds.Left + 53, Me.Location.Y + TabPage4.Bounds.Y + 27, ofrm.Width, ofrm.Height)

                ofrm.Show(TabPage4)
                ofrm.Activate()
            Catch ex As Exception
                ShowError(ex.Message, MsgBoxStyle.Critical)
            End Try
        Else
            If Not ofrm Is Nothing Then
                If ofrm.Visible = True Then
                    ofrm.Close()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the preset window with the dialog, using the same offset as when it was opened, while
    ''' tab 3 is selected.
    ''' </summary>
    Private Sub frmOptions_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        If Not ofrm Is Nothing Then
            If tabSettings.SelectedIndex = 3 Then
                ofrm.Bounds = New Rectangle(Me.Location.X + TabPage4.Bounds.Left + 53, Me.Location.Y + TabPage4.Bounds.Y + 27, ofrm.Width, ofrm.Height)
            End If
        End If
    End Sub
    ''' <summary>
    ''' On Cancel, FileName keeps its preset value, so the box is unchanged.
    ''' </summary>
    Private Sub btnSoundFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSoundFile.Click
        Dim fd As New OpenFileDialog()
        If txtSoundFile.Text.Trim.Length Then
            fd.FileName = txtSoundFile.Text
        End If
        fd.DefaultExt = "wav"
        fd.Filter = "Sound Files(*.wav)|*.wav"
        fd.AddExtension = True
        fd.ShowDialog()
        If fd.FileName.Length Then
            txtSoundFile.Text = fd.FileName
        End If
        fd.Dispose()
    End Sub

    Private Sub chkSound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSound.Click
        If chkSound.Checked = True Then
            txtSoundFile.Enabled = True
        Else
            txtSoundFile.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Save button of the networking tab, so Save_Networking runs first.
    ''' </summary>
    Private Sub btnNSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNSave.Click
        If Save_Networking() = False Then Exit Sub
        If Save_LogHistory() = False Then Exit Sub
        If Save_Interface() = False Then Exit Sub
        If Save_Group() = False Then Exit Sub
        If Save_DictionrySettings() = False Then Exit Sub
        Me.Close()
    End Sub

    Private Sub btnNClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNClose.Click
        Me.Close()
    End Sub

    Private Sub btnResetPort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetPort.Click
        ' Only the text box changes; the port is stored when a save button runs Save_Networking.
        txtPort.Text = 11000
    End Sub

    ''' <summary>
    ''' CheckState converts to Boolean: Unchecked becomes False and Checked becomes True. Each
    ''' toggle also puts back the default path, discarding any browsed one.
    ''' </summary>
    Private Sub chkSetDcDict_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSetDcDict.CheckedChanged
        pnlDData.Enabled = chkSetDcDict.CheckState
        txtDPath.Text = _strDcDict & "\PcMessenger\Spelling\custom.dic"
    End Sub

    ''' <summary>
    ''' On Cancel, FileName keeps the preset path, so the box is unchanged.
    ''' </summary>
    Private Sub btnBrows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrows.Click
        Dim fd As New OpenFileDialog
        If txtDPath.Text.Trim.Length Then
            fd.FileName = txtDPath.Text
        End If
        fd.Title = "Dictionary File"
        fd.Filter = "Dictionary Files(*.dic)|*.dic"
        fd.DefaultExt = "dic"
        fd.AddExtension = False
        fd.ShowDialog()
        If fd.FileName.Length Then
            txtDPath.Text = fd.FileName
        End If
    End Sub

    ''' <summary>
    ''' The path is built with backslashes, then converted to forward slashes and wrapped in quotes
    ''' so a path with spaces reaches xdg-open as a single argument.
    ''' </summary>
    Private Sub btnAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNew.Click
        ' Always opens the default custom.dic, whatever path txtDPath holds.
        ' notepad.exe is not there under Mono; xdg-open opens the file in the desktop's editor.
        Process.Start("xdg-open", """" & (_strDcDict & "\PcMessenger\Spelling\custom.dic").Replace("\", "/") & """")

    End Sub

   
    Private Sub btnSClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Save button of the dictionary tab, so Save_DictionrySettings runs first.
    ''' </summary>
    Private Sub btnsSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsSave.Click
        If Save_DictionrySettings() = False Then Exit Sub
        If Save_Group() = False Then Exit Sub
        If Save_Interface() = False Then Exit Sub
        If Save_LogHistory() = False Then Exit Sub
        If Save_Networking() = False Then Exit Sub
        Me.Close()
    End Sub

   
    ''' <summary>
    ''' Spanish excludes both English dictionaries. Unchecking it makes US the default again and
    ''' re-enables both English boxes.
    ''' </summary>
    Private Sub chkSpanDict_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSpanDict.CheckedChanged

        If chkSpanDict.Checked = True Then
            chkUkDict.Checked = False
            chkUSDict.Checked = False
            chkUkDict.Enabled = False
            chkUSDict.Enabled = False
        Else
            chkUkDict.Checked = False
            chkUSDict.Checked = True
            chkUkDict.Enabled = True
            chkUSDict.Enabled = True
        End If

    End Sub
End Class
