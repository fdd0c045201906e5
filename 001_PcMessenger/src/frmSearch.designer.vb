<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearch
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
        Dim dataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim dataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearch))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtFrom = New System.Windows.Forms.TextBox
        Me.txtTo = New System.Windows.Forms.TextBox
        Me.txtMessage = New System.Windows.Forms.TextBox
        Me.btnSearch = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.chkReceive = New System.Windows.Forms.CheckBox
        Me.chkSent = New System.Windows.Forms.CheckBox
        Me.chkDtRange = New System.Windows.Forms.CheckBox
        Me.dtpTo = New System.Windows.Forms.DateTimePicker
        Me.dtpFrom = New System.Windows.Forms.DateTimePicker
        Me.dgMessages = New System.Windows.Forms.DataGridView
        Me.Attach = New System.Windows.Forms.DataGridViewImageColumn
        Me.From = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MsgTo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Message = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DateAndTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RMSG = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colFrom = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colTo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColMessage = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColDateTime = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColStatus = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblMsgFound = New System.Windows.Forms.Label
        Me.lblPrint = New System.Windows.Forms.Label
        Me.lblFound = New System.Windows.Forms.Label
        CType(Me.dgMessages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "From :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "To :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Message :"
        '
        'txtFrom
        '
        Me.txtFrom.Location = New System.Drawing.Point(83, 11)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(264, 20)
        Me.txtFrom.TabIndex = 1
        '
        'txtTo
        '
        Me.txtTo.Location = New System.Drawing.Point(83, 37)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(264, 20)
        Me.txtTo.TabIndex = 2
        '
        'txtMessage
        '
        Me.txtMessage.Location = New System.Drawing.Point(83, 63)
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(264, 20)
        Me.txtMessage.TabIndex = 3
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(375, 12)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 25)
        Me.btnSearch.TabIndex = 9
        Me.btnSearch.Text = "&Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(375, 45)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 25)
        Me.btnClose.TabIndex = 10
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label4.Location = New System.Drawing.Point(12, 95)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(106, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Message Range :"
        '
        'chkReceive
        '
        Me.chkReceive.AutoSize = True
        Me.chkReceive.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkReceive.Location = New System.Drawing.Point(12, 111)
        Me.chkReceive.Name = "chkReceive"
        Me.chkReceive.Size = New System.Drawing.Size(140, 17)
        Me.chkReceive.TabIndex = 4
        Me.chkReceive.Text = "Received Messages"
        Me.chkReceive.UseVisualStyleBackColor = True
        '
        'chkSent
        '
        Me.chkSent.AutoSize = True
        Me.chkSent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSent.Location = New System.Drawing.Point(12, 137)
        Me.chkSent.Name = "chkSent"
        Me.chkSent.Size = New System.Drawing.Size(112, 17)
        Me.chkSent.TabIndex = 5
        Me.chkSent.Text = "Sent Messages"
        Me.chkSent.UseVisualStyleBackColor = True
        '
        'chkDtRange
        '
        Me.chkDtRange.AutoSize = True
        Me.chkDtRange.Location = New System.Drawing.Point(218, 163)
        Me.chkDtRange.Name = "chkDtRange"
        Me.chkDtRange.Size = New System.Drawing.Size(84, 17)
        Me.chkDtRange.TabIndex = 8
        Me.chkDtRange.Text = "Date Range"
        Me.chkDtRange.UseVisualStyleBackColor = True
        '
        'dtpTo
        '
        Me.dtpTo.CustomFormat = "MM/dd/yyyy"
        Me.dtpTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTo.Location = New System.Drawing.Point(218, 134)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.Size = New System.Drawing.Size(129, 20)
        Me.dtpTo.TabIndex = 7
        '
        'dtpFrom
        '
        Me.dtpFrom.CustomFormat = "MM/dd/yyyy"
        Me.dtpFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpFrom.Location = New System.Drawing.Point(218, 108)
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.Size = New System.Drawing.Size(129, 20)
        Me.dtpFrom.TabIndex = 6
        '
        'dgMessages
        '
        Me.dgMessages.AllowUserToAddRows = False
        Me.dgMessages.AllowUserToDeleteRows = False
        Me.dgMessages.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgMessages.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgMessages.BackgroundColor = System.Drawing.Color.White
        Me.dgMessages.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        dataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        dataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.ButtonFace
        dataGridViewCellStyle25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.WindowText
        dataGridViewCellStyle25.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgMessages.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle25
        Me.dgMessages.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgMessages.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Attach, Me.From, Me.MsgTo, Me.Message, Me.DateAndTime, Me.RMSG})
        dataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle27.BackColor = System.Drawing.SystemColors.Window
        dataGridViewCellStyle27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle27.ForeColor = System.Drawing.SystemColors.ControlText
        dataGridViewCellStyle27.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle27.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle27.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMessages.DefaultCellStyle = dataGridViewCellStyle27
        Me.dgMessages.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgMessages.GridColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.dgMessages.Location = New System.Drawing.Point(0, 216)
        Me.dgMessages.MultiSelect = False
        Me.dgMessages.Name = "dgMessages"
        Me.dgMessages.ReadOnly = True
        dataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle26.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dataGridViewCellStyle26.ForeColor = System.Drawing.SystemColors.WindowText
        dataGridViewCellStyle26.SelectionBackColor = System.Drawing.SystemColors.Highlight
        dataGridViewCellStyle26.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgMessages.RowHeadersDefaultCellStyle = dataGridViewCellStyle26
        Me.dgMessages.RowHeadersVisible = False
        Me.dgMessages.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgMessages.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgMessages.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMessages.Size = New System.Drawing.Size(604, 209)
        Me.dgMessages.TabIndex = 11
        '
        'Attach
        '
        Me.Attach.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Attach.DataPropertyName = "Attach"
        dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        dataGridViewCellStyle1.NullValue = Nothing
        Me.Attach.DefaultCellStyle = dataGridViewCellStyle1
        Me.Attach.FillWeight = 1.553818!
        Me.Attach.HeaderText = ""
        Me.Attach.MinimumWidth = 23
        Me.Attach.Name = "Attach"
        Me.Attach.ReadOnly = True
        Me.Attach.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Attach.Width = 23
        '
        'From
        '
        Me.From.DataPropertyName = "From"
        Me.From.FillWeight = 203.0457!
        Me.From.HeaderText = "From"
        Me.From.MinimumWidth = 90
        Me.From.Name = "From"
        Me.From.ReadOnly = True
        Me.From.Width = 90
        '
        'MsgTo
        '
        Me.MsgTo.DataPropertyName = "To"
        Me.MsgTo.FillWeight = 203.0!
        Me.MsgTo.HeaderText = "To"
        Me.MsgTo.MinimumWidth = 90
        Me.MsgTo.Name = "MsgTo"
        Me.MsgTo.ReadOnly = True
        Me.MsgTo.Width = 90
        '
        'Message
        '
        Me.Message.DataPropertyName = "Message"
        Me.Message.FillWeight = 71.39079!
        Me.Message.HeaderText = "Message"
        Me.Message.MinimumWidth = 235
        Me.Message.Name = "Message"
        Me.Message.ReadOnly = True
        Me.Message.Width = 235
        '
        'DateAndTime
        '
        Me.DateAndTime.DataPropertyName = "DateAndTime"
        dataGridViewCellStyle2.NullValue = Nothing
        Me.DateAndTime.DefaultCellStyle = dataGridViewCellStyle2
        Me.DateAndTime.FillWeight = 124.0097!
        Me.DateAndTime.HeaderText = "Date/Time"
        Me.DateAndTime.MinimumWidth = 125
        Me.DateAndTime.Name = "DateAndTime"
        Me.DateAndTime.ReadOnly = True
        Me.DateAndTime.Width = 139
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
        'colFrom
        '
        Me.colFrom.Name = "colFrom"
        '
        'colTo
        '
        Me.colTo.Name = "colTo"
        '
        'ColMessage
        '
        Me.ColMessage.Name = "ColMessage"
        '
        'ColDateTime
        '
        Me.ColDateTime.Name = "ColDateTime"
        '
        'ColStatus
        '
        Me.ColStatus.Name = "ColStatus"
        '
        'lblMsgFound
        '
        Me.lblMsgFound.AutoSize = True
        Me.lblMsgFound.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsgFound.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblMsgFound.Location = New System.Drawing.Point(6, 195)
        Me.lblMsgFound.Name = "lblMsgFound"
        Me.lblMsgFound.Size = New System.Drawing.Size(102, 13)
        Me.lblMsgFound.TabIndex = 16
        Me.lblMsgFound.Text = "Found Messages"
        '
        'lblPrint
        '
        Me.lblPrint.AutoSize = True
        Me.lblPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrint.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblPrint.Location = New System.Drawing.Point(179, 195)
        Me.lblPrint.Name = "lblPrint"
        Me.lblPrint.Size = New System.Drawing.Size(221, 13)
        Me.lblPrint.TabIndex = 17
        Me.lblPrint.Text = "Double Click or Alt-P to Preview/Print"
        '
        'lblFound
        '
        Me.lblFound.AutoSize = True
        Me.lblFound.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFound.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblFound.Location = New System.Drawing.Point(114, 195)
        Me.lblFound.Name = "lblFound"
        Me.lblFound.Size = New System.Drawing.Size(0, 13)
        Me.lblFound.TabIndex = 18
        '
        'frmSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(604, 437)
        Me.Controls.Add(Me.lblFound)
        Me.Controls.Add(Me.lblPrint)
        Me.Controls.Add(Me.lblMsgFound)
        Me.Controls.Add(Me.dgMessages)
        Me.Controls.Add(Me.chkDtRange)
        Me.Controls.Add(Me.dtpTo)
        Me.Controls.Add(Me.dtpFrom)
        Me.Controls.Add(Me.chkSent)
        Me.Controls.Add(Me.chkReceive)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.txtMessage)
        Me.Controls.Add(Me.txtTo)
        Me.Controls.Add(Me.txtFrom)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmSearch"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Search for Messages"
        CType(Me.dgMessages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFrom As System.Windows.Forms.TextBox
    Friend WithEvents txtTo As System.Windows.Forms.TextBox
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkReceive As System.Windows.Forms.CheckBox
    Friend WithEvents chkSent As System.Windows.Forms.CheckBox
    Friend WithEvents chkDtRange As System.Windows.Forms.CheckBox
    Friend WithEvents dtpTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents dgMessages As System.Windows.Forms.DataGridView
    Friend WithEvents colFrom As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColMessage As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColDateTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblMsgFound As System.Windows.Forms.Label
    Friend WithEvents lblPrint As System.Windows.Forms.Label
    Friend WithEvents Attach As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents From As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MsgTo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Message As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DateAndTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RMSG As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblFound As System.Windows.Forms.Label
End Class
