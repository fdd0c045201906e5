' Adds one item to a window's system menu through user32 and raises LaunchDialog with the
' item's ID when the user chooses it. IDs are given 1000, 1001, ... in the order the menus are
' made. Mono has no user32: there the item cannot be added, and the window starts without it.
Public Class SubclassedSystemMenu
    Inherits NativeWindow

    Private Const WM_SYSCOMMAND As Integer = &H112
    Private Const MF_STRING As Integer = 0
    Private Shared _iNextID As Integer = 1000
    Private _iID As Integer

    Public Event LaunchDialog(ByVal ID As Integer)

    Private Declare Function GetSystemMenu Lib "user32" (ByVal hWnd As IntPtr, ByVal bRevert As Boolean) As IntPtr
    Private Declare Function AppendMenu Lib "user32" Alias "AppendMenuA" (ByVal hMenu As IntPtr, ByVal wFlags As Integer, ByVal wIDNewItem As Integer, ByVal lpNewItem As String) As Boolean

    Public Sub New(ByVal hWnd As Integer, ByVal caption As String)
        _iID = _iNextID
        _iNextID += 1
        Try
            AppendMenu(GetSystemMenu(New IntPtr(hWnd), False), MF_STRING, _iID, caption)
            AssignHandle(New IntPtr(hWnd))
        Catch ex As Exception
            XMLWriter.WriteToLogFile(Udp._LocalUser, "", FormatDateTime(Now, DateFormat.GeneralDate), ex.Message, "MENU")
        End Try
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        If m.Msg = WM_SYSCOMMAND AndAlso m.WParam.ToInt32 = _iID Then RaiseEvent LaunchDialog(_iID)
        MyBase.WndProc(m)
    End Sub
End Class
