Partial Class frmFacturasFer
    Inherits System.Windows.Forms.Form

End Class
