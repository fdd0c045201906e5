<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Invite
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Invite))
        Me.lvConnected = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(0), System.Windows.Forms.ColumnHeader)
        Me.lvInvitation = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(0), System.Windows.Forms.ColumnHeader)
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.btnInvite = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lvConnected
        '
        Me.lvConnected.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lvConnected.BackColor = System.Drawing.Color.White
        Me.lvConnected.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvConnected.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvConnected.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvConnected.HideSelection = False
        Me.lvConnected.Location = New System.Drawing.Point(12, 43)
        Me.lvConnected.Name = "lvConnected"
        Me.lvConnected.Size = New System.Drawing.Size(140, 190)
        Me.lvConnected.TabIndex = 0
        Me.lvConnected.UseCompatibleStateImageBehavior = False
        Me.lvConnected.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Messenger List"
        Me.ColumnHeader1.Width = 138
        '
        'lvInvitation
        '
        Me.lvInvitation.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lvInvitation.BackColor = System.Drawing.Color.White
        Me.lvInvitation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvInvitation.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.lvInvitation.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvInvitation.HideSelection = False
        Me.lvInvitation.Location = New System.Drawing.Point(234, 43)
        Me.lvInvitation.Name = "lvInvitation"
        Me.lvInvitation.Size = New System.Drawing.Size(140, 190)
        Me.lvInvitation.TabIndex = 3
        Me.lvInvitation.UseCompatibleStateImageBehavior = False
        Me.lvInvitation.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Invitation List"
        Me.ColumnHeader2.Width = 138
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Location = New System.Drawing.Point(12, 242)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(59, 13)
        Me.lblMessage.TabIndex = 22
        Me.lblMessage.Text = "Message : "
        '
        'txtMessage
        '
        Me.txtMessage.Location = New System.Drawing.Point(77, 242)
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(297, 20)
        Me.txtMessage.TabIndex = 4
        Me.txtMessage.Text = "Join My Conference.."
        '
        'btnInvite
        '
        Me.btnInvite.Location = New System.Drawing.Point(222, 275)
        Me.btnInvite.Name = "btnInvite"
        Me.btnInvite.Size = New System.Drawing.Size(73, 21)
        Me.btnInvite.TabIndex = 5
        Me.btnInvite.Text = "&Invite"
        Me.btnInvite.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(301, 275)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(73, 21)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(155, 100)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(73, 25)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.Text = "&Add - >"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Location = New System.Drawing.Point(155, 144)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(73, 25)
        Me.btnRemove.TabIndex = 2
        Me.btnRemove.Text = "<-  &Remove"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(12, 10)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(362, 30)
        Me.lblInfo.TabIndex = 28
        Me.lblInfo.Text = "Select Contacts from the list on the left and click on ""Add"" to invite them in to" & _
            " conference."
        '
        'Invite
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ClientSize = New System.Drawing.Size(386, 304)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnInvite)
        Me.Controls.Add(Me.txtMessage)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.lvInvitation)
        Me.Controls.Add(Me.lvConnected)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Invite"
        Me.Text = "Invitation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvConnected As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvInvitation As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents btnInvite As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents lblInfo As System.Windows.Forms.Label
End Class
