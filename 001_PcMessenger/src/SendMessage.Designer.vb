<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SendMessage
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

    Friend WithEvents TsMessage As System.Windows.Forms.ToolStrip
    Friend WithEvents tscboUsers As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TsbtnRecipients As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TsFormat As System.Windows.Forms.ToolStrip
    Friend WithEvents tscboFont As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscboSize As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tsbtnBold As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnItalic As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnColor As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnPreset As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnRedo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnUndo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtMessages As PolarSpellChecker.SpellCheckRichText
    Friend WithEvents lvGHidden As System.Windows.Forms.ListView
    Friend WithEvents lvUHidden As System.Windows.Forms.ListView
    Friend WithEvents tsbtnEmotion As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnSendFile As System.Windows.Forms.ToolStripButton

    Friend WithEvents tsbtnSpellCheck As System.Windows.Forms.ToolStripButton
    Friend WithEvents rdoMulti As System.Windows.Forms.RadioButton
    Friend WithEvents rdoUser As System.Windows.Forms.RadioButton
    Friend WithEvents rdoGroup As System.Windows.Forms.RadioButton
    Friend WithEvents lblGroup As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblMulti As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblUser As System.Windows.Forms.ToolStripButton
    Friend WithEvents FormatContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripmnuCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuSelectAll As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tsbtnSub2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnSub1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents imgIcons As System.Windows.Forms.ImageList
    Friend WithEvents tsbtnPicture As System.Windows.Forms.ToolStripButton
    Friend WithEvents FileContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripmnuAddfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripmnuRemovefile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lvAttachment As System.Windows.Forms.ListView
    Friend WithEvents tsbtnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents gbDraft As System.Windows.Forms.GroupBox
    Friend WithEvents dgDraft As System.Windows.Forms.DataGridView
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Message As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents User As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RMSG As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Attach As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RHost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RMark As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ChkSpellMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsbtnSend As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsmNewMsg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmDraft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SsSndMsg As System.Windows.Forms.StatusStrip
    Friend WithEvents sslblsndMsg As System.Windows.Forms.ToolStripStatusLabel

    Private _sReplyMachine As String
    Private _sOutgoingMessage As String
    Private ofrm As FrmPreset
    Private ofrmMulti As frmMulti
    Private ofrmSelected As frmSelected
    Private _sPath As String
    Private _sFilename As String
    Private _bSelected As Boolean
    Private _iFileCount As Integer
    Private _sAttachedPaths As String
    Private _DAttFile As String
    Private ilp As ImageListPopup
    Private strDDict As String
    Private blnBadWrd As Boolean
    Private strWord As String
    Private iWPos As Short
    Private blnUserFlag As Boolean
    Private _iFileSent As Integer
End Class
