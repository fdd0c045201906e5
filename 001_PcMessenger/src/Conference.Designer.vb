<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Conference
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Conference))
        Me.tsbtnUndo = New System.Windows.Forms.ToolStripButton
        Me.TsFormat = New System.Windows.Forms.ToolStrip
        Me.tsbtnColor = New System.Windows.Forms.ToolStripButton
        Me.tsbtnFont = New System.Windows.Forms.ToolStripButton
        Me.tsbtnSendFile = New System.Windows.Forms.ToolStripButton
        Me.tsbtnRedo = New System.Windows.Forms.ToolStripButton
        Me.tsBtnPreset = New System.Windows.Forms.ToolStripButton
        Me.btnEmoticon = New System.Windows.Forms.ToolStripButton
        Me.tsbtnConference = New System.Windows.Forms.ToolStripButton
        Me.spltConference = New System.Windows.Forms.SplitContainer
        Me.lvConnected = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(0), System.Windows.Forms.ColumnHeader)
        Me.txtConversation = New System.Windows.Forms.RichTextBox
        Me.btnSend = New System.Windows.Forms.Button
        Me.txtMessages = New System.Windows.Forms.RichTextBox
        Me.TsFormat.SuspendLayout()
        Me.spltConference.Panel1.SuspendLayout()
        Me.spltConference.Panel2.SuspendLayout()
        Me.spltConference.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsbtnUndo
        '
        Me.tsbtnUndo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsbtnUndo.Image = CType(resources.GetObject("tsbtnUndo.Image"), System.Drawing.Image)
        Me.tsbtnUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnUndo.Name = "tsbtnUndo"
        Me.tsbtnUndo.Size = New System.Drawing.Size(39, 33)
        Me.tsbtnUndo.Text = "&Undo"
        Me.tsbtnUndo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'TsFormat
        '
        Me.TsFormat.AutoSize = False
        Me.TsFormat.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TsFormat.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnColor, Me.tsbtnFont, Me.tsbtnSendFile, Me.tsbtnRedo, Me.tsbtnUndo, Me.tsBtnPreset, Me.btnEmoticon, Me.tsbtnConference})
        Me.TsFormat.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.TsFormat.Location = New System.Drawing.Point(0, 0)
        Me.TsFormat.Name = "TsFormat"
        Me.TsFormat.Size = New System.Drawing.Size(502, 36)
        Me.TsFormat.Stretch = True
        Me.TsFormat.TabIndex = 0
        '
        'tsbtnColor
        '
        Me.tsbtnColor.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tsbtnColor.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsbtnColor.Image = CType(resources.GetObject("tsbtnColor.Image"), System.Drawing.Image)
        Me.tsbtnColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnColor.Name = "tsbtnColor"
        Me.tsbtnColor.Size = New System.Drawing.Size(41, 33)
        Me.tsbtnColor.Text = "C&olor"
        Me.tsbtnColor.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbtnFont
        '
        Me.tsbtnFont.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tsbtnFont.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsbtnFont.Image = CType(resources.GetObject("tsbtnFont.Image"), System.Drawing.Image)
        Me.tsbtnFont.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnFont.Name = "tsbtnFont"
        Me.tsbtnFont.Size = New System.Drawing.Size(35, 33)
        Me.tsbtnFont.Text = "&Font"
        Me.tsbtnFont.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbtnSendFile
        '
        Me.tsbtnSendFile.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbtnSendFile.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tsbtnSendFile.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsbtnSendFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tsbtnSendFile.Image = CType(resources.GetObject("tsbtnSendFile.Image"), System.Drawing.Image)
        Me.tsbtnSendFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnSendFile.Name = "tsbtnSendFile"
        Me.tsbtnSendFile.Size = New System.Drawing.Size(61, 33)
        Me.tsbtnSendFile.Text = "&Send File"
        Me.tsbtnSendFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbtnRedo
        '
        Me.tsbtnRedo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsbtnRedo.Image = CType(resources.GetObject("tsbtnRedo.Image"), System.Drawing.Image)
        Me.tsbtnRedo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnRedo.Name = "tsbtnRedo"
        Me.tsbtnRedo.Size = New System.Drawing.Size(39, 33)
        Me.tsbtnRedo.Text = "&Redo"
        Me.tsbtnRedo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsBtnPreset
        '
        Me.tsBtnPreset.CheckOnClick = True
        Me.tsBtnPreset.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsBtnPreset.Image = CType(resources.GetObject("tsBtnPreset.Image"), System.Drawing.Image)
        Me.tsBtnPreset.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnPreset.Name = "tsBtnPreset"
        Me.tsBtnPreset.Size = New System.Drawing.Size(48, 33)
        Me.tsBtnPreset.Text = "&Preset"
        Me.tsBtnPreset.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnEmoticon
        '
        Me.btnEmoticon.CheckOnClick = True
        Me.btnEmoticon.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.btnEmoticon.Image = CType(resources.GetObject("btnEmoticon.Image"), System.Drawing.Image)
        Me.btnEmoticon.ImageTransparentColor = System.Drawing.SystemColors.ButtonFace
        Me.btnEmoticon.Name = "btnEmoticon"
        Me.btnEmoticon.Size = New System.Drawing.Size(56, 33)
        Me.btnEmoticon.Text = "&Emotion"
        Me.btnEmoticon.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbtnConference
        '
        Me.tsbtnConference.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tsbtnConference.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsbtnConference.Image = CType(resources.GetObject("tsbtnConference.Image"), System.Drawing.Image)
        Me.tsbtnConference.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnConference.Name = "tsbtnConference"
        Me.tsbtnConference.Size = New System.Drawing.Size(76, 33)
        Me.tsbtnConference.Text = "&Conference"
        Me.tsbtnConference.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'spltConference
        '
        Me.spltConference.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.spltConference.Location = New System.Drawing.Point(0, 36)
        Me.spltConference.Name = "spltConference"
        Me.spltConference.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spltConference.Panel1
        '
        Me.spltConference.Panel1.Controls.Add(Me.lvConnected)
        Me.spltConference.Panel1.Controls.Add(Me.txtConversation)
        '
        'spltConference.Panel2
        '
        Me.spltConference.Panel2.Controls.Add(Me.btnSend)
        Me.spltConference.Panel2.Controls.Add(Me.txtMessages)
        Me.spltConference.Size = New System.Drawing.Size(502, 267)
        Me.spltConference.SplitterDistance = 220
        Me.spltConference.SplitterWidth = 2
        Me.spltConference.TabIndex = 22
        '
        'lvConnected
        '
        Me.lvConnected.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lvConnected.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvConnected.BackColor = System.Drawing.Color.White
        Me.lvConnected.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvConnected.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvConnected.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvConnected.Location = New System.Drawing.Point(359, -2)
        Me.lvConnected.MultiSelect = False
        Me.lvConnected.Name = "lvConnected"
        Me.lvConnected.Size = New System.Drawing.Size(140, 219)
        Me.lvConnected.TabIndex = 5
        Me.lvConnected.UseCompatibleStateImageBehavior = False
        Me.lvConnected.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Conference Users"
        Me.ColumnHeader1.Width = 135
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
        Me.txtConversation.Size = New System.Drawing.Size(353, 214)
        Me.txtConversation.TabIndex = 4
        Me.txtConversation.Text = ""
        '
        'btnSend
        '
        Me.btnSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSend.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnSend.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSend.ForeColor = System.Drawing.SystemColors.Window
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
        'Conference
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ClientSize = New System.Drawing.Size(502, 304)
        Me.Controls.Add(Me.spltConference)
        Me.Controls.Add(Me.TsFormat)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Conference"
        Me.Text = "Conference"
        Me.TsFormat.ResumeLayout(False)
        Me.TsFormat.PerformLayout()
        Me.spltConference.Panel1.ResumeLayout(False)
        Me.spltConference.Panel2.ResumeLayout(False)
        Me.spltConference.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TsFormat As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbtnColor As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnFont As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnSendFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnRedo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnConference As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnUndo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnPreset As System.Windows.Forms.ToolStripButton
    Friend WithEvents spltConference As System.Windows.Forms.SplitContainer
    Friend WithEvents lvConnected As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtConversation As System.Windows.Forms.RichTextBox
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents txtMessages As System.Windows.Forms.RichTextBox
    Friend WithEvents btnEmoticon As System.Windows.Forms.ToolStripButton
End Class
