Partial Class frmPcMessenger
    Inherits System.Windows.Forms.Form

    Friend WithEvents tsBtnQuick As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents lvAttachment As System.Windows.Forms.ListView
    Friend WithEvents imgIcons As System.Windows.Forms.ImageList
    Friend WithEvents FileContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripmnuOpenfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripmnuSavefile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripmnuSaveAllfiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents gbDraft As System.Windows.Forms.GroupBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents dgDraft As System.Windows.Forms.DataGridView
    Friend WithEvents Message1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents User1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RMSG1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Attach1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RHost1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tsmEditQuick As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbtnBack As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsmPrv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMsgFrom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmPrevUnread As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFirst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbtnSend As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsbtnNext As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsbtnView As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmNext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNextFrom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNextUnread As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmLast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmDraft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmReceivedFrom As System.Windows.Forms.ToolStripMenuItem
End Class
