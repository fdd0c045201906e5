<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicense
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLicense))
        Me.gpboxLicense = New System.Windows.Forms.GroupBox
        Me.lblSerial = New System.Windows.Forms.Label
        Me.txtSerialNumber = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnPurchase = New System.Windows.Forms.Button
        Me.btnUpgrade = New System.Windows.Forms.Button
        Me.btnActive = New System.Windows.Forms.Button
        Me.gpboxLicense.SuspendLayout()
        Me.SuspendLayout()
        '
        'gpboxLicense
        '
        Me.gpboxLicense.Controls.Add(Me.lblSerial)
        Me.gpboxLicense.Controls.Add(Me.txtSerialNumber)
        Me.gpboxLicense.Controls.Add(Me.Label1)
        Me.gpboxLicense.Location = New System.Drawing.Point(12, 5)
        Me.gpboxLicense.Name = "gpboxLicense"
        Me.gpboxLicense.Size = New System.Drawing.Size(409, 73)
        Me.gpboxLicense.TabIndex = 0
        Me.gpboxLicense.TabStop = False
        Me.gpboxLicense.Text = "License Information"
        '
        'lblSerial
        '
        Me.lblSerial.AutoSize = True
        Me.lblSerial.BackColor = System.Drawing.Color.Transparent
        Me.lblSerial.Location = New System.Drawing.Point(106, 20)
        Me.lblSerial.Name = "lblSerial"
        Me.lblSerial.Size = New System.Drawing.Size(142, 13)
        Me.lblSerial.TabIndex = 2
        Me.lblSerial.Text = "This is 30 - days trial version."
        '
        'txtSerialNumber
        '
        Me.txtSerialNumber.Location = New System.Drawing.Point(107, 43)
        Me.txtSerialNumber.Name = "txtSerialNumber"
        Me.txtSerialNumber.Size = New System.Drawing.Size(290, 20)
        Me.txtSerialNumber.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Serial Number  :"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(362, 87)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(59, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnPurchase
        '
        Me.btnPurchase.BackColor = System.Drawing.SystemColors.Control
        Me.btnPurchase.Location = New System.Drawing.Point(12, 87)
        Me.btnPurchase.Name = "btnPurchase"
        Me.btnPurchase.Size = New System.Drawing.Size(103, 23)
        Me.btnPurchase.TabIndex = 5
        Me.btnPurchase.Text = "&Purchase License"
        Me.btnPurchase.UseVisualStyleBackColor = True
        '
        'btnUpgrade
        '
        Me.btnUpgrade.BackColor = System.Drawing.SystemColors.Control
        Me.btnUpgrade.Location = New System.Drawing.Point(121, 87)
        Me.btnUpgrade.Name = "btnUpgrade"
        Me.btnUpgrade.Size = New System.Drawing.Size(103, 23)
        Me.btnUpgrade.TabIndex = 6
        Me.btnUpgrade.Text = "&Upgrade License"
        Me.btnUpgrade.UseVisualStyleBackColor = True
        '
        'btnActive
        '
        Me.btnActive.BackColor = System.Drawing.SystemColors.Control
        Me.btnActive.Location = New System.Drawing.Point(121, 87)
        Me.btnActive.Name = "btnActive"
        Me.btnActive.Size = New System.Drawing.Size(103, 23)
        Me.btnActive.TabIndex = 7
        Me.btnActive.Text = "&Activate License"
        Me.btnActive.UseVisualStyleBackColor = True
        '
        'frmLicense
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(431, 122)
        Me.Controls.Add(Me.btnActive)
        Me.Controls.Add(Me.btnUpgrade)
        Me.Controls.Add(Me.btnPurchase)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.gpboxLicense)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLicense"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PcMessenger License Information"
        Me.gpboxLicense.ResumeLayout(False)
        Me.gpboxLicense.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gpboxLicense As System.Windows.Forms.GroupBox
    Friend WithEvents txtSerialNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnPurchase As System.Windows.Forms.Button
    Friend WithEvents btnUpgrade As System.Windows.Forms.Button
    Friend WithEvents lblSerial As System.Windows.Forms.Label
    Friend WithEvents btnActive As System.Windows.Forms.Button
End Class
