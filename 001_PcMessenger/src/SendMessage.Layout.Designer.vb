Partial Class SendMessage
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SendMessage))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.TsMessage = New System.Windows.Forms.ToolStrip
        Me.tsbtnSub1 = New System.Windows.Forms.ToolStripButton
        Me.TsbtnRecipients = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.tscboUsers = New System.Windows.Forms.ToolStripComboBox
        Me.lblUser = New System.Windows.Forms.ToolStripButton
        Me.lblGroup = New System.Windows.Forms.ToolStripButton
        Me.lblMulti = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbtnSend = New System.Windows.Forms.ToolStripSplitButton
        Me.tsmNewMsg = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmDraft = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbtnSave = New System.Windows.Forms.ToolStripButton
        Me.tsbtnCancel = New System.Windows.Forms.ToolStripButton
        Me.TsFormat = New System.Windows.Forms.ToolStrip
        Me.tsbtnSub2 = New System.Windows.Forms.ToolStripButton
        Me.tscboFont = New System.Windows.Forms.ToolStripComboBox
        Me.tscboSize = New System.Windows.Forms.ToolStripComboBox
        Me.tsbtnBold = New System.Windows.Forms.ToolStripButton
        Me.tsbtnItalic = New System.Windows.Forms.ToolStripButton
        Me.tsbtnColor = New System.Windows.Forms.ToolStripButton
        Me.tsbtnEmotion = New System.Windows.Forms.ToolStripButton
        Me.tsbtnPicture = New System.Windows.Forms.ToolStripButton
        Me.tsbtnRedo = New System.Windows.Forms.ToolStripButton
        Me.tsbtnUndo = New System.Windows.Forms.ToolStripButton
        Me.tsbtnNew = New System.Windows.Forms.ToolStripButton
        Me.tsbtnSendFile = New System.Windows.Forms.ToolStripButton
        Me.tsbtnSpellCheck = New System.Windows.Forms.ToolStripButton
        Me.tsBtnPreset = New System.Windows.Forms.ToolStripButton
        Me.txtMessages = New PolarSpellChecker.SpellCheckRichText
        Me.FormatContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuUndo = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripmnuCut = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuSelectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.lvGHidden = New System.Windows.Forms.ListView
        Me.lvUHidden = New System.Windows.Forms.ListView
        Me.rdoMulti = New System.Windows.Forms.RadioButton
        Me.rdoUser = New System.Windows.Forms.RadioButton
        Me.rdoGroup = New System.Windows.Forms.RadioButton
        Me.FileContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripmnuAddfile = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripmnuRemovefile = New System.Windows.Forms.ToolStripMenuItem
        Me.imgIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.lvAttachment = New System.Windows.Forms.ListView
        Me.gbDraft = New System.Windows.Forms.GroupBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.dgDraft = New System.Windows.Forms.DataGridView
        Me.Message = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.User = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RMSG = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Attach = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RHost = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RMark = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ChkSpellMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SsSndMsg = New System.Windows.Forms.StatusStrip
        Me.sslblsndMsg = New System.Windows.Forms.ToolStripStatusLabel
        Me.TsMessage.SuspendLayout()
        Me.TsFormat.SuspendLayout()
        Me.FormatContextMenu.SuspendLayout()
        Me.FileContextMenu.SuspendLayout()
        Me.gbDraft.SuspendLayout()
        CType(Me.dgDraft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SsSndMsg.SuspendLayout()
        Me.SuspendLayout()
        '
        'TsMessage
        '
        Me.TsMessage.AutoSize = False
        Me.TsMessage.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TsMessage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnSub1, Me.TsbtnRecipients, Me.ToolStripLabel1, Me.tscboUsers, Me.lblUser, Me.lblGroup, Me.lblMulti, Me.ToolStripSeparator1, Me.tsbtnSend, Me.tsbtnSave, Me.tsbtnCancel})
        Me.TsMessage.Location = New System.Drawing.Point(0, 0)
        Me.TsMessage.Name = "TsMessage"
        Me.TsMessage.Size = New System.Drawing.Size(544, 35)
        Me.TsMessage.Stretch = True
        Me.TsMessage.TabIndex = 1
        '
        'tsbtnSub1
        '
        Me.tsbtnSub1.AutoSize = False
        Me.tsbtnSub1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnSub1.Enabled = False
        Me.tsbtnSub1.Image = CType(resources.GetObject("tsbtnSub1.Image"), System.Drawing.Image)
        Me.tsbtnSub1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnSub1.Name = "tsbtnSub1"
        Me.tsbtnSub1.Size = New System.Drawing.Size(0, 32)
        '
        'TsbtnRecipients
        '
        Me.TsbtnRecipients.CheckOnClick = True
        Me.TsbtnRecipients.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbtnRecipients.Enabled = False
        Me.TsbtnRecipients.Image = CType(resources.GetObject("TsbtnRecipients.Image"), System.Drawing.Image)
        Me.TsbtnRecipients.ImageTransparentColor = System.Drawing.Color.White
        Me.TsbtnRecipients.Name = "TsbtnRecipients"
        Me.TsbtnRecipients.Size = New System.Drawing.Size(23, 32)
        Me.TsbtnRecipients.ToolTipText = "Show Recipient List"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(36, 32)
        Me.ToolStripLabel1.Text = "Select"
        '
        'tscboUsers
        '
        Me.tscboUsers.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.tscboUsers.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.tscboUsers.AutoSize = False
        Me.tscboUsers.BackColor = System.Drawing.Color.White
        Me.tscboUsers.DropDownHeight = 100
        Me.tscboUsers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscboUsers.IntegralHeight = False
        Me.tscboUsers.Margin = New System.Windows.Forms.Padding(0)
        Me.tscboUsers.Name = "tscboUsers"
        Me.tscboUsers.Size = New System.Drawing.Size(170, 21)
        '
        'lblUser
        '
        Me.lblUser.AutoSize = False
        Me.lblUser.CheckOnClick = True
        Me.lblUser.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblUser.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblUser.Image = CType(resources.GetObject("lblUser.Image"), System.Drawing.Image)
        Me.lblUser.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.lblUser.Margin = New System.Windows.Forms.Padding(3, 1, 0, 2)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(55, 32)
        Me.lblUser.Text = "&User"
        Me.lblUser.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGroup
        '
        Me.lblGroup.AutoSize = False
        Me.lblGroup.CheckOnClick = True
        Me.lblGroup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblGroup.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblGroup.Image = CType(resources.GetObject("lblGroup.Image"), System.Drawing.Image)
        Me.lblGroup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(60, 32)
        Me.lblGroup.Text = "&Group"
        Me.lblGroup.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMulti
        '
        Me.lblMulti.AutoSize = False
        Me.lblMulti.CheckOnClick = True
        Me.lblMulti.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.lblMulti.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblMulti.Image = CType(resources.GetObject("lblMulti.Image"), System.Drawing.Image)
        Me.lblMulti.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.lblMulti.Name = "lblMulti"
        Me.lblMulti.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.lblMulti.Size = New System.Drawing.Size(55, 32)
        Me.lblMulti.Text = "&Multi"
        Me.lblMulti.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 35)
        '
        'tsbtnSend
        '
        Me.tsbtnSend.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmNewMsg, Me.tsmDraft})
        Me.tsbtnSend.Image = CType(resources.GetObject("tsbtnSend.Image"), System.Drawing.Image)
        Me.tsbtnSend.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnSend.Name = "tsbtnSend"
        Me.tsbtnSend.Size = New System.Drawing.Size(47, 32)
        Me.tsbtnSend.Text = "&Send"
        Me.tsbtnSend.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbtnSend.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbtnSend.ToolTipText = "Send the Message"
        '
        'tsmNewMsg
        '
        Me.tsmNewMsg.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsmNewMsg.Image = CType(resources.GetObject("tsmNewMsg.Image"), System.Drawing.Image)
        Me.tsmNewMsg.Name = "tsmNewMsg"
        Me.tsmNewMsg.Size = New System.Drawing.Size(257, 22)
        Me.tsmNewMsg.Text = "Send Message to User"
        Me.tsmNewMsg.ToolTipText = "Send New Message"
        '
        'tsmDraft
        '
        Me.tsmDraft.Image = CType(resources.GetObject("tsmDraft.Image"), System.Drawing.Image)
        Me.tsmDraft.Name = "tsmDraft"
        Me.tsmDraft.Size = New System.Drawing.Size(257, 22)
        Me.tsmDraft.Text = "Retrieve Message from Draft Folder"
        Me.tsmDraft.ToolTipText = "Send Message from the Draft Folder"
        '
        'tsbtnSave
        '
        Me.tsbtnSave.Image = CType(resources.GetObject("tsbtnSave.Image"), System.Drawing.Image)
        Me.tsbtnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnSave.Name = "tsbtnSave"
        Me.tsbtnSave.Size = New System.Drawing.Size(35, 32)
        Me.tsbtnSave.Text = "S&ave"
        Me.tsbtnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbtnSave.ToolTipText = "Save message to the Draft Folder"
        '
        'tsbtnCancel
        '
        Me.tsbtnCancel.CheckOnClick = True
        Me.tsbtnCancel.Image = CType(resources.GetObject("tsbtnCancel.Image"), System.Drawing.Image)
        Me.tsbtnCancel.ImageTransparentColor = System.Drawing.Color.White
        Me.tsbtnCancel.Name = "tsbtnCancel"
        Me.tsbtnCancel.Size = New System.Drawing.Size(43, 32)
        Me.tsbtnCancel.Text = "&Cancel"
        Me.tsbtnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'TsFormat
        '
        Me.TsFormat.AutoSize = False
        Me.TsFormat.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TsFormat.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnSub2, Me.tscboFont, Me.tscboSize, Me.tsbtnBold, Me.tsbtnItalic, Me.tsbtnColor, Me.tsbtnEmotion, Me.tsbtnPicture, Me.tsbtnRedo, Me.tsbtnUndo, Me.tsbtnNew, Me.tsbtnSendFile, Me.tsbtnSpellCheck, Me.tsBtnPreset})
        Me.TsFormat.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.TsFormat.Location = New System.Drawing.Point(0, 35)
        Me.TsFormat.Name = "TsFormat"
        Me.TsFormat.Size = New System.Drawing.Size(544, 35)
        Me.TsFormat.Stretch = True
        Me.TsFormat.TabIndex = 2
        '
        'tsbtnSub2
        '
        Me.tsbtnSub2.AutoSize = False
        Me.tsbtnSub2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnSub2.Enabled = False
        Me.tsbtnSub2.Image = CType(resources.GetObject("tsbtnSub2.Image"), System.Drawing.Image)
        Me.tsbtnSub2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnSub2.Name = "tsbtnSub2"
        Me.tsbtnSub2.Size = New System.Drawing.Size(0, 32)
        '
        'tscboFont
        '
        Me.tscboFont.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.tscboFont.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.tscboFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscboFont.Name = "tscboFont"
        Me.tscboFont.Size = New System.Drawing.Size(121, 35)
        '
        'tscboSize
        '
        Me.tscboSize.AutoSize = False
        Me.tscboSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscboSize.Items.AddRange(New Object() {"8 ", "9", "10", "11", "12", "14", "16", "18", "20", "22", "24", "26", "28", "36", "48"})
        Me.tscboSize.Name = "tscboSize"
        Me.tscboSize.Size = New System.Drawing.Size(50, 21)
        '
        'tsbtnBold
        '
        Me.tsbtnBold.CheckOnClick = True
        Me.tsbtnBold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnBold.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbtnBold.Image = CType(resources.GetObject("tsbtnBold.Image"), System.Drawing.Image)
        Me.tsbtnBold.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnBold.Name = "tsbtnBold"
        Me.tsbtnBold.Size = New System.Drawing.Size(23, 32)
        Me.tsbtnBold.Text = "B"
        Me.tsbtnBold.ToolTipText = "Bold(Alt+B)"
        '
        'tsbtnItalic
        '
        Me.tsbtnItalic.CheckOnClick = True
        Me.tsbtnItalic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnItalic.Font = New System.Drawing.Font("Verdana", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbtnItalic.Image = CType(resources.GetObject("tsbtnItalic.Image"), System.Drawing.Image)
        Me.tsbtnItalic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnItalic.Name = "tsbtnItalic"
        Me.tsbtnItalic.Size = New System.Drawing.Size(23, 32)
        Me.tsbtnItalic.Text = "I"
        Me.tsbtnItalic.ToolTipText = "Italic(Alt+I)"
        '
        'tsbtnColor
        '
        Me.tsbtnColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnColor.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbtnColor.ForeColor = System.Drawing.Color.Red
        Me.tsbtnColor.Image = CType(resources.GetObject("tsbtnColor.Image"), System.Drawing.Image)
        Me.tsbtnColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnColor.Name = "tsbtnColor"
        Me.tsbtnColor.Size = New System.Drawing.Size(23, 32)
        Me.tsbtnColor.Text = "C"
        Me.tsbtnColor.ToolTipText = "Color(Alt+O)"
        '
        'tsbtnEmotion
        '
        Me.tsbtnEmotion.CheckOnClick = True
        Me.tsbtnEmotion.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnEmotion.Image = CType(resources.GetObject("tsbtnEmotion.Image"), System.Drawing.Image)
        Me.tsbtnEmotion.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnEmotion.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.tsbtnEmotion.Name = "tsbtnEmotion"
        Me.tsbtnEmotion.Size = New System.Drawing.Size(24, 32)
        Me.tsbtnEmotion.Text = "Emotion(Alt+E)"
        '
        'tsbtnPicture
        '
        Me.tsbtnPicture.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnPicture.Image = CType(resources.GetObject("tsbtnPicture.Image"), System.Drawing.Image)
        Me.tsbtnPicture.ImageTransparentColor = System.Drawing.Color.White
        Me.tsbtnPicture.Name = "tsbtnPicture"
        Me.tsbtnPicture.Size = New System.Drawing.Size(23, 32)
        Me.tsbtnPicture.ToolTipText = "Insert Image (Alt+J)"
        '
        'tsbtnRedo
        '
        Me.tsbtnRedo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnRedo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsbtnRedo.Image = CType(resources.GetObject("tsbtnRedo.Image"), System.Drawing.Image)
        Me.tsbtnRedo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnRedo.Name = "tsbtnRedo"
        Me.tsbtnRedo.Size = New System.Drawing.Size(23, 32)
        Me.tsbtnRedo.Text = "&Redo"
        Me.tsbtnRedo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbtnRedo.ToolTipText = "Redo(Alt+R)"
        '
        'tsbtnUndo
        '
        Me.tsbtnUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnUndo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsbtnUndo.Image = CType(resources.GetObject("tsbtnUndo.Image"), System.Drawing.Image)
        Me.tsbtnUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnUndo.Name = "tsbtnUndo"
        Me.tsbtnUndo.Size = New System.Drawing.Size(23, 32)
        Me.tsbtnUndo.Text = "&Undo"
        Me.tsbtnUndo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbtnUndo.ToolTipText = "Undo(Alt+Y)"
        '
        'tsbtnNew
        '
        Me.tsbtnNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnNew.Image = CType(resources.GetObject("tsbtnNew.Image"), System.Drawing.Image)
        Me.tsbtnNew.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnNew.ImageTransparentColor = System.Drawing.Color.White
        Me.tsbtnNew.Name = "tsbtnNew"
        Me.tsbtnNew.Size = New System.Drawing.Size(25, 32)
        Me.tsbtnNew.Text = "New Message"
        Me.tsbtnNew.ToolTipText = "New Blank Message (Alt+N)"
        '
        'tsbtnSendFile
        '
        Me.tsbtnSendFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnSendFile.Image = CType(resources.GetObject("tsbtnSendFile.Image"), System.Drawing.Image)
        Me.tsbtnSendFile.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbtnSendFile.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.tsbtnSendFile.Name = "tsbtnSendFile"
        Me.tsbtnSendFile.Size = New System.Drawing.Size(23, 32)
        Me.tsbtnSendFile.ToolTipText = "Insert File(Alt+F)"
        '
        'tsbtnSpellCheck
        '
        Me.tsbtnSpellCheck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnSpellCheck.Image = CType(resources.GetObject("tsbtnSpellCheck.Image"), System.Drawing.Image)
        Me.tsbtnSpellCheck.ImageTransparentColor = System.Drawing.Color.Silver
        Me.tsbtnSpellCheck.Name = "tsbtnSpellCheck"
        Me.tsbtnSpellCheck.Size = New System.Drawing.Size(23, 32)
        Me.tsbtnSpellCheck.ToolTipText = "Spell Checker(F7)"
        '
        'tsBtnPreset
        '
        Me.tsBtnPreset.CheckOnClick = True
        Me.tsBtnPreset.Image = CType(resources.GetObject("tsBtnPreset.Image"), System.Drawing.Image)
        Me.tsBtnPreset.ImageTransparentColor = System.Drawing.Color.White
        Me.tsBtnPreset.Name = "tsBtnPreset"
        Me.tsBtnPreset.Size = New System.Drawing.Size(42, 32)
        Me.tsBtnPreset.Text = "&Preset"
        Me.tsBtnPreset.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsBtnPreset.ToolTipText = "Presets(Alt+P)"
        '
        'txtMessages
        '
        Me.txtMessages.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMessages.BackColor = System.Drawing.Color.White
        Me.txtMessages.ContextMenuStrip = Me.FormatContextMenu
        Me.txtMessages.EnableAutoDragDrop = True
        Me.txtMessages.HideSelection = False
        Me.txtMessages.Location = New System.Drawing.Point(0, 70)
        Me.txtMessages.Name = "txtMessages"
        Me.txtMessages.Size = New System.Drawing.Size(544, 179)
        Me.txtMessages.TabIndex = 3
        Me.txtMessages.Text = ""
        '
        'FormatContextMenu
        '
        Me.FormatContextMenu.AutoSize = False
        Me.FormatContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuUndo, Me.ToolStripSeparator2, Me.ToolStripmnuCut, Me.ToolStripMenuCopy, Me.ToolStripMenuPaste, Me.ToolStripMenuDelete, Me.ToolStripSeparator3, Me.ToolStripMenuSelectAll})
        Me.FormatContextMenu.Name = "FormatContextMenu"
        Me.FormatContextMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.FormatContextMenu.ShowImageMargin = False
        Me.FormatContextMenu.Size = New System.Drawing.Size(90, 130)
        '
        'ToolStripMenuUndo
        '
        Me.ToolStripMenuUndo.AutoSize = False
        Me.ToolStripMenuUndo.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripMenuUndo.Name = "ToolStripMenuUndo"
        Me.ToolStripMenuUndo.Size = New System.Drawing.Size(80, 18)
        Me.ToolStripMenuUndo.Text = "Undo"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(86, 6)
        '
        'ToolStripmnuCut
        '
        Me.ToolStripmnuCut.AutoSize = False
        Me.ToolStripmnuCut.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripmnuCut.Name = "ToolStripmnuCut"
        Me.ToolStripmnuCut.Size = New System.Drawing.Size(80, 18)
        Me.ToolStripmnuCut.Text = "Cut"
        '
        'ToolStripMenuCopy
        '
        Me.ToolStripMenuCopy.AutoSize = False
        Me.ToolStripMenuCopy.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripMenuCopy.Name = "ToolStripMenuCopy"
        Me.ToolStripMenuCopy.Size = New System.Drawing.Size(80, 18)
        Me.ToolStripMenuCopy.Text = "Copy"
        '
        'ToolStripMenuPaste
        '
        Me.ToolStripMenuPaste.AutoSize = False
        Me.ToolStripMenuPaste.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripMenuPaste.Name = "ToolStripMenuPaste"
        Me.ToolStripMenuPaste.Size = New System.Drawing.Size(80, 18)
        Me.ToolStripMenuPaste.Text = "Paste"
        '
        'ToolStripMenuDelete
        '
        Me.ToolStripMenuDelete.AutoSize = False
        Me.ToolStripMenuDelete.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripMenuDelete.Name = "ToolStripMenuDelete"
        Me.ToolStripMenuDelete.Size = New System.Drawing.Size(80, 18)
        Me.ToolStripMenuDelete.Text = "Delete"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(86, 6)
        '
        'ToolStripMenuSelectAll
        '
        Me.ToolStripMenuSelectAll.AutoSize = False
        Me.ToolStripMenuSelectAll.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripMenuSelectAll.Name = "ToolStripMenuSelectAll"
        Me.ToolStripMenuSelectAll.Size = New System.Drawing.Size(80, 18)
        Me.ToolStripMenuSelectAll.Text = "Select All"
        '
        'lvGHidden
        '
        Me.lvGHidden.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lvGHidden.BackColor = System.Drawing.Color.White
        Me.lvGHidden.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvGHidden.CheckBoxes = True
        Me.lvGHidden.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvGHidden.HideSelection = False
        Me.lvGHidden.Location = New System.Drawing.Point(304, 105)
        Me.lvGHidden.Name = "lvGHidden"
        Me.lvGHidden.Size = New System.Drawing.Size(78, 97)
        Me.lvGHidden.TabIndex = 35
        Me.lvGHidden.UseCompatibleStateImageBehavior = False
        Me.lvGHidden.View = System.Windows.Forms.View.List
        Me.lvGHidden.Visible = False
        '
        'lvUHidden
        '
        Me.lvUHidden.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lvUHidden.BackColor = System.Drawing.Color.White
        Me.lvUHidden.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvUHidden.CheckBoxes = True
        Me.lvUHidden.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvUHidden.HideSelection = False
        Me.lvUHidden.Location = New System.Drawing.Point(202, 105)
        Me.lvUHidden.Name = "lvUHidden"
        Me.lvUHidden.Size = New System.Drawing.Size(95, 97)
        Me.lvUHidden.TabIndex = 34
        Me.lvUHidden.UseCompatibleStateImageBehavior = False
        Me.lvUHidden.View = System.Windows.Forms.View.List
        Me.lvUHidden.Visible = False
        '
        'rdoMulti
        '
        Me.rdoMulti.AutoSize = True
        Me.rdoMulti.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.rdoMulti.Location = New System.Drawing.Point(349, 12)
        Me.rdoMulti.Name = "rdoMulti"
        Me.rdoMulti.Size = New System.Drawing.Size(14, 13)
        Me.rdoMulti.TabIndex = 38
        Me.rdoMulti.UseVisualStyleBackColor = False
        '
        'rdoUser
        '
        Me.rdoUser.AutoSize = True
        Me.rdoUser.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.rdoUser.Location = New System.Drawing.Point(235, 12)
        Me.rdoUser.Name = "rdoUser"
        Me.rdoUser.Size = New System.Drawing.Size(14, 13)
        Me.rdoUser.TabIndex = 37
        Me.rdoUser.UseVisualStyleBackColor = False
        '
        'rdoGroup
        '
        Me.rdoGroup.AutoSize = True
        Me.rdoGroup.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.rdoGroup.Location = New System.Drawing.Point(289, 12)
        Me.rdoGroup.Name = "rdoGroup"
        Me.rdoGroup.Size = New System.Drawing.Size(14, 13)
        Me.rdoGroup.TabIndex = 36
        Me.rdoGroup.UseVisualStyleBackColor = False
        '
        'FileContextMenu
        '
        Me.FileContextMenu.AutoSize = False
        Me.FileContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripmnuAddfile, Me.ToolStripmnuRemovefile})
        Me.FileContextMenu.Name = "FormatContextMenu"
        Me.FileContextMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.FileContextMenu.ShowImageMargin = False
        Me.FileContextMenu.Size = New System.Drawing.Size(100, 48)
        '
        'ToolStripmnuAddfile
        '
        Me.ToolStripmnuAddfile.AutoSize = False
        Me.ToolStripmnuAddfile.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripmnuAddfile.Name = "ToolStripmnuAddfile"
        Me.ToolStripmnuAddfile.Size = New System.Drawing.Size(80, 18)
        Me.ToolStripmnuAddfile.Text = "Add file"
        '
        'ToolStripmnuRemovefile
        '
        Me.ToolStripmnuRemovefile.AutoSize = False
        Me.ToolStripmnuRemovefile.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripmnuRemovefile.Name = "ToolStripmnuRemovefile"
        Me.ToolStripmnuRemovefile.Size = New System.Drawing.Size(80, 18)
        Me.ToolStripmnuRemovefile.Text = "Remove file"
        '
        'imgIcons
        '
        Me.imgIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'lvAttachment
        '
        Me.lvAttachment.Activation = System.Windows.Forms.ItemActivation.TwoClick
        Me.lvAttachment.Alignment = System.Windows.Forms.ListViewAlignment.SnapToGrid
        Me.lvAttachment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvAttachment.ContextMenuStrip = Me.FileContextMenu
        Me.lvAttachment.HideSelection = False
        Me.lvAttachment.Location = New System.Drawing.Point(0, 70)
        Me.lvAttachment.MultiSelect = False
        Me.lvAttachment.Name = "lvAttachment"
        Me.lvAttachment.Size = New System.Drawing.Size(527, 24)
        Me.lvAttachment.SmallImageList = Me.imgIcons
        Me.lvAttachment.TabIndex = 39
        Me.lvAttachment.TileSize = New System.Drawing.Size(400, 45)
        Me.lvAttachment.UseCompatibleStateImageBehavior = False
        Me.lvAttachment.View = System.Windows.Forms.View.SmallIcon
        '
        'gbDraft
        '
        Me.gbDraft.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbDraft.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.gbDraft.Controls.Add(Me.btnClose)
        Me.gbDraft.Controls.Add(Me.btnOK)
        Me.gbDraft.Controls.Add(Me.dgDraft)
        Me.gbDraft.Location = New System.Drawing.Point(2, 71)
        Me.gbDraft.Name = "gbDraft"
        Me.gbDraft.Size = New System.Drawing.Size(542, 177)
        Me.gbDraft.TabIndex = 40
        Me.gbDraft.TabStop = False
        Me.gbDraft.Text = "Select Draft"
        Me.gbDraft.Visible = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(485, 144)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(46, 26)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(435, 144)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(47, 26)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'dgDraft
        '
        Me.dgDraft.AllowUserToAddRows = False
        Me.dgDraft.AllowUserToDeleteRows = False
        Me.dgDraft.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgDraft.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgDraft.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgDraft.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Message, Me.User, Me.RMSG, Me.Attach, Me.RHost, Me.RMark})
        Me.dgDraft.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgDraft.Location = New System.Drawing.Point(7, 17)
        Me.dgDraft.Name = "dgDraft"
        Me.dgDraft.RowHeadersVisible = False
        Me.dgDraft.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgDraft.Size = New System.Drawing.Size(524, 121)
        Me.dgDraft.TabIndex = 0
        '
        'Message
        '
        Me.Message.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Message.DataPropertyName = "Message"
        Me.Message.HeaderText = "Message"
        Me.Message.Name = "Message"
        '
        'User
        '
        Me.User.DataPropertyName = "User"
        Me.User.HeaderText = "User"
        Me.User.Name = "User"
        '
        'RMSG
        '
        Me.RMSG.DataPropertyName = "RMSG"
        Me.RMSG.HeaderText = "Message File"
        Me.RMSG.Name = "RMSG"
        Me.RMSG.Visible = False
        '
        'Attach
        '
        Me.Attach.DataPropertyName = "Attach"
        Me.Attach.HeaderText = "Attachment"
        Me.Attach.Name = "Attach"
        '
        'RHost
        '
        Me.RHost.DataPropertyName = "RHost"
        Me.RHost.HeaderText = "Host Name"
        Me.RHost.Name = "RHost"
        Me.RHost.Visible = False
        '
        'RMark
        '
        Me.RMark.DataPropertyName = "RMark"
        Me.RMark.HeaderText = "RMark"
        Me.RMark.Name = "RMark"
        Me.RMark.Visible = False
        '
        'ChkSpellMenu
        '
        Me.ChkSpellMenu.Name = "ChkSpellMenu"
        Me.ChkSpellMenu.Size = New System.Drawing.Size(61, 4)
        '
        'SsSndMsg
        '
        Me.SsSndMsg.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sslblsndMsg})
        Me.SsSndMsg.Location = New System.Drawing.Point(0, 251)
        Me.SsSndMsg.Name = "SsSndMsg"
        Me.SsSndMsg.Size = New System.Drawing.Size(544, 22)
        Me.SsSndMsg.TabIndex = 41
        '
        'sslblsndMsg
        '
        Me.sslblsndMsg.AutoSize = False
        Me.sslblsndMsg.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.sslblsndMsg.ForeColor = System.Drawing.Color.Blue
        Me.sslblsndMsg.Name = "sslblsndMsg"
        Me.sslblsndMsg.Size = New System.Drawing.Size(250, 17)
        '
        'SendMessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ClientSize = New System.Drawing.Size(544, 273)
        Me.Controls.Add(Me.SsSndMsg)
        Me.Controls.Add(Me.rdoMulti)
        Me.Controls.Add(Me.rdoUser)
        Me.Controls.Add(Me.rdoGroup)
        Me.Controls.Add(Me.TsFormat)
        Me.Controls.Add(Me.TsMessage)
        Me.Controls.Add(Me.gbDraft)
        Me.Controls.Add(Me.txtMessages)
        Me.Controls.Add(Me.lvGHidden)
        Me.Controls.Add(Me.lvUHidden)
        Me.Controls.Add(Me.lvAttachment)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "SendMessage"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Send Message"
        Me.TsMessage.ResumeLayout(False)
        Me.TsMessage.PerformLayout()
        Me.TsFormat.ResumeLayout(False)
        Me.TsFormat.PerformLayout()
        Me.FormatContextMenu.ResumeLayout(False)
        Me.FileContextMenu.ResumeLayout(False)
        Me.gbDraft.ResumeLayout(False)
        CType(Me.dgDraft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SsSndMsg.ResumeLayout(False)
        Me.SsSndMsg.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
