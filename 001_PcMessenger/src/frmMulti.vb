''' <summary>
''' Shows two checkable lists, one of groups and one of users, for picking message recipients, and
''' must be opened with a SendMessage form as its Owner. On load each list is restored from the
''' owner's matching hidden list, or built from XMLWriter data when that hidden list is empty.
''' Ticking or unticking an item, by hand or through the select-all buttons, keeps the recipient
''' list of an open frmSelected form in step by item text. On closing, both item collections are
''' passed back to the owner through AddListValue.
''' </summary>
Public Class frmMulti
    ''' <summary>
    ''' Shared item variable, used as the loop variable in the load loops and in SetSelected, and
    ''' also assigned by UpdateRecipient.
    ''' </summary>
    Dim oListItem As ListViewItem

    Private Sub frmMulti_Load( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs _
    ) Handles Me.Load
        Try
            ' If Owner is not a SendMessage, the exception from here or from the next line is
            ' reported by the Catch block below.
            Dim oSendMessage As SendMessage = Me.Owner
            If oSendMessage.lvGHidden.Items.Count = 0 Then
                Dim oGroups As DataView = XMLWriter.FillGroup
                Dim oRow As DataRow
                Dim strRec As String
                For Each oRow In oGroups.Table.Rows
                    strRec = oRow("GUser")
                    ' Key is the GUser column, text is the Group column, and image index is 0.
                    Me.lvGroups.Items.Add(strRec, oRow("Group"), 0)
                Next
                Me.lvGroups.Sort()
            Else
                Dim oClone As ListViewItem
                For Each oListItem In oSendMessage.lvGHidden.Items
                    ' A ListViewItem cannot belong to two ListViews, so a clone is added instead
                    ' of the hidden list's own item.
                    oClone = CType(oListItem.Clone, ListViewItem)
                    oClone.Name = oListItem.Name
                    oClone.Text = oListItem.Text
                    oListItem.Checked = oClone.Checked
                    Me.lvGroups.Items.Add(oClone)
                Next
                Me.lvGroups.Sort()
            End If

            If oSendMessage.lvUHidden.Items.Count = 0 Then
                Dim oUsers As DataView = XMLWriter.FillUser
                Dim oRow As DataRow
                Dim strRec As String
                For Each oRow In oUsers.Table.Rows
                    strRec = oRow("Host")
                    ' Key is the Host column, text is the User column, and image index is 0.
                    Me.lvUsers.Items.Add(strRec, oRow("User"), 0)
                Next
                Me.lvUsers.Sort()
            Else
                Dim oClone As ListViewItem
                For Each oListItem In oSendMessage.lvUHidden.Items
                    oClone = CType(oListItem.Clone, ListViewItem)
                    oClone.Name = oListItem.Name
                    oClone.Text = oListItem.Text
                    oListItem.Checked = oClone.Checked
                    Me.lvUsers.Items.Add(oClone)
                Next
                Me.lvUsers.Sort()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub frmMulti_FormClosed( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.FormClosedEventArgs _
    ) Handles Me.FormClosed
        Dim oSendMessage As SendMessage = Me.Owner
        ' FormClosed has no Try block, so a missing or wrong Owner raises an exception here.
        oSendMessage.AddListValue(lvGroups.Items, lvUsers.Items)
    End Sub

    Private Sub btnClose_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs _
    ) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnSAUsers_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs _
    ) Handles btnSAUsers.Click
        SetSelected(lvUsers.Items, True)
    End Sub

    Private Sub btnDSAUsers_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs _
    ) Handles btnDSAUsers.Click
        SetSelected(lvUsers.Items, False)
    End Sub

    Private Sub btnSAGroups_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs _
    ) Handles btnSAGroups.Click
        SetSelected(lvGroups.Items, True)
    End Sub

    Private Sub btnDSAGroups_Click( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs _
    ) Handles btnDSAGroups.Click
        SetSelected(lvGroups.Items, False)
    End Sub

    Private Sub SetSelected( _
        ByVal ListItems As ListView.ListViewItemCollection, _
        ByVal bSelected As Boolean _
    )
        For Each oListItem In ListItems
            ' Each change of Checked raises ItemCheck, so select-all and deselect-all also update
            ' frmSelected one item at a time.
            oListItem.Checked = bSelected
        Next
    End Sub

    Private Sub lvGroups_ItemCheck( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.ItemCheckEventArgs _
    ) Handles lvGroups.ItemCheck
        ' ItemCheck fires before the state changes, so NewValue is the coming state. Through
        ' CBool, Unchecked (0) gives False, and Checked (1) or Indeterminate (2) gives True.
        UpdateRecipient(e.Index, CBool(e.NewValue), Me.lvGroups)
    End Sub

    Private Sub lvUsers_ItemCheck( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.ItemCheckEventArgs _
    ) Handles lvUsers.ItemCheck
        UpdateRecipient(e.Index, CBool(e.NewValue), Me.lvUsers)
    End Sub

    Private Sub UpdateRecipient( _
        ByVal iIndex As Integer, _
        ByVal bChecked As Boolean, _
        ByVal oListView As ListView _
    )
        ' Looks up the form by its Name. When frmSelected is not open, ticks change nothing
        ' outside this form.
        Dim oSelected As frmSelected = Application.OpenForms("frmSelected")
        If Not IsNothing(oSelected) Then
            oListItem = oListView.Items(iIndex)
            If bChecked Then
                ' Matching is by text only, so a group and a user with the same text share one
                ' entry, and unticking either one removes it.
                If Not oSelected.lstRecipients.Items.Contains(oListItem.Text) Then
                    oSelected.lstRecipients.Items.Add(oListItem.Text)
                End If
            Else
                oSelected.lstRecipients.Items.Remove(oListItem.Text)
            End If
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub
End Class
