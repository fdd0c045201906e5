' A stand-in for the emoticon popup control that Send Message, Conference and the preset editor
' use. The original control can't be had here, so this one is written from its callers: Init
' takes the image list and the grid, Show(x, y) opens a borderless top-most window at that screen
' point with the images in a grid, a click on one hides it and raises ItemClick with the image's
' index, and a click elsewhere hides it. The types are at global level so that callers find
' ImageListPopup with or without "Imports ImageListPopup".

''' <summary>
''' Carries the index of the clicked image in the image list.
''' </summary>
Public Class ImageListPopupEventArgs
    Inherits EventArgs

    Private _selectedItem As Integer

    Public Sub New(ByVal selectedItem As Integer)
        _selectedItem = selectedItem
    End Sub

    Public ReadOnly Property SelectedItem() As Integer
        Get
            Return _selectedItem
        End Get
    End Property
End Class

Public Delegate Sub ImageListPopupEventHandler(ByVal sender As Object, ByVal e As ImageListPopupEventArgs)

Public Class ImageListPopup
    Inherits Form
    Implements IMessageFilter

    Public Event ItemClick As ImageListPopupEventHandler

    Private _imageList As ImageList
    Private _hSpace As Integer
    Private _vSpace As Integer
    Private _columns As Integer

    Public Sub New()
        FormBorderStyle = Windows.Forms.FormBorderStyle.None
        StartPosition = FormStartPosition.Manual
        ShowInTaskbar = False
        TopMost = True
        BackColor = SystemColors.Window
    End Sub

    ''' <summary>
    ''' Sets the images, the space around each, and the grid. Rows are added when the images
    ''' don't fit into columns x rows.
    ''' </summary>
    Public Sub Init(ByVal imageList As ImageList, ByVal hSpace As Integer, ByVal vSpace As Integer, ByVal columns As Integer, ByVal rows As Integer)
        _imageList = imageList
        _hSpace = hSpace
        _vSpace = vSpace
        _columns = Math.Max(columns, 1)
        Dim gridRows As Integer = Math.Max(rows, (imageList.Images.Count + _columns - 1) \ _columns)
        ClientSize = New Size(_columns * (imageList.ImageSize.Width + _hSpace) + _hSpace, gridRows * (imageList.ImageSize.Height + _vSpace) + _vSpace)
    End Sub

    ''' <summary>
    ''' Opens the popup with its top left corner at the screen point (x, y).
    ''' </summary>
    Public Overloads Sub Show(ByVal x As Integer, ByVal y As Integer)
        Location = New Point(x, y)
        MyBase.Show()
        Activate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        e.Graphics.DrawRectangle(SystemPens.ControlDark, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
        If _imageList Is Nothing Then Exit Sub
        For i As Integer = 0 To _imageList.Images.Count - 1
            _imageList.Draw(e.Graphics, _hSpace + (i Mod _columns) * (_imageList.ImageSize.Width + _hSpace), _vSpace + (i \ _columns) * (_imageList.ImageSize.Height + _vSpace), i)
        Next
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        If _imageList Is Nothing OrElse e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        Dim col As Integer = (e.X - _hSpace \ 2) \ (_imageList.ImageSize.Width + _hSpace)
        Dim row As Integer = (e.Y - _vSpace \ 2) \ (_imageList.ImageSize.Height + _vSpace)
        If e.X < _hSpace \ 2 OrElse e.Y < _vSpace \ 2 OrElse col >= _columns Then Exit Sub
        Dim index As Integer = row * _columns + col
        If index < _imageList.Images.Count Then
            Hide()
            RaiseEvent ItemClick(Me, New ImageListPopupEventArgs(index))
        End If
    End Sub

    ''' <summary>
    ''' A click elsewhere closes the popup without a choice: in another window of the program
    ''' through the message filter (Mono without a window manager raises no Deactivate), in
    ''' another program through Deactivate.
    ''' </summary>
    Protected Overrides Sub OnDeactivate(ByVal e As EventArgs)
        MyBase.OnDeactivate(e)
        Hide()
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        If Visible Then
            Application.AddMessageFilter(Me)
        Else
            Application.RemoveMessageFilter(Me)
        End If
    End Sub

    Private Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        ' WM_LBUTTONDOWN, WM_RBUTTONDOWN, WM_MBUTTONDOWN, WM_NCLBUTTONDOWN
        If (m.Msg = &H201 OrElse m.Msg = &H204 OrElse m.Msg = &H207 OrElse m.Msg = &HA1) AndAlso m.HWnd <> Handle Then
            Hide()
        End If
        Return False
    End Function
End Class
