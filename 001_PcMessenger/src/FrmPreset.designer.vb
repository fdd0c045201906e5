<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPreset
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPreset))
        Me.dgPreset = New System.Windows.Forms.DataGridView
        Me.grpRtf = New System.Windows.Forms.GroupBox
        Me.TsFormat = New System.Windows.Forms.ToolStrip
        Me.tscboFont = New System.Windows.Forms.ToolStripComboBox
        Me.tscboSize = New System.Windows.Forms.ToolStripComboBox
        Me.tsbtnBold = New System.Windows.Forms.ToolStripButton
        Me.tsbtnItalic = New System.Windows.Forms.ToolStripButton
        Me.tsbtnColor = New System.Windows.Forms.ToolStripButton
        Me.tsbtnRedo = New System.Windows.Forms.ToolStripButton
        Me.tsbtnUndo = New System.Windows.Forms.ToolStripButton
        Me.btnEmoticon = New System.Windows.Forms.ToolStripButton
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.rtfPresetMsg = New System.Windows.Forms.RichTextBox
        Me.TsFunctions = New System.Windows.Forms.ToolStrip
        Me.tsBtnAdd = New System.Windows.Forms.ToolStripButton
        Me.tsBtnEdit = New System.Windows.Forms.ToolStripButton
        Me.tsBtnDelete = New System.Windows.Forms.ToolStripButton
        Me.tsBtnEscape = New System.Windows.Forms.ToolStripButton
        Me.lblPreset = New System.Windows.Forms.Label
        CType(Me.dgPreset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRtf.SuspendLayout()
        Me.TsFormat.SuspendLayout()
        Me.TsFunctions.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgPreset
        '
        Me.dgPreset.AllowUserToAddRows = False
        Me.dgPreset.AllowUserToDeleteRows = False
        Me.dgPreset.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgPreset.BackgroundColor = System.Drawing.Color.White
        Me.dgPreset.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgPreset.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgPreset.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgPreset.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgPreset.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgPreset.Location = New System.Drawing.Point(0, 56)
        Me.dgPreset.MultiSelect = False
        Me.dgPreset.Name = "dgPreset"
        Me.dgPreset.ReadOnly = True
        Me.dgPreset.RowHeadersVisible = False
        Me.dgPreset.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgPreset.RowTemplate.ReadOnly = True
        Me.dgPreset.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgPreset.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgPreset.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgPreset.Size = New System.Drawing.Size(291, 208)
        Me.dgPreset.TabIndex = 0
        '
        'grpRtf
        '
        Me.grpRtf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpRtf.Controls.Add(Me.TsFormat)
        Me.grpRtf.Controls.Add(Me.cmdCancel)
        Me.grpRtf.Controls.Add(Me.cmdSave)
        Me.grpRtf.Controls.Add(Me.rtfPresetMsg)
        Me.grpRtf.Location = New System.Drawing.Point(0, 265)
        Me.grpRtf.Name = "grpRtf"
        Me.grpRtf.Size = New System.Drawing.Size(291, 165)
        Me.grpRtf.TabIndex = 1
        Me.grpRtf.TabStop = False
        Me.grpRtf.Visible = False
        '
        'TsFormat
        '
        Me.TsFormat.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TsFormat.AutoSize = False
        Me.TsFormat.Dock = System.Windows.Forms.DockStyle.None
        Me.TsFormat.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TsFormat.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscboFont, Me.tscboSize, Me.tsbtnBold, Me.tsbtnItalic, Me.tsbtnColor, Me.tsbtnRedo, Me.tsbtnUndo, Me.btnEmoticon})
        Me.TsFormat.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.TsFormat.Location = New System.Drawing.Point(0, 0)
        Me.TsFormat.Name = "TsFormat"
        Me.TsFormat.Size = New System.Drawing.Size(291, 28)
        Me.TsFormat.Stretch = True
        Me.TsFormat.TabIndex = 34
        '
        'tscboFont
        '
        Me.tscboFont.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.tscboFont.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.tscboFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscboFont.Name = "tscboFont"
        Me.tscboFont.Size = New System.Drawing.Size(112, 28)
        '
        'tscboSize
        '
        Me.tscboSize.AutoSize = False
        Me.tscboSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscboSize.Items.AddRange(New Object() {"8 ", "9", "10", "11", "12", "14", "16", "18", "20", "22", "24", "26", "28", "36", "48"})
        Me.tscboSize.Name = "tscboSize"
        Me.tscboSize.Size = New System.Drawing.Size(35, 21)
        '
        'tsbtnBold
        '
        Me.tsbtnBold.CheckOnClick = True
        Me.tsbtnBold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnBold.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbtnBold.Image = CType(resources.GetObject("tsbtnBold.Image"), System.Drawing.Image)
        Me.tsbtnBold.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnBold.Name = "tsbtnBold"
        Me.tsbtnBold.Size = New System.Drawing.Size(23, 25)
        Me.tsbtnBold.Text = "B"
        Me.tsbtnBold.ToolTipText = "Bold"
        '
        'tsbtnItalic
        '
        Me.tsbtnItalic.CheckOnClick = True
        Me.tsbtnItalic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnItalic.Font = New System.Drawing.Font("Verdana", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbtnItalic.Image = CType(resources.GetObject("tsbtnItalic.Image"), System.Drawing.Image)
        Me.tsbtnItalic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnItalic.Name = "tsbtnItalic"
        Me.tsbtnItalic.Size = New System.Drawing.Size(23, 25)
        Me.tsbtnItalic.Text = "I"
        Me.tsbtnItalic.ToolTipText = "Italic"
        '
        'tsbtnColor
        '
        Me.tsbtnColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbtnColor.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbtnColor.ForeColor = System.Drawing.Color.Red
        Me.tsbtnColor.Image = CType(resources.GetObject("tsbtnColor.Image"), System.Drawing.Image)
        Me.tsbtnColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnColor.Name = "tsbtnColor"
        Me.tsbtnColor.Size = New System.Drawing.Size(23, 25)
        Me.tsbtnColor.Text = "C"
        Me.tsbtnColor.ToolTipText = "Color"
        '
        'tsbtnRedo
        '
        Me.tsbtnRedo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnRedo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsbtnRedo.Image = CType(resources.GetObject("tsbtnRedo.Image"), System.Drawing.Image)
        Me.tsbtnRedo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnRedo.Name = "tsbtnRedo"
        Me.tsbtnRedo.Size = New System.Drawing.Size(23, 25)
        Me.tsbtnRedo.Text = "&Redo"
        Me.tsbtnRedo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsbtnUndo
        '
        Me.tsbtnUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnUndo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsbtnUndo.Image = CType(resources.GetObject("tsbtnUndo.Image"), System.Drawing.Image)
        Me.tsbtnUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnUndo.Name = "tsbtnUndo"
        Me.tsbtnUndo.Size = New System.Drawing.Size(23, 25)
        Me.tsbtnUndo.Text = "&Undo"
        Me.tsbtnUndo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnEmoticon
        '
        Me.btnEmoticon.AutoSize = False
        Me.btnEmoticon.CheckOnClick = True
        Me.btnEmoticon.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEmoticon.Image = CType(resources.GetObject("btnEmoticon.Image"), System.Drawing.Image)
        Me.btnEmoticon.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnEmoticon.ImageTransparentColor = System.Drawing.SystemColors.ButtonFace
        Me.btnEmoticon.Name = "btnEmoticon"
        Me.btnEmoticon.Size = New System.Drawing.Size(23, 21)
        Me.btnEmoticon.Text = "Emotion"
        '
        'cmdCancel
        '
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdCancel.Location = New System.Drawing.Point(217, 137)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 22
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdSave
        '
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSave.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdSave.Location = New System.Drawing.Point(136, 137)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 23)
        Me.cmdSave.TabIndex = 21
        Me.cmdSave.Text = "&Save"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'rtfPresetMsg
        '
        Me.rtfPresetMsg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtfPresetMsg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtfPresetMsg.Location = New System.Drawing.Point(0, 28)
        Me.rtfPresetMsg.Name = "rtfPresetMsg"
        Me.rtfPresetMsg.Size = New System.Drawing.Size(291, 105)
        Me.rtfPresetMsg.TabIndex = 20
        Me.rtfPresetMsg.Text = ""
        '
        'TsFunctions
        '
        Me.TsFunctions.AutoSize = False
        Me.TsFunctions.Dock = System.Windows.Forms.DockStyle.None
        Me.TsFunctions.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TsFunctions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsBtnAdd, Me.tsBtnEdit, Me.tsBtnDelete, Me.tsBtnEscape})
        Me.TsFunctions.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.TsFunctions.Location = New System.Drawing.Point(0, 0)
        Me.TsFunctions.Name = "TsFunctions"
        Me.TsFunctions.Size = New System.Drawing.Size(292, 37)
        Me.TsFunctions.Stretch = True
        Me.TsFunctions.TabIndex = 35
        '
        'tsBtnAdd
        '
        Me.tsBtnAdd.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsBtnAdd.Image = CType(resources.GetObject("tsBtnAdd.Image"), System.Drawing.Image)
        Me.tsBtnAdd.ImageTransparentColor = System.Drawing.Color.Silver
        Me.tsBtnAdd.Name = "tsBtnAdd"
        Me.tsBtnAdd.Size = New System.Drawing.Size(33, 34)
        Me.tsBtnAdd.Text = "Add"
        Me.tsBtnAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsBtnAdd.ToolTipText = "Add(+)"
        '
        'tsBtnEdit
        '
        Me.tsBtnEdit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsBtnEdit.Image = CType(resources.GetObject("tsBtnEdit.Image"), System.Drawing.Image)
        Me.tsBtnEdit.ImageTransparentColor = System.Drawing.Color.White
        Me.tsBtnEdit.Name = "tsBtnEdit"
        Me.tsBtnEdit.Size = New System.Drawing.Size(31, 34)
        Me.tsBtnEdit.Text = "Edit"
        Me.tsBtnEdit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsBtnEdit.ToolTipText = "Edit(Insert)"
        '
        'tsBtnDelete
        '
        Me.tsBtnDelete.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsBtnDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tsBtnDelete.Image = CType(resources.GetObject("tsBtnDelete.Image"), System.Drawing.Image)
        Me.tsBtnDelete.ImageTransparentColor = System.Drawing.Color.White
        Me.tsBtnDelete.Name = "tsBtnDelete"
        Me.tsBtnDelete.Size = New System.Drawing.Size(46, 34)
        Me.tsBtnDelete.Text = "Delete"
        Me.tsBtnDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsBtnDelete.ToolTipText = "Delete(Del or -)"
        '
        'tsBtnEscape
        '
        Me.tsBtnEscape.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsBtnEscape.Image = CType(resources.GetObject("tsBtnEscape.Image"), System.Drawing.Image)
        Me.tsBtnEscape.ImageTransparentColor = System.Drawing.Color.White
        Me.tsBtnEscape.Name = "tsBtnEscape"
        Me.tsBtnEscape.Size = New System.Drawing.Size(30, 34)
        Me.tsBtnEscape.Text = "Esc"
        Me.tsBtnEscape.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsBtnEscape.ToolTipText = "Esc(Esc)"
        '
        'lblPreset
        '
        Me.lblPreset.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPreset.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreset.Location = New System.Drawing.Point(0, 37)
        Me.lblPreset.Name = "lblPreset"
        Me.lblPreset.Size = New System.Drawing.Size(292, 17)
        Me.lblPreset.TabIndex = 36
        Me.lblPreset.Text = "Preset Message"
        Me.lblPreset.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmPreset
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ClientSize = New System.Drawing.Size(291, 431)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblPreset)
        Me.Controls.Add(Me.TsFunctions)
        Me.Controls.Add(Me.grpRtf)
        Me.Controls.Add(Me.dgPreset)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Name = "FrmPreset"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.dgPreset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRtf.ResumeLayout(False)
        Me.TsFormat.ResumeLayout(False)
        Me.TsFormat.PerformLayout()
        Me.TsFunctions.ResumeLayout(False)
        Me.TsFunctions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgPreset As System.Windows.Forms.DataGridView
    Friend WithEvents grpRtf As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents rtfPresetMsg As System.Windows.Forms.RichTextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents TsFormat As System.Windows.Forms.ToolStrip
    Friend WithEvents tscboFont As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscboSize As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tsbtnBold As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnItalic As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnColor As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnRedo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnUndo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEmoticon As System.Windows.Forms.ToolStripButton
    Friend WithEvents TsFunctions As System.Windows.Forms.ToolStrip
    Friend WithEvents tsBtnAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnEscape As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblPreset As System.Windows.Forms.Label
End Class
