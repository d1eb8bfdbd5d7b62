Imports System.Data.SqlClient

Partial Public Class frmComplementosPagosCxC

    ''' <summary>
    ''' Stamps the payment receipt (CFDI 4.0 with Pagos 2.0) of the invoices ticked in the grid, paid on the date in
    ''' txtFechaPago, then posts each payment to the receivables under the concept chosen (Abonos).
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' Abonos needs the concept; without it the receipt would be stamped and the receivables left unpaid.
        If cboConceptoCxC.SelectedIndex < 0 Then
            Mensaje.Mensaje("Debe seleccionar el concepto de cuentas por cobrar.", "", True, False, True)
            Exit Sub
        End If
        auxFechaPago = txtFechaPago.Fecha
        Me.Cursor = Cursors.WaitCursor
        If ComprobanteBasico40() AndAlso Timbrado() Then
            Abonos()
            Ok = True
            Mensaje.Mensaje("CFDI Generado con Éxito", "", True, False, True)
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Writes RutaXML\Temp.xml: one payment in MXN for the ticked invoices, each with its balance before, the amount
    ''' paid and the VAT in it, split as frmComplementosPagos does (CalculoIVA).
    ''' </summary>
    Private Function ComprobanteBasico40() As Boolean
        Dim Receptor As New DataTable
        Dim oCon As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection
        If Not oCon.Conexion(cn) Then Return False
        Using Cmd As New SqlCommand("SELECT CP, REGIMEN FROM CLIENTES WHERE CLAVE=@CLAVE", cn)
            Cmd.Parameters.AddWithValue("@CLAVE", ClaveCliente)
            Receptor.Load(Cmd.ExecuteReader())
        End Using
        cn.Close()

        Dim factura = New FenlaTix.Complementos.Comprobante.Pagos20.FachadaCfdi40Pagos20
        factura.P00Setup(rutaCertificado, rutaKey, passwordKey)
        factura.P01DatosGenerales(txtSeriePago.Texto, txtFolioPago.Texto, CDate(txtFecha.Texto), txtCP.Texto, "")
        factura.P02Emisor(txtRFC.Texto, txtNombreRazon.Texto, Mid(cboRegimen.Text, 2, 3), "")
        factura.P03Receptor(txtRFCCliente.Texto, txtNombreCliente.Texto, Receptor(0)("CP").ToString(), "", "", Receptor(0)("REGIMEN").ToString(), "CP01")
        Dim IdPago As String = factura.P04Pago(auxFechaPago, Mid(cboForma.Text, 1, 2), "MXN", 1, 0, txtNumOperacion.Texto, "", "", "", "", "", "", Nothing, "", Nothing)

        Dim Pago, Base16, IVA16, Base0 As Decimal
        For i As Integer = 0 To Grid.Rows.Count - 1
            If Grid.Rows(i).Cells("SEL").Value = Nothing Then Continue For
            Dim SaldoAnt As Decimal = Math.Round(CDec(Grid.Rows(i).Cells("REMANENTE").Value), 2)
            Dim Abono As Decimal = Math.Round(CDec(Grid.Rows(i).Cells("ABONO").Value), 2)
            Dim UUID As String = Grid.Rows(i).Cells("UUID").Value
            Dim IVAS = frmComplementosPagos.CalculoIVA(Grid.Rows(i).Cells("SERIE").Value, Grid.Rows(i).Cells("FOLIO").Value, Abono)
            factura.P05DoctoRelacionado(IdPago, UUID, Grid.Rows(i).Cells("SERIE").Value, Grid.Rows(i).Cells("FOLIO").Value, "MXN", 1, CStr(Grid.Rows(i).Cells("PARCIALIDAD").Value + 1), SaldoAnt, Abono, SaldoAnt - Abono, "02")
            factura.P05DoctoRelacionadoImpuestoTraslado(IdPago, UUID, IVAS.AbonoT16, "002", "Tasa", "0.160000", IVAS.AbonoIVA)
            If IVAS.AbonoT0 > 0 Then factura.P05DoctoRelacionadoImpuestoTraslado(IdPago, UUID, IVAS.AbonoT0, "002", "Tasa", "0.000000", 0)
            Pago += Abono : Base16 += IVAS.AbonoT16 : IVA16 += IVAS.AbonoIVA : Base0 += IVAS.AbonoT0
        Next
        factura.P06ImpuestosTraslados(IdPago, Base16, "002", "Tasa", "0.160000", IVA16)
        If Base0 > 0 Then factura.P06ImpuestosTraslados(IdPago, Base0, "002", "Tasa", "0.000000", 0)
        factura.P07Totales(0, 0, 0, Base16, IVA16, 0, 0, Base0, 0, 0, Pago)

        factura.P08GenerarCfdi(RutaXML & "\temp.xml")
        Return True
    End Function
End Class
