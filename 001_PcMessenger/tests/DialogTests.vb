' M13 Find, M14 Print, M15 Options, M16 history logs, M17 error log, M20 licence, M21 About and
' M22 layout, through the running main window and the dialogs it opens.
Imports System.Drawing
Imports System.Linq
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Tests in this class join the "Messenger" collection, which ChatTests also uses, so xUnit runs
''' them one at a time instead of in parallel, and they share the one running program passed to the
''' constructor. Every test here changes shared state: the Udp statics, the message store and the
''' settings file.
''' </summary>
<Collection("Messenger")>
Public Class DialogTests
    Private ReadOnly m As Messenger
    ''' <summary>
    ''' The history-log tests write into this temp folder. SetLogging points Udp.sFileLocation at it
    ''' with a trailing backslash, and the log tests delete its files first so they can count or
    ''' name what they find.
    ''' </summary>
    Private Shared ReadOnly LogDir As String = Path.Combine(Path.GetTempPath(), "dlg-logs")

    ''' <summary>
    ''' m is the shared running program. Through it, work is run on the main window's thread and its
    ''' windows are reached.
    ''' </summary>
    Public Sub New(ByVal m As Messenger)
        Me.m = m
    End Sub

    ''' <summary>
    ''' Runs start on the main window's thread while a timer there answers every message box (its
    ''' text is collected) and runs the steps in turn, each until it returns True; it ends when
    ''' start has returned and the steps are done. Returns the message boxes' texts.
    ''' </summary>
    Private Function Drive(ByVal start As Action, ByVal ParamArray steps() As Func(Of Boolean)) As List(Of String)
        ' texts collects the message box texts, i is the index of the step now being tried, and
        ' started turns True only once start has returned. done is what the test thread waits on.
        Dim texts As New List(Of String)
        Dim i As Integer = 0
        Dim started As Boolean = False
        Dim done As New ManualResetEvent(False)
        ' The timers are created on the main window's thread, so they tick only while that thread
        ' pumps messages. That includes any modal dialog or message box that start opens, so the
        ' steps can drive a window that start is still blocked on.
        m.OnUI(Function()
                   ' Mono does not tick a timer again while its Tick runs, so a second timer answers
                   ' the message boxes that a step's click opens.
                   Dim answer As New Windows.Forms.Timer With {.Interval = 200}
                   ' The open forms are copied to an array first, because closing a box inside the
                   ' loop would change Application.OpenForms while it is being enumerated. Each
                   ' box found is recorded before it is closed.
                   AddHandler answer.Tick, Sub()
                                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                                   If f.GetType().Name = "MessageBoxForm" Then
                                                       texts.Add(BoxText(f))
                                                       f.Close()
                                                   End If
                                               Next
                                               ' The answering timer keeps running until done is
                                               ' set, which also covers boxes that the last step
                                               ' opens. WaitOne(0) only tests the event and never
                                               ' blocks the UI thread.
                                               If done.WaitOne(0) Then answer.Stop()
                                           End Sub
                   ' The steps timer tries one step per tick. For example, with two steps and a
                   ' start that returns at once, the first tick may run step 0, a later one step
                   ' 1, and the next tick sets done.
                   Dim t As New Windows.Forms.Timer With {.Interval = 300}
                   AddHandler t.Tick, Sub()
                                          ' Once every step has succeeded, done is held back while
                                          ' start is still running (inside a modal loop). So the
                                          ' test ends only after start has returned, even with no
                                          ' steps at all.
                                          If i >= steps.Length Then
                                              If Not started Then Exit Sub
                                              t.Stop()
                                              done.Set()
                                          ElseIf steps(i)() Then
                                              i += 1
                                          End If
                                      End Sub
                   ' Both timers start before start runs, so a modal loop opened by start already
                   ' ticks them.
                   answer.Start()
                   t.Start()
                   start()
                   started = True
                   Return True
               End Function)
        ' The test thread waits at most 30 seconds. On timeout, the failure names the step index
        ' that never returned True.
        Assert.True(done.WaitOne(30000), "step " & i & " did not finish")
        Return texts
    End Function

    ''' <summary>
    ''' Fails if any message box appeared during a Drive, and shows their texts joined by " / ".
    ''' </summary>
    Private Shared Sub NoBox(ByVal texts As List(Of String))
        Assert.True(texts.Count = 0, String.Join(" / ", texts))
    End Sub

    ''' <summary>
    ''' A message box's message does not appear in its caption. So the caption is joined with every
    ''' String field declared on the box's own form type, separated by "|", which lets
    ''' Assert.Contains find the message text.
    ''' </summary>
    Private Shared Function BoxText(ByVal f As Form) As String
        Dim s As String = f.Text
        For Each fi As FieldInfo In f.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
            If fi.FieldType Is GetType(String) Then s &= "|" & CStr(fi.GetValue(f))
        Next
        Return s
    End Function

    ''' <summary>
    ''' Application.OpenForms looks the form up by its Name and gives Nothing when none is open. The
    ''' steps rely on that to wait for a window.
    ''' </summary>
    Private Shared Function Open(ByVal name As String) As Form
        Return Application.OpenForms(name)
    End Function

    ''' <summary>Runs a search in Find and returns the number of messages found.</summary>
    Private Function Find(ByVal sFrom As String, ByVal sTo As String, ByVal sText As String, ByVal bRec As Boolean, ByVal bSent As Boolean, Optional ByVal dDay As Date = Nothing) As Integer
        ' The whole search runs inside start, so n is set by the time Drive returns. A grid whose
        ' DataSource is not a DataView counts as 0 found.
        Dim n As Integer
        NoBox(Drive(Sub()
                               Dim f As New frmSearch
                               f.Show(m.Main)
                               f.txtFrom.Text = sFrom
                               f.txtTo.Text = sTo
                               f.txtMessage.Text = sText
                               f.chkReceive.Checked = bRec
                               f.chkSent.Checked = bSent
                               ' A Date left at Nothing is Date.MinValue, so the date range is
                               ' only switched on when a day is given. Both ends are then set to
                               ' that same day.
                               If dDay <> Nothing Then
                                   f.chkDtRange.Checked = True
                                   f.dtpFrom.Value = dDay
                                   f.dtpTo.Value = dDay
                               End If
                               f.btnSearch.PerformClick()
                               Dim dv As DataView = TryCast(f.dgMessages.DataSource, DataView)
                               n = If(dv Is Nothing, 0, dv.Count)
                               f.Close()
                           End Sub))
        Return n
    End Function

    ''' <summary>
    ''' Turns on logging of received messages only (sent ones are off), with the given schedule,
    ''' into LogDir. The backslash is appended because the log's file name is concatenated directly
    ''' after sFileLocation.
    ''' </summary>
    Private Sub SetLogging(ByVal bIncoming As Boolean, ByVal sSch As String)
        Directory.CreateDirectory(LogDir)
        Udp.bIncominMsg = bIncoming
        Udp.bSentMsg = False
        Udp.sSchedule = sSch
        Udp.sFileLocation = LogDir & "\"
    End Sub

    <Fact>
    Public Sub FindFiltersStoredMessagesByFromToTextKindAndDate()
        ' One "R" (received) and one "S" (sent) message are stored for "finder". So From=finder
        ' with only Received ticked finds 1, To=finder finds the sent one, and "fox" with neither
        ' kind ticked finds both. "red fox" restricted to Sent finds 0, because that message was
        ' received. Today's date keeps both and yesterday's keeps none.
        m.OnUI(Function()
                   XMLWriter.WriteMessage("finder", "10.77.9.7", "", "the red fox", "", "", False, "R")
                   XMLWriter.WriteMessage("finder", "10.77.9.7", "", "the blue fox", "", "", False, "S")
                   Return True
               End Function)
        Assert.Equal(1, Find("finder", "", "", True, False))
        Assert.Equal(1, Find("", "finder", "", False, False))
        Assert.Equal(2, Find("", "", "fox", False, False))
        Assert.Equal(1, Find("", "", "blue fox", False, True))
        Assert.Equal(0, Find("", "", "red fox", False, True))
        Assert.Equal(2, Find("", "", "fox", True, True, Date.Today))
        Assert.Equal(0, Find("", "", "fox", True, True, Date.Today.AddDays(-1)))
        ' The local user's name is a plain value in Find's columns, an apostrophe too.
        Dim sUser As String = Udp._LocalUser
        ' The local user is renamed only for this one search. The Finally puts the old name back
        ' so later tests and the shared store still see the real user.
        Udp._LocalUser = "o'tester"
        Try
            Assert.Equal(1, Find("o'tester", "", "fox", False, True))
        Finally
            Udp._LocalUser = sUser
        End Try
    End Sub

    <Fact>
    Public Sub FindSearchesTheHistoryLogsWhenIncomingLoggingIsOn()
        ' The folder is emptied first so the only logged line is the one written here. Find must
        ' then take it from the history log, since "logger" was never stored as a message.
        SetLogging(True, "M|0")
        For Each s As String In Directory.GetFiles(LogDir) : File.Delete(s) : Next
        Try
            XMLWriter.WriteToLogHistoryFile("logger", "tester", "a logged line", "", "", "R")
            Assert.Equal(1, Find("logger", "", "logged", False, False))
        Finally
            ' Udp flags are process-wide, so incoming logging is switched off again whether or not
            ' the assertion passed.
            Udp.bIncominMsg = False
        End Try
    End Sub

    <Fact>
    Public Sub PrintOpensTheMessageFromFindAndTheToolbar()
        ' One received message with its RTF file is stored for "printer", so Find's search returns
        ' it as row 0.
        StoreReceived("printer", "print me please")
        Dim sBar As String
        Dim texts As New List(Of String)
        ' Find opens Print Message modally: a step reads it and closes it, and Find goes on.
        Dim readAndClose As Func(Of Boolean) = Function()
                                                   Dim p As frmPrint = CType(Open("frmPrint"), frmPrint)
                                                   If p Is Nothing Then Return False
                                                   texts.Add(p.rtfMessage.Text.Trim)
                                                   p.btnClose.PerformClick()
                                                   Return True
                                               End Function
        NoBox(Drive(Sub()
                               Dim f As New frmSearch
                               f.Show(m.Main)
                               f.txtFrom.Text = "printer"
                               f.btnSearch.PerformClick()
                               ' Column 3 of row 0 is a text cell, unlike column 0, which the
                               ' attachment test uses to open a file. The double-click therefore
                               ' opens Print Message, modally.
                               Messenger.CallPrivate(f, "dgMessages_CellDoubleClick", f.dgMessages, New DataGridViewCellEventArgs(3, 0))
                               Messenger.CallPrivate(f, "frmSearch_KeyDown", f, New KeyEventArgs(Keys.Alt Or Keys.P))
                               f.Close()
                               ' The toolbar's Print works on the main grid's current row, so the
                               ' row whose User is "printer" is made current first.
                               For Each r As DataGridViewRow In m.Main.dgMessages.Rows
                                   If CStr(r.Cells("User").Value) = "printer" Then m.Main.dgMessages.CurrentCell = r.Cells("User")
                               Next
                               ' Checking the toolbar button opens Print Message without blocking,
                               ' so its text is read and the window is closed right here rather
                               ' than by a step.
                               m.Main.tsBtnPrint.Checked = True
                               sBar = CType(Open("frmPrint"), frmPrint).rtfMessage.Text
                               Open("frmPrint").Close()
                           End Sub, readAndClose, readAndClose))
        ' Both ways of opening it from Find must show the same message text.
        Assert.Equal(New String() {"print me please", "print me please"}, texts)
        Assert.Equal("print me please", sBar.Trim)
    End Sub

    <Fact>
    Public Sub PrintMessageFromFindClosesWhileFindIsTheActiveWindow()
        StoreReceived("closer", "close me please")
        ' f is captured so that the later steps can reach the Find window opened by the toolbar.
        Dim f As frmSearch = Nothing
        Dim bClosed As Boolean
        ' Find opens modal from the toolbar. The double-click is posted, so that a modal Print
        ' Message does not hold up the steps' timer. Then Find gets the keyboard focus, as after
        ' Print... or a copy (with no window manager, Mono's active form is the focused window).
        NoBox(Drive(Sub() m.Main.tsBtnFind.Checked = True,
                           Function()
                               ' Start blocks inside Find's modal loop, so the first step waits
                               ' until Find is open, then searches and posts the double-click.
                               f = CType(Open("frmSearch"), frmSearch)
                               If f Is Nothing Then Return False
                               f.txtFrom.Text = "closer"
                               f.btnSearch.PerformClick()
                               f.BeginInvoke(Sub() Messenger.CallPrivate(f, "dgMessages_CellDoubleClick", f.dgMessages, New DataGridViewCellEventArgs(3, 0)))
                               Return True
                           End Function,
                           Function()
                               ' This step waits for Print Message, moves the keyboard focus to
                               ' Find's window with an xdotool-style command that waits for the
                               ' change (--sync), and only then clicks Close.
                               Dim p As frmPrint = CType(Open("frmPrint"), frmPrint)
                               If p Is Nothing Then Return False
                               Messenger.Xdo("windowfocus --sync " & f.Handle.ToString)
                               p.btnClose.PerformClick()
                               Return True
                           End Function,
                           Function()
                               ' This is recorded before Find is closed. Closing Find ends its
                               ' modal loop, start then returns and Drive can finish.
                               bClosed = Open("frmPrint") Is Nothing
                               f.btnClose.PerformClick()
                               Return True
                           End Function))
        Assert.True(bClosed, "Print Message stayed open")
    End Sub

    <Fact>
    Public Sub FindDoubleClickOnTheAttachmentColumnOpensTheFirstReceivedFile()
        ' A stand-in xdg-open, first on PATH, writes down the file it is asked to open.
        Dim sBin As String = Path.Combine(Path.GetTempPath(), "find-open")
        Dim sOpened As String = Path.Combine(sBin, "opened")
        Directory.CreateDirectory(sBin)
        ' The script is written with LF line endings, as the shell needs. Its echo writes its
        ' first argument into sOpened.
        File.WriteAllText(Path.Combine(sBin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > " & sOpened & vbLf)
        ' The script is made executable before PATH points at it, and the test waits for chmod to
        ' exit so the file is ready.
        Process.Start("chmod", "+x " & Path.Combine(sBin, "xdg-open")).WaitForExit()
        ' A record left from an earlier run is removed, so the Poll below only sees what this run
        ' opened.
        File.Delete(sOpened)
        ' Only the first of the two attached files exists under Receive. The attachment list ends
        ' with a "|", and the expected result is that finds_1.txt is the one opened.
        Directory.CreateDirectory(XMLWriter._StartupPath & "/Receive")
        File.WriteAllText(XMLWriter._StartupPath & "/Receive/finds_1.txt", "found")
        StoreReceived("attacher", "two files", "finds_1.txt|finds_2.txt|")
        Dim sPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", sBin & ":" & sPath)
        Try
            Dim f As frmSearch = Nothing
            Dim bPrint As Boolean
            NoBox(Drive(Sub()
                                   f = New frmSearch
                                   f.Show(m.Main)
                                   f.txtFrom.Text = "attacher"
                                   f.btnSearch.PerformClick()
                               End Sub,
                               Function()
                                   ' The attachment cell holds its file once the grid has drawn it. The
                                   ' double-click is posted, as a modal Print Message would hold up the steps.
                                   If f.dgMessages.Item(0, 0).Tag Is Nothing Then Return False
                                   ' Column 0 is the attachment cell. The handler is posted, so
                                   ' that if Print Message opened instead, its modal loop would
                                   ' not block this step's return.
                                   f.BeginInvoke(Sub() Messenger.CallPrivate(f, "dgMessages_CellDoubleClick", f.dgMessages, New DataGridViewCellEventArgs(0, 0)))
                                   Return True
                               End Function,
                               Function()
                                   ' If Print Message did open, it is closed here so the test can
                                   ' still finish and report it, rather than hang.
                                   Dim p As frmPrint = CType(Open("frmPrint"), frmPrint)
                                   bPrint = p IsNot Nothing
                                   If bPrint Then p.btnClose.PerformClick()
                                   f.Close()
                                   Return True
                               End Function))
            Assert.False(bPrint, "Print Message opened instead")
            ' The opening happens in another process, so the file is polled for instead of read at
            ' once.
            Assert.True(Messenger.Poll(Function() File.Exists(sOpened)), "nothing was opened")
            Assert.EndsWith("/Receive/finds_1.txt", File.ReadAllText(sOpened).Trim)
        Finally
            Environment.SetEnvironmentVariable("PATH", sPath)
        End Try
    End Sub

    ''' <summary>Stores a received message with its RTF file, on the main window's thread, which writes the table.</summary>
    Private Sub StoreReceived(ByVal sUser As String, ByVal sText As String, Optional ByVal sAttach As String = "")
        ' The RTF file is saved from the test thread, and its result is stored with the message as
        ' its RTF reference. Only the table write is done on the main window's thread.
        Dim sRtf As String = XMLWriter.SaveMessageRTF("{\rtf1 " & sText & "}", True)
        m.OnUI(Function()
                   XMLWriter.WriteMessage(sUser, "10.77.9.6", "", sText, sRtf, sAttach, False, "R")
                   Return True
               End Function)
    End Sub

    ''' <summary>Settings.xml as it is, or Nothing when there is none.</summary>
    Private Shared Function Backup() As String
        ' The settings file's text is kept, or Nothing if there was none, so Restore can bring
        ' back exactly the state it found.
        Return If(File.Exists(XMLWriter.MUSER), File.ReadAllText(XMLWriter.MUSER), Nothing)
    End Function

    Private Sub Restore(ByVal backup As String)
        ' A missing file is made missing again. GetSettings then runs so that the Udp statics
        ' match the restored file.
        If backup Is Nothing Then File.Delete(XMLWriter.MUSER) Else File.WriteAllText(XMLWriter.MUSER, backup)
        m.OnUI(Function() Messenger.CallPrivate(m.Main, "GetSettings"))
    End Sub

    <Fact>
    Public Sub OptionsSaveWritesSettingsThatGetSettingsReadsBack()
        ' Each control set below maps to one setting that is checked after reloading. For example,
        ' the size option with 20 must come back as "F|20", close choice index 2 as "2", and the
        ' log folder as LogDir plus "\".
        Dim kept As String = Backup()
        Try
            Directory.CreateDirectory(LogDir)
            NoBox(Drive(Sub()
                                   Dim f As New frmOptions
                                   f.Show(m.Main)
                                   f.chkPopup.Checked = False
                                   f.chkStartMin.Checked = True
                                   f.cboFontSize.Text = "11"
                                   f.cboCloseSetting.SelectedIndex = 2
                                   f.chkIncoming.Checked = True
                                   f.rdoFileSize.Checked = True
                                   f.UpDownNum.Value = 20
                                   f.txtBrowse.Text = LogDir
                                   f.txtPort.Text = "11000"
                                   ' OK saves and closes Options, which the final assertion checks
                                   ' with a null Open("frmOptions").
                                   f.btnOK.PerformClick()
                               End Sub))
            ' These three values are set opposite to what was saved, so the asserts prove that
            ' GetSettings read them back from the file rather than leaving them as they were.
            Udp.bPopup = True : Udp.bIncominMsg = False : Udp.sFontSize = ""
            m.OnUI(Function() Messenger.CallPrivate(m.Main, "GetSettings"))
            Assert.False(Udp.bPopup, "popup")
            Assert.True(Udp.bStartMin, "startmin")
            Assert.Equal("11", Udp.sFontSize)
            Assert.Equal("2", Udp.sClose)
            ' The failure message is the settings file's content, so a wrong flag shows what was
            ' written.
            Assert.True(Udp.bIncominMsg, File.ReadAllText(XMLWriter.MUSER))
            Assert.Equal("F|20", Udp.sSchedule)
            Assert.Equal(LogDir & "\", Udp.sFileLocation)
            Assert.Equal(11000, Udp._iPort)
            Assert.Null(Open("frmOptions"))
        Finally
            Restore(kept)
        End Try
    End Sub

    <Fact>
    Public Sub GetSettingsWithoutASettingsFileGivesTheDefaults()
        Dim kept As String = Backup()
        Try
            File.Delete(XMLWriter.MUSER)
            ' These are set opposite to the expected defaults, so the asserts prove that
            ' GetSettings assigns them when no file exists.
            Udp.bPopup = False : Udp.sFontSize = "" : Udp.bIncominMsg = True
            m.OnUI(Function() Messenger.CallPrivate(m.Main, "GetSettings"))
            Assert.True(Udp.bPopup)
            Assert.Equal("9", Udp.sFontSize)
            Assert.Equal("0", Udp.sClose)
            Assert.Equal("Microsoft Sans Serif", Udp.sFontName)
            Assert.False(Udp.bIncominMsg)
            Assert.False(Udp.bSound)
        Finally
            Restore(kept)
        End Try
    End Sub

    <Fact>
    Public Sub OptionsRefuseAnEmptyNonNumericOrOutOfRangePort()
        ' The tab at index 4 holds the port box and its own Save and Close buttons. Each step
        ' clicks Save once, and the answering timer closes the message box it raises.
        Dim f As frmOptions = Nothing
        Dim texts As List(Of String) = Drive(Sub()
                                                 f = New frmOptions
                                                 f.Show(m.Main)
                                                 f.tabSettings.SelectedIndex = 4
                                             End Sub,
                                             Function()
                                                 f.txtPort.Text = ""
                                                 f.btnNSave.PerformClick()
                                                 Return True
                                             End Function,
                                             Function()
                                                 f.txtPort.Text = "abc"
                                                 f.btnNSave.PerformClick()
                                                 Return True
                                             End Function,
                                             Function()
                                                 f.txtPort.Text = "70000"
                                                 f.btnNSave.PerformClick()
                                                 Return True
                                             End Function,
                                             Function()
                                                 f.btnNClose.PerformClick()
                                                 Return True
                                             End Function)
        ' Three invalid ports produce three boxes in order: an empty port asks for a port, and
        ' both a non-number and 70000 (above 65535) get the range message. Close raises none.
        Assert.Equal(3, texts.Count)
        Assert.Contains("Please enter port.", texts(0))
        Assert.Contains("between 0 - 65535", texts(1))
        Assert.Contains("between 0 - 65535", texts(2))
    End Sub

    <Fact>
    Public Sub OptionsDisplayNameChangeReannouncesLogin()
        ' Saves a new display name through Options, then waits until the main window's list of
        ' connected users shows that name. This is the sign that the login was announced again and
        ' came back.
        Dim rename = Sub(ByVal sName As String)
                         NoBox(Drive(Sub()
                                                Dim f As New frmOptions
                                                f.Show(m.Main)
                                                f.txtDisplayname.Text = sName
                                                f.btnOK.PerformClick()
                                            End Sub))
                         Assert.True(m.WaitFor(Function() m.Main.lvConnected.Items.Cast(Of ListViewItem).Any(Function(it) it.Text = sName)))
                     End Sub
        Try
            rename("tester2")
        Finally
            ' The real user name is restored in the Finally, even if the first rename failed.
            rename(Messenger.UserName)
        End Try
    End Sub

    ''' <summary>
    ''' Maps each stored group to its member string. ToDictionary would throw if two rows had the
    ''' same group name.
    ''' </summary>
    Private Function Groups() As Dictionary(Of String, String)
        Return XMLWriter.FillGroup().Table.Rows.Cast(Of DataRow).ToDictionary(Function(r) CStr(r("Group")), Function(r) CStr(r("GUser")))
    End Function

    ''' <summary>Opens Options on the Groups tab with the named group chosen, acts, and saves.</summary>
    Private Sub OnGroup(ByVal sGroup As String, ByVal act As Action(Of frmOptions))
        ' The Groups tab is at index 1. FindStringExact gives -1 for an unknown group, and that
        ' leaves nothing selected.
        NoBox(Drive(Sub()
                               Dim f As New frmOptions
                               f.Show(m.Main)
                               f.tabSettings.SelectedIndex = 1
                               f.cboGroup.SelectedIndex = f.cboGroup.FindStringExact(sGroup)
                               ' Setting SelectedIndex in code does not raise
                               ' SelectionChangeCommitted, so the handler that loads the chosen
                               ' group is called directly.
                               Messenger.CallPrivate(f, "cboGroup_SelectionChangeCommitted", Nothing, Nothing)
                               act(f)
                               ' act may already have closed and disposed the form, as Delete may,
                               ' so it is only closed when still alive.
                               If Not f.IsDisposed Then f.Close()
                           End Sub))
    End Sub

    <Fact>
    Public Sub OptionsCreateChangeAndDeleteAGroup()
        ' The first user in the list is added to a new group named "team". Members are stored as
        ' "user\host|", each entry ending with a bar, so the single local user gives "name\host|".
        OnGroup("..Add New Group..", Sub(f)
                                         f.txtGroup.Text = "team"
                                         f.lvUsers.Items(0).Selected = True
                                         f.btnAdd.PerformClick()
                                         f.btnSave.PerformClick()
                                     End Sub)
        Assert.Equal(Messenger.UserName & "\" & Udp._sLocalHost & "|", Groups()("team"))
        OnGroup("team", Sub(f)
                            f.lvAssignList.Items(0).Selected = True
                            f.btnRemove.PerformClick()
                            f.btnSave.PerformClick()
                        End Sub)
        ' Removing the only member and saving leaves an empty member string, while the group
        ' itself stays stored.
        Assert.Equal("", Groups()("team"))
        OnGroup("team", Sub(f) f.btnDelete.PerformClick())
        Assert.False(Groups().ContainsKey("team"))
    End Sub

    <Fact>
    Public Sub ReceivedMessageIsAppendedToTheMonthlyHistoryLog()
        ' With the monthly schedule, the log file name ends in the month and year, as MM-yyyy. Any
        ' file from an earlier run is deleted so the wait below sees only this message.
        SetLogging(True, "M|0")
        Dim sLog As String = Path.Combine(LogDir, "pclog-" & Udp._LocalUser & "-" & Date.Today.ToString("MM-yyyy") & ".xml")
        If File.Exists(sLog) Then File.Delete(sLog)
        Try
            ' A received-message datagram arrives from another host. The main window handles it
            ' and appends it to the log, so the test waits for the file rather than expecting it
            ' at once.
            Messenger.SendUdp("RM", "10.77.9.8", "dora", "log me please", "{\rtf1 log me please}", "2026-12-15T10:00:00", "", "R")
            Assert.True(m.WaitFor(Function() File.Exists(sLog) AndAlso File.ReadAllText(sLog).Contains("log me please")))
        Finally
            Udp.bIncominMsg = False
        End Try
    End Sub

    <Fact>
    Public Sub HistoryLogIsNamedByWeekOrRolledBySize()
        ' The folder is emptied so that the weekly file and the numbered files are the only ones
        ' present.
        Directory.CreateDirectory(LogDir)
        For Each s As String In Directory.GetFiles(LogDir) : File.Delete(s) : Next
        SetLogging(False, "W|0")
        XMLWriter.WriteToLogHistoryFile("tester", "dora", "weekly", "", "", "S")
        ' The weekly name has a week part matched by the wildcard after "-w", followed by the
        ' year, and exactly one such file must exist.
        Assert.Single(Directory.GetFiles(LogDir, "pclog-" & Udp._LocalUser & "-w*-" & Date.Today.ToString("yyyy") & ".xml"))
        SetLogging(False, "F|1")
        ' Under the size schedule, this 2000-character line goes into the first numbered file, and
        ' the next line must land in the second. This shows the log rolls over once the first file
        ' is full.
        XMLWriter.WriteToLogHistoryFile("tester", "dora", New String("x"c, 2000), "", "", "S")
        Assert.True(File.Exists(Path.Combine(LogDir, "pclog-" & Udp._LocalUser & "-1.xml")))
        XMLWriter.WriteToLogHistoryFile("tester", "dora", "next", "", "", "S")
        Assert.Contains("next", File.ReadAllText(Path.Combine(LogDir, "pclog-" & Udp._LocalUser & "-2.xml")))
    End Sub

    <Fact>
    Public Sub EventsGoToTheErrorLogOnlyWithWriteToLogOn()
        ' The error log is under the user folder's PcMessenger\Logs. It is deleted first, so that
        ' its presence afterwards can only come from this test.
        Dim sLog As String = XMLWriter._CUserPath & "\PcMessenger\Logs\Log.xml"
        Try
            If File.Exists(sLog) Then File.Delete(sLog)
            Global.PcMessenger.My.MySettings.Default("WriteToLog") = "0"
            ' Erin logs out and back in while logging is off. Waiting for her entry proves both
            ' events were handled before the test checks that no log file was written.
            Messenger.SendUdp("LO", "10.77.9.5", "erin", "erin")
            Messenger.SendUdp("LI", "10.77.9.5", "erin", "erin")
            Assert.True(m.WaitFor(Function() m.Main.lvConnected.Items.ContainsKey("10.77.9.5")))
            Assert.False(File.Exists(sLog))
            ' With the setting at "1", the same logout must now reach the log with its text.
            Global.PcMessenger.My.MySettings.Default("WriteToLog") = "1"
            Messenger.SendUdp("LO", "10.77.9.5", "erin", "erin")
            Assert.True(m.WaitFor(Function() File.Exists(sLog) AndAlso File.ReadAllText(sLog).Contains("erin has logged off.")))
        Finally
            ' The setting is put back to off, so later tests do not write to the error log.
            Global.PcMessenger.My.MySettings.Default("WriteToLog") = "0"
        End Try
    End Sub

    <Fact>
    Public Sub LicenceFromCtrlLShowsTrialAndRefusesSerials()
        ' sState keeps the licence window's serial label, read from the first step that found the
        ' window open.
        Dim sState As String = ""
        Dim press = Function(sSerial As String, sButton As String) As Func(Of Boolean)
                        Return Function()
                                   Dim f As frmLicense = CType(Open("frmLicense"), frmLicense)
                                   If f Is Nothing Then Return False
                                   sState = f.lblSerial.Text
                                   f.txtSerialNumber.Text = sSerial
                                   Messenger.Click(f, sButton)
                                   Return True
                               End Function
                    End Function
        ' Ctrl+L is sent through the main window's private key handler. The six steps press each
        ' button in turn, with an empty serial or a made-up one.
        Dim texts As List(Of String) = Drive(Sub() Messenger.CallPrivate(m.Main, "frmPcMessenger_KeyDown", m.Main, New KeyEventArgs(Keys.Control Or Keys.L)),
                                             press("", "btnActive"), press("PcMg002-1234", "btnActive"),
                                             press("", "btnUpgrade"), press("PcMg005-1234", "btnUpgrade"),
                                             press("", "btnPurchase"), press("", "btnCancel"))
        Assert.Equal("This is a 30 - days trial version.", sState)
        ' Only the two Activate and the two Upgrade presses raise boxes: an empty serial asks for
        ' one, and a made-up serial fails. Purchase and Cancel raise none, and Cancel closes the
        ' window.
        Assert.Equal(4, texts.Count)
        Assert.Contains("Please enter serial number.", texts(0))
        Assert.Contains("activation for PcMessenger failed", texts(1))
        Assert.Contains("Please enter serial number.", texts(2))
        Assert.Contains("activation for PcMessenger failed", texts(3))
        Assert.Null(Open("frmLicense"))
    End Sub

    <Fact>
    Public Sub AboutFromTheSystemMenuShowsTheProduct()
        Dim sTitle As String = ""
        ' The system-menu handler is called directly with the argument shown. A step then reads
        ' the About window's caption and version label and presses OK.
        NoBox(Drive(Sub() Messenger.CallPrivate(m.Main, "mobjSubclassedSystemMenu_LaunchDialog", 1000),
                           Function()
                               Dim f As Form = Open("About")
                               If f Is Nothing Then Return False
                               sTitle = f.Text & "|" & Messenger.Control(f, "lblVersion").Text
                               Messenger.Click(f, "btnOK")
                               Return True
                           End Function))
        Assert.StartsWith("About ", sTitle)
        Assert.Contains("|Version ", sTitle)
        Assert.Null(Open("About"))
    End Sub

    <Fact>
    Public Sub SendMessageWindowKeepsItsPlace()
        ' Drive is used without NoBox here, because the message box about the spelling dictionary
        ' is expected and answered.
        Dim p As Point
        ' Under the test host the spelling dictionary is looked for beside it, and the message
        ' box saying so is answered.
        Drive(Sub()
                               ' The first window is moved and closed, which stores its place. A
                               ' fresh window must then open at that same place.
                               Dim s As New SendMessage
                               s.Show(m.Main)
                               s.Location = New Point(123, 145)
                               s.Close()
                               s = New SendMessage
                               s.Show(m.Main)
                               p = s.Location
                               s.Close()
                           End Sub)
        Assert.Equal(New Point(123, 145), p)
        ' The place is stored per user under "MChat", and the saved X must be the one the window
        ' was moved to.
        Assert.Equal("123", XMLWriter.GetScreenSettings(Udp._LocalUser, "MChat")("X"))
    End Sub

    <Fact>
    Public Sub ConferenceWindowKeepsItsPlace()
        Dim p As Point
        ' The two conferences have different ids, yet the second opens where the first was closed.
        ' So the place is kept for conference windows as a whole, not per conference.
        NoBox(Drive(Sub()
                               Dim c As New Conference("dlg-1")
                               c.Show(m.Main)
                               c.Location = New Point(131, 151)
                               c.Close()
                               c = New Conference("dlg-2")
                               c.Show(m.Main)
                               p = c.Location
                               c.Close()
                           End Sub))
        Assert.Equal(New Point(131, 151), p)
    End Sub
End Class
