Public Class frmUser

    ' Asked on the first run: the display name starts as the Windows user name.
    Private Sub frmUser_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtDisplayName.Text = Environment.UserName
    End Sub

    ' The profile is saved as frmOptions saves a changed display name.
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Trim(txtDisplayName.Text).Length = 0 Then
            MessageBox.Show("Please enter display name.")
            txtDisplayName.Focus()
            Exit Sub
        End If
        XMLWriter.WriteToUserProfile(Trim(txtDisplayName.Text), UCase(Environment.UserName & "\" & Environment.MachineName))
        _LocalUser = Trim(txtDisplayName.Text)
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
