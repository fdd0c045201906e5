Imports System.Drawing.Printing

Public Class frmPrint

    ' _sMsgFile is the message's RMSG: the path of its RTF file relative to the startup folder,
    ' starting with a backslash. _iPrintChar is where the next printed page starts in the text.
    Private _sMsgFile As String
    Private _iPrintChar As Integer

    Public Sub New(ByVal sMsgFile As String)
        InitializeComponent()
        _sMsgFile = sMsgFile
    End Sub

    Private Sub frmPrint_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            rtfMessage.LoadFile(XMLWriter._StartupPath & _sMsgFile, RichTextBoxStreamType.RichText)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            If dlgPrint.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                _iPrintChar = 0
                docPrint.Print()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ' The message's plain text is printed in the box's font, as much as fits in the margins per
    ' page.
    Private Sub docPrint_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles docPrint.PrintPage
        Dim sText As String = rtfMessage.Text.Substring(_iPrintChar)
        Dim iChars As Integer
        Dim iLines As Integer
        e.Graphics.MeasureString(sText, rtfMessage.Font, e.MarginBounds.Size, StringFormat.GenericTypographic, iChars, iLines)
        e.Graphics.DrawString(sText.Substring(0, iChars), rtfMessage.Font, Brushes.Black, e.MarginBounds, StringFormat.GenericTypographic)
        _iPrintChar += iChars
        e.HasMorePages = iChars > 0 AndAlso _iPrintChar < rtfMessage.TextLength
    End Sub
End Class
