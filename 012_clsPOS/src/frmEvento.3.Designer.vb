Partial Class frmEvento
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnE57 As System.Windows.Forms.Button
    Friend WithEvents lblE56 As System.Windows.Forms.Label
    Friend WithEvents btnE56 As System.Windows.Forms.Button
    Friend WithEvents lblE55 As System.Windows.Forms.Label
    Friend WithEvents btnE55 As System.Windows.Forms.Button
    Friend WithEvents lblE54 As System.Windows.Forms.Label
    Friend WithEvents btnE54 As System.Windows.Forms.Button
    Friend WithEvents lblE53 As System.Windows.Forms.Label
    Friend WithEvents btnE53 As System.Windows.Forms.Button
    Friend WithEvents lblE52 As System.Windows.Forms.Label
    Friend WithEvents btnE52 As System.Windows.Forms.Button
    Friend WithEvents lblE51 As System.Windows.Forms.Label
    Friend WithEvents btnE51 As System.Windows.Forms.Button
End Class
