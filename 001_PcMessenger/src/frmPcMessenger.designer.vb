Partial Class frmPcMessenger
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPcMessenger))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.lvConnected = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(0), System.Windows.Forms.ColumnHeader)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tsMain = New System.Windows.Forms.ToolStrip
        Me.tsbtnSend = New System.Windows.Forms.ToolStripSplitButton
        Me.tsmNew = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmDraft = New System.Windows.Forms.ToolStripMenuItem
        Me.tsBtnReply = New System.Windows.Forms.ToolStripButton
        Me.tsBtnQuick = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsmEditQuick = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbtnDelete = New System.Windows.Forms.ToolStripSplitButton
        Me.tsbtnDelCurrrent = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbtnDelReceived = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbtnDelSent = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbtnDelDraft = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbtnDelAll = New System.Windows.Forms.ToolStripMenuItem
        Me.tsBtnRestore = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbtnBack = New System.Windows.Forms.ToolStripSplitButton
        Me.tsmPrv = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmMsgFrom = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmPrevUnread = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmFirst = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbtnNext = New System.Windows.Forms.ToolStripSplitButton
        Me.tsmNext = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmNextFrom = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmNextUnread = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.tsmLast = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbtnView = New System.Windows.Forms.ToolStripSplitButton
        Me.tsmReceivedFrom = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmSentTo = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmDrafts = New System.Windows.Forms.ToolStripMenuItem
        Me.tsBtnFind = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.tsBtnOptions = New System.Windows.Forms.ToolStripButton
        Me.tsbtnConference = New System.Windows.Forms.ToolStripButton
        Me.tsBtnPrint = New System.Windows.Forms.ToolStripButton
        Me.tsBtnExit = New System.Windows.Forms.ToolStripButton
        Me.lblChat = New System.Windows.Forms.Label
        Me.ssMain = New System.Windows.Forms.StatusStrip
        Me.toolStrpHelpLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.toolStrpCurrentStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.toolStrpUser = New System.Windows.Forms.ToolStripStatusLabel
        Me.toolStrpDate = New System.Windows.Forms.ToolStripStatusLabel
        Me.toolStrpTime = New System.Windows.Forms.ToolStripStatusLabel
        Me.lstConnected = New System.Windows.Forms.ListBox
        Me.NotIconMessenger = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.NotFyContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Help = New System.Windows.Forms.HelpProvider
        Me.btnShowUser = New System.Windows.Forms.Button
        Me.dgMessages = New System.Windows.Forms.DataGridView
        Me.FormatContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripmnuSelectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuSaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.rtfGrdMsg = New System.Windows.Forms.RichTextBox
        Me.spltMain = New System.Windows.Forms.SplitContainer
        Me.gbDraft = New System.Windows.Forms.GroupBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.dgDraft = New System.Windows.Forms.DataGridView
        Me.Message1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.User1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RMSG1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Attach1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RHost1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lvAttachment = New System.Windows.Forms.ListView
        Me.FileContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripmnuOpenfile = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripmnuSavefile = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripmnuSaveAllfiles = New System.Windows.Forms.ToolStripMenuItem
        Me.imgIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.User = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Message = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DateAndTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RHost = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RMSG = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RMark = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Attach = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tsMain.SuspendLayout()
        Me.ssMain.SuspendLayout()
        Me.NotFyContextMenu.SuspendLayout()
        CType(Me.dgMessages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FormatContextMenu.SuspendLayout()
        Me.spltMain.Panel1.SuspendLayout()
        Me.spltMain.Panel2.SuspendLayout()
        Me.spltMain.SuspendLayout()
        Me.gbDraft.SuspendLayout()
        CType(Me.dgDraft, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FileContextMenu.SuspendLayout()
        Me.SuspendLayout()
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
        Me.lvConnected.HideSelection = False
        Me.lvConnected.LargeImageList = Me.ImageList1
        Me.lvConnected.Location = New System.Drawing.Point(463, 42)
        Me.lvConnected.Name = "lvConnected"
        Me.lvConnected.Size = New System.Drawing.Size(143, 252)
        Me.lvConnected.SmallImageList = Me.ImageList1
        Me.lvConnected.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvConnected.StateImageList = Me.ImageList1
        Me.lvConnected.TabIndex = 3
        Me.lvConnected.UseCompatibleStateImageBehavior = False
        Me.lvConnected.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Connected Users"
        Me.ColumnHeader1.Width = 140
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        '
        'tsMain
        '
        Me.tsMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tsMain.AutoSize = False
        Me.tsMain.Dock = System.Windows.Forms.DockStyle.None
        Me.tsMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnSend, Me.tsBtnReply, Me.tsBtnQuick, Me.ToolStripSeparator5, Me.tsbtnDelete, Me.tsBtnRestore, Me.ToolStripSeparator6, Me.tsbtnBack, Me.tsbtnNext, Me.tsbtnView, Me.tsBtnFind, Me.ToolStripSeparator8, Me.tsBtnOptions, Me.tsbtnConference, Me.tsBtnPrint, Me.tsBtnExit})
        Me.tsMain.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.tsMain.Location = New System.Drawing.Point(0, 0)
        Me.tsMain.Name = "tsMain"
        Me.tsMain.Size = New System.Drawing.Size(607, 42)
        Me.tsMain.TabIndex = 1
        '
        'tsbtnSend
        '
        Me.tsbtnSend.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmNew, Me.tsmDraft})
        Me.tsbtnSend.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsbtnSend.Image = CType(resources.GetObject("tsbtnSend.Image"), System.Drawing.Image)
        Me.tsbtnSend.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnSend.Name = "tsbtnSend"
        Me.tsbtnSend.Size = New System.Drawing.Size(47, 39)
        Me.tsbtnSend.Text = "&New"
        Me.tsbtnSend.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbtnSend.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbtnSend.ToolTipText = "Create New Message"
        '
        'tsmNew
        '
        Me.tsmNew.Name = "tsmNew"
        Me.tsmNew.ShortcutKeyDisplayString = "Ctrl+N"
        Me.tsmNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsmNew.Size = New System.Drawing.Size(290, 22)
        Me.tsmNew.Text = "Create New Message"
        Me.tsmNew.ToolTipText = "Create New Message"
        '
        'tsmDraft
        '
        Me.tsmDraft.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.tsmDraft.Name = "tsmDraft"
        Me.tsmDraft.ShortcutKeyDisplayString = "Ctrl+D"
        Me.tsmDraft.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.tsmDraft.Size = New System.Drawing.Size(290, 22)
        Me.tsmDraft.Text = "Retrieve Message from Draft Folder"
        Me.tsmDraft.ToolTipText = "Send Message from Draft"
        '
        'tsBtnReply
        '
        Me.tsBtnReply.CheckOnClick = True
        Me.tsBtnReply.Enabled = False
        Me.tsBtnReply.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsBtnReply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tsBtnReply.Image = CType(resources.GetObject("tsBtnReply.Image"), System.Drawing.Image)
        Me.tsBtnReply.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.tsBtnReply.Name = "tsBtnReply"
        Me.tsBtnReply.Size = New System.Drawing.Size(41, 39)
        Me.tsBtnReply.Text = "&Reply"
        Me.tsBtnReply.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsBtnReply.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsBtnReply.ToolTipText = "Reply to sender or forward to other users"
        '
        'tsBtnQuick
        '
        Me.tsBtnQuick.DoubleClickEnabled = True
        Me.tsBtnQuick.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmEditQuick, Me.ToolStripSeparator11})
        Me.tsBtnQuick.Enabled = False
        Me.tsBtnQuick.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsBtnQuick.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tsBtnQuick.Image = CType(resources.GetObject("tsBtnQuick.Image"), System.Drawing.Image)
        Me.tsBtnQuick.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.tsBtnQuick.Name = "tsBtnQuick"
        Me.tsBtnQuick.Size = New System.Drawing.Size(51, 39)
        Me.tsBtnQuick.Text = "&Quick"
        Me.tsBtnQuick.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsBtnQuick.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsBtnQuick.ToolTipText = "Quick Reply"
        '
        'tsmEditQuick
        '
        Me.tsmEditQuick.Name = "tsmEditQuick"
        Me.tsmEditQuick.Size = New System.Drawing.Size(169, 22)
        Me.tsmEditQuick.Tag = "EDIT"
        Me.tsmEditQuick.Text = "Edit Quick Reply"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(166, 6)
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 42)
        '
        'tsbtnDelete
        '
        Me.tsbtnDelete.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnDelCurrrent, Me.tsbtnDelReceived, Me.tsbtnDelSent, Me.tsbtnDelDraft, Me.ToolStripSeparator10, Me.tsbtnDelAll})
        Me.tsbtnDelete.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsbtnDelete.Image = CType(resources.GetObject("tsbtnDelete.Image"), System.Drawing.Image)
        Me.tsbtnDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnDelete.Name = "tsbtnDelete"
        Me.tsbtnDelete.Size = New System.Drawing.Size(58, 39)
        Me.tsbtnDelete.Text = "&Delete"
        Me.tsbtnDelete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbtnDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbtnDelete.ToolTipText = "Delete the Current Message"
        '
        'tsbtnDelCurrrent
        '
        Me.tsbtnDelCurrrent.Name = "tsbtnDelCurrrent"
        Me.tsbtnDelCurrrent.Size = New System.Drawing.Size(279, 22)
        Me.tsbtnDelCurrrent.Text = "Delete the Displayed record "
        '
        'tsbtnDelReceived
        '
        Me.tsbtnDelReceived.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.tsbtnDelReceived.Name = "tsbtnDelReceived"
        Me.tsbtnDelReceived.Size = New System.Drawing.Size(279, 22)
        Me.tsbtnDelReceived.Text = "Delete all Read Received from Messages"
        Me.tsbtnDelReceived.ToolTipText = "Delete all Read Received Messages"
        '
        'tsbtnDelSent
        '
        Me.tsbtnDelSent.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.tsbtnDelSent.Name = "tsbtnDelSent"
        Me.tsbtnDelSent.Size = New System.Drawing.Size(279, 22)
        Me.tsbtnDelSent.Text = "Delete all Sent Messages"
        Me.tsbtnDelSent.ToolTipText = "Delete all Sent Messages"
        '
        'tsbtnDelDraft
        '
        Me.tsbtnDelDraft.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.tsbtnDelDraft.Name = "tsbtnDelDraft"
        Me.tsbtnDelDraft.Size = New System.Drawing.Size(279, 22)
        Me.tsbtnDelDraft.Text = "Delete all Draft Messages "
        Me.tsbtnDelDraft.ToolTipText = "Delete all Draft Messages"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(276, 6)
        '
        'tsbtnDelAll
        '
        Me.tsbtnDelAll.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.tsbtnDelAll.Name = "tsbtnDelAll"
        Me.tsbtnDelAll.Size = New System.Drawing.Size(279, 22)
        Me.tsbtnDelAll.Text = "Delete all Messages"
        Me.tsbtnDelAll.ToolTipText = "Delete all the Messages"
        '
        'tsBtnRestore
        '
        Me.tsBtnRestore.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tsBtnRestore.CheckOnClick = True
        Me.tsBtnRestore.Enabled = False
        Me.tsBtnRestore.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsBtnRestore.Image = CType(resources.GetObject("tsBtnRestore.Image"), System.Drawing.Image)
        Me.tsBtnRestore.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.tsBtnRestore.Name = "tsBtnRestore"
        Me.tsBtnRestore.Size = New System.Drawing.Size(55, 39)
        Me.tsBtnRestore.Text = "&Restore"
        Me.tsBtnRestore.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsBtnRestore.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsBtnRestore.ToolTipText = "Restore Previously Deleted Message"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 42)
        '
        'tsbtnBack
        '
        Me.tsbtnBack.DoubleClickEnabled = True
        Me.tsbtnBack.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmPrv, Me.tsmMsgFrom, Me.tsmPrevUnread, Me.ToolStripSeparator12, Me.tsmFirst})
        Me.tsbtnBack.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsbtnBack.Image = CType(resources.GetObject("tsbtnBack.Image"), System.Drawing.Image)
        Me.tsbtnBack.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnBack.Name = "tsbtnBack"
        Me.tsbtnBack.Size = New System.Drawing.Size(49, 39)
        Me.tsbtnBack.Text = "&Back"
        Me.tsbtnBack.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbtnBack.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbtnBack.ToolTipText = "Diaplay the Previous message"
        '
        'tsmPrv
        '
        Me.tsmPrv.Name = "tsmPrv"
        Me.tsmPrv.ShortcutKeyDisplayString = "Alt+Left Arrow"
        Me.tsmPrv.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Left), System.Windows.Forms.Keys)
        Me.tsmPrv.Size = New System.Drawing.Size(300, 22)
        Me.tsmPrv.Text = "Previous Message"
        Me.tsmPrv.ToolTipText = "Diaplay the Previous message"
        '
        'tsmMsgFrom
        '
        Me.tsmMsgFrom.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.tsmMsgFrom.Name = "tsmMsgFrom"
        Me.tsmMsgFrom.ShortcutKeyDisplayString = "Ctrl+Alt+Left Arrow"
        Me.tsmMsgFrom.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
                    Or System.Windows.Forms.Keys.Left), System.Windows.Forms.Keys)
        Me.tsmMsgFrom.Size = New System.Drawing.Size(300, 22)
        Me.tsmMsgFrom.Text = "Previous Message From"
        '
        'tsmPrevUnread
        '
        Me.tsmPrevUnread.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.tsmPrevUnread.Name = "tsmPrevUnread"
        Me.tsmPrevUnread.Size = New System.Drawing.Size(300, 22)
        Me.tsmPrevUnread.Text = "Previous Unread Message"
        Me.tsmPrevUnread.ToolTipText = "Display the Previos Unread Message"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(297, 6)
        '
        'tsmFirst
        '
        Me.tsmFirst.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.tsmFirst.Name = "tsmFirst"
        Me.tsmFirst.ShortcutKeyDisplayString = "Ctrl+Left Arrow"
        Me.tsmFirst.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Left), System.Windows.Forms.Keys)
        Me.tsmFirst.Size = New System.Drawing.Size(300, 22)
        Me.tsmFirst.Text = "First Message"
        Me.tsmFirst.ToolTipText = "Display the First Message"
        '
        'tsbtnNext
        '
        Me.tsbtnNext.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmNext, Me.tsmNextFrom, Me.tsmNextUnread, Me.ToolStripSeparator9, Me.tsmLast})
        Me.tsbtnNext.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsbtnNext.Image = CType(resources.GetObject("tsbtnNext.Image"), System.Drawing.Image)
        Me.tsbtnNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnNext.Name = "tsbtnNext"
        Me.tsbtnNext.Size = New System.Drawing.Size(47, 39)
        Me.tsbtnNext.Text = "Nex&t"
        Me.tsbtnNext.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbtnNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbtnNext.ToolTipText = "Display the Next Message"
        '
        'tsmNext
        '
        Me.tsmNext.Name = "tsmNext"
        Me.tsmNext.ShortcutKeyDisplayString = "Alt+Right Arrow"
        Me.tsmNext.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Right), System.Windows.Forms.Keys)
        Me.tsmNext.Size = New System.Drawing.Size(285, 22)
        Me.tsmNext.Text = "Next Message"
        Me.tsmNext.ToolTipText = "Display the Next Message"
        '
        'tsmNextFrom
        '
        Me.tsmNextFrom.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.tsmNextFrom.Name = "tsmNextFrom"
        Me.tsmNextFrom.ShortcutKeyDisplayString = "Ctrl+Alt+Right Arrow"
        Me.tsmNextFrom.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
                    Or System.Windows.Forms.Keys.Right), System.Windows.Forms.Keys)
        Me.tsmNextFrom.Size = New System.Drawing.Size(285, 22)
        Me.tsmNextFrom.Text = "Next Message From"
        '
        'tsmNextUnread
        '
        Me.tsmNextUnread.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.tsmNextUnread.Name = "tsmNextUnread"
        Me.tsmNextUnread.Size = New System.Drawing.Size(285, 22)
        Me.tsmNextUnread.Text = "Next Unread Message"
        Me.tsmNextUnread.ToolTipText = "Displya the Next Unread Message"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(282, 6)
        '
        'tsmLast
        '
        Me.tsmLast.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.tsmLast.Name = "tsmLast"
        Me.tsmLast.ShortcutKeyDisplayString = "Ctrl+Right"
        Me.tsmLast.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Right), System.Windows.Forms.Keys)
        Me.tsmLast.Size = New System.Drawing.Size(285, 22)
        Me.tsmLast.Text = "Last Message"
        Me.tsmLast.ToolTipText = "Display the Last Message"
        '
        'tsbtnView
        '
        Me.tsbtnView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmReceivedFrom, Me.tsmSentTo, Me.tsmDrafts})
        Me.tsbtnView.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsbtnView.Image = CType(resources.GetObject("tsbtnView.Image"), System.Drawing.Image)
        Me.tsbtnView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnView.Name = "tsbtnView"
        Me.tsbtnView.Size = New System.Drawing.Size(44, 39)
        Me.tsbtnView.Text = "&List"
        Me.tsbtnView.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbtnView.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbtnView.ToolTipText = "Show the List of Messages"
        '
        'tsmReceivedFrom
        '
        Me.tsmReceivedFrom.Name = "tsmReceivedFrom"
        Me.tsmReceivedFrom.Size = New System.Drawing.Size(132, 22)
        Me.tsmReceivedFrom.Text = "Received"
        Me.tsmReceivedFrom.ToolTipText = "Show Received Messages List"
        '
        'tsmSentTo
        '
        Me.tsmSentTo.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.tsmSentTo.Name = "tsmSentTo"
        Me.tsmSentTo.Size = New System.Drawing.Size(132, 22)
        Me.tsmSentTo.Text = "Sent"
        Me.tsmSentTo.ToolTipText = "Show Sent Messages List"
        '
        'tsmDrafts
        '
        Me.tsmDrafts.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.tsmDrafts.Name = "tsmDrafts"
        Me.tsmDrafts.Size = New System.Drawing.Size(132, 22)
        Me.tsmDrafts.Text = "Drafts"
        Me.tsmDrafts.ToolTipText = "Show Draft Messages List"
        '
        'tsBtnFind
        '
        Me.tsBtnFind.CheckOnClick = True
        Me.tsBtnFind.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsBtnFind.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tsBtnFind.Image = CType(resources.GetObject("tsBtnFind.Image"), System.Drawing.Image)
        Me.tsBtnFind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnFind.Name = "tsBtnFind"
        Me.tsBtnFind.Size = New System.Drawing.Size(34, 39)
        Me.tsBtnFind.Text = "&Find"
        Me.tsBtnFind.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsBtnFind.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsBtnFind.ToolTipText = "Search for Message in List or in History"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 42)
        '
        'tsBtnOptions
        '
        Me.tsBtnOptions.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tsBtnOptions.CheckOnClick = True
        Me.tsBtnOptions.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsBtnOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tsBtnOptions.Image = CType(resources.GetObject("tsBtnOptions.Image"), System.Drawing.Image)
        Me.tsBtnOptions.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnOptions.Name = "tsBtnOptions"
        Me.tsBtnOptions.Size = New System.Drawing.Size(54, 39)
        Me.tsBtnOptions.Text = "&Options"
        Me.tsBtnOptions.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsBtnOptions.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsBtnOptions.ToolTipText = "Customize PcMessenger"
        '
        'tsbtnConference
        '
        Me.tsbtnConference.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tsbtnConference.CheckOnClick = True
        Me.tsbtnConference.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsbtnConference.Image = CType(resources.GetObject("tsbtnConference.Image"), System.Drawing.Image)
        Me.tsbtnConference.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsbtnConference.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnConference.Name = "tsbtnConference"
        Me.tsbtnConference.Size = New System.Drawing.Size(76, 39)
        Me.tsbtnConference.Text = "&Conference"
        Me.tsbtnConference.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbtnConference.Visible = False
        '
        'tsBtnPrint
        '
        Me.tsBtnPrint.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tsBtnPrint.CheckOnClick = True
        Me.tsBtnPrint.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsBtnPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tsBtnPrint.Image = CType(resources.GetObject("tsBtnPrint.Image"), System.Drawing.Image)
        Me.tsBtnPrint.ImageTransparentColor = System.Drawing.Color.White
        Me.tsBtnPrint.Name = "tsBtnPrint"
        Me.tsBtnPrint.Size = New System.Drawing.Size(37, 39)
        Me.tsBtnPrint.Text = "&Print"
        Me.tsBtnPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsBtnPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsBtnPrint.ToolTipText = "Print Message"
        '
        'tsBtnExit
        '
        Me.tsBtnExit.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tsBtnExit.CheckOnClick = True
        Me.tsBtnExit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsBtnExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tsBtnExit.Image = CType(resources.GetObject("tsBtnExit.Image"), System.Drawing.Image)
        Me.tsBtnExit.ImageTransparentColor = System.Drawing.Color.White
        Me.tsBtnExit.Name = "tsBtnExit"
        Me.tsBtnExit.Size = New System.Drawing.Size(43, 39)
        Me.tsBtnExit.Text = "&Close"
        Me.tsBtnExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.tsBtnExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsBtnExit.ToolTipText = "Close PcMessenger"
        '
        'lblChat
        '
        Me.lblChat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblChat.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lblChat.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblChat.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChat.ForeColor = System.Drawing.Color.Blue
        Me.lblChat.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblChat.ImageKey = "(none)"
        Me.lblChat.Location = New System.Drawing.Point(0, 42)
        Me.lblChat.Name = "lblChat"
        Me.lblChat.Size = New System.Drawing.Size(424, 19)
        Me.lblChat.TabIndex = 10
        Me.lblChat.Text = "Send Message"
        Me.lblChat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ssMain
        '
        Me.ssMain.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ssMain.GripMargin = New System.Windows.Forms.Padding(0)
        Me.ssMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolStrpHelpLabel, Me.toolStrpCurrentStatus, Me.toolStrpUser, Me.toolStrpDate, Me.toolStrpTime})
        Me.ssMain.Location = New System.Drawing.Point(0, 294)
        Me.ssMain.Name = "ssMain"
        Me.ssMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.Help.SetShowHelp(Me.ssMain, False)
        Me.ssMain.Size = New System.Drawing.Size(607, 22)
        Me.ssMain.TabIndex = 5
        '
        'toolStrpHelpLabel
        '
        Me.toolStrpHelpLabel.AutoSize = False
        Me.toolStrpHelpLabel.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.toolStrpHelpLabel.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.toolStrpHelpLabel.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedOuter
        Me.toolStrpHelpLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.toolStrpHelpLabel.ForeColor = System.Drawing.Color.Blue
        Me.toolStrpHelpLabel.Name = "toolStrpHelpLabel"
        Me.toolStrpHelpLabel.Size = New System.Drawing.Size(70, 17)
        Me.toolStrpHelpLabel.Text = "F1 for Help"
        '
        'toolStrpCurrentStatus
        '
        Me.toolStrpCurrentStatus.AutoSize = False
        Me.toolStrpCurrentStatus.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.toolStrpCurrentStatus.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.toolStrpCurrentStatus.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedOuter
        Me.toolStrpCurrentStatus.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.toolStrpCurrentStatus.ForeColor = System.Drawing.Color.Blue
        Me.toolStrpCurrentStatus.Name = "toolStrpCurrentStatus"
        Me.toolStrpCurrentStatus.Size = New System.Drawing.Size(222, 17)
        Me.toolStrpCurrentStatus.Spring = True
        '
        'toolStrpUser
        '
        Me.toolStrpUser.AutoSize = False
        Me.toolStrpUser.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.toolStrpUser.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.toolStrpUser.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedOuter
        Me.toolStrpUser.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.toolStrpUser.ForeColor = System.Drawing.Color.Blue
        Me.toolStrpUser.Name = "toolStrpUser"
        Me.toolStrpUser.Size = New System.Drawing.Size(150, 17)
        '
        'toolStrpDate
        '
        Me.toolStrpDate.AutoSize = False
        Me.toolStrpDate.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.toolStrpDate.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.toolStrpDate.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedOuter
        Me.toolStrpDate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.toolStrpDate.ForeColor = System.Drawing.Color.Blue
        Me.toolStrpDate.Name = "toolStrpDate"
        Me.toolStrpDate.Size = New System.Drawing.Size(85, 17)
        '
        'toolStrpTime
        '
        Me.toolStrpTime.AutoSize = False
        Me.toolStrpTime.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.toolStrpTime.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedOuter
        Me.toolStrpTime.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.toolStrpTime.ForeColor = System.Drawing.Color.Blue
        Me.toolStrpTime.Name = "toolStrpTime"
        Me.toolStrpTime.Size = New System.Drawing.Size(65, 17)
        '
        'lstConnected
        '
        Me.lstConnected.BackColor = System.Drawing.SystemColors.Info
        Me.lstConnected.Location = New System.Drawing.Point(10, 66)
        Me.lstConnected.Name = "lstConnected"
        Me.lstConnected.Size = New System.Drawing.Size(50, 43)
        Me.lstConnected.Sorted = True
        Me.lstConnected.TabIndex = 12
        Me.lstConnected.Visible = False
        '
        'NotIconMessenger
        '
        Me.NotIconMessenger.ContextMenuStrip = Me.NotFyContextMenu
        Me.NotIconMessenger.Icon = CType(resources.GetObject("NotIconMessenger.Icon"), System.Drawing.Icon)
        Me.NotIconMessenger.Text = "PcMessenger"
        '
        'NotFyContextMenu
        '
        Me.NotFyContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripSeparator1, Me.ToolStripMenuItem2, Me.ToolStripSeparator2, Me.ToolStripMenuItem6, Me.ToolStripMenuItem3, Me.ToolStripMenuItem5, Me.ToolStripSeparator3, Me.ToolStripMenuItem4})
        Me.NotFyContextMenu.Name = "NotFyContextMenu"
        Me.NotFyContextMenu.Size = New System.Drawing.Size(155, 154)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripMenuItem1.Image = CType(resources.GetObject("ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem1.ImageTransparentColor = System.Drawing.Color.Black
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(154, 22)
        Me.ToolStripMenuItem1.Text = "Restore"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(151, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Image = CType(resources.GetObject("ToolStripMenuItem2.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem2.ImageTransparentColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(241, Byte), Integer))
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(154, 22)
        Me.ToolStripMenuItem2.Text = "Send Message"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(151, 6)
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.ImageTransparentColor = System.Drawing.Color.Black
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(154, 22)
        Me.ToolStripMenuItem6.Text = "License..."
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Image = CType(resources.GetObject("ToolStripMenuItem3.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem3.ImageTransparentColor = System.Drawing.Color.Black
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(154, 22)
        Me.ToolStripMenuItem3.Text = "About..."
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Image = CType(resources.GetObject("ToolStripMenuItem5.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem5.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(154, 22)
        Me.ToolStripMenuItem5.Text = "Settings..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(151, 6)
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(154, 22)
        Me.ToolStripMenuItem4.Text = "Exit"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Help
        '
        Me.Help.HelpNamespace = "PCMessengerHelp.chm"
        '
        'btnShowUser
        '
        Me.btnShowUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnShowUser.FlatAppearance.BorderSize = 0
        Me.btnShowUser.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnShowUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowUser.Location = New System.Drawing.Point(426, 42)
        Me.btnShowUser.Name = "btnShowUser"
        Me.btnShowUser.Size = New System.Drawing.Size(32, 19)
        Me.btnShowUser.TabIndex = 14
        Me.btnShowUser.Text = ">>"
        Me.btnShowUser.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnShowUser.UseVisualStyleBackColor = True
        '
        'dgMessages
        '
        Me.dgMessages.AllowUserToAddRows = False
        Me.dgMessages.AllowUserToDeleteRows = False
        Me.dgMessages.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgMessages.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgMessages.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.ButtonFace
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgMessages.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMessages.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgMessages.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.User, Me.Message, Me.DateAndTime, Me.RHost, Me.RMSG, Me.RMark, Me.Attach, Me.MType})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMessages.DefaultCellStyle = DataGridViewCellStyle4
        Me.dgMessages.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgMessages.GridColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.dgMessages.Location = New System.Drawing.Point(2, 2)
        Me.dgMessages.MultiSelect = False
        Me.dgMessages.Name = "dgMessages"
        Me.dgMessages.ReadOnly = True
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgMessages.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgMessages.RowHeadersVisible = False
        Me.dgMessages.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgMessages.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgMessages.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMessages.ShowCellErrors = False
        Me.dgMessages.ShowRowErrors = False
        Me.dgMessages.Size = New System.Drawing.Size(458, 1)
        Me.dgMessages.TabIndex = 6
        '
        'FormatContextMenu
        '
        Me.FormatContextMenu.AutoSize = False
        Me.FormatContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuCopy, Me.ToolStripmnuSelectAll, Me.ToolStripSeparator4, Me.ToolStripMenuSaveAs, Me.ToolStripMenuPrint})
        Me.FormatContextMenu.Name = "FormatContextMenu"
        Me.FormatContextMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.FormatContextMenu.ShowImageMargin = False
        Me.FormatContextMenu.Size = New System.Drawing.Size(90, 85)
        '
        'ToolStripMenuCopy
        '
        Me.ToolStripMenuCopy.AutoSize = False
        Me.ToolStripMenuCopy.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripMenuCopy.Name = "ToolStripMenuCopy"
        Me.ToolStripMenuCopy.Size = New System.Drawing.Size(80, 18)
        Me.ToolStripMenuCopy.Text = "Copy"
        '
        'ToolStripmnuSelectAll
        '
        Me.ToolStripmnuSelectAll.AutoSize = False
        Me.ToolStripmnuSelectAll.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripmnuSelectAll.Name = "ToolStripmnuSelectAll"
        Me.ToolStripmnuSelectAll.Size = New System.Drawing.Size(80, 18)
        Me.ToolStripmnuSelectAll.Text = "Select All"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(86, 6)
        '
        'ToolStripMenuSaveAs
        '
        Me.ToolStripMenuSaveAs.AutoSize = False
        Me.ToolStripMenuSaveAs.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripMenuSaveAs.Name = "ToolStripMenuSaveAs"
        Me.ToolStripMenuSaveAs.Size = New System.Drawing.Size(80, 18)
        Me.ToolStripMenuSaveAs.Text = "Save As..."
        '
        'ToolStripMenuPrint
        '
        Me.ToolStripMenuPrint.AutoSize = False
        Me.ToolStripMenuPrint.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripMenuPrint.Name = "ToolStripMenuPrint"
        Me.ToolStripMenuPrint.Size = New System.Drawing.Size(80, 18)
        Me.ToolStripMenuPrint.Text = "Print..."
        '
        'rtfGrdMsg
        '
        Me.rtfGrdMsg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtfGrdMsg.BackColor = System.Drawing.Color.White
        Me.rtfGrdMsg.ContextMenuStrip = Me.FormatContextMenu
        Me.rtfGrdMsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtfGrdMsg.ForeColor = System.Drawing.SystemColors.WindowText
        Me.rtfGrdMsg.Location = New System.Drawing.Point(0, 27)
        Me.rtfGrdMsg.Margin = New System.Windows.Forms.Padding(0)
        Me.rtfGrdMsg.Name = "rtfGrdMsg"
        Me.rtfGrdMsg.Size = New System.Drawing.Size(458, 194)
        Me.rtfGrdMsg.TabIndex = 9
        Me.rtfGrdMsg.Text = ""
        '
        'spltMain
        '
        Me.spltMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.spltMain.Location = New System.Drawing.Point(0, 63)
        Me.spltMain.Name = "spltMain"
        Me.spltMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spltMain.Panel1
        '
        Me.spltMain.Panel1.Controls.Add(Me.gbDraft)
        Me.spltMain.Panel1.Controls.Add(Me.rtfGrdMsg)
        Me.spltMain.Panel1.Controls.Add(Me.lvAttachment)
        '
        'spltMain.Panel2
        '
        Me.spltMain.Panel2.Controls.Add(Me.dgMessages)
        Me.spltMain.Panel2MinSize = 0
        Me.spltMain.Size = New System.Drawing.Size(461, 231)
        Me.spltMain.SplitterDistance = 223
        Me.spltMain.SplitterWidth = 1
        Me.spltMain.TabIndex = 13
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
        Me.gbDraft.Location = New System.Drawing.Point(1, 30)
        Me.gbDraft.Name = "gbDraft"
        Me.gbDraft.Size = New System.Drawing.Size(456, 190)
        Me.gbDraft.TabIndex = 41
        Me.gbDraft.TabStop = False
        Me.gbDraft.Text = "Select Draft"
        Me.gbDraft.Visible = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(400, 152)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(46, 26)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(350, 152)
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
        Me.dgDraft.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgDraft.BackgroundColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgDraft.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgDraft.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgDraft.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Message1, Me.User1, Me.RMSG1, Me.Attach1, Me.RHost1})
        Me.dgDraft.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgDraft.Location = New System.Drawing.Point(7, 17)
        Me.dgDraft.Name = "dgDraft"
        Me.dgDraft.RowHeadersVisible = False
        Me.dgDraft.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgDraft.Size = New System.Drawing.Size(439, 134)
        Me.dgDraft.TabIndex = 0
        '
        'Message1
        '
        Me.Message1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Message1.DataPropertyName = "Message"
        Me.Message1.HeaderText = "Message"
        Me.Message1.Name = "Message1"
        '
        'User1
        '
        Me.User1.DataPropertyName = "User"
        Me.User1.HeaderText = "User"
        Me.User1.Name = "User1"
        '
        'RMSG1
        '
        Me.RMSG1.DataPropertyName = "RMSG"
        Me.RMSG1.HeaderText = "Message File"
        Me.RMSG1.Name = "RMSG1"
        Me.RMSG1.Visible = False
        '
        'Attach1
        '
        Me.Attach1.DataPropertyName = "Attach"
        Me.Attach1.HeaderText = "Attachment"
        Me.Attach1.Name = "Attach1"
        '
        'RHost1
        '
        Me.RHost1.DataPropertyName = "RHost"
        Me.RHost1.HeaderText = "Host Name"
        Me.RHost1.Name = "RHost1"
        Me.RHost1.Visible = False
        '
        'lvAttachment
        '
        Me.lvAttachment.Activation = System.Windows.Forms.ItemActivation.TwoClick
        Me.lvAttachment.Alignment = System.Windows.Forms.ListViewAlignment.SnapToGrid
        Me.lvAttachment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvAttachment.ContextMenuStrip = Me.FileContextMenu
        Me.lvAttachment.HideSelection = False
        Me.lvAttachment.Location = New System.Drawing.Point(0, 0)
        Me.lvAttachment.MultiSelect = False
        Me.lvAttachment.Name = "lvAttachment"
        Me.lvAttachment.Size = New System.Drawing.Size(458, 24)
        Me.lvAttachment.SmallImageList = Me.imgIcons
        Me.lvAttachment.TabIndex = 10
        Me.lvAttachment.TileSize = New System.Drawing.Size(400, 45)
        Me.lvAttachment.UseCompatibleStateImageBehavior = False
        Me.lvAttachment.View = System.Windows.Forms.View.SmallIcon
        '
        'FileContextMenu
        '
        Me.FileContextMenu.AutoSize = False
        Me.FileContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripmnuOpenfile, Me.ToolStripmnuSavefile, Me.ToolStripSeparator7, Me.ToolStripmnuSaveAllfiles})
        Me.FileContextMenu.Name = "FormatContextMenu"
        Me.FileContextMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.FileContextMenu.ShowImageMargin = False
        Me.FileContextMenu.Size = New System.Drawing.Size(100, 70)
        '
        'ToolStripmnuOpenfile
        '
        Me.ToolStripmnuOpenfile.AutoSize = False
        Me.ToolStripmnuOpenfile.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripmnuOpenfile.Name = "ToolStripmnuOpenfile"
        Me.ToolStripmnuOpenfile.Size = New System.Drawing.Size(80, 18)
        Me.ToolStripmnuOpenfile.Text = "Open file"
        '
        'ToolStripmnuSavefile
        '
        Me.ToolStripmnuSavefile.AutoSize = False
        Me.ToolStripmnuSavefile.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripmnuSavefile.Name = "ToolStripmnuSavefile"
        Me.ToolStripmnuSavefile.Size = New System.Drawing.Size(80, 18)
        Me.ToolStripmnuSavefile.Text = "Save file"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(96, 6)
        '
        'ToolStripmnuSaveAllfiles
        '
        Me.ToolStripmnuSaveAllfiles.AutoSize = False
        Me.ToolStripmnuSaveAllfiles.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripmnuSaveAllfiles.Name = "ToolStripmnuSaveAllfiles"
        Me.ToolStripmnuSaveAllfiles.Size = New System.Drawing.Size(80, 18)
        Me.ToolStripmnuSaveAllfiles.Text = "Save all files"
        '
        'imgIcons
        '
        Me.imgIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgIcons.TransparentColor = System.Drawing.Color.Transparent
        '
        'Timer2
        '
        Me.Timer2.Interval = 10000
        '
        'User
        '
        Me.User.DataPropertyName = "User"
        Me.User.FillWeight = 203.0457!
        Me.User.HeaderText = "Received From"
        Me.User.MinimumWidth = 100
        Me.User.Name = "User"
        Me.User.ReadOnly = True
        Me.User.ToolTipText = "Switch to Sent to ALT-W"
        Me.User.Width = 105
        '
        'Message
        '
        Me.Message.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Message.DataPropertyName = "Message"
        Me.Message.FillWeight = 71.39079!
        Me.Message.HeaderText = "Message"
        Me.Message.MinimumWidth = 235
        Me.Message.Name = "Message"
        Me.Message.ReadOnly = True
        '
        'DateAndTime
        '
        Me.DateAndTime.DataPropertyName = "DateAndTime"
        DataGridViewCellStyle3.Format = "MM/dd/yyy hh:mm:ss tt"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.DateAndTime.DefaultCellStyle = DataGridViewCellStyle3
        Me.DateAndTime.FillWeight = 124.0097!
        Me.DateAndTime.HeaderText = "Date & Time"
        Me.DateAndTime.MinimumWidth = 125
        Me.DateAndTime.Name = "DateAndTime"
        Me.DateAndTime.ReadOnly = True
        Me.DateAndTime.Width = 132
        '
        'RHost
        '
        Me.RHost.DataPropertyName = "RHost"
        Me.RHost.HeaderText = "RHost"
        Me.RHost.MinimumWidth = 50
        Me.RHost.Name = "RHost"
        Me.RHost.ReadOnly = True
        Me.RHost.Visible = False
        Me.RHost.Width = 67
        '
        'RMSG
        '
        Me.RMSG.DataPropertyName = "RMSG"
        Me.RMSG.HeaderText = "RMSG"
        Me.RMSG.MinimumWidth = 50
        Me.RMSG.Name = "RMSG"
        Me.RMSG.ReadOnly = True
        Me.RMSG.Visible = False
        Me.RMSG.Width = 68
        '
        'RMark
        '
        Me.RMark.DataPropertyName = "RMark"
        Me.RMark.HeaderText = "RMark"
        Me.RMark.MinimumWidth = 50
        Me.RMark.Name = "RMark"
        Me.RMark.ReadOnly = True
        Me.RMark.Visible = False
        Me.RMark.Width = 69
        '
        'Attach
        '
        Me.Attach.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Attach.DataPropertyName = "Attach"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Attach.DefaultCellStyle = DataGridViewCellStyle2
        Me.Attach.FillWeight = 1.553818!
        Me.Attach.HeaderText = "Attach"
        Me.Attach.MinimumWidth = 23
        Me.Attach.Name = "Attach"
        Me.Attach.ReadOnly = True
        Me.Attach.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Attach.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Attach.Visible = False
        Me.Attach.Width = 23
        '
        'MType
        '
        Me.MType.DataPropertyName = "MType"
        Me.MType.HeaderText = "MType"
        Me.MType.Name = "MType"
        Me.MType.ReadOnly = True
        Me.MType.Visible = False
        Me.MType.Width = 70
        '
        'frmPcMessenger
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ClientSize = New System.Drawing.Size(607, 316)
        Me.Controls.Add(Me.spltMain)
        Me.Controls.Add(Me.ssMain)
        Me.Controls.Add(Me.lblChat)
        Me.Controls.Add(Me.tsMain)
        Me.Controls.Add(Me.lstConnected)
        Me.Controls.Add(Me.btnShowUser)
        Me.Controls.Add(Me.lvConnected)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmPcMessenger"
        Me.Help.SetShowHelp(Me, True)
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PcMessenger"
        Me.tsMain.ResumeLayout(False)
        Me.tsMain.PerformLayout()
        Me.ssMain.ResumeLayout(False)
        Me.ssMain.PerformLayout()
        Me.NotFyContextMenu.ResumeLayout(False)
        CType(Me.dgMessages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FormatContextMenu.ResumeLayout(False)
        Me.spltMain.Panel1.ResumeLayout(False)
        Me.spltMain.Panel2.ResumeLayout(False)
        Me.spltMain.ResumeLayout(False)
        Me.gbDraft.ResumeLayout(False)
        CType(Me.dgDraft, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FileContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
