Partial Class frmRemisionesVidrios
    Inherits System.Windows.Forms.Form

End Class
