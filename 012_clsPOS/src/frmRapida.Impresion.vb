''' <summary>
''' The two slips the quick receipt offers after saving: the cash payment (a text ticket through clsImpimir)
''' and the purchase itself (019 clsTermica.ImprimeCompra of the saved ID).
''' </summary>
Partial Class frmRapida

    Private Sub Imprimir()
        Dim Imp As New clsImpimir
        Imp.TextoCentro("COMPROBANTE DE PAGO")
        Imp.TextoCentro(gloEMPRESA)
        Imp.TextoCentro("FECHA: " & Format(txtFecha.Fecha, "dd/MM/yyyy"))
        Imp.Separador()
        Imp.TextoIzquierda("DOCUMENTO: " & Concepto & "-" & txtFolio.Texto)
        Imp.TextoIzquierda("[" & txtProveedor.Texto & "] " & txtNombreProveedor.Texto)
        Imp.TextoIzquierda("IMPORTE: " & Format(txtTotal.Valor, "#,##0.00"))
        Imp.Separador()
        Imp.Imprimir()
    End Sub

    Private Sub ImprimirCompra()
        ' The slip reads COMPRAS; a return to the supplier has none (only the cash receipt above).
        If Not EsCompra Then Exit Sub
        Call New clsTermica80.clsTermica().ImprimeCompra(ID)
    End Sub

End Class
