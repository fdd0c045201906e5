Partial Class SendMessage
    Inherits System.Windows.Forms.Form

End Class
