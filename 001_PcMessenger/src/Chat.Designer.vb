<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Chat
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
        Me.TsFormat = New System.Windows.Forms.ToolStrip
        Me.tsbtnSendFile = New System.Windows.Forms.ToolStripButton
        Me.tsbtnPreset = New System.Windows.Forms.ToolStripButton
        Me.tsbtnConference = New System.Windows.Forms.ToolStripButton
        Me.spltChat = New System.Windows.Forms.SplitContainer
        Me.txtConversation = New System.Windows.Forms.RichTextBox
        Me.btnSend = New System.Windows.Forms.Button
        Me.txtMessages = New System.Windows.Forms.RichTextBox
        Me.TsFormat.SuspendLayout()
        Me.spltChat.Panel1.SuspendLayout()
        Me.spltChat.Panel2.SuspendLayout()
        Me.spltChat.SuspendLayout()
        Me.SuspendLayout()
        '
        'TsFormat
        '
        Me.TsFormat.AutoSize = False
        Me.TsFormat.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TsFormat.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnSendFile, Me.tsbtnPreset, Me.tsbtnConference})
        Me.TsFormat.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.TsFormat.Location = New System.Drawing.Point(0, 0)
        Me.TsFormat.Name = "TsFormat"
        Me.TsFormat.Size = New System.Drawing.Size(502, 36)
        Me.TsFormat.Stretch = True
        Me.TsFormat.TabIndex = 0
        '
        'tsbtnSendFile
        '
        Me.tsbtnSendFile.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tsbtnSendFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnSendFile.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsbtnSendFile.Name = "tsbtnSendFile"
        Me.tsbtnSendFile.Size = New System.Drawing.Size(61, 33)
        Me.tsbtnSendFile.Text = "Send &File"
        '
        'tsbtnPreset
        '
        Me.tsbtnPreset.CheckOnClick = True
        Me.tsbtnPreset.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnPreset.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsbtnPreset.Name = "tsbtnPreset"
        Me.tsbtnPreset.Size = New System.Drawing.Size(48, 33)
        Me.tsbtnPreset.Text = "&Preset"
        '
        'tsbtnConference
        '
        Me.tsbtnConference.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tsbtnConference.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnConference.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsbtnConference.Name = "tsbtnConference"
        Me.tsbtnConference.Size = New System.Drawing.Size(76, 33)
        Me.tsbtnConference.Text = "&Conference"
        '
        'spltChat
        '
        Me.spltChat.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.spltChat.Location = New System.Drawing.Point(0, 36)
        Me.spltChat.Name = "spltChat"
        Me.spltChat.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spltChat.Panel1
        '
        Me.spltChat.Panel1.Controls.Add(Me.txtConversation)
        '
        'spltChat.Panel2
        '
        Me.spltChat.Panel2.Controls.Add(Me.btnSend)
        Me.spltChat.Panel2.Controls.Add(Me.txtMessages)
        Me.spltChat.Size = New System.Drawing.Size(502, 267)
        Me.spltChat.SplitterDistance = 220
        Me.spltChat.SplitterWidth = 2
        Me.spltChat.TabIndex = 22
        '
        'txtConversation
        '
        Me.txtConversation.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConversation.BackColor = System.Drawing.Color.White
        Me.txtConversation.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtConversation.Location = New System.Drawing.Point(3, 3)
        Me.txtConversation.Name = "txtConversation"
        Me.txtConversation.ReadOnly = True
        Me.txtConversation.Size = New System.Drawing.Size(496, 214)
        Me.txtConversation.TabIndex = 4
        Me.txtConversation.Text = ""
        '
        'btnSend
        '
        Me.btnSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSend.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnSend.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSend.Location = New System.Drawing.Point(445, -1)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(54, 42)
        Me.btnSend.TabIndex = 3
        Me.btnSend.Text = "&Send"
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'txtMessages
        '
        Me.txtMessages.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMessages.BackColor = System.Drawing.Color.White
        Me.txtMessages.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMessages.Location = New System.Drawing.Point(3, -1)
        Me.txtMessages.Name = "txtMessages"
        Me.txtMessages.Size = New System.Drawing.Size(439, 42)
        Me.txtMessages.TabIndex = 2
        Me.txtMessages.Text = ""
        '
        'Chat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ClientSize = New System.Drawing.Size(502, 304)
        Me.Controls.Add(Me.spltChat)
        Me.Controls.Add(Me.TsFormat)
        Me.MaximizeBox = False
        Me.Name = "Chat"
        Me.Text = "Chat"
        Me.TsFormat.ResumeLayout(False)
        Me.TsFormat.PerformLayout()
        Me.spltChat.Panel1.ResumeLayout(False)
        Me.spltChat.Panel2.ResumeLayout(False)
        Me.spltChat.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TsFormat As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbtnSendFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnPreset As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnConference As System.Windows.Forms.ToolStripButton
    Friend WithEvents spltChat As System.Windows.Forms.SplitContainer
    Friend WithEvents txtConversation As System.Windows.Forms.RichTextBox
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents txtMessages As System.Windows.Forms.RichTextBox
End Class
