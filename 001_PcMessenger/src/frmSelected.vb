''' <summary>
''' Lists once, in user-then-group order, the text of each checked item in the owning SendMessage
''' form's two hidden list views.
''' </summary>
Public Class frmSelected

    ' Collects all checked recipients from the owner's hidden user and group lists into the listbox
    Private Sub frmSelected_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' If Owner is unset or not a SendMessage, the failure lands in the catch before
            ' anything is added, so the list stays empty.
            Dim ownerForm As SendMessage = CType(Me.Owner, SendMessage)

            For Each selectedItem As ListViewItem In ownerForm.lvUHidden.Items
                ' Contains matches on text, so a name checked in both views appears only once.
                If Not lstRecipients.Items.Contains(selectedItem.Text) AndAlso selectedItem.Checked Then
                    lstRecipients.Items.Add(selectedItem.Text)
                End If
            Next

            For Each selectedItem As ListViewItem In ownerForm.lvGHidden.Items
                If Not lstRecipients.Items.Contains(selectedItem.Text) AndAlso selectedItem.Checked Then
                    lstRecipients.Items.Add(selectedItem.Text)
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

End Class
