' M2-M7, M18, M19 through the running main window, with messages sent as another host sends
' them, and the rules of the TCP receivers (UploadFile.ReceiveTCPMessage and ReceiveMesFile).
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

<Collection("Messenger")>
Public Class NetTests
    Implements IDisposable
    Private ReadOnly m As Messenger

    ''' <summary>
    ''' The test host's folder, which is Application.StartupPath here, has no icons\ beside it as
    ''' the program's has; the error box that the tray icon's change then shows is answered.
    ''' </summary>
    Private Shared bIconBoxAnswered As Boolean

    Public Sub New(ByVal m As Messenger)
        Me.m = m
        If bIconBoxAnswered Then Return
        bIconBoxAnswered = True
        m.OnUI(Function()
                   Dim answer As New Windows.Forms.Timer With {.Interval = 200}
                   AddHandler answer.Tick, Sub()
                                               For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
                                                   If Messenger.BoxText(f).Contains("icons") Then ClickBox(f, "OK")
                                               Next
                                           End Sub
                   answer.Start()
                   Return True
               End Function)
    End Sub

    ''' <summary>A message box a failed test leaves open would hold up the tests after it.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        m.OnUI(Function()
                   For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
                       If Messenger.BoxText(f).Length > 0 AndAlso Not ClickBox(f, "OK") Then ClickBox(f, "No")
                   Next
                   Return True
               End Function)
    End Sub

    Private Shared Function ClickBox(ByVal f As Form, ByVal sButton As String) As Boolean
        For Each c As Control In f.Controls
            If TypeOf c Is Button AndAlso c.Text.Replace("&", "") = sButton Then
                CType(c, Button).PerformClick()
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>Sends an "RM" datagram (a message) from another host and waits until it is stored.</summary>
    Private Sub Receive(ByVal sHost As String, ByVal sUser As String, ByVal sText As String, Optional ByVal sAttach As String = "")
        ' Messages are stamped to the second; apart by a second, they keep their order in the list.
        Thread.Sleep(1100)
        Dim rtf As String = "{\rtf1\ansi " & sText & "\par}"
        Messenger.SendUdp("RM", sHost, sUser, sText, rtf, DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss"), sAttach, "R")
        Assert.True(m.WaitFor(Function() Row(sText) IsNot Nothing), sText & " did not arrive")
    End Sub

    ' The stored row of sText, read on the main window's thread, which writes the table.
    Private Function Row(ByVal sText As String) As DataRow
        Return m.OnUI(Function() Udp.dsMessage.Tables(0).Select("Message = '" & sText & "'").FirstOrDefault())
    End Function

    ''' <summary>Shows the received message sText as a click on its row does.</summary>
    Private Sub Show(ByVal sText As String)
        ToReceived()
        m.OnUI(Function()
                   For Each r As DataGridViewRow In m.Main.dgMessages.Rows
                       If r.Cells("Message").Value = sText Then
                           m.Main.dgMessages.CurrentCell = r.Cells(0)
                           Messenger.CallPrivate(m.Main, "dgMessages_CellClick", m.Main.dgMessages, New DataGridViewCellEventArgs(0, r.Index))
                           Exit For
                       End If
                   Next
                   Return True
               End Function)
    End Sub

    ''' <summary>Switches to the Received folder as Alt+W does.</summary>
    Private Sub ToReceived()
        ' The message list is hidden, as the program starts.
        If Not m.OnUI(Function() m.Main.spltMain.IsSplitterFixed) Then m.OnUI(Function() Messenger.CallPrivate(m.Main, "tsbtnView_ButtonClick", Nothing, Nothing))
        For i As Integer = 1 To 3
            If m.OnUI(Function() m.Main.dgMessages.Columns("User").HeaderText) = "Received From" Then Exit Sub
            m.OnUI(Function() Messenger.CallPrivate(m.Main, "frmPcMessenger_KeyDown", m.Main, New KeyEventArgs(Keys.Alt Or Keys.W)))
        Next
    End Sub

    ''' <summary>Clicks the button named sButton on the delete question that the UI thread waits on.</summary>
    Private Sub Answer(ByVal sButton As String)
        Assert.True(m.WaitFor(Function()
                                  For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
                                      If Messenger.BoxText(f).Contains("Delete") AndAlso ClickBox(f, sButton) Then Return True
                                  Next
                                  Return False
                              End Function), "no message box to answer " & sButton)
    End Sub

    Private Function Unread() As Integer
        Return m.OnUI(Function() Udp.dsMessage.Tables(0).Select("RMark='0' and MType='R'").Length)
    End Function

    ' M2: the same name on two hosts is told apart by host.
    <Fact>
    Public Sub SameNameOnTwoHostsShowsNameAndHost()
        Messenger.SendUdp("LI", "10.77.9.21", "dave", "dave")
        Messenger.SendUdp("LI", "10.77.9.22", "dave", "dave")
        Assert.True(m.WaitFor(Function() m.Main.lvConnected.Items.ContainsKey("10.77.9.22")))
        Assert.Equal("dave[10.77.9.21]", m.OnUI(Function() m.Main.lvConnected.Items("10.77.9.21").Text))
        Assert.Equal("dave[10.77.9.22]", m.OnUI(Function() m.Main.lvConnected.Items("10.77.9.22").Text))
        Messenger.SendUdp("LO", "10.77.9.21", "dave", "dave")
        Messenger.SendUdp("LO", "10.77.9.22", "dave", "dave")
        Assert.True(m.WaitFor(Function() Not m.Main.lvConnected.Items.ContainsKey("10.77.9.22") And Not m.Main.lvConnected.Items.ContainsKey("10.77.9.21")))
    End Sub

    ' M3/M4: a message from another host is stored under Received, unread in the title, with its
    ' attachments listed when it is shown.
    <Fact>
    Public Sub MessageFromAnotherHostArrivesUnreadWithItsAttachments()
        Dim iBefore As Integer = Unread()
        Receive("10.77.9.31", "carol", "hello with files", "a.txt|b.txt")
        Assert.Equal("10.77.9.31", Row("hello with files")("RHost"))
        Assert.Equal(iBefore + 1, Unread())
        Assert.True(m.WaitFor(Function() m.Main.Text.Contains(", " & (iBefore + 1) & " unread]")), m.OnUI(Function() m.Main.Text))
        Show("hello with files")
        Assert.Equal("hello with files", m.OnUI(Function() m.Main.rtfGrdMsg.Text.Trim))
        Assert.Equal(2, m.OnUI(Function() m.Main.lvAttachment.Items.Count))
        Assert.Equal("1", Row("hello with files")("RMark"))
    End Sub

    ' M3: a message whose RTF is 56 KB or more travels over TCP 19001.
    <Fact>
    Public Sub LargeMessageArrivesOverTcp()
        UploadFile.sTcpRTFSnd = "{\rtf1\ansi " & New String("x"c, 60 * 1024) & "\par}"
        UploadFile.SendTCPMessage("10.77.9.32" & Udp.SPL & "erin" & Udp.SPL & DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss") & Udp.SPL & "" & Udp.SPL & "R" & Udp.SPL & "big picture", Udp._sLocalHost, "erin")
        Assert.True(m.WaitFor(Function() Row("big picture") IsNot Nothing))
        Assert.Equal("erin", Row("big picture")("User"))
        Assert.True(New FileInfo(XMLWriter._StartupPath & Row("big picture")("RMSG")).Length >= 60 * 1024)
    End Sub

    ' M3: an attachment travels over TCP 19064 into the Receive folder.
    <Fact>
    Public Sub AttachmentArrivesOverTcp()
        Dim sSrc As String = Path.GetTempFileName()
        File.WriteAllBytes(sSrc, Encoding.ASCII.GetBytes(New String("y"c, 200000)))
        UploadFile.SendMesFile(New String() {Udp._sLocalHost, sSrc, "erin", "net-attach.bin"})
        Dim sDest As String = XMLWriter._StartupPath & "\Receive\net-attach.bin"
        Assert.True(m.WaitFor(Function() File.Exists(sDest) AndAlso New FileInfo(sDest).Length = 200000))
    End Sub

    ' M5: first/last, the folders (Alt+W) and the message-list toggle.
    <Fact>
    Public Sub NavigationFoldersAndListToggle()
        Receive("10.77.9.33", "frank", "nav one")
        Receive("10.77.9.33", "frank", "nav two")
        ToReceived()
        ' First is the oldest message (others of the same second may stand beside it), last the newest.
        m.OnUI(Function() Messenger.CallPrivate(m.Main, "tsmFirst_Click", Nothing, Nothing))
        Assert.Equal(m.OnUI(Function() m.Main.dgMessages("DateAndTime", m.Main.dgMessages.Rows.Count - 1).Value), m.OnUI(Function() m.Main.dgMessages("DateAndTime", m.Main.dgMessages.CurrentRow.Index).Value))
        m.OnUI(Function() Messenger.CallPrivate(m.Main, "tsmLast_Click", Nothing, Nothing))
        Assert.Equal("nav two", m.OnUI(Function() m.Main.rtfGrdMsg.Text.Trim))
        For Each sHeader As String In New String() {"Sent To", "Draft(s)", "Received From"}
            m.OnUI(Function() Messenger.CallPrivate(m.Main, "frmPcMessenger_KeyDown", m.Main, New KeyEventArgs(Keys.Alt Or Keys.W)))
            Assert.Equal(sHeader, m.OnUI(Function() m.Main.dgMessages.Columns("User").HeaderText))
        Next
        Dim iDistance As Integer = m.OnUI(Function() m.Main.spltMain.SplitterDistance)
        m.OnUI(Function() Messenger.CallPrivate(m.Main, "tsbtnView_ButtonClick", Nothing, Nothing))
        Assert.NotEqual(iDistance, m.OnUI(Function() m.Main.spltMain.SplitterDistance))
        m.OnUI(Function() Messenger.CallPrivate(m.Main, "tsbtnView_ButtonClick", Nothing, Nothing))
        Assert.Equal(iDistance, m.OnUI(Function() m.Main.spltMain.SplitterDistance))
    End Sub

    ' M5: First and Last Message are off only while their own message is shown, so each works
    ' again once another row is shown.
    <Fact>
    Public Sub FirstAndLastMessageWorkAgainOnceAnotherRowIsShown()
        Receive("10.77.9.40", "olga", "ends one")
        Receive("10.77.9.40", "olga", "ends two")
        ToReceived()
        For i As Integer = 1 To 2
            Assert.True(m.OnUI(Function() m.Main.tsmFirst.Enabled))
            m.OnUI(Function() Messenger.CallPrivate(m.Main, "tsmFirst_Click", Nothing, Nothing))
            Assert.Equal(m.OnUI(Function() m.Main.dgMessages("DateAndTime", m.Main.dgMessages.Rows.Count - 1).Value), m.OnUI(Function() m.Main.dgMessages("DateAndTime", m.Main.dgMessages.CurrentRow.Index).Value))
            Show("ends one")
            Assert.True(m.OnUI(Function() m.Main.tsmLast.Enabled))
            m.OnUI(Function() Messenger.CallPrivate(m.Main, "tsmLast_Click", Nothing, Nothing))
            Assert.Equal("ends two", m.OnUI(Function() m.Main.rtfGrdMsg.Text.Trim))
            Show("ends one")
        Next
    End Sub

    ' M5: a double-click on the first column's header shows the next folder's messages, once,
    ' whether the runtime raises only MouseDoubleClick for it (Mono) or ColumnHeaderMouseDoubleClick
    ' as well (.NET).
    <Fact>
    Public Sub HeaderDoubleClickShowsTheNextFolderOnce()
        Receive("10.77.9.39", "nina", "header me")
        ToReceived()
        For Each sFolder As String In New String() {"S", "D"}
            m.OnUI(Function()
                       Dim g As DataGridView = m.Main.dgMessages
                       Dim r As Drawing.Rectangle = g.GetCellDisplayRectangle(0, -1, True)
                       Dim e As New MouseEventArgs(MouseButtons.Left, 2, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0)
                       Messenger.CallPrivate(g, "OnMouseDoubleClick", e)
                       If sFolder = "D" Then Messenger.CallPrivate(g, "OnColumnHeaderMouseDoubleClick", New DataGridViewCellMouseEventArgs(0, -1, e.X, e.Y, e))
                       Return True
                   End Function)
            Assert.Equal(If(sFolder = "S", "Sent To", "Draft(s)"), m.OnUI(Function() m.Main.dgMessages.Columns("User").HeaderText))
            Dim types As String() = m.OnUI(Function() (From row As DataGridViewRow In m.Main.dgMessages.Rows Select CStr(row.Cells("MType").Value)).ToArray())
            Assert.Equal(m.OnUI(Function() Enumerable.Repeat(sFolder, Udp.dsMessage.Tables(0).Select("MType='" & sFolder & "'").Length).ToArray()), types)
        Next
    End Sub

    ' M6: Quick reply sends the preset at once to the message's sender (here the own host).
    <Fact>
    Public Sub QuickReplyReachesTheSender()
        Receive(Udp._sLocalHost, Messenger.UserName, "quick me")
        Show("quick me")
        Dim preset As New ToolStripMenuItem("on my way") With {.Tag = "{\rtf1\ansi on my way\par}"}
        m.OnUI(Function() Messenger.CallPrivate(m.Main, "tsBtnQuick_DropDownItemClicked", m.Main.tsBtnQuick, New ToolStripItemClickedEventArgs(preset)))
        Assert.True(m.WaitFor(Function() Udp.dsMessage.Tables(0).Select("MType='R' and Message like '%on my way'").Length = 1))
        Assert.Contains("quick me", m.OnUI(Function() Udp.dsMessage.Tables(0).Select("MType='R' and Message like '%on my way'")(0)("Message")))
        Assert.Equal(1, m.OnUI(Function() Udp.dsMessage.Tables(0).Select("MType='S' and Message like '%on my way'").Length))
    End Sub

    ' M6: Reply opens Send Message for the message's sender.
    <Fact>
    Public Sub ReplyOpensSendMessageToTheSender()
        Receive(Udp._sLocalHost, Messenger.UserName, "reply me")
        Show("reply me")
        m.OnUI(Function()
                   m.Main.tsBtnReply.Checked = True
                   Return True
               End Function)
        Assert.True(m.WaitFor(Function() Application.OpenForms("SendMessage") IsNot Nothing))
        m.OnUI(Function()
                   Application.OpenForms("SendMessage").Dispose()
                   Return True
               End Function)
    End Sub

    ' M5: Back/Next, previous/next from the same sender and previous/next unread over three messages.
    <Fact>
    Public Sub BackNextSenderAndUnreadNavigation()
        Receive("10.77.9.37", "lena", "walk one")
        Receive("10.77.9.38", "mike", "walk two")
        Receive("10.77.9.37", "lena", "walk three")
        ToReceived()
        Dim walk = Function(sHandler As String) m.OnUI(Function()
                                                           Messenger.CallPrivate(m.Main, sHandler, Nothing, Nothing)
                                                           Return m.Main.rtfGrdMsg.Text.Trim
                                                       End Function)
        Assert.Equal("walk three", walk("tsmLast_Click"))
        Assert.Equal("walk two", walk("tsmPrevUnread_Click"))
        Assert.Equal("walk one", walk("tsbtnBack_ButtonClick"))
        Assert.Equal("walk two", walk("tsbtnNext_ButtonClick"))
        Assert.Equal("walk three", walk("tsbtnNext_ButtonClick"))
        Assert.Equal("walk one", walk("tsmMsgFrom_Click"))
        Assert.Equal("walk three", walk("tsmNextFrom_Click"))
        m.OnUI(Function()
                   Row("walk three")("RMark") = "0"
                   Return True
               End Function)
        Assert.Equal("walk one", walk("tsmMsgFrom_Click"))
        Assert.Equal("walk three", walk("tsmNextUnread_Click"))
    End Sub

    ' M18/M20/M21: the tray menu's About... and License... open their dialogs.
    <Fact>
    Public Sub TrayMenuOpensAboutAndLicense()
        For Each item As ToolStripItem In New ToolStripItem() {m.Main.ToolStripMenuItem3, m.Main.ToolStripMenuItem6}
            Dim sForm As String = If(item Is m.Main.ToolStripMenuItem3, "About", "frmLicense")
            m.Main.BeginInvoke(New MethodInvoker(Sub() Messenger.CallPrivate(m.Main, "NotFyContextMenu_ItemClicked", m.Main.NotFyContextMenu, New ToolStripItemClickedEventArgs(item))))
            Assert.True(m.WaitFor(Function() Application.OpenForms(sForm) IsNot Nothing), sForm)
            m.OnUI(Function()
                       Application.OpenForms(sForm).Close()
                       Return True
                   End Function)
        Next
    End Sub

    ' M7: delete asks first; No keeps the message, Yes removes it; Restore brings it back.
    <Fact>
    Public Sub DeleteAsksAndRestoreBringsTheMessageBack()
        Receive("10.77.9.34", "gina", "delete me")
        Show("delete me")
        m.Main.BeginInvoke(New MethodInvoker(Sub() Messenger.CallPrivate(m.Main, "tsbtnDelete_ButtonClick", Nothing, Nothing)))
        Answer("No")
        Assert.NotNull(m.OnUI(Function() Row("delete me")))
        m.Main.BeginInvoke(New MethodInvoker(Sub() Messenger.CallPrivate(m.Main, "tsbtnDelete_ButtonClick", Nothing, Nothing)))
        Answer("Yes")
        Assert.True(m.WaitFor(Function() Row("delete me") Is Nothing))
        m.OnUI(Function()
                   m.Main.tsBtnRestore.Checked = True
                   Return True
               End Function)
        Assert.True(m.WaitFor(Function() Row("delete me") IsNot Nothing))
    End Sub

    ' M18: the tray icon's click and its Restore, Send Message and Settings items.
    <Fact>
    Public Sub TrayClickAndMenuRestoreAndOpen()
        m.OnUI(Function()
                   m.Main.Hide()
                   Messenger.CallPrivate(m.Main, "NotIconMessenger_MouseClick", m.Main.NotIconMessenger, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                   Return True
               End Function)
        Assert.True(m.OnUI(Function() m.Main.Visible), "visible " & m.OnUI(Function() m.Main.Visible.ToString & m.Main.WindowState.ToString))
        m.OnUI(Function()
                   m.Main.Hide()
                   Messenger.CallPrivate(m.Main, "NotFyContextMenu_ItemClicked", m.Main.NotFyContextMenu, New ToolStripItemClickedEventArgs(m.Main.ToolStripMenuItem1))
                   Return True
               End Function)
        Assert.True(m.OnUI(Function() m.Main.Visible))
        m.OnUI(Function()
                   Messenger.CallPrivate(m.Main, "NotIconMessenger_MouseMove", m.Main.NotIconMessenger, New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0))
                   Return True
               End Function)
        Assert.Contains(" unread]", m.OnUI(Function() m.Main.NotIconMessenger.Text))
        m.OnUI(Function()
                   Messenger.CallPrivate(m.Main, "NotFyContextMenu_ItemClicked", m.Main.NotFyContextMenu, New ToolStripItemClickedEventArgs(m.Main.ToolStripMenuItem5))
                   Return True
               End Function)
        Assert.True(m.WaitFor(Function() Application.OpenForms("frmOptions") IsNot Nothing))
        m.OnUI(Function()
                   Application.OpenForms("frmOptions").Dispose()
                   Messenger.CallPrivate(m.Main, "NotFyContextMenu_ItemClicked", m.Main.NotFyContextMenu, New ToolStripItemClickedEventArgs(m.Main.ToolStripMenuItem2))
                   Return True
               End Function)
        Assert.True(m.WaitFor(Function() Application.OpenForms("SendMessage") IsNot Nothing))
        m.OnUI(Function()
                   Application.OpenForms("SendMessage").Dispose()
                   Return True
               End Function)
    End Sub

    ' M19: the message menu selects, copies and prints the shown message; Ctrl+A selects too.
    <Fact>
    Public Sub MessageMenuSelectsCopiesAndPrints()
        Receive("10.77.9.35", "hank", "copy me")
        Show("copy me")
        m.OnUI(Function()
                   Messenger.CallPrivate(m.Main, "FormatContextMenu_ItemClicked", m.Main.FormatContextMenu, New ToolStripItemClickedEventArgs(m.Main.ToolStripmnuSelectAll))
                   Return True
               End Function)
        Assert.Equal("copy me", m.OnUI(Function() m.Main.rtfGrdMsg.SelectedText.Trim))
        m.OnUI(Function()
                   Messenger.CallPrivate(m.Main, "FormatContextMenu_ItemClicked", m.Main.FormatContextMenu, New ToolStripItemClickedEventArgs(m.Main.ToolStripMenuCopy))
                   Return True
               End Function)
        Assert.Equal("copy me", m.OnUI(Function() Clipboard.GetText().Trim))
        m.OnUI(Function()
                   m.Main.rtfGrdMsg.Select(0, 0)
                   Messenger.CallPrivate(m.Main, "rtfGrdMsg_KeyDown", m.Main.rtfGrdMsg, New KeyEventArgs(Keys.Control Or Keys.A))
                   Return True
               End Function)
        Assert.Equal("copy me", m.OnUI(Function() m.Main.rtfGrdMsg.SelectedText.Trim))
        m.OnUI(Function()
                   Messenger.CallPrivate(m.Main, "FormatContextMenu_ItemClicked", m.Main.FormatContextMenu, New ToolStripItemClickedEventArgs(m.Main.ToolStripMenuPrint))
                   Return True
               End Function)
        Assert.True(m.WaitFor(Function() Application.OpenForms("frmPrint") IsNot Nothing))
        m.OnUI(Function()
                   Application.OpenForms("frmPrint").Dispose()
                   Return True
               End Function)
    End Sub

    ' Receivers: Udp.IsUserConnect's probe (connect, send nothing, close) adds no message and
    ' leaves the TCP listener running.
    <Fact>
    Public Sub ProbeConnectionIsNotAMessage()
        Dim iRows As Integer = m.OnUI(Function() Udp.dsMessage.Tables(0).Rows.Count)
        Assert.True(Udp.IsUserConnect(Udp._sLocalHost))
        Thread.Sleep(500)
        Assert.Equal(iRows, m.OnUI(Function() Udp.dsMessage.Tables(0).Rows.Count))
        UploadFile.SendTCPMessage(Udp._sLocalHost & Udp.SPL & "ivan" & Udp.SPL & DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ss") & Udp.SPL & "" & Udp.SPL & "R" & Udp.SPL & "after probe", Udp._sLocalHost, "ivan")
        Assert.True(m.WaitFor(Function() Row("after probe") IsNot Nothing))
    End Sub

    ' Receivers: the fields of a TCP message (host upper-cased, attachments, type) and an RTF
    ' that itself contains the separator.
    <Fact>
    Public Sub TcpMessageFields()
        UploadFile.sTcpRTFSnd = "{\rtf1\ansi a" & Udp.SPL & "b\par}"
        UploadFile.SendTCPMessage("host-j" & Udp.SPL & "judy" & Udp.SPL & "2026-01-02T03:04:05" & Udp.SPL & "f1.txt|f2.txt" & Udp.SPL & "R" & Udp.SPL & "tcp fields", Udp._sLocalHost, "judy")
        Assert.True(m.WaitFor(Function() Row("tcp fields") IsNot Nothing))
        Dim r As DataRow = m.OnUI(Function() Row("tcp fields"))
        Assert.Equal("HOST-J", r("RHost"))
        Assert.Equal("judy", r("User"))
        Assert.Equal("f1.txt|f2.txt", r("Attach"))
        Assert.Equal("R", r("MType"))
        Assert.Contains("a" & Udp.SPL & "b", File.ReadAllText(XMLWriter._StartupPath & r("RMSG")))
    End Sub

    ' Receivers: an attachment's header (name and separator) may come in several reads.
    <Fact>
    Public Sub AttachmentHeaderSplitAcrossReads()
        Using c As New TcpClient()
            c.NoDelay = True
            c.Connect(Udp._sLocalHost, 19064)
            Dim s As NetworkStream = c.GetStream()
            For Each sPart As String In New String() {"split-na", "me.txt$!", "+:file body"}
                Dim b As Byte() = Encoding.ASCII.GetBytes(sPart)
                s.Write(b, 0, b.Length)
                s.Flush()
                Thread.Sleep(300)
            Next
        End Using
        Dim sDest As String = XMLWriter._StartupPath & "\Receive\split-name.txt"
        Assert.True(m.WaitFor(Function() File.Exists(sDest) AndAlso Holds(sDest, "file body")))
    End Sub

    ' The receiver may still hold the file open; Mono refuses a read until it lets go.
    Private Shared Function Holds(ByVal sPath As String, ByVal sText As String) As Boolean
        Try
            Return File.ReadAllText(sPath) = sText
        Catch ex As IOException
            Return False
        End Try
    End Function

    ' Receivers: a datagram with too few fields is dropped and the UDP listener goes on.
    <Fact>
    Public Sub ShortDatagramIsDropped()
        Messenger.SendUdp("RM", "10.77.9.36", "kim")
        Receive("10.77.9.36", "kim", "after short")
        Assert.Equal(1, m.OnUI(Function() Udp.dsMessage.Tables(0).Select("User='kim'").Length))
    End Sub
End Class
