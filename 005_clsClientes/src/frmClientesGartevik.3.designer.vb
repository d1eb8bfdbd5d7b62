Partial Class frmClientesGartevik
    Inherits System.Windows.Forms.Form

End Class
