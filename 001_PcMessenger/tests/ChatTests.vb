' M11 Chat and M12 Conference, through the running main window and the datagrams another host sends.
<Collection("Messenger")>
Public Class ChatTests
    Private ReadOnly m As Messenger

    Public Sub New(ByVal m As Messenger)
        Me.m = m
        ' Mono's X11 driver runs one hover timer for the whole process; a window on another thread
        ' that the pointer enters or leaves stops it inside the list of the thread that started
        ' it, while that thread may be reading the list. The pointer waits where no window opens.
        Messenger.Xdo("mousemove 1279 899")
    End Sub

    ' Mono's X11 driver keeps one caret for the whole process, with no lock: a box that takes the
    ' keyboard on one thread while a box on another thread gives it up can free the caret twice.
    ' Before a window on another thread opens, window f's keyboard goes to a button of its own.
    Private Shared Sub LeaveText(ByVal f As Form, ByVal button As String)
        Messenger.OnThreadOf(f, Function() Messenger.Control(f, button).Focus())
    End Sub

    ' A message's text as another host's RichTextBox gives it.
    Private Shared Function Rtf(ByVal text As String) As String
        Return "{\rtf1\ansi\deff0{\fonttbl{\f0\fnil Arial;}}\f0\fs16 " & text & "\par}"
    End Function

    ' The open forms of type T, read on the main window's thread or on that of window w; chat and
    ' conference windows run on threads of their own.
    Private Function Open(Of T As Form)(Optional ByVal tag As String = Nothing, Optional ByVal w As Form = Nothing) As List(Of Form)
        Return Messenger.OnThreadOf(If(w, m.Main), Function() Application.OpenForms.Cast(Of Form)().Where(Function(f) TypeOf f Is T AndAlso (tag Is Nothing OrElse CStr(f.Tag) = tag)).ToList())
    End Function

    ' A window whose thread has no message loop left fails the test rather than holds it up, here,
    ' in Holds and in CloseForm.
    Private Shared Function Conversation(ByVal f As Form) As String
        Return Messenger.OnThreadOf(f, Function() Messenger.Control(f, "txtConversation").Text)
    End Function

    ' Whether window f holds a control of this name, read on the window's own thread.
    Private Shared Function Holds(ByVal f As Form, ByVal name As String) As Boolean
        Return Messenger.OnThreadOf(f, Function() f.Controls.Find(name, True).Length = 1)
    End Function

    Private Sub CloseForm(ByVal f As Form)
        Messenger.OnThreadOf(f, Function()
                                    f.Close()
                                    Return True
                                End Function)
    End Sub

    <Fact>
    Public Sub DoubleClickingAUserOpensAChatWhoseClosingFreesItsKey()
        Messenger.SendUdp("LI", "10.77.9.7", "carol", "carol")
        Assert.True(m.WaitFor(Function() m.Main.lvConnected.Items.ContainsKey("10.77.9.7")))
        Udp.bLog = True
        m.OnUI(Function()
                   m.Main.lvConnected.SelectedItems.Clear()
                   m.Main.lvConnected.Items("10.77.9.7").Selected = True
                   Return Messenger.CallPrivate(m.Main, "lvConnected_DoubleClick", Nothing, EventArgs.Empty)
               End Function)
        Udp.bLog = False
        Assert.True(Messenger.Poll(Function() Open(Of Chat)("carol\10.77.9.7").Count = 1))
        CloseForm(Open(Of Chat)("carol\10.77.9.7")(0))
        Assert.True(m.WaitFor(Function() m.Main.lstConnected.FindStringExact("carol\10.77.9.7") = -1))
        Messenger.SendUdp("LO", "10.77.9.7", "carol")
    End Sub

    <Fact>
    Public Sub AMessageOpensAChatTheReplyIdJoinsItAndAfterClosingANewOneOpens()
        Dim key As String = "dave\10.77.9.6"
        Messenger.SendUdp("OM", "10.77.9.6", "dave", Rtf("first"), "dave10.77.9.6|" & Udp._LocalUser & Udp._sLocalHost)
        Assert.True(Messenger.Poll(Function() Open(Of Chat)(key).Count = 1 AndAlso Conversation(Open(Of Chat)(key)(0)).Contains("dave : first")))
        ' The id of what this side sent names the two users the other way round: the same window takes it.
        Messenger.SendUdp("OM", "10.77.9.6", "dave", Rtf("second"), Udp._LocalUser & Udp._sLocalHost & "|dave10.77.9.6")
        Dim chat As Form = Open(Of Chat)(key)(0)
        Assert.True(Messenger.Poll(Function() Conversation(chat).Contains("dave : second")))
        Assert.Equal(1, Open(Of Chat)(key).Count)
        CloseForm(chat)
        Assert.True(m.WaitFor(Function() m.Main.lstConnected.FindStringExact(key) = -1))
        Messenger.SendUdp("OM", "10.77.9.6", "dave", Rtf("third"), "dave10.77.9.6|" & Udp._LocalUser & Udp._sLocalHost)
        Assert.True(Messenger.Poll(Function() Open(Of Chat)(key).Count = 1 AndAlso Conversation(Open(Of Chat)(key)(0)).Contains("dave : third")))
        Assert.DoesNotContain("first", Conversation(Open(Of Chat)(key)(0)))
        CloseForm(Open(Of Chat)(key)(0))
    End Sub

    <Fact>
    Public Sub MessagesOfAnotherIdOrMissingFieldsStayOutOfAChat()
        Dim key As String = "erin\10.77.9.5"
        Messenger.SendUdp("OM", "10.77.9.5", "erin", Rtf("mine"), "erin10.77.9.5|" & Udp._LocalUser & Udp._sLocalHost)
        Assert.True(Messenger.Poll(Function() Open(Of Chat)(key).Count = 1 AndAlso Conversation(Open(Of Chat)(key)(0)).Contains("erin : mine")))
        LeaveText(Open(Of Chat)(key)(0), "btnSend")
        Messenger.SendUdp("OM", "10.77.9.5", "erin", Rtf("short"))
        Messenger.SendUdp("OM", "10.77.9.4", "fred", Rtf("other"), "fred10.77.9.4|" & Udp._LocalUser & Udp._sLocalHost)
        Assert.True(Messenger.Poll(Function() Open(Of Chat)("fred\10.77.9.4").Count = 1))
        Dim text As String = Conversation(Open(Of Chat)(key)(0))
        Assert.DoesNotContain("short", text)
        Assert.DoesNotContain("other", text)
        CloseForm(Open(Of Chat)(key)(0))
        CloseForm(Open(Of Chat)("fred\10.77.9.4")(0))
    End Sub

    <Fact>
    Public Sub AFileWithTrueOpensAChatThatSaysSoAndWithFalseDoesNot()
        Messenger.SendUdp("SF", "10.77.9.3", "gina", "a.txt|5", "gina10.77.9.3|" & Udp._LocalUser & Udp._sLocalHost, "True")
        Messenger.SendUdp("SF", "10.77.9.2", "hank", "b.txt|5", "1512202609", "False")
        Assert.True(Messenger.Poll(Function() Open(Of Chat)("gina\10.77.9.3").Count = 1 AndAlso Conversation(Open(Of Chat)("gina\10.77.9.3")(0)).Contains("a.txt, file copied successfully.")))
        Assert.Empty(Open(Of Chat)("hank\10.77.9.2"))
        CloseForm(Open(Of Chat)("gina\10.77.9.3")(0))
    End Sub

    <Fact>
    Public Sub AConferenceListsWhoAcceptsShowsTheirMessagesAndWhoLeavesOrLogsOut()
        Dim id As String = "15122026090001"
        Dim conf As Conference = m.OnUI(Function()
                                           Dim f As New Conference(id)
                                           f.Show()
                                           Return f
                                       End Function)
        Dim users As ListView = m.OnUI(Function() CType(Messenger.Control(conf, "lvConnected"), ListView))
        Messenger.SendUdp("AC", "10.77.9.5", "erin", "ACF", id)
        Messenger.SendUdp("AC", "10.77.9.4", "fred", "DCF", id)
        Messenger.SendUdp("AC", "10.77.9.3", "gus", "ACF", id)
        Messenger.SendUdp("LO", "10.77.9.3", "gus")
        ' This host's own acceptance comes back by multicast: it is not a member of its own list.
        Messenger.SendUdp("AC", Udp._LocalMachine, Udp._LocalUser, "ACF", id)
        Messenger.SendUdp("CM", "10.77.9.5", "erin", Rtf("hi all"), id)
        Messenger.SendUdp("CM", "10.77.9.5", "erin", Rtf("elsewhere"), "15122026090002")
        Assert.True(Messenger.Poll(Function() Conversation(conf).Contains("erin : hi all")))
        Dim text As String = Conversation(conf)
        Assert.Contains("erin has joined the conference.", text)
        Assert.Contains("fred has decliend to join.", text)
        Assert.Contains("gus has left the conference.", text)
        Assert.DoesNotContain("elsewhere", text)
        Assert.Equal({"10.77.9.5"}, m.OnUI(Function() users.Items.Cast(Of ListViewItem)().Select(Function(i) i.Name).ToArray()))
        Messenger.SendUdp("OC", "10.77.9.5", "erin", id)
        Assert.True(Messenger.Poll(Function() Conversation(conf).Contains("erin has left the conference.")))
        Assert.Equal(0, m.OnUI(Function() users.Items.Count))
        CloseForm(conf)
    End Sub

    <Fact>
    Public Sub AnInvitationOpensAConferenceThatDecliningCloses()
        ' The inviter is this host itself, so that the answer reaches a listening host.
        Messenger.SendUdp("CF", Udp._LocalMachine, "ivan", "Join My Conference..", "15122026090003")
        Assert.True(Messenger.Poll(Function() Open(Of Conference)().Count = 1 AndAlso Holds(Open(Of Conference)()(0), "lblMessage")))
        Dim conf As Form = Open(Of Conference)()(0)
        Assert.Equal("ivan has sent conference invitation. Do you want to accept the invitation ?", CStr(conf.Invoke(New Func(Of String)(Function() Messenger.Control(conf, "lblMessage").Text))))
        conf.Invoke(New MethodInvoker(Sub() Messenger.CallPrivate(conf, "lnkCancelFile_LinkClicked", Nothing, Nothing)))
        Assert.True(Messenger.Poll(Function() Open(Of Conference)().Count = 0))
    End Sub

    <Fact>
    Public Sub AnInvitationShowsTheNoteTheInviterWrote()
        Messenger.SendUdp("CF", Udp._LocalMachine, "ivan", "Budget at 3, bring the figures", "15122026090004")
        Assert.True(Messenger.Poll(Function() Open(Of Conference)().Count = 1 AndAlso Holds(Open(Of Conference)()(0), "lblNote")))
        Dim conf As Form = Open(Of Conference)()(0)
        Assert.Equal("Budget at 3, bring the figures", CStr(conf.Invoke(New Func(Of String)(Function() Messenger.Control(conf, "lblNote").Text))))
        CloseForm(conf)
        Assert.True(Messenger.Poll(Function() Open(Of Conference)().Count = 0))
    End Sub

    <Fact>
    Public Sub AConferenceStartedFromAChatStillShowsMessagesAfterTheChatCloses()
        ' The chat's user is on this host itself, so that the invitation reaches a listening host.
        Dim key As String = "ivan\" & Udp._LocalMachine
        Messenger.SendUdp("OM", Udp._LocalMachine, "ivan", Rtf("shall we?"), "ivan" & Udp._LocalMachine & "|" & Udp._LocalUser & Udp._sLocalHost)
        Assert.True(Messenger.Poll(Function() Open(Of Chat)(key).Count = 1))
        Dim chat As Form = Open(Of Chat)(key)(0)
        chat.Invoke(New MethodInvoker(Sub() Messenger.CallPrivate(chat, "tsbtnConference_Click", Nothing, EventArgs.Empty)))
        Dim invite As Form = Open(Of Invite)()(0)
        LeaveText(invite, "btnInvite")
        ' The main window's thread, which opens this host's own invitation, waits until the
        ' conference started here has been shown and has left its text.
        Dim shown As New Threading.ManualResetEvent(False)
        m.Main.BeginInvoke(New MethodInvoker(Sub() shown.WaitOne(30000)))
        Try
            invite.Invoke(New MethodInvoker(Sub() Messenger.Click(invite, "btnInvite")))
            Assert.True(Messenger.Poll(Function() Open(Of Conference)(w:=chat).Count = 1 AndAlso Open(Of Conference)(w:=chat)(0).IsHandleCreated))
            LeaveText(Open(Of Conference)(w:=chat)(0), "btnSend")
        Finally
            shown.Set()
        End Try
        ' This host's own invitation is closed unanswered; the conference it started stays.
        Dim invited As Func(Of Form, Boolean) = Function(f) Holds(f, "lblMessage")
        Assert.True(Messenger.Poll(Function() Open(Of Conference)().Count = 2 AndAlso Open(Of Conference)().Any(invited)))
        CloseForm(Open(Of Conference)().First(invited))
        CloseForm(chat)
        Dim conf As Form = Open(Of Conference)()(0)
        Dim id As String = CStr(GetType(Conference).GetField("_LocUniqueId", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(conf))
        Messenger.SendUdp("CM", "10.77.9.5", "erin", Rtf("still here"), id)
        Assert.True(Messenger.Poll(Function() Conversation(conf).Contains("erin : still here")))
        CloseForm(conf)
    End Sub
End Class
