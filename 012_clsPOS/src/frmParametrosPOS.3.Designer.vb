Partial Class frmParametrosPOS
    Inherits System.Windows.Forms.Form

End Class
