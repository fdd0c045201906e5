Partial Public Class frmPcMessenger
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads back what XMLWriter writes to Settings.xml: the Configure, LOGGING and Networking
    ''' tables. A missing file, table or column leaves its default.
    ''' </summary>
    Private Sub GetSettings()
        Dim ds As New DataSet
        ' Each call resets these fields first, so a reload never keeps values from an earlier
        ' read. _iPort is not reset here, so an absent or non-numeric PORT keeps its current
        ' value.
        sClose = "0" : bMinOnDelete = False : bRecMsg = False : bPopup = True : bLog = False : sFontSize = "9"
        bUserlist = True : bStartMin = False : sFontName = "Microsoft Sans Serif" : sSound = "" : bRecMsgStyle = False
        bIncominMsg = False : bSentMsg = False : sSchedule = "" : sFileLocation = ""
        Try
            ' With no file the DataSet stays empty, so none of the table checks below pass.
            If IO.File.Exists(XMLWriter.MUSER) Then ds.ReadXml(XMLWriter.MUSER)
            If ds.Tables.Contains("Configure") AndAlso ds.Tables("Configure").Rows.Count > 0 Then
                With ds.Tables("Configure").Rows(0)
                    ' Only RECMSGSTYLE is checked before it is read. A missing column here throws
                    ' into the Catch, so fields assigned before it keep their read values and
                    ' later ones keep the defaults.
                    sClose = .Item("FCLOSE").ToString
                    ' A flag becomes True only when its stored text equals "True". Any other text,
                    ' including empty, gives False.
                    bMinOnDelete = .Item("FEXIT").ToString = "True"
                    bRecMsg = .Item("MSG").ToString = "True"
                    bPopup = .Item("POPUP").ToString = "True"
                    bLog = .Item("FLOG").ToString = "True"
                    sFontSize = .Item("FSIZE").ToString
                    bUserlist = .Item("VUSER").ToString = "True"
                    bStartMin = .Item("SMIN").ToString = "True"
                    sFontName = .Item("FNAME").ToString
                    sSound = .Item("SFILE").ToString
                    If .Table.Columns.Contains("RECMSGSTYLE") Then bRecMsgStyle = .Item("RECMSGSTYLE").ToString = "True"
                End With
            End If
            If ds.Tables.Contains("LOGGING") AndAlso ds.Tables("LOGGING").Rows.Count > 0 Then
                With ds.Tables("LOGGING").Rows(0)
                    bIncominMsg = .Item("IMSG").ToString = "True"
                    bSentMsg = .Item("SMSG").ToString = "True"
                    sSchedule = .Item("SCH").ToString
                    sFileLocation = .Item("FLOC").ToString
                End With
            End If
            If ds.Tables.Contains("Networking") AndAlso ds.Tables("Networking").Rows.Count > 0 Then
                If IsNumeric(ds.Tables("Networking").Rows(0).Item("PORT")) Then _iPort = CInt(ds.Tables("Networking").Rows(0).Item("PORT"))
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
        ' sSound holds a flag and a path joined by "|". For example, "True|C:\ding.wav" sets
        ' bSound, and ApplyReceiveOptions plays the part after the bar. This runs outside the Try,
        ' so it reflects sSound even after a failed read.
        bSound = sSound.Split("|")(0) = "True"
    End Sub

    ''' <summary>
    ''' Loads Message.xml and lists the received messages, newest first.
    ''' </summary>
    Private Sub ReadMessageFile()
        XMLWriter.ReadMessage()
        ' "R" selects received messages; DisplayGridMessage filters the grid by this same folder
        ' code.
        _sSentRec = "R"
        Dim dv As DataView = dsMessage.Tables(0).DefaultView
        dv.RowFilter = "MType='" & _sSentRec & "'"
        ' With a descending sort, row 0 is the newest message, which is the row DisplayGridMessage
        ' uses for a new arrival.
        dv.Sort = "DateAndTime desc"
        dgMessages.DataSource = dv
    End Sub

    ''' <summary>
    ''' Shows the grid's current message in the folder _sSentRec: its RTF file, or else its text,
    ''' and its attachments. A new message is marked read only when it is shown automatically.
    ''' </summary>
    Private Sub DisplayGridMessage(ByVal bNewMsg As Boolean, ByVal sUser As String)
        Try
            ' First and Last Message are off only while their own message is shown; each turns
            ' itself off after showing it.
            tsmFirst.Enabled = True
            tsmLast.Enabled = True
            Dim dv As DataView = CType(dgMessages.DataSource, DataView)
            ' The filter is reapplied only when it differs. The cell then moves to the top row,
            ' because the earlier current row may no longer be visible.
            If dv IsNot Nothing AndAlso dv.RowFilter <> "MType='" & _sSentRec & "'" Then
                dv.RowFilter = "MType='" & _sSentRec & "'"
                If dgMessages.Rows.Count <> 0 Then dgMessages.CurrentCell = dgMessages(0, 0)
            End If
            ' When bRecMsg is off, a new arrival only updates the top row's unread state and
            ' returns without loading its body or attachments.
            If bNewMsg And Not bRecMsg And dgMessages.Rows.Count <> 0 Then
                ShowUnReadMessage(0, False)
                Exit Sub
            End If
            lvAttachment.Items.Clear()
            Dim bShow As Boolean = dgMessages.Rows.Count <> 0 AndAlso dgMessages.CurrentRow IsNot Nothing
            ' In the "D" folder, reply and quick reply stay off even when a row is selected.
            tsBtnReply.Enabled = bShow And _sSentRec <> "D"
            tsBtnQuick.Enabled = bShow And _sSentRec <> "D"
            tsbtnDelete.Enabled = bShow
            tsbtnBack.Enabled = bShow
            tsbtnNext.Enabled = bShow
            If Not bShow Then
                rtfGrdMsg.Clear()
                ShowHideAttachmenList()
                Exit Sub
            End If
            Dim iRow As Integer = dgMessages.CurrentRow.Index
            Dim sRtf As String = dgMessages.Item("RMSG", iRow).Value.ToString
            ' RMSG is a path joined directly to _StartupPath, so it must carry its own leading
            ' separator. An empty or missing file falls back to the plain Message text.
            If sRtf.Length > 0 AndAlso IO.File.Exists(XMLWriter._StartupPath & sRtf) Then
                rtfGrdMsg.LoadFile(XMLWriter._StartupPath & sRtf)
            Else
                rtfGrdMsg.Text = dgMessages.Item("Message", iRow).Value.ToString
            End If
            ' Applying one font to the whole text replaces the RTF formatting. Select(0, 0) then
            ' collapses the selection back to the start.
            If bRecMsgStyle Then
                rtfGrdMsg.SelectAll()
                rtfGrdMsg.SelectionFont = New Font(sFontName, GetFontSize())
                rtfGrdMsg.Select(0, 0)
            End If
            ' Attach is "|"-separated, and empty entries are skipped. For example, "a.txt||b.doc|"
            ' lists two files, each used as key and text with image 0.
            For Each sFile As String In dgMessages.Item("Attach", iRow).Value.ToString.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)
                lvAttachment.Items.Add(sFile, sFile, 0)
            Next
            ShowHideAttachmenList()
            ShowUnReadMessage(iRow)
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the receive options for a new message: pop-up, sound and showing it.
    ''' </summary>
    Private Sub ApplyReceiveOptions(ByVal sRemoteUser As String)
        Try
            If bPopup Or bRecMsg Then RestoreFromTray()
            ' Everything after the first "|" is played. If there is no bar, IndexOf returns -1,
            ' which plus one gives 0, so the whole string is used.
            If bSound Then My.Computer.Audio.Play(sSound.Substring(sSound.IndexOf("|") + 1))
        Catch ex As Exception
            ' Pop-up and sound failures are logged rather than shown, so a bad sound path does not
            ' interrupt receiving.
            XMLWriter.WriteToLogFile(_LocalUser, sRemoteUser, FormatDateTime(Now, DateFormat.GeneralDate), ex.Message, "MAIN")
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        toolStrpDate.Text = System.DateTime.Today.ToString(Globalization.DateTimeFormatInfo.CurrentInfo.ShortDatePattern)
        ' The time is in 12-hour form with lowercase am/pm, for example "03:07 pm". The date above
        ' follows the current culture's short pattern.
        toolStrpTime.Text = System.DateTime.Now.ToString("hh:mm tt").ToLower
    End Sub

End Class
