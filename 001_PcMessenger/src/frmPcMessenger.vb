' Defines the designer half of the main messenger window: a constructor that builds the controls,
' a Dispose override that frees the designer's component container, and the WithEvents fields
' through which the toolbar, status strip, tray icon, context menus, list and message grid
' controls are reached. Beyond the designer region it declares a Win32 import for the Windows
' directory and private state shared by the partial class: three thread references, counters,
' close and restore flags, a dataset, saved window bounds and loop flags. Each of these starts at
' the value its declaration gives.
Imports System.Threading
Imports System.Net.Sockets
Imports System.Net.NetworkInformation
Imports eWebSDKLib
Imports System.Drawing.Printing
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.OleDb
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPcMessenger
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' VB runs the field initializers below after MyBase.New and before InitializeComponent. The
    ''' dataset, the flags and the window state therefore already hold their values when the
    ''' controls are built.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True on an explicit Dispose call and False during finalization. Only the
        ' first case may touch other managed objects such as the component container.
        If disposing Then
            ' components stays Nothing if the designer never created a container, so this check
            ' avoids a null dereference.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths and releases the form's window handle and child
        ' controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets handlers bind to them with Handles clauses. Assigning a
    ''' different object to one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsBtnReply As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnFind As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnOptions As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents lvConnected As System.Windows.Forms.ListView
    Friend WithEvents lblChat As System.Windows.Forms.Label
    Friend WithEvents ssMain As System.Windows.Forms.StatusStrip
    Friend WithEvents toolStrpHelpLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents toolStrpCurrentStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents toolStrpUser As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents toolStrpDate As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents toolStrpTime As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lstConnected As System.Windows.Forms.ListBox
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents NotIconMessenger As System.Windows.Forms.NotifyIcon
    Friend WithEvents tsBtnRestore As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbtnConference As System.Windows.Forms.ToolStripButton
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Help As System.Windows.Forms.HelpProvider
    Friend WithEvents NotFyContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnShowUser As System.Windows.Forms.Button
    Friend WithEvents dgMessages As System.Windows.Forms.DataGridView
    Friend WithEvents rtfGrdMsg As System.Windows.Forms.RichTextBox
    Friend WithEvents spltMain As System.Windows.Forms.SplitContainer
    Friend WithEvents FormatContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripmnuSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmSentTo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmDrafts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbtnDelete As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsbtnDelCurrrent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbtnDelReceived As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbtnDelSent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbtnDelDraft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbtnDelAll As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These are eight text-column fields. Their left-to-right order in a grid comes from the order
    ''' in which they are added to its Columns collection, not from the order declared here.
    ''' </summary>
    Friend WithEvents User As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Message As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DateAndTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RHost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RMSG As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RMark As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Attach As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MType As System.Windows.Forms.DataGridViewTextBoxColumn

#End Region

#Region " Get Windows Directory "
    ''' <summary>
    ''' The Alias selects the ANSI entry point, so the String buffer is marshalled as an ANSI
    ''' character buffer. nSize tells the call how many characters that buffer holds.
    ''' </summary>
    Private Declare Function GetWindowsDirectory Lib "kernel32.dll" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Long) As Long
#End Region

    ''' <summary>
    ''' Kept as fields so every member of the partial class shares the same three thread references.
    ''' Each is Nothing until assigned.
    ''' </summary>
    Private _UdpListenThread As Thread
    Private _TCPListenThread As Thread
    Private _TCPFileListenThread As Thread

    Private _iTotUnread As Integer

    ''' <summary>
    ''' _bTaskClose is set to False explicitly. _bRestore gets the same value from the Boolean
    ''' default, just as _iTotUnread starts at zero from the Integer default.
    ''' </summary>
    Private _bTaskClose As Boolean = False
    Private _bRestore As Boolean

    ''' <summary>
    ''' This is Nothing until some member assigns it.
    ''' </summary>
    Private _sSentRec As String

    ''' <summary>
    ''' It is created with the form, before the constructor body, so it is never Nothing here. Its
    ''' DataSetName is "DelMessage".
    ''' </summary>
    Dim dsDelMessage As New DataSet("DelMessage")
    ''' <summary>
    ''' Unlike _iTotUnread, this counter starts at 1. It is also a 64-bit Long, while _iTotUnread is
    ''' a 32-bit Integer.
    ''' </summary>
    Dim _iTotUser As Long = 1

    ''' <summary>
    ''' These four integers hold a left, top, width and height as one set. They sit alongside the
    ''' FormWindowState field, which starts as Normal.
    ''' </summary>
    Private m_normalLeft As Integer
    Private m_normalTop As Integer
    Private m_normalWidth As Integer
    Private m_normalHeight As Integer
    Private m_windowState As FormWindowState = FormWindowState.Normal

    ''' <summary>
    ''' All three flags start False: the first two by their initializers, and bComplete by the
    ''' Boolean default.
    ''' </summary>
    Dim flgView As Boolean = False
    Dim bLoop As Boolean = False
    Dim bComplete As Boolean

End Class
