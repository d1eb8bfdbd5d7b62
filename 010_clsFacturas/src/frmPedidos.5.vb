''' <summary>
''' Members of the order form that its other pieces call: line numbers, the document types the user may make,
''' line and total calculation, and the seller check, as the sibling forms (frmCotizaciones, frmRemisiones) do
''' them.
''' </summary>
Partial Public Class frmPedidos

    Private Sub Numerar()
        For Renglon As Integer = 0 To Grid.Rows.Count - 1
            Grid.Item(0, Renglon).Value = Renglon + 1
        Next
    End Sub

    Private Sub CargarConf()
        Tipo = "VENTAS"
        Familia = "PEDIDOS"
        Dim conexion As New clsConexiones.clsConexiones
        Dim SQLConexion As New SqlClient.SqlConnection
        Dim i As Integer
        Dim c As Integer

        If conexion.Conexion(SQLConexion) = False Then Exit Sub

        Dim DataTableDef_Doctos As DataTable = conexion.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='VENTAS' AND FAMILIA='PEDIDOS' ORDER BY CLAVE", SQLConexion)

        cboDocumento.Items.Clear()
        ' As in the quote (707 on) and delivery note (807 on) forms, each document row has its own access,
        ' here 757 on.
        c = 756
        For Each DataRowDoctos As DataRow In DataTableDef_Doctos.Rows
            c = c + 1
            If Acceso.Acceso(c, False, "") = True Then
                cboDocumento.Items.Add(DataRowDoctos.Item(1))
                Doctos(cboDocumento.Items.Count - 1).Clave = DataRowDoctos.Item(0)
                Doctos(cboDocumento.Items.Count - 1).Descripcion = DataRowDoctos.Item(1)
            End If
        Next

        Concepto = ""
        If Editar = False Then
            Concepto = conexion.BuscaDefault(Tipo, Familia, SQLConexion)
        End If
        SQLConexion.Close()
        For i = 0 To cboDocumento.Items.Count - 1
            If Doctos(i).Clave = Concepto Then
                cboDocumento.SelectedIndex = i
                Exit Sub
            End If
        Next
        If Concepto = "" Then
            Mensaje.Mensaje("No se especifico el documento por Default.", "", True, False, True)
            btnAceptar.Enabled = False
            Exit Sub
        End If
        If cboDocumento.Items.Count = 0 Then
            MsgBox("No se especificaron documentos para que los pueda elaborar el usuario.")
            btnAceptar.Enabled = False
            txtFecha.Enabled = False
            txtCliente.Enabled = False
            cboPrecio.Enabled = False
            cboElaboracion.Enabled = False
            Grid.Enabled = False
            txtVendedor.Enabled = False
            txtObservaciones.Enabled = False
            cboDocumento.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub Calculos(ByVal Renglon As Integer)
        Dim Calcular As New clsCalculos.clsCalculos
        Dim Resultados As clsCalculos.clsCalculos.Resultado

        If Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is DBNull.Value Then
            Calcular.Precio = 0
        Else
            Calcular.Precio = Val(Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value)
        End If
        If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
            Calcular.Cantidad = 0
        Else
            Calcular.Cantidad = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value)
        End If
        If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is DBNull.Value Then
            Calcular.PDesc = 0
        Else
            Calcular.PDesc = Val(Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value)
        End If
        If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is DBNull.Value Then
            Calcular.IVA = 0
        Else
            Calcular.IVA = Val(Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value)
        End If
        If Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is DBNull.Value Then
            Calcular.IEPS = 0
        Else
            Calcular.IEPS = Val(Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value)
        End If
        Resultados = Calcular.CalculosPOS
        Grid.Item(Grid.Columns("PREC_DESC").Index, Renglon).Value = Resultados.PrecioConDesc
        Grid.Item(Grid.Columns("SUBTOTAL").Index, Renglon).Value = Resultados.Subtotal
        Grid.Item(Grid.Columns("DESCUENTO").Index, Renglon).Value = Resultados.Descuentos
        Grid.Item(Grid.Columns("SUB_DESC").Index, Renglon).Value = Resultados.SubtotalDesc
        Grid.Item(Grid.Columns("IVA").Index, Renglon).Value = Resultados.IVA
        Grid.Item(Grid.Columns("IEPS").Index, Renglon).Value = Resultados.IEPS
        Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value = Resultados.Total
    End Sub

    Private Sub Totales()
        Dim totalSubtotal As Double
        Dim totalDescuento As Double
        Dim totalIVA As Double
        Dim totalIEPS As Double
        Dim totalTotal As Double
        For Cambio As Integer = 0 To Grid.Rows.Count - 1
            If Not Grid.Item(Grid.Columns("SUBTOTAL").Index, Cambio).Value Is DBNull.Value Then totalSubtotal += Val(Grid.Item(Grid.Columns("SUBTOTAL").Index, Cambio).Value)
            If Not Grid.Item(Grid.Columns("IVA").Index, Cambio).Value Is DBNull.Value Then totalIVA += Val(Grid.Item(Grid.Columns("IVA").Index, Cambio).Value)
            If Not Grid.Item(Grid.Columns("IEPS").Index, Cambio).Value Is DBNull.Value Then totalIEPS += Val(Grid.Item(Grid.Columns("IEPS").Index, Cambio).Value)
            If Not Grid.Item(Grid.Columns("DESCUENTO").Index, Cambio).Value Is DBNull.Value Then totalDescuento += Val(Grid.Item(Grid.Columns("DESCUENTO").Index, Cambio).Value)
            If Not Grid.Item(Grid.Columns("TOTAL").Index, Cambio).Value Is DBNull.Value Then totalTotal += Val(Grid.Item(Grid.Columns("TOTAL").Index, Cambio).Value)
        Next Cambio
        txtSubTotal.Valor = totalSubtotal
        txtDescuento.Valor = totalDescuento
        txtIVA.Valor = totalIVA
        txtIEPS.Valor = totalIEPS
        txtTotal.Valor = totalTotal
    End Sub

    Private Sub DatosVendedor()

        If Len(txtVendedor.Texto) = 0 Then
            Exit Sub
        End If

        Dim objProcedures As New clsProcedures.clsProcedures
        Dim dr As DataRow

        dr = objProcedures.BuscaVendedor(txtVendedor.Texto)
        If Len(dr("NOMBRE")) = 0 Then
            MsgBox("Clave de vendedor invalida.", MsgBoxStyle.Information)
            ErrorProvider1.SetError(txtVendedor, "Clave de vendedor invalida.")
        Else
            ErrorProvider1.Clear()
        End If

        objProcedures = Nothing

    End Sub

End Class
