<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMulti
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
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSAUsers = New System.Windows.Forms.Button
        Me.lvGroups = New System.Windows.Forms.ListView
        Me.lvUsers = New System.Windows.Forms.ListView
        Me.btnDSAUsers = New System.Windows.Forms.Button
        Me.btnDSAGroups = New System.Windows.Forms.Button
        Me.btnSAGroups = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(107, 220)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(45, 21)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "&Close"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSAUsers
        '
        Me.btnSAUsers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSAUsers.Location = New System.Drawing.Point(1, 207)
        Me.btnSAUsers.Name = "btnSAUsers"
        Me.btnSAUsers.Size = New System.Drawing.Size(102, 21)
        Me.btnSAUsers.TabIndex = 3
        Me.btnSAUsers.Text = "&Select All Users"
        Me.btnSAUsers.UseVisualStyleBackColor = True
        '
        'lvGroups
        '
        Me.lvGroups.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lvGroups.BackColor = System.Drawing.Color.White
        Me.lvGroups.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvGroups.CheckBoxes = True
        Me.lvGroups.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvGroups.HideSelection = False
        Me.lvGroups.Location = New System.Drawing.Point(135, 22)
        Me.lvGroups.Name = "lvGroups"
        Me.lvGroups.Size = New System.Drawing.Size(127, 180)
        Me.lvGroups.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvGroups.TabIndex = 2
        Me.lvGroups.UseCompatibleStateImageBehavior = False
        Me.lvGroups.View = System.Windows.Forms.View.List
        '
        'lvUsers
        '
        Me.lvUsers.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lvUsers.BackColor = System.Drawing.Color.White
        Me.lvUsers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvUsers.CheckBoxes = True
        Me.lvUsers.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvUsers.HideSelection = False
        Me.lvUsers.Location = New System.Drawing.Point(1, 22)
        Me.lvUsers.Name = "lvUsers"
        Me.lvUsers.Size = New System.Drawing.Size(128, 180)
        Me.lvUsers.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvUsers.TabIndex = 1
        Me.lvUsers.UseCompatibleStateImageBehavior = False
        Me.lvUsers.View = System.Windows.Forms.View.List
        '
        'btnDSAUsers
        '
        Me.btnDSAUsers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDSAUsers.Location = New System.Drawing.Point(1, 234)
        Me.btnDSAUsers.Name = "btnDSAUsers"
        Me.btnDSAUsers.Size = New System.Drawing.Size(102, 21)
        Me.btnDSAUsers.TabIndex = 4
        Me.btnDSAUsers.Text = "&Deselect All Users"
        Me.btnDSAUsers.UseVisualStyleBackColor = True
        '
        'btnDSAGroups
        '
        Me.btnDSAGroups.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDSAGroups.Location = New System.Drawing.Point(154, 234)
        Me.btnDSAGroups.Name = "btnDSAGroups"
        Me.btnDSAGroups.Size = New System.Drawing.Size(108, 21)
        Me.btnDSAGroups.TabIndex = 7
        Me.btnDSAGroups.Text = "Deselect &All Groups"
        Me.btnDSAGroups.UseVisualStyleBackColor = True
        '
        'btnSAGroups
        '
        Me.btnSAGroups.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSAGroups.Location = New System.Drawing.Point(154, 207)
        Me.btnSAGroups.Name = "btnSAGroups"
        Me.btnSAGroups.Size = New System.Drawing.Size(108, 21)
        Me.btnSAGroups.TabIndex = 6
        Me.btnSAGroups.Text = "Select All &Groups"
        Me.btnSAGroups.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(1, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 15)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Users"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(134, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 15)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Groups"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmMulti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ClientSize = New System.Drawing.Size(266, 256)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnDSAGroups)
        Me.Controls.Add(Me.btnSAGroups)
        Me.Controls.Add(Me.btnDSAUsers)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSAUsers)
        Me.Controls.Add(Me.lvGroups)
        Me.Controls.Add(Me.lvUsers)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMulti"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Multi Select Users or Groups"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSAUsers As System.Windows.Forms.Button
    Friend WithEvents lvGroups As System.Windows.Forms.ListView
    Friend WithEvents lvUsers As System.Windows.Forms.ListView
    Friend WithEvents btnDSAUsers As System.Windows.Forms.Button
    Friend WithEvents btnDSAGroups As System.Windows.Forms.Button
    Friend WithEvents btnSAGroups As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
