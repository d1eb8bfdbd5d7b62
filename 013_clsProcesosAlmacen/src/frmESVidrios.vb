''' <summary>
''' Warehouse entry/exit screen of the glass trade, the type of modProcesosAlmacen.FormaESVidrios. It holds
''' nothing of its own: clsProcesos opens frmESAlmacen20, or frmDoctoNeutro for a document that moves no
''' stock.
''' </summary>
Public Class frmESVidrios
    Inherits System.Windows.Forms.Form
End Class
