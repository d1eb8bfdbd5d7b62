Partial Class frmCompraVidrios
    Inherits System.Windows.Forms.Form

End Class
