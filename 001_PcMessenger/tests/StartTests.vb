' M1 Start and M2 Presence, through the running main window.
<Collection("Messenger")>
Public Class StartTests
    Private ReadOnly m As Messenger

    Public Sub New(ByVal m As Messenger)
        Me.m = m
    End Sub

    <Fact>
    Public Sub StartBehindTheTrialShowsTheUserItselfConnected()
        Assert.True(m.WaitFor(Function() m.Main.lvConnected.Items.Count > 0 AndAlso m.Main.lvConnected.Items(0).Text = Messenger.UserName))
        Assert.Equal("User : " & Messenger.UserName, m.OnUI(Function() m.Main.toolStrpUser.Text))
        Assert.Equal(Messenger.UserName, XMLWriter.GetUserProfile(Environment.MachineName, Environment.UserName)(0)("USER"))
    End Sub

    <Fact>
    Public Sub AnotherHostsLoginAndLogoutAddAndRemoveIt()
        Messenger.SendUdp("LI", "10.77.9.9", "bob", "bob")
        Assert.True(m.WaitFor(Function() m.Main.lvConnected.Items.ContainsKey("10.77.9.9")))
        Messenger.SendUdp("LO", "10.77.9.9", "bob", "bob")
        Assert.True(m.WaitFor(Function() Not m.Main.lvConnected.Items.ContainsKey("10.77.9.9")))
    End Sub
End Class
