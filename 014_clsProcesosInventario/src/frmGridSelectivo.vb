''' <summary>
''' Selective count grid, the type of modGlobal.gs. It holds nothing of its own.
''' </summary>
Public Class frmGridSelectivo
    Inherits System.Windows.Forms.Form
End Class
