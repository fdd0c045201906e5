<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelected
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstRecipients = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        '
        'lstRecipients
        '
        Me.lstRecipients.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstRecipients.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstRecipients.FormattingEnabled = True
        Me.lstRecipients.Location = New System.Drawing.Point(-1, -1)
        Me.lstRecipients.Margin = New System.Windows.Forms.Padding(0)
        Me.lstRecipients.Name = "lstRecipients"
        Me.lstRecipients.ScrollAlwaysVisible = True
        Me.lstRecipients.Size = New System.Drawing.Size(141, 273)
        Me.lstRecipients.Sorted = True
        Me.lstRecipients.TabIndex = 0
        '
        'frmSelected
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ClientSize = New System.Drawing.Size(140, 273)
        Me.ControlBox = False
        Me.Controls.Add(Me.lstRecipients)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelected"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Selected Recipients"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstRecipients As System.Windows.Forms.ListBox

End Class
