''' <summary>
''' Selective count grid. modGlobal.gs is its only caller and uses no member of it.
''' </summary>
Public Class frmGridSelectivo
    Inherits System.Windows.Forms.Form
End Class
