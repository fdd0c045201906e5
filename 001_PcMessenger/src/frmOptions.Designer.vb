<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
        Me.components = New System.ComponentModel.Container()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.btnlClose = New System.Windows.Forms.Button()
        Me.btnLSave = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkIncoming = New System.Windows.Forms.CheckBox()
        Me.chkSent = New System.Windows.Forms.CheckBox()
        Me.pnlSchedule = New System.Windows.Forms.Panel()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.UpDownNum = New System.Windows.Forms.NumericUpDown()
        Me.rdoFileSize = New System.Windows.Forms.RadioButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.rdoMonthly = New System.Windows.Forms.RadioButton()
        Me.rdoWeekly = New System.Windows.Forms.RadioButton()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtBrowse = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.pnlGroup = New System.Windows.Forms.Panel()
        Me.txtGroup = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboGroup = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.lvAssignList = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(0), System.Windows.Forms.ColumnHeader)
        Me.lvUsers = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(0), System.Windows.Forms.ColumnHeader)
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.chkSetRecMsgStyle = New System.Windows.Forms.CheckBox()
        Me.btnSoundFile = New System.Windows.Forms.Button()
        Me.txtSoundFile = New System.Windows.Forms.TextBox()
        Me.chkSound = New System.Windows.Forms.CheckBox()
        Me.cboFontName = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.chkStartMin = New System.Windows.Forms.CheckBox()
        Me.txtDisplayname = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.chkLog = New System.Windows.Forms.CheckBox()
        Me.chkPopup = New System.Windows.Forms.CheckBox()
        Me.chkMinOnExit = New System.Windows.Forms.CheckBox()
        Me.chkRecMsg = New System.Windows.Forms.CheckBox()
        Me.cboFontSize = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboCloseSetting = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tabSettings = New System.Windows.Forms.TabControl()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.btnNClose = New System.Windows.Forms.Button()
        Me.btnNSave = New System.Windows.Forms.Button()
        Me.btnResetPort = New System.Windows.Forms.Button()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkSpanDict = New System.Windows.Forms.CheckBox()
        Me.chkUkDict = New System.Windows.Forms.CheckBox()
        Me.chkUSDict = New System.Windows.Forms.CheckBox()
        Me.btnSClose = New System.Windows.Forms.Button()
        Me.btnsSave = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.chkSetDcDict = New System.Windows.Forms.CheckBox()
        Me.chkIgnorIAdd = New System.Windows.Forms.CheckBox()
        Me.chkIgnoreNo = New System.Windows.Forms.CheckBox()
        Me.chkIgnoreUCase = New System.Windows.Forms.CheckBox()
        Me.chkSuggest = New System.Windows.Forms.CheckBox()
        Me.chkCSType = New System.Windows.Forms.CheckBox()
        Me.pnlDData = New System.Windows.Forms.Panel()
        Me.btnAddNew = New System.Windows.Forms.Button()
        Me.txtDPath = New System.Windows.Forms.TextBox()
        Me.btnBrows = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabPage3.SuspendLayout()
        Me.pnlSchedule.SuspendLayout()
        CType(Me.UpDownNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.pnlGroup.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.tabSettings.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnlDData.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabPage4
        '
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(376, 301)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Presets"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.btnlClose)
        Me.TabPage3.Controls.Add(Me.btnLSave)
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Controls.Add(Me.chkIncoming)
        Me.TabPage3.Controls.Add(Me.chkSent)
        Me.TabPage3.Controls.Add(Me.pnlSchedule)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(376, 301)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Logging"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'btnlClose
        '
        Me.btnlClose.Location = New System.Drawing.Point(295, 267)
        Me.btnlClose.Name = "btnlClose"
        Me.btnlClose.Size = New System.Drawing.Size(75, 23)
        Me.btnlClose.TabIndex = 10
        Me.btnlClose.Text = "&Close"
        Me.btnlClose.UseVisualStyleBackColor = True
        '
        'btnLSave
        '
        Me.btnLSave.Location = New System.Drawing.Point(214, 267)
        Me.btnLSave.Name = "btnLSave"
        Me.btnLSave.Size = New System.Drawing.Size(75, 23)
        Me.btnLSave.TabIndex = 9
        Me.btnLSave.Text = "&Save"
        Me.btnLSave.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(14, 13)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 15)
        Me.Label9.TabIndex = 27
        Me.Label9.Text = "What To log :"
        '
        'chkIncoming
        '
        Me.chkIncoming.AutoSize = True
        Me.chkIncoming.Location = New System.Drawing.Point(14, 31)
        Me.chkIncoming.Name = "chkIncoming"
        Me.chkIncoming.Size = New System.Drawing.Size(115, 17)
        Me.chkIncoming.TabIndex = 1
        Me.chkIncoming.Text = "Incoming Message"
        Me.chkIncoming.UseVisualStyleBackColor = True
        '
        'chkSent
        '
        Me.chkSent.AutoSize = True
        Me.chkSent.Location = New System.Drawing.Point(14, 53)
        Me.chkSent.Name = "chkSent"
        Me.chkSent.Size = New System.Drawing.Size(94, 17)
        Me.chkSent.TabIndex = 2
        Me.chkSent.Text = "Sent Message"
        Me.chkSent.UseVisualStyleBackColor = True
        '
        'pnlSchedule
        '
        Me.pnlSchedule.Controls.Add(Me.btnBrowse)
        Me.pnlSchedule.Controls.Add(Me.Label13)
        Me.pnlSchedule.Controls.Add(Me.UpDownNum)
        Me.pnlSchedule.Controls.Add(Me.rdoFileSize)
        Me.pnlSchedule.Controls.Add(Me.Label11)
        Me.pnlSchedule.Controls.Add(Me.Label12)
        Me.pnlSchedule.Controls.Add(Me.rdoMonthly)
        Me.pnlSchedule.Controls.Add(Me.rdoWeekly)
        Me.pnlSchedule.Controls.Add(Me.Label10)
        Me.pnlSchedule.Controls.Add(Me.txtBrowse)
        Me.pnlSchedule.Location = New System.Drawing.Point(8, 75)
        Me.pnlSchedule.Name = "pnlSchedule"
        Me.pnlSchedule.Size = New System.Drawing.Size(365, 181)
        Me.pnlSchedule.TabIndex = 40
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(293, 149)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(66, 23)
        Me.btnBrowse.TabIndex = 8
        Me.btnBrowse.Text = "Browse..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(202, 79)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(23, 13)
        Me.Label13.TabIndex = 37
        Me.Label13.Text = "MB"
        '
        'UpDownNum
        '
        Me.UpDownNum.Location = New System.Drawing.Point(144, 74)
        Me.UpDownNum.Maximum = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.UpDownNum.Name = "UpDownNum"
        Me.UpDownNum.Size = New System.Drawing.Size(52, 20)
        Me.UpDownNum.TabIndex = 6
        '
        'rdoFileSize
        '
        Me.rdoFileSize.AutoSize = True
        Me.rdoFileSize.Location = New System.Drawing.Point(3, 77)
        Me.rdoFileSize.Name = "rdoFileSize"
        Me.rdoFileSize.Size = New System.Drawing.Size(135, 17)
        Me.rdoFileSize.TabIndex = 5
        Me.rdoFileSize.Text = "When file size reaches:"
        Me.rdoFileSize.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(3, 113)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(124, 15)
        Me.Label11.TabIndex = 29
        Me.Label11.Text = "Log files placement :"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 151)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(66, 13)
        Me.Label12.TabIndex = 30
        Me.Label12.Text = "Folder path :"
        '
        'rdoMonthly
        '
        Me.rdoMonthly.AutoSize = True
        Me.rdoMonthly.Checked = True
        Me.rdoMonthly.Location = New System.Drawing.Point(3, 56)
        Me.rdoMonthly.Name = "rdoMonthly"
        Me.rdoMonthly.Size = New System.Drawing.Size(62, 17)
        Me.rdoMonthly.TabIndex = 4
        Me.rdoMonthly.TabStop = True
        Me.rdoMonthly.Text = "Monthly"
        Me.rdoMonthly.UseVisualStyleBackColor = True
        '
        'rdoWeekly
        '
        Me.rdoWeekly.AutoSize = True
        Me.rdoWeekly.Location = New System.Drawing.Point(3, 36)
        Me.rdoWeekly.Name = "rdoWeekly"
        Me.rdoWeekly.Size = New System.Drawing.Size(61, 17)
        Me.rdoWeekly.TabIndex = 3
        Me.rdoWeekly.Text = "Weekly"
        Me.rdoWeekly.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(3, 9)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(113, 15)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "New log schedule :"
        '
        'txtBrowse
        '
        Me.txtBrowse.Location = New System.Drawing.Point(71, 151)
        Me.txtBrowse.Name = "txtBrowse"
        Me.txtBrowse.Size = New System.Drawing.Size(216, 20)
        Me.txtBrowse.TabIndex = 7
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.btnDelete)
        Me.TabPage2.Controls.Add(Me.pnlGroup)
        Me.TabPage2.Controls.Add(Me.cboGroup)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.btnRemove)
        Me.TabPage2.Controls.Add(Me.btnAdd)
        Me.TabPage2.Controls.Add(Me.btnClose)
        Me.TabPage2.Controls.Add(Me.btnSave)
        Me.TabPage2.Controls.Add(Me.lvAssignList)
        Me.TabPage2.Controls.Add(Me.lvUsers)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(376, 301)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Group"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Enabled = False
        Me.btnDelete.Location = New System.Drawing.Point(217, 273)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(73, 21)
        Me.btnDelete.TabIndex = 8
        Me.btnDelete.Text = "&Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'pnlGroup
        '
        Me.pnlGroup.Controls.Add(Me.txtGroup)
        Me.pnlGroup.Controls.Add(Me.Label2)
        Me.pnlGroup.Location = New System.Drawing.Point(5, 30)
        Me.pnlGroup.Name = "pnlGroup"
        Me.pnlGroup.Size = New System.Drawing.Size(364, 27)
        Me.pnlGroup.TabIndex = 27
        '
        'txtGroup
        '
        Me.txtGroup.Location = New System.Drawing.Point(74, 3)
        Me.txtGroup.Name = "txtGroup"
        Me.txtGroup.Size = New System.Drawing.Size(163, 20)
        Me.txtGroup.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(1, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Group Name"
        '
        'cboGroup
        '
        Me.cboGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroup.FormattingEnabled = True
        Me.cboGroup.Location = New System.Drawing.Point(79, 7)
        Me.cboGroup.Name = "cboGroup"
        Me.cboGroup.Size = New System.Drawing.Size(163, 21)
        Me.cboGroup.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Group"
        '
        'btnRemove
        '
        Me.btnRemove.Location = New System.Drawing.Point(150, 164)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(73, 25)
        Me.btnRemove.TabIndex = 5
        Me.btnRemove.Text = "<-  &Remove"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(150, 120)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(73, 25)
        Me.btnAdd.TabIndex = 4
        Me.btnAdd.Text = "&Add - >"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(295, 273)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(73, 21)
        Me.btnClose.TabIndex = 9
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(138, 273)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(73, 21)
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "&Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'lvAssignList
        '
        Me.lvAssignList.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lvAssignList.BackColor = System.Drawing.Color.White
        Me.lvAssignList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvAssignList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.lvAssignList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvAssignList.HideSelection = False
        Me.lvAssignList.Location = New System.Drawing.Point(229, 63)
        Me.lvAssignList.Name = "lvAssignList"
        Me.lvAssignList.Size = New System.Drawing.Size(140, 204)
        Me.lvAssignList.TabIndex = 6
        Me.lvAssignList.UseCompatibleStateImageBehavior = False
        Me.lvAssignList.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Assinged User List"
        Me.ColumnHeader2.Width = 138
        '
        'lvUsers
        '
        Me.lvUsers.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lvUsers.BackColor = System.Drawing.Color.White
        Me.lvUsers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvUsers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvUsers.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvUsers.HideSelection = False
        Me.lvUsers.Location = New System.Drawing.Point(7, 63)
        Me.lvUsers.Name = "lvUsers"
        Me.lvUsers.Size = New System.Drawing.Size(140, 204)
        Me.lvUsers.TabIndex = 3
        Me.lvUsers.UseCompatibleStateImageBehavior = False
        Me.lvUsers.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Connected User List"
        Me.ColumnHeader1.Width = 138
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.chkSetRecMsgStyle)
        Me.TabPage1.Controls.Add(Me.btnSoundFile)
        Me.TabPage1.Controls.Add(Me.txtSoundFile)
        Me.TabPage1.Controls.Add(Me.chkSound)
        Me.TabPage1.Controls.Add(Me.cboFontName)
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.chkStartMin)
        Me.TabPage1.Controls.Add(Me.txtDisplayname)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.btnCancel)
        Me.TabPage1.Controls.Add(Me.btnOK)
        Me.TabPage1.Controls.Add(Me.chkLog)
        Me.TabPage1.Controls.Add(Me.chkPopup)
        Me.TabPage1.Controls.Add(Me.chkMinOnExit)
        Me.TabPage1.Controls.Add(Me.chkRecMsg)
        Me.TabPage1.Controls.Add(Me.cboFontSize)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.cboCloseSetting)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(376, 301)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Interface"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'chkSetRecMsgStyle
        '
        Me.chkSetRecMsgStyle.AutoSize = True
        Me.chkSetRecMsgStyle.Location = New System.Drawing.Point(16, 218)
        Me.chkSetRecMsgStyle.Name = "chkSetRecMsgStyle"
        Me.chkSetRecMsgStyle.Size = New System.Drawing.Size(236, 17)
        Me.chkSetRecMsgStyle.TabIndex = 38
        Me.chkSetRecMsgStyle.Text = "Display Incoming Messages in this Font/Size"
        Me.chkSetRecMsgStyle.UseVisualStyleBackColor = True
        '
        'btnSoundFile
        '
        Me.btnSoundFile.Location = New System.Drawing.Point(285, 162)
        Me.btnSoundFile.Name = "btnSoundFile"
        Me.btnSoundFile.Size = New System.Drawing.Size(66, 23)
        Me.btnSoundFile.TabIndex = 34
        Me.btnSoundFile.Text = "Browse..."
        Me.btnSoundFile.UseVisualStyleBackColor = True
        '
        'txtSoundFile
        '
        Me.txtSoundFile.Location = New System.Drawing.Point(17, 164)
        Me.txtSoundFile.Name = "txtSoundFile"
        Me.txtSoundFile.Size = New System.Drawing.Size(262, 20)
        Me.txtSoundFile.TabIndex = 33
        '
        'chkSound
        '
        Me.chkSound.AutoSize = True
        Me.chkSound.Location = New System.Drawing.Point(16, 137)
        Me.chkSound.Name = "chkSound"
        Me.chkSound.Size = New System.Drawing.Size(231, 17)
        Me.chkSound.TabIndex = 32
        Me.chkSound.Text = "Play this sound when new message arrives:"
        Me.chkSound.UseVisualStyleBackColor = True
        '
        'cboFontName
        '
        Me.cboFontName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFontName.FormattingEnabled = True
        Me.cboFontName.Location = New System.Drawing.Point(139, 192)
        Me.cboFontName.Name = "cboFontName"
        Me.cboFontName.Size = New System.Drawing.Size(128, 21)
        Me.cboFontName.TabIndex = 31
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(14, 195)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(123, 13)
        Me.Label14.TabIndex = 30
        Me.Label14.Text = "Message text Font name"
        '
        'chkStartMin
        '
        Me.chkStartMin.AutoSize = True
        Me.chkStartMin.Location = New System.Drawing.Point(16, 116)
        Me.chkStartMin.Name = "chkStartMin"
        Me.chkStartMin.Size = New System.Drawing.Size(173, 17)
        Me.chkStartMin.TabIndex = 29
        Me.chkStartMin.Text = "Start PcMessenger minimized ?"
        Me.chkStartMin.UseVisualStyleBackColor = True
        '
        'txtDisplayname
        '
        Me.txtDisplayname.Location = New System.Drawing.Point(139, 242)
        Me.txtDisplayname.Name = "txtDisplayname"
        Me.txtDisplayname.Size = New System.Drawing.Size(228, 20)
        Me.txtDisplayname.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 245)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(126, 13)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "Change the display name"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(352, 197)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(19, 13)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "pt."
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(295, 271)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "&Close"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(217, 271)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "&Save"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'chkLog
        '
        Me.chkLog.AutoSize = True
        Me.chkLog.Location = New System.Drawing.Point(16, 95)
        Me.chkLog.Name = "chkLog"
        Me.chkLog.Size = New System.Drawing.Size(204, 17)
        Me.chkLog.TabIndex = 4
        Me.chkLog.Text = "Double Clicking will Invoke Chat Form"
        Me.chkLog.UseVisualStyleBackColor = True
        '
        'chkPopup
        '
        Me.chkPopup.AutoSize = True
        Me.chkPopup.Checked = True
        Me.chkPopup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPopup.Location = New System.Drawing.Point(16, 75)
        Me.chkPopup.Name = "chkPopup"
        Me.chkPopup.Size = New System.Drawing.Size(155, 17)
        Me.chkPopup.TabIndex = 3
        Me.chkPopup.Text = "Pop up on message receipt"
        Me.chkPopup.UseVisualStyleBackColor = True
        '
        'chkMinOnExit
        '
        Me.chkMinOnExit.AutoSize = True
        Me.chkMinOnExit.Location = New System.Drawing.Point(16, 35)
        Me.chkMinOnExit.Name = "chkMinOnExit"
        Me.chkMinOnExit.Size = New System.Drawing.Size(238, 17)
        Me.chkMinOnExit.TabIndex = 1
        Me.chkMinOnExit.Text = "Minimize program when last message deleted"
        Me.chkMinOnExit.UseVisualStyleBackColor = True
        '
        'chkRecMsg
        '
        Me.chkRecMsg.AutoSize = True
        Me.chkRecMsg.Checked = True
        Me.chkRecMsg.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRecMsg.Location = New System.Drawing.Point(16, 55)
        Me.chkRecMsg.Name = "chkRecMsg"
        Me.chkRecMsg.Size = New System.Drawing.Size(224, 17)
        Me.chkRecMsg.TabIndex = 2
        Me.chkRecMsg.Text = "Automatically show last received message"
        Me.chkRecMsg.UseVisualStyleBackColor = True
        '
        'cboFontSize
        '
        Me.cboFontSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFontSize.FormattingEnabled = True
        Me.cboFontSize.ItemHeight = 13
        Me.cboFontSize.Items.AddRange(New Object() {"7", "8", "9", "10", "11", "12", "14", "16", "18", "20"})
        Me.cboFontSize.Location = New System.Drawing.Point(299, 192)
        Me.cboFontSize.Name = "cboFontSize"
        Me.cboFontSize.Size = New System.Drawing.Size(52, 21)
        Me.cboFontSize.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(269, 195)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 13)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Size"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(144, 122)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(0, 13)
        Me.Label5.TabIndex = 20
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(144, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(0, 13)
        Me.Label4.TabIndex = 19
        '
        'cboCloseSetting
        '
        Me.cboCloseSetting.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCloseSetting.FormattingEnabled = True
        Me.cboCloseSetting.Items.AddRange(New Object() {"closes PcMessenger immediately", "prompts to close PcMessenger", "works as Minimize button"})
        Me.cboCloseSetting.Location = New System.Drawing.Point(104, 8)
        Me.cboCloseSetting.Name = "cboCloseSetting"
        Me.cboCloseSetting.Size = New System.Drawing.Size(263, 21)
        Me.cboCloseSetting.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Close Button"
        '
        'tabSettings
        '
        Me.tabSettings.Controls.Add(Me.TabPage1)
        Me.tabSettings.Controls.Add(Me.TabPage2)
        Me.tabSettings.Controls.Add(Me.TabPage3)
        Me.tabSettings.Controls.Add(Me.TabPage4)
        Me.tabSettings.Controls.Add(Me.TabPage5)
        Me.tabSettings.Controls.Add(Me.TabPage6)
        Me.tabSettings.Location = New System.Drawing.Point(0, 0)
        Me.tabSettings.Name = "tabSettings"
        Me.tabSettings.SelectedIndex = 0
        Me.tabSettings.Size = New System.Drawing.Size(384, 327)
        Me.tabSettings.TabIndex = 13
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.btnNClose)
        Me.TabPage5.Controls.Add(Me.btnNSave)
        Me.TabPage5.Controls.Add(Me.btnResetPort)
        Me.TabPage5.Controls.Add(Me.txtPort)
        Me.TabPage5.Controls.Add(Me.Label15)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(376, 301)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Network"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'btnNClose
        '
        Me.btnNClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnNClose.Location = New System.Drawing.Point(222, 48)
        Me.btnNClose.Name = "btnNClose"
        Me.btnNClose.Size = New System.Drawing.Size(75, 23)
        Me.btnNClose.TabIndex = 42
        Me.btnNClose.Text = "&Close"
        Me.btnNClose.UseVisualStyleBackColor = True
        '
        'btnNSave
        '
        Me.btnNSave.Location = New System.Drawing.Point(144, 48)
        Me.btnNSave.Name = "btnNSave"
        Me.btnNSave.Size = New System.Drawing.Size(75, 23)
        Me.btnNSave.TabIndex = 41
        Me.btnNSave.Text = "&Save"
        Me.btnNSave.UseVisualStyleBackColor = True
        '
        'btnResetPort
        '
        Me.btnResetPort.Location = New System.Drawing.Point(221, 15)
        Me.btnResetPort.Name = "btnResetPort"
        Me.btnResetPort.Size = New System.Drawing.Size(75, 23)
        Me.btnResetPort.TabIndex = 40
        Me.btnResetPort.Text = "Reset Port"
        Me.btnResetPort.UseVisualStyleBackColor = True
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(143, 15)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(72, 20)
        Me.txtPort.TabIndex = 39
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 19)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(129, 13)
        Me.Label15.TabIndex = 38
        Me.Label15.Text = "Change the message Port"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.GroupBox1)
        Me.TabPage6.Controls.Add(Me.btnSClose)
        Me.TabPage6.Controls.Add(Me.btnsSave)
        Me.TabPage6.Controls.Add(Me.Label16)
        Me.TabPage6.Controls.Add(Me.chkSetDcDict)
        Me.TabPage6.Controls.Add(Me.chkIgnorIAdd)
        Me.TabPage6.Controls.Add(Me.chkIgnoreNo)
        Me.TabPage6.Controls.Add(Me.chkIgnoreUCase)
        Me.TabPage6.Controls.Add(Me.chkSuggest)
        Me.TabPage6.Controls.Add(Me.chkCSType)
        Me.TabPage6.Controls.Add(Me.pnlDData)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(376, 301)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Spelling"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkSpanDict)
        Me.GroupBox1.Controls.Add(Me.chkUkDict)
        Me.GroupBox1.Controls.Add(Me.chkUSDict)
        Me.GroupBox1.Location = New System.Drawing.Point(20, 24)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(341, 40)
        Me.GroupBox1.TabIndex = 37
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dictionary"
        '
        'chkSpanDict
        '
        Me.chkSpanDict.AutoSize = True
        Me.chkSpanDict.Location = New System.Drawing.Point(255, 16)
        Me.chkSpanDict.Name = "chkSpanDict"
        Me.chkSpanDict.Size = New System.Drawing.Size(64, 17)
        Me.chkSpanDict.TabIndex = 37
        Me.chkSpanDict.Text = "S&panish"
        Me.chkSpanDict.UseVisualStyleBackColor = True
        '
        'chkUkDict
        '
        Me.chkUkDict.AutoSize = True
        Me.chkUkDict.Location = New System.Drawing.Point(123, 16)
        Me.chkUkDict.Name = "chkUkDict"
        Me.chkUkDict.Size = New System.Drawing.Size(84, 17)
        Me.chkUkDict.TabIndex = 35
        Me.chkUkDict.Text = "English(U&K) "
        Me.chkUkDict.UseVisualStyleBackColor = True
        '
        'chkUSDict
        '
        Me.chkUSDict.AutoSize = True
        Me.chkUSDict.Checked = True
        Me.chkUSDict.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUSDict.Location = New System.Drawing.Point(4, 16)
        Me.chkUSDict.Name = "chkUSDict"
        Me.chkUSDict.Size = New System.Drawing.Size(84, 17)
        Me.chkUSDict.TabIndex = 36
        Me.chkUSDict.Text = "&English(US) "
        Me.chkUSDict.UseVisualStyleBackColor = True
        '
        'btnSClose
        '
        Me.btnSClose.Location = New System.Drawing.Point(287, 273)
        Me.btnSClose.Name = "btnSClose"
        Me.btnSClose.Size = New System.Drawing.Size(75, 23)
        Me.btnSClose.TabIndex = 32
        Me.btnSClose.Text = "Close"
        Me.btnSClose.UseVisualStyleBackColor = True
        '
        'btnsSave
        '
        Me.btnsSave.Location = New System.Drawing.Point(210, 273)
        Me.btnsSave.Name = "btnsSave"
        Me.btnsSave.Size = New System.Drawing.Size(75, 23)
        Me.btnsSave.TabIndex = 31
        Me.btnsSave.Text = "Save"
        Me.btnsSave.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(19, 7)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(141, 15)
        Me.Label16.TabIndex = 28
        Me.Label16.Text = "Spell Checking Settings"
        '
        'chkSetDcDict
        '
        Me.chkSetDcDict.AutoSize = True
        Me.chkSetDcDict.Checked = True
        Me.chkSetDcDict.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSetDcDict.Location = New System.Drawing.Point(22, 201)
        Me.chkSetDcDict.Name = "chkSetDcDict"
        Me.chkSetDcDict.Size = New System.Drawing.Size(133, 17)
        Me.chkSetDcDict.TabIndex = 5
        Me.chkSetDcDict.Text = "Use Custom Dictionary"
        Me.chkSetDcDict.UseVisualStyleBackColor = True
        '
        'chkIgnorIAdd
        '
        Me.chkIgnorIAdd.AutoSize = True
        Me.chkIgnorIAdd.Checked = True
        Me.chkIgnorIAdd.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIgnorIAdd.Location = New System.Drawing.Point(22, 175)
        Me.chkIgnorIAdd.Name = "chkIgnorIAdd"
        Me.chkIgnorIAdd.Size = New System.Drawing.Size(147, 17)
        Me.chkIgnorIAdd.TabIndex = 4
        Me.chkIgnorIAdd.Text = "&Ignore Internet Addresses"
        Me.chkIgnorIAdd.UseVisualStyleBackColor = True
        '
        'chkIgnoreNo
        '
        Me.chkIgnoreNo.AutoSize = True
        Me.chkIgnoreNo.Checked = True
        Me.chkIgnoreNo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIgnoreNo.Location = New System.Drawing.Point(22, 149)
        Me.chkIgnoreNo.Name = "chkIgnoreNo"
        Me.chkIgnoreNo.Size = New System.Drawing.Size(154, 17)
        Me.chkIgnoreNo.TabIndex = 3
        Me.chkIgnoreNo.Text = "Ignore words with &Numbers"
        Me.chkIgnoreNo.UseVisualStyleBackColor = True
        '
        'chkIgnoreUCase
        '
        Me.chkIgnoreUCase.AutoSize = True
        Me.chkIgnoreUCase.Location = New System.Drawing.Point(22, 123)
        Me.chkIgnoreUCase.Name = "chkIgnoreUCase"
        Me.chkIgnoreUCase.Size = New System.Drawing.Size(166, 17)
        Me.chkIgnoreUCase.TabIndex = 2
        Me.chkIgnoreUCase.Text = "Ignore words in &UPPERCASE"
        Me.chkIgnoreUCase.UseVisualStyleBackColor = True
        '
        'chkSuggest
        '
        Me.chkSuggest.AutoSize = True
        Me.chkSuggest.Checked = True
        Me.chkSuggest.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSuggest.Location = New System.Drawing.Point(22, 97)
        Me.chkSuggest.Name = "chkSuggest"
        Me.chkSuggest.Size = New System.Drawing.Size(223, 17)
        Me.chkSuggest.TabIndex = 1
        Me.chkSuggest.Text = "&Suggest from Main and Custom Dictionary"
        Me.chkSuggest.UseVisualStyleBackColor = True
        '
        'chkCSType
        '
        Me.chkCSType.AutoSize = True
        Me.chkCSType.Checked = True
        Me.chkCSType.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCSType.Location = New System.Drawing.Point(22, 71)
        Me.chkCSType.Name = "chkCSType"
        Me.chkCSType.Size = New System.Drawing.Size(154, 17)
        Me.chkCSType.TabIndex = 0
        Me.chkCSType.Text = "&Check Spelling as you type"
        Me.chkCSType.UseVisualStyleBackColor = True
        '
        'pnlDData
        '
        Me.pnlDData.Controls.Add(Me.btnAddNew)
        Me.pnlDData.Controls.Add(Me.txtDPath)
        Me.pnlDData.Controls.Add(Me.btnBrows)
        Me.pnlDData.Location = New System.Drawing.Point(30, 213)
        Me.pnlDData.Name = "pnlDData"
        Me.pnlDData.Size = New System.Drawing.Size(337, 57)
        Me.pnlDData.TabIndex = 34
        '
        'btnAddNew
        '
        Me.btnAddNew.Location = New System.Drawing.Point(180, 32)
        Me.btnAddNew.Name = "btnAddNew"
        Me.btnAddNew.Size = New System.Drawing.Size(152, 23)
        Me.btnAddNew.TabIndex = 36
        Me.btnAddNew.Text = "Modify Custom Dictionary"
        Me.ToolTip1.SetToolTip(Me.btnAddNew, "Add, change, or remove words from custom dictionary")
        Me.btnAddNew.UseVisualStyleBackColor = True
        '
        'txtDPath
        '
        Me.txtDPath.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.txtDPath.Location = New System.Drawing.Point(8, 8)
        Me.txtDPath.Name = "txtDPath"
        Me.txtDPath.ReadOnly = True
        Me.txtDPath.Size = New System.Drawing.Size(324, 20)
        Me.txtDPath.TabIndex = 35
        '
        'btnBrows
        '
        Me.btnBrows.Location = New System.Drawing.Point(6, 31)
        Me.btnBrows.Name = "btnBrows"
        Me.btnBrows.Size = New System.Drawing.Size(55, 23)
        Me.btnBrows.TabIndex = 34
        Me.btnBrows.Text = "&Browse"
        Me.btnBrows.UseVisualStyleBackColor = True
        Me.btnBrows.Visible = False
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ClientSize = New System.Drawing.Size(383, 328)
        Me.Controls.Add(Me.tabSettings)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.ToolTip1.SetToolTip(Me, "    ")
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.pnlSchedule.ResumeLayout(False)
        Me.pnlSchedule.PerformLayout()
        CType(Me.UpDownNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.pnlGroup.ResumeLayout(False)
        Me.pnlGroup.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.tabSettings.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnlDData.ResumeLayout(False)
        Me.pnlDData.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents btnlClose As System.Windows.Forms.Button
    Friend WithEvents btnLSave As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkIncoming As System.Windows.Forms.CheckBox
    Friend WithEvents chkSent As System.Windows.Forms.CheckBox
    Friend WithEvents pnlSchedule As System.Windows.Forms.Panel
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents UpDownNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents rdoFileSize As System.Windows.Forms.RadioButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents rdoMonthly As System.Windows.Forms.RadioButton
    Friend WithEvents rdoWeekly As System.Windows.Forms.RadioButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtBrowse As System.Windows.Forms.TextBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents pnlGroup As System.Windows.Forms.Panel
    Friend WithEvents txtGroup As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboGroup As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lvAssignList As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvUsers As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents btnSoundFile As System.Windows.Forms.Button
    Friend WithEvents txtSoundFile As System.Windows.Forms.TextBox
    Friend WithEvents chkSound As System.Windows.Forms.CheckBox
    Friend WithEvents cboFontName As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents chkStartMin As System.Windows.Forms.CheckBox
    Friend WithEvents txtDisplayname As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents chkLog As System.Windows.Forms.CheckBox
    Friend WithEvents chkPopup As System.Windows.Forms.CheckBox
    Friend WithEvents chkMinOnExit As System.Windows.Forms.CheckBox
    Friend WithEvents chkRecMsg As System.Windows.Forms.CheckBox
    Friend WithEvents cboFontSize As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboCloseSetting As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tabSettings As System.Windows.Forms.TabControl
    Friend WithEvents chkSetRecMsgStyle As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents btnResetPort As System.Windows.Forms.Button
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btnNClose As System.Windows.Forms.Button
    Friend WithEvents btnNSave As System.Windows.Forms.Button
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents chkIgnorIAdd As System.Windows.Forms.CheckBox
    Friend WithEvents chkIgnoreNo As System.Windows.Forms.CheckBox
    Friend WithEvents chkIgnoreUCase As System.Windows.Forms.CheckBox
    Friend WithEvents chkSuggest As System.Windows.Forms.CheckBox
    Friend WithEvents chkCSType As System.Windows.Forms.CheckBox
    Friend WithEvents chkSetDcDict As System.Windows.Forms.CheckBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnSClose As System.Windows.Forms.Button
    Friend WithEvents btnsSave As System.Windows.Forms.Button
    Friend WithEvents pnlDData As System.Windows.Forms.Panel
    Friend WithEvents btnAddNew As System.Windows.Forms.Button
    Friend WithEvents txtDPath As System.Windows.Forms.TextBox
    Friend WithEvents btnBrows As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkUkDict As System.Windows.Forms.CheckBox
    Friend WithEvents chkUSDict As System.Windows.Forms.CheckBox
    Friend WithEvents chkSpanDict As System.Windows.Forms.CheckBox
End Class
