Imports System.Data.DataView
Imports System.Data.SqlClient

Public Class Invite
    Private _sOutgoingMessage As String
    'hold UniqueId locally
    Private _LocUniqueId As String
    'boolean value for conferencing mode either new window to open or open in same window
    Private bNewWindow As Boolean 'True is newwindow else false

    'Constructor
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'call fillMessengerList fuction
        FillMessengerList()
        'Generate UniqueId
        _LocUniqueId = Format(Date.Now, "ddMMyyyyHHmmss")
        bNewWindow = True
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    'overloaded constructor
    Public Sub New(ByVal RemoteMachine As String, ByVal RemoteUser As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'call fillMessengerList fuction
        FillMessengerList()
        'Generate UniqueId
        _LocUniqueId = Format(Date.Now, "ddMMyyyyHHmmss")

        'add specified contact in the list
        If lvConnected.Items.ContainsKey(RemoteMachine) Then
            Dim iIndex As Int32
            iIndex = lvConnected.Items.IndexOfKey(RemoteMachine)
            lvInvitation.Items.Add(lvConnected.Items(iIndex).Name, lvConnected.Items(iIndex).Text, 0)
        End If
        bNewWindow = True
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    'invite for a conference
    Public Sub New(ByVal ListItems As ListView.ListViewItemCollection, ByVal RemoteUniqueId As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'call fillMessengerList fuction
        FillMessengerList()

        'set unique id to the one received
        _LocUniqueId = RemoteUniqueId

        'remove the items who are already in the conference
        Dim lvItem As ListViewItem
        For Each lvItem In ListItems
            If lvConnected.Items.ContainsKey(lvItem.Name) Then
                lvConnected.Items.RemoveByKey(lvItem.Name)
            End If
        Next

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim lvItem As ListViewItem
        For Each lvItem In lvConnected.SelectedItems
            If lvInvitation.Items.ContainsKey(lvItem.Name) = False Then
                lvInvitation.Items.Add(lvItem.Name, lvItem.Text, 0)
            End If
        Next
        lvInvitation.Columns(0).AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim lvItem As ListViewItem
        For Each lvItem In lvInvitation.SelectedItems
            lvInvitation.Items.Remove(lvItem)
        Next
    End Sub

    Private Sub btnInvite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInvite.Click
        Dim objConferenceForm As Conference
        Dim lvItem As ListViewItem

        'if no user selcted for invitation
        If lvInvitation.Items.Count = 0 Then
            MsgBox("No user selected for invitation.")
            Exit Sub
        End If

        'add users to the conference
        For Each lvItem In lvInvitation.Items
            _sOutgoingMessage = "CF" & SPL & _LocalMachine & SPL & _LocalUser & SPL & Trim(txtMessage.Text) & SPL & _LocUniqueId
            'sends the conference request
            Udp.startUDPSend(_sOutgoingMessage, lvItem.Name, True)
        Next 'For Each

        objConferenceForm = Application.OpenForms.Item("Conference")

        If IsNothing(objConferenceForm) = True Or bNewWindow = True Then
            ' The conference runs on a thread of its own, as an accepted one does, so that it
            ' outlives a chat that opened this window.
            CType(Application.OpenForms("frmPcMessenger"), frmPcMessenger).JoinConference(Nothing, Nothing, Nothing, _LocUniqueId)
        End If

        'close the invitaion window
        Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub FillMessengerList()
        'Check whether any member getting log, to display
        Dim xmlMemberView As DataView
        xmlMemberView = XMLWriter.FillUser

        If xmlMemberView.Count <> 0 Then
            Dim dRow As DataRow
            'Add one by one host name to list to display on UI
            For Each dRow In xmlMemberView.Table.Rows
                lvConnected.Items.Add(CStr(dRow("Host")), CStr(dRow("User")), 0)
            Next

            'Resizing the column width
            lvConnected.Columns(0).AutoResize(ColumnHeaderAutoResizeStyle.HeaderSize)
        End If
    End Sub

End Class 'end of class

'   adding value in listbox
Public Class AddValue
    Private m_RemoteHost As String
    Private m_RemoteUser As String
    Public Sub New(ByVal sRemoteHost As String, ByVal sRemoteUser As String)
        m_RemoteHost = sRemoteHost
        m_RemoteUser = sRemoteUser
    End Sub

    Public ReadOnly Property RemoteHost() As String
        Get
            Return m_RemoteHost
        End Get

    End Property

    Public ReadOnly Property RemoteUser() As String
        Get
            Return m_RemoteUser
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return m_RemoteUser
    End Function
End Class
