' DisplayGridMessage, which every navigation path calls to show the grid's current message, on a
' main window of its own whose grid is bound to a table like Message.xml's History.
<Collection("Messenger")>
Public Class DisplayTests
    ''' <summary>
    ''' Each test builds a fresh main window and binds its grid to a view over a copy of the message
    ''' table's columns, filtered to one folder and sorted newest first. It then calls
    ''' DisplayGridMessage and checks the message box, the attachment list, the read mark and the
    ''' toolbar buttons. All of this runs on the shared window's thread through OnUI.
    ''' </summary>
    Private ReadOnly m As Messenger

    Public Sub New(ByVal m As Messenger)
        Me.m = m
    End Sub

    Private Function Shown(ByVal folder As String, ByVal ParamArray rows()() As String) As frmPcMessenger
        ' Clone copies only the columns, so the shared message table never gains these rows. Each
        ' string array fills the columns in the table's own order.
        Dim t As DataTable = Udp.dsMessage.Tables(0).Clone()
        For Each r As String() In rows
            t.Rows.Add(r)
        Next
        Dim f As New frmPcMessenger
        f.CreateControl()
        f.GetType().GetField("_sSentRec", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, folder)
        f.dgMessages.DataSource = New DataView(t, "MType='" & folder & "'", "DateAndTime desc", DataViewRowState.CurrentRows)
        ' A current cell is set only when the filter leaves a row. Here the folder "D" with an "R"
        ' row leaves none, so nothing is shown.
        If f.dgMessages.Rows.Count > 0 Then f.dgMessages.CurrentCell = f.dgMessages(0, 0)
        Messenger.CallPrivate(f, "DisplayGridMessage", False, "")
        Return f
    End Function

    <Fact>
    Public Sub ShowsTheMessageItsAttachmentsAndMarksItRead()
        m.OnUI(Function()
                   Dim f As frmPcMessenger = Shown("R", New String() {"bob", "hello there", "2026-01-02T10:00:00", "10.77.9.9", "", "0", "a.txt|b.txt|", "R"})
                   Assert.Equal("hello there", f.rtfGrdMsg.Text)
                   ' The trailing "|" in "a.txt|b.txt|" must not add a third, empty item.
                   Assert.Equal(New String() {"a.txt", "b.txt"}, (From i As ListViewItem In f.lvAttachment.Items Select i.Name).ToArray())
                   Assert.Equal("1", f.dgMessages.Item("RMark", 0).Value)
                   Assert.True(f.tsBtnReply.Enabled And f.tsbtnDelete.Enabled And f.tsbtnNext.Enabled)
                   f.Dispose()
                   Return True
               End Function)
    End Sub

    <Fact>
    Public Sub AnEmptyFolderClearsTheBoxAndDisablesTheMessageButtons()
        m.OnUI(Function()
                   Dim f As frmPcMessenger = Shown("D", New String() {"bob", "only received", "2026-01-02T10:00:00", "10.77.9.9", "", "0", "", "R"})
                   Assert.Equal("", f.rtfGrdMsg.Text)
                   Assert.Equal(0, f.lvAttachment.Items.Count)
                   Assert.False(f.tsBtnReply.Enabled Or f.tsbtnDelete.Enabled Or f.tsbtnBack.Enabled)
                   f.Dispose()
                   Return True
               End Function)
    End Sub

    <Fact>
    Public Sub TheRtfFileIsShownRatherThanTheText()
        ' The returned path goes in the fifth field, so the shown text comes from the saved file
        ' rather than "plain".
        Dim rel As String = XMLWriter.SaveMessageRTF("{\rtf1\ansi formatted body\par}", True)
        m.OnUI(Function()
                   Dim f As frmPcMessenger = Shown("R", New String() {"bob", "plain", "2026-01-02T10:00:00", "10.77.9.9", rel, "0", "", "R"})
                   Assert.Equal("formatted body", f.rtfGrdMsg.Text.Trim())
                   f.Dispose()
                   Return True
               End Function)
    End Sub
End Class
