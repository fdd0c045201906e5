<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegistration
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegistration))
        Me.Label1 = New System.Windows.Forms.Label
        Me.ProgPeriod = New System.Windows.Forms.ProgressBar
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnTrial = New System.Windows.Forms.Button
        Me.btnPurchase = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnManual = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(477, 35)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "You are using an evaluation copy of PcMessenger. To continue using this software " & _
            "after the evaluation period, press 'Purchase License' below."
        '
        'ProgPeriod
        '
        Me.ProgPeriod.Location = New System.Drawing.Point(157, 87)
        Me.ProgPeriod.Maximum = 30
        Me.ProgPeriod.Name = "ProgPeriod"
        Me.ProgPeriod.Size = New System.Drawing.Size(217, 23)
        Me.ProgPeriod.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgPeriod.TabIndex = 1
        Me.ProgPeriod.Value = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(96, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 23)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "0 days"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPeriod
        '
        Me.lblPeriod.Location = New System.Drawing.Point(66, 61)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(364, 23)
        Me.lblPeriod.TabIndex = 3
        Me.lblPeriod.Text = "Trial Period  29 day(s) left"
        Me.lblPeriod.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(381, 87)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 23)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "30 days"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnTrial
        '
        Me.btnTrial.BackColor = System.Drawing.Color.FromArgb(CType(CType(131, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.btnTrial.Location = New System.Drawing.Point(27, 143)
        Me.btnTrial.Name = "btnTrial"
        Me.btnTrial.Size = New System.Drawing.Size(92, 40)
        Me.btnTrial.TabIndex = 2
        Me.btnTrial.Text = "&Continue Trial Period"
        Me.btnTrial.UseVisualStyleBackColor = False
        '
        'btnPurchase
        '
        Me.btnPurchase.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(136, Byte), Integer))
        Me.btnPurchase.Location = New System.Drawing.Point(144, 143)
        Me.btnPurchase.Name = "btnPurchase"
        Me.btnPurchase.Size = New System.Drawing.Size(92, 40)
        Me.btnPurchase.TabIndex = 3
        Me.btnPurchase.Text = "&Purchase License"
        Me.btnPurchase.UseVisualStyleBackColor = False
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(132, Byte), Integer), CType(CType(137, Byte), Integer))
        Me.btnExit.Location = New System.Drawing.Point(377, 143)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(92, 40)
        Me.btnExit.TabIndex = 5
        Me.btnExit.Text = "&Exit PcMessenger"
        Me.btnExit.UseVisualStyleBackColor = False
        '
        'btnManual
        '
        Me.btnManual.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(136, Byte), Integer))
        Me.btnManual.Location = New System.Drawing.Point(264, 143)
        Me.btnManual.Name = "btnManual"
        Me.btnManual.Size = New System.Drawing.Size(92, 40)
        Me.btnManual.TabIndex = 4
        Me.btnManual.Text = "&Activate PcMessenger"
        Me.btnManual.UseVisualStyleBackColor = False
        '
        'frmRegistration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(499, 205)
        Me.Controls.Add(Me.btnManual)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnPurchase)
        Me.Controls.Add(Me.btnTrial)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblPeriod)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ProgPeriod)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegistration"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PcMessenger Registration Reminder"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ProgPeriod As System.Windows.Forms.ProgressBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnTrial As System.Windows.Forms.Button
    Friend WithEvents btnPurchase As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnManual As System.Windows.Forms.Button
End Class
