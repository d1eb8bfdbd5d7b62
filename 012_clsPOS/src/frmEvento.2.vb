Partial Public Class frmEvento

    Inherits System.Windows.Forms.Form

End Class
