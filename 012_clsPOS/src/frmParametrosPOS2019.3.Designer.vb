Partial Class frmParametrosPOS2019
    Inherits System.Windows.Forms.Form

End Class
