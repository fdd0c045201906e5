Imports System.IO
Imports System.Xml
''' <summary>
''' Searches the messenger's XML message log and shows the matching messages in a grid. When the
''' form loads, it reads the data once into dsXMlData. If Udp.bSentMsg or Udp.bIncominMsg is set, it
''' merges every pclog*.xml file in Udp.sFileLocation and sets IsArchive; otherwise it reads the
''' single XMLWriter.MMESSAGE file. Each Search click builds a DataView row filter from the text
''' boxes, direction checkboxes and optional date range, then binds it to dgMessages. CellFormatting
''' turns the raw codes into labels and icons. Double-clicking a row or pressing Alt+P opens
''' frmPrint, and the attachment cell opens a received file.
''' </summary>
Public Class frmSearch
    ''' <summary>
    ''' Loaded on the first search and used by CellFormatting for the attachment column.
    ''' </summary>
    Dim BlankImage As Bitmap
    Dim AttachImage As Bitmap
    Dim dsXMlData As DataSet
    ''' <summary>
    ''' Set once any archive file is read; it decides which computed columns ReadAllMessage adds.
    ''' </summary>
    Dim IsArchive As Boolean = False
    ''' <summary>
    ''' Columns.Add throws on a duplicate name, so the computed columns are added only once to the
    ''' cached DataSet.
    ''' </summary>
    Dim bColumnGenerated As Boolean = False
    Private Sub frmSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Read only once, so messages logged after the form opens do not appear until it is
        ' reopened.
        dsXMlData = FetchXMLData()
    End Sub

    Private Sub frmSearch_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Prints the current row, but only when data is bound and at least one row is selected.
        If e.Alt = True AndAlso e.KeyCode = Keys.P Then
            If dgMessages.DataSource IsNot Nothing AndAlso dgMessages.SelectedRows.Count > 0 Then
                Dim Msg As DataGridViewCell = dgMessages.Item("RMSG", dgMessages.CurrentRow.Index)
                ' Only one frmPrint exists at a time; if one is already open, it is brought
                ' forward instead.
                Dim OpenForm As frmPrint = CType(Application.OpenForms.Item("frmPrint"), frmPrint)
                If IsNothing(OpenForm) Then
                    OpenForm = New frmPrint(CStr(Msg.Value))
                    ' Modal, as Find is: under Mono a modeless window cannot close while Find is active.
                    OpenForm.ShowDialog(Me)
                Else
                    OpenForm.Activate()
                End If
            End If
        End If
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' The bitmaps come from embedded resources, found through this form's type.
        If IsNothing(BlankImage) Then BlankImage = New System.Drawing.Bitmap(Me.GetType(), "blank.bmp")
        If IsNothing(AttachImage) Then AttachImage = New System.Drawing.Bitmap(Me.GetType(), "attach.bmp")
        ' Keeps the grid to its defined columns, so the From, To, LocalUser and DateTime columns
        ' added later do not appear as extra grid columns.
        dgMessages.AutoGenerateColumns = False
        ' FetchXMLData returns Nothing when there is no log or the read fails; Search then does
        ' nothing.
        If Not IsNothing(dsXMlData) Then
            ReadAllMessage(dsXMlData)
        End If
    End Sub

    Private Function FetchXMLData() As DataSet
        Try
            Dim dsFinalData As DataSet
            ' bFirst starts at 0, so the first file is read directly and each later file is merged
            ' in by table name.
            Dim bFirst As Integer
            Dim s As String
            dsFinalData = New DataSet

            If Udp.bSentMsg = True Or Udp.bIncominMsg = True Then
                ' A missing directory falls through to the final Return Nothing.
                If Directory.Exists(Udp.sFileLocation) Then
                    For Each s In Directory.GetFiles(Udp.sFileLocation, "pclog*.xml") 'Get All File name 
                        If bFirst = 0 Then
                            dsFinalData.ReadXml(s)
                            bFirst = 1
                        Else
                            Dim dsTemp As New DataSet
                            dsTemp.ReadXml(s)
                            dsFinalData.Merge(dsTemp)
                        End If
                        IsArchive = True
                    Next
                    If IsArchive Then
                        ' Copy gives the caller an independent DataSet holding both schema and
                        ' rows.
                        Return dsFinalData.Copy
                    Else
                        Return Nothing
                    End If
                End If
            Else
                Dim fi As New FileInfo(XMLWriter.MMESSAGE)
                If fi.Exists Then
                    dsFinalData.ReadXml(XMLWriter.MMESSAGE)
                    fi = Nothing
                    Return dsFinalData.Copy
                Else
                    Return Nothing
                End If
            End If
        Catch ex As Exception
            ' The error is shown and logged, and the caller gets Nothing.
            ShowError(ex.Message, MsgBoxStyle.Information)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Makes user text literal inside a LIKE pattern. The wildcards and brackets are wrapped in
    ''' brackets, and a single quote is doubled. Example: 50% O'Neil becomes 50[%] O''Neil.
    ''' </summary>
    Private Function EscapeFilterValue(ByVal value As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each ch As Char In value
            Select Case ch
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(ch).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(ch)
            End Select
        Next
        Return sb.ToString()
    End Function

    Private Sub ReadAllMessage(ByVal dsMessage As DataSet)
        Dim Condition As String
        Dim resTable As DataTable
        Dim dv As DataView
        Try
            Condition = ""
            ' Each non-blank box adds a clause ending in AND. The MType clause below always closes
            ' the chain. Example: From "bob" with only Sent checked gives From LIKE '%bob%' AND
            ' MType='S'.
            If Trim(txtFrom.Text).Length <> 0 Then
                Condition = Condition & " From LIKE '%" & EscapeFilterValue(txtFrom.Text) & "%' AND"
            End If
            If Trim(txtTo.Text).Length <> 0 Then
                Condition = Condition & " To LIKE '%" & EscapeFilterValue(txtTo.Text) & "%' AND"
            End If
            If Trim(txtMessage.Text).Length <> 0 Then
                Condition = Condition & " Message LIKE '%" & EscapeFilterValue(txtMessage.Text) & "%' AND"
            End If
            ' Checking neither box or both gives the same clause, so rows coded RD or SD are never
            ' matched.
            If chkReceive.Checked = False And chkSent.Checked = False Then
                Condition = Condition & " ( MType='R' OR  MType='S' )"
            ElseIf chkReceive.Checked = True And chkSent.Checked = False Then
                Condition = Condition & " MType='R' "
            ElseIf chkReceive.Checked = False And chkSent.Checked = True Then
                Condition = Condition & " MType='S' "
            ElseIf chkReceive.Checked = True And chkSent.Checked = True Then
                Condition = Condition & " ( MType='R' OR  MType='S' )"
            End If
            If Not dsMessage.Tables.Count = 0 Then
                ' With no rows, the method returns early, leaving the grid and lblFound as they
                ' were.
                If dsMessage.Tables(0).Rows.Count = 0 Then
                    Return
                Else
                    If bColumnGenerated = False Then
                        If IsArchive = False Then
                            ' Derives the display columns. LocalUser is a constant holding the
                            ' local user name, with its quotes doubled. From is USER for received
                            ' rows and LocalUser otherwise; To is the reverse. Archive data gets
                            ' only DateTime, so the filter's From and To columns must come from
                            ' the archive files themselves.
                            dsMessage.Tables(0).Columns.Add("DateTime", Type.GetType("System.DateTime"), "DateAndTime")
                            dsMessage.Tables(0).Columns.Add("LocalUser", Type.GetType("System.String"), "'" & Replace(Udp._LocalUser, "'", "''") & "'")
                            dsMessage.Tables(0).Columns.Add("From", Type.GetType("System.String"), "IIF(MTYPE = 'R',USER,LocalUser)")
                            dsMessage.Tables(0).Columns.Add("To", Type.GetType("System.String"), "IIF(MTYPE = 'S',USER,LocalUser)")
                        Else
                            dsMessage.Tables(0).Columns.Add("DateTime", Type.GetType("System.DateTime"), "DateAndTime")
                        End If
                        bColumnGenerated = True
                    End If

                    If chkDtRange.Checked Then
                        resTable = dsMessage.Tables(0).Clone
                        ' Covers from midnight of dtpFrom through 23:59:59 of dtpTo. The dates use
                        ' invariant MM/dd/yyyy inside # delimiters, so setting both pickers to one
                        ' day selects that whole day.
                        Dim filteredRows As DataRow() = dsMessage.Tables(0).Select("DateTime  >= #" & dtpFrom.Value.ToString("MM/dd/yyyy 00:00:00", Globalization.CultureInfo.InvariantCulture) & "# and DateTime  <= #" & dtpTo.Value.ToString("MM/dd/yyyy 23:59:59", Globalization.CultureInfo.InvariantCulture) & "#")

                        For Each row As DataRow In filteredRows
                            resTable.Rows.Add(row.ItemArray)
                        Next
                    Else
                        ' Works on a copy, so filtering and sorting never change the cached
                        ' DataSet.
                        resTable = dsMessage.Tables(0).Copy
                    End If
                    dv = resTable.DefaultView
                    dv.RowFilter = Condition
                    dv.Sort = "MType asc"
                    ' Clearing DataSource first forces the grid to rebind even when the view type
                    ' is unchanged.
                    dgMessages.DataSource = Nothing
                    dgMessages.DataSource = dv
                    lblFound.Text = CStr(dv.Count())
                End If
            End If


        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub dgMessages_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMessages.CellDoubleClick
        Dim Msg As DataGridViewCell
        Try
            ' A RowIndex of -1 means a header was double-clicked.
            If e.RowIndex = -1 Then
                Return
            End If
            Msg = dgMessages.Item("RMSG", e.RowIndex)
            ' Column 0 holds the attachment. CellFormatting set its Tag to the file name. If that
            ' file is not in the Receive folder, the message opens for printing instead.
            If e.ColumnIndex = 0 Then
                Msg = dgMessages.Item(e.ColumnIndex, e.RowIndex)
                If IO.File.Exists(XMLWriter._StartupPath & "\Receive\" & Msg.Tag) Then
                    frmPcMessenger.OpenAttachment(XMLWriter._StartupPath & "\Receive\" & Msg.Tag)
                    Exit Sub
                End If
            End If
            Msg = dgMessages.Item("RMSG", e.RowIndex)

            Dim OpenForm As frmPrint = CType(Application.OpenForms.Item("frmPrint"), frmPrint)
            If IsNothing(OpenForm) Then
                OpenForm = New frmPrint(CStr(Msg.Value))
                ' Modal, as Find is: under Mono a modeless window cannot close while Find is active.
                OpenForm.ShowDialog(Me)
            Else
                OpenForm.Activate()
            End If
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Information)
        End Try

    End Sub


    Private Sub dgMessages_CellFormatting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgMessages.CellFormatting
        Try
            If dgMessages.Columns(e.ColumnIndex).Name.Equals("DateAndTime") Then
                ' Stored times are converted to local time for display only.
                e.Value = CType(e.Value, DateTime).ToLocalTime.ToString("MM/dd/yyy hh:mm:ss tt")
            End If
            ' Translates the direction codes into labels; any other code is shown unchanged.
            If dgMessages.Columns(e.ColumnIndex).Name.Equals("MType") Then
                Dim disp As String = TryCast(e.Value, String)
                If disp Is Nothing Then
                    disp = ""
                ElseIf (disp = "S") Then
                    e.Value = "Sent"
                ElseIf (disp = "R") Then
                    e.Value = "Receive"
                ElseIf (disp = "RD" OrElse disp = "SD") Then
                    e.Value = "Deleted"
                End If
            End If

            ' An empty or null value shows the blank image and anything else shows the attachment
            ' icon. The tooltip shows the raw text, and Tag keeps the part before the first "|"
            ' for the double-click handler.
            If dgMessages.Columns(e.ColumnIndex).Name.Equals("Attach") Then
                Dim disp As String = TryCast(e.Value, String)
                If disp Is Nothing Then
                    disp = ""
                    e.Value = BlankImage
                ElseIf (disp = "") Then
                    e.Value = BlankImage
                Else
                    e.Value = AttachImage
                End If
                Dim Msg As DataGridViewCell = dgMessages.Item(e.ColumnIndex, e.RowIndex)
                Msg.ToolTipText = disp
                Msg.Tag = Split(disp, "|")(0)
            End If
        Catch ex As System.IndexOutOfRangeException
            'do nothing
        Catch ex As Exception
            ShowError(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Every error is both shown to the user and appended to the log under the local user with the
    ''' tag MAIN.
    ''' </summary>
    Private Sub ShowError(ByVal sError As String, ByVal Msgstyle As MsgBoxStyle)
        MsgBox(sError, Msgstyle)
        XMLWriter.WriteToLogFile(Udp._LocalUser, "", FormatDateTime(Now, DateFormat.GeneralDate), sError, "MAIN")
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
