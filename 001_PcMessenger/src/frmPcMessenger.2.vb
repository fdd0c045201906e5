Partial Public Class frmPcMessenger
    Inherits System.Windows.Forms.Form


End Class
