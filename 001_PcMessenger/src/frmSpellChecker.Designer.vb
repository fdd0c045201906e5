<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSpellChecker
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSpellChecker))
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnUndoLast = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lstSuggestions = New System.Windows.Forms.ListBox
        Me.txtChangeTo = New System.Windows.Forms.TextBox
        Me.btnAutoCurrect = New System.Windows.Forms.Button
        Me.btnSuggest = New System.Windows.Forms.Button
        Me.btnChangeAll = New System.Windows.Forms.Button
        Me.btnChange = New System.Windows.Forms.Button
        Me.btnIgnoreAll = New System.Windows.Forms.Button
        Me.btnIgnore = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.txtBadWord = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(300, 266)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnUndoLast
        '
        Me.btnUndoLast.Location = New System.Drawing.Point(222, 266)
        Me.btnUndoLast.Name = "btnUndoLast"
        Me.btnUndoLast.Size = New System.Drawing.Size(75, 23)
        Me.btnUndoLast.TabIndex = 12
        Me.btnUndoLast.Text = "Undo Last"
        Me.btnUndoLast.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lstSuggestions)
        Me.GroupBox1.Controls.Add(Me.txtChangeTo)
        Me.GroupBox1.Controls.Add(Me.btnAutoCurrect)
        Me.GroupBox1.Controls.Add(Me.btnSuggest)
        Me.GroupBox1.Controls.Add(Me.btnChangeAll)
        Me.GroupBox1.Controls.Add(Me.btnChange)
        Me.GroupBox1.Controls.Add(Me.btnIgnoreAll)
        Me.GroupBox1.Controls.Add(Me.btnIgnore)
        Me.GroupBox1.Controls.Add(Me.btnAdd)
        Me.GroupBox1.Controls.Add(Me.txtBadWord)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(378, 257)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(4, 59)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(368, 8)
        Me.GroupBox2.TabIndex = 27
        Me.GroupBox2.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Change To"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Misspelled Word"
        '
        'lstSuggestions
        '
        Me.lstSuggestions.FormattingEnabled = True
        Me.lstSuggestions.Location = New System.Drawing.Point(18, 122)
        Me.lstSuggestions.Name = "lstSuggestions"
        Me.lstSuggestions.Size = New System.Drawing.Size(191, 121)
        Me.lstSuggestions.TabIndex = 24
        '
        'txtChangeTo
        '
        Me.txtChangeTo.Location = New System.Drawing.Point(18, 92)
        Me.txtChangeTo.Name = "txtChangeTo"
        Me.txtChangeTo.Size = New System.Drawing.Size(191, 20)
        Me.txtChangeTo.TabIndex = 23
        '
        'btnAutoCurrect
        '
        Me.btnAutoCurrect.Location = New System.Drawing.Point(293, 209)
        Me.btnAutoCurrect.Name = "btnAutoCurrect"
        Me.btnAutoCurrect.Size = New System.Drawing.Size(75, 23)
        Me.btnAutoCurrect.TabIndex = 22
        Me.btnAutoCurrect.Text = "Auto Correct"
        Me.btnAutoCurrect.UseVisualStyleBackColor = True
        '
        'btnSuggest
        '
        Me.btnSuggest.Location = New System.Drawing.Point(215, 209)
        Me.btnSuggest.Name = "btnSuggest"
        Me.btnSuggest.Size = New System.Drawing.Size(75, 23)
        Me.btnSuggest.TabIndex = 21
        Me.btnSuggest.Text = "Suggest"
        Me.btnSuggest.UseVisualStyleBackColor = True
        '
        'btnChangeAll
        '
        Me.btnChangeAll.Location = New System.Drawing.Point(293, 169)
        Me.btnChangeAll.Name = "btnChangeAll"
        Me.btnChangeAll.Size = New System.Drawing.Size(75, 23)
        Me.btnChangeAll.TabIndex = 20
        Me.btnChangeAll.Text = "Change All"
        Me.btnChangeAll.UseVisualStyleBackColor = True
        '
        'btnChange
        '
        Me.btnChange.Location = New System.Drawing.Point(215, 169)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(75, 23)
        Me.btnChange.TabIndex = 19
        Me.btnChange.Text = "Change"
        Me.btnChange.UseVisualStyleBackColor = True
        '
        'btnIgnoreAll
        '
        Me.btnIgnoreAll.Location = New System.Drawing.Point(293, 127)
        Me.btnIgnoreAll.Name = "btnIgnoreAll"
        Me.btnIgnoreAll.Size = New System.Drawing.Size(75, 23)
        Me.btnIgnoreAll.TabIndex = 18
        Me.btnIgnoreAll.Text = "Ignore All"
        Me.btnIgnoreAll.UseVisualStyleBackColor = True
        '
        'btnIgnore
        '
        Me.btnIgnore.Location = New System.Drawing.Point(215, 127)
        Me.btnIgnore.Name = "btnIgnore"
        Me.btnIgnore.Size = New System.Drawing.Size(75, 23)
        Me.btnIgnore.TabIndex = 17
        Me.btnIgnore.Text = "Ignore"
        Me.btnIgnore.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(215, 32)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(123, 23)
        Me.btnAdd.TabIndex = 16
        Me.btnAdd.Text = "Add To Dictionary"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'txtBadWord
        '
        Me.txtBadWord.BackColor = System.Drawing.Color.White
        Me.txtBadWord.Location = New System.Drawing.Point(18, 33)
        Me.txtBadWord.Name = "txtBadWord"
        Me.txtBadWord.ReadOnly = True
        Me.txtBadWord.Size = New System.Drawing.Size(191, 20)
        Me.txtBadWord.TabIndex = 15
        '
        'frmSpellChecker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(392, 295)
        Me.AutoSize = True
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnUndoLast)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSpellChecker"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Spell Checker"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnUndoLast As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstSuggestions As System.Windows.Forms.ListBox
    Friend WithEvents txtChangeTo As System.Windows.Forms.TextBox
    Friend WithEvents btnAutoCurrect As System.Windows.Forms.Button
    Friend WithEvents btnSuggest As System.Windows.Forms.Button
    Friend WithEvents btnChangeAll As System.Windows.Forms.Button
    Friend WithEvents btnChange As System.Windows.Forms.Button
    Friend WithEvents btnIgnoreAll As System.Windows.Forms.Button
    Friend WithEvents btnIgnore As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents txtBadWord As System.Windows.Forms.TextBox
End Class
