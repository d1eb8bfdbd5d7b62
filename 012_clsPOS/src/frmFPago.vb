''' <summary>
''' Payment forms of a POS note: clsFacturas' frmFPago (TotalaPagar split across payment methods into dtIng,
''' Pagado, Cambio, Ok), with the customer of the note that frmPOS hands over.
''' </summary>
Public Class frmFPago
    Inherits clsFacturas.frmFPago

    Public Cliente As String

End Class
