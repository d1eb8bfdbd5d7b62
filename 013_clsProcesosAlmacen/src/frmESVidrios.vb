''' <summary>
''' Warehouse entry/exit screen of the glass trade. modProcesosAlmacen.FormaESVidrios is its only
''' caller and uses no member of it; clsProcesos opens frmESAlmacen20, or frmDoctoNeutro for a document
''' that moves no stock.
''' </summary>
Public Class frmESVidrios
    Inherits System.Windows.Forms.Form
End Class
