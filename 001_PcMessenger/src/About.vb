''' <summary>
''' Fills the About dialog's caption, labels and description from the application's assembly
''' information each time the form loads.
''' </summary>
Public Class About

    Private Sub About_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "About " & My.Application.Info.Title
        lblTitle.Text = My.Application.Info.ProductName
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString
        lblCopyright.Text = My.Application.Info.Copyright
        txtDescription.Text = My.Application.Info.Description
    End Sub

End Class
