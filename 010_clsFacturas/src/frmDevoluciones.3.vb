''' <summary>
''' Members of the return form that its other pieces call: the line calculation and the look-up of the
''' invoice being returned, as the sibling forms (frmCotizaciones, frmRemisiones) do them.
''' </summary>
Partial Public Class frmDevoluciones

    Private Sub Calculos(ByVal Renglon As Integer)
        Dim Calcular As New clsCalculos.clsCalculos
        Dim Resultados As clsCalculos.clsCalculos.Resultado

        Calcular.Precio = Val(If(Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value, 0).ToString)
        Calcular.Cantidad = Val(If(Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value, 0).ToString)
        Calcular.PDesc = Val(If(Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value, 0).ToString)
        Calcular.IVA = Val(If(Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value, 0).ToString)
        Calcular.IEPS = Val(If(Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value, 0).ToString)
        If Not chkIVA.Visible Then Calcular.Precio = PrecioMENOSIVA(Calcular.Precio, Calcular.IEPS, Calcular.IVA)
        Resultados = Calcular.Calculos
        Grid.Item(Grid.Columns("PREC_DESC").Index, Renglon).Value = Resultados.PrecioConDesc
        Grid.Item(Grid.Columns("SUBTOTAL").Index, Renglon).Value = Resultados.Subtotal
        Grid.Item(Grid.Columns("DESCUENTO").Index, Renglon).Value = Resultados.Descuentos
        Grid.Item(Grid.Columns("SUB_DESC").Index, Renglon).Value = Resultados.SubtotalDesc
        Grid.Item(Grid.Columns("IVA").Index, Renglon).Value = Resultados.IVA
        Grid.Item(Grid.Columns("IEPS").Index, Renglon).Value = Resultados.IEPS
        Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value = Resultados.Total
    End Sub

    ''' <summary>The invoice named in the reference box (its REFERENCIA, serie-folio) gives the customer.</summary>
    Private Sub BuscaDocto()
        If Len(txtDoctoReferencia.Texto) = 0 Then Exit Sub
        Dim Conn As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        If Not Conn.Conexion(Cnn) Then Exit Sub
        Dim Cmd As New SqlClient.SqlCommand("SELECT CLIENTE FROM FACTURAS_CAB WHERE REFERENCIA=@Referencia", Cnn)
        Cmd.Parameters.AddWithValue("@Referencia", txtDoctoReferencia.Texto)
        Dim Cliente As Object = Cmd.ExecuteScalar()
        Cnn.Close()
        If Cliente Is Nothing OrElse Cliente Is DBNull.Value Then
            Mensaje.Mensaje("No existe el documento " & txtDoctoReferencia.Texto, "", True, False, True)
        Else
            txtCliente.Texto = Cliente
        End If
    End Sub

End Class
