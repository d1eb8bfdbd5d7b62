Partial Class frmOrdenCompra
    Inherits System.Windows.Forms.Form

End Class
