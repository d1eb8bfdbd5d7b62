' Records the lines of a purchase return in a grid and keeps line and document totals up to date.
' Meter validates one captured item, appends it as a row and calls Totales, which recomputes every
' row through modCompras.DameCostito and writes the sums to the footer fields. Choosing a document
' loads its behaviour flags from DEF_DOCTOS and then reapplies the general discount to all rows.
' The supplier's data is read from PROVEEDORES when the supplier box loses focus, and one-shot
' timers move focus or hide a message after a delay. CreaAbono writes a payable movement on a
' connection and transaction that the caller supplies.
Partial Public Class frmDevCompra
    Inherits System.Windows.Forms.Form

    Private Sub txtCodigo_btnClick() Handles txtCodigo.btnClick
        ' The lookup's return value replaces whatever code was typed.
        txtCodigo.Texto = HelpInventario(txtCodigo.Texto)
    End Sub
    ''' <summary>
    ''' Returns without changes when the quantity is zero or the description is blank. Otherwise it
    ''' appends one row, refreshes all totals and resets the capture fields for the next item.
    ''' </summary>
    Private Sub Meter(ByVal Codigo As String, ByVal Descripcion As String, _
                      ByVal UMed As String, ByVal Cantidad As Double, _
                      ByVal Costo As Double, ByVal PIEPS As Double, _
                      ByVal PIVA As Double, ByVal PDescto As Double, _
                      Optional ByVal ID As Long = 0)
        Dim IndxCodigo, IndxDescripcion, IndxPrecio, IndxCantidad, _
                IndxSubTotal, IndxIVA, IndxIEPS, IndxDescuento, IndxTotal, IndxUMED, IndxIDPar, IndxIndxID As Integer
        If Cantidad = 0 Then
            Mensaje.Mensaje("La cantidad no puede ser 0", "", True, False, True)
            txtCantidad.Enfoca()
            Exit Sub
        End If
        ' A pending CodigoMeter overrides the passed code. Totales clears it, so the override
        ' lasts only until the next recalculation, which this method itself triggers.
        If CodigoMeter <> "" Then
            Codigo = CodigoMeter
        End If
        If Trim(Descripcion) = "" Then
            txtCodigo.Enfoca()
            Exit Sub
        Else
            IndxCodigo = Grid.Columns("CODIGO").Index
            IndxDescripcion = Grid.Columns("DESCRIPCION").Index
            IndxCantidad = Grid.Columns("CANTIDAD").Index
            IndxPrecio = Grid.Columns("COSTO").Index
            IndxIVA = Grid.Columns("%IVA").Index
            IndxIEPS = Grid.Columns("%IEPS").Index
            IndxTotal = Grid.Columns("TOTAL").Index
            IndxUMED = Grid.Columns("UMED").Index
            IndxDescuento = Grid.Columns("%DESCTO").Index
            ' The ID column is optional. IndxIndxID stays 0 when it is absent, and the check
            ' further down requires an index above 0, so an ID column at position 0 would also be
            ' skipped.
            If ExisteColumna("ID") Then
                IndxIndxID = Grid.Columns("ID").Index
            End If

            ' With chkIVA checked, the entered cost includes taxes, and IVA and then IEPS are
            ' removed. For example, 116 with 16% IVA gives 100, and 8% IEPS then gives about
            ' 92.59.
            If chkIVA.Checked Then
                Costo = Costo / (1 + (PIVA / 100))
                Costo = Costo / (1 + (PIEPS / 100))
            End If


            Dim indice As Integer
            ' The row count taken before Add is used as the new row's index.
            indice = Grid.Rows.Count
            Grid.Rows.Add()
            Grid.Item(IndxCodigo, indice).Value = Codigo
            Grid.Item(IndxDescripcion, indice).Value = Descripcion
            Grid.Item(IndxUMED, indice).Value = UMed
            Grid.Item(IndxCantidad, indice).Value = Cantidad
            Grid.Item(IndxPrecio, indice).Value = Costo
            Grid.Item(IndxIVA, indice).Value = PIVA
            Grid.Item(IndxIEPS, indice).Value = PIEPS
            Grid.Item(IndxDescuento, indice).Value = PDescto
            If IndxIndxID > 0 Then
                Grid.Item(IndxIndxID, indice).Value = ID
            End If

            Avanzo = 1
            Totales()
            Grid.Rows(indice).Selected = True
            Grid.CurrentCell = Grid.Rows(indice).Cells(0)
            txtCodigo.Texto = ""
            txtCantidad.Valor = 0
            txtCosto.Valor = 0
            lblDescripcion.Text = ""
            lblExistencia.Text = ""
            txtIVAP.Valor = 0
            txtIVAP.Enabled = False
            txtIEPSP.Valor = 0
            txtIEPSP.Enabled = False
            ' The next item's line discount defaults to the header discount rather than to zero.
            txtPDescto.Valor = Me.txtDescuentoGeneral.Valor
            tmrCodigo.Enabled = True
            ' Once a line exists, cboElaboracion is locked, and tmrCodigo returns focus to the
            ' code box on its next tick.
            cboElaboracion.Enabled = False
            txtCodigo.Enfoca()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds every row's SUBTOTAL, DESCUENTO, IEPS, IVA and TOTAL from its cost, rates and
    ''' quantity, then writes the document sums and counts to the footer.
    ''' </summary>
    Private Sub Totales()
        Dim i As Integer
        Dim SubTotal As Double
        Dim DescuentoP As Double
        Dim Descuento As Double
        Dim Precio As Double
        Dim IVAPartida As Double
        Dim IEPSPartida As Double
        Dim TotalPartida As Double
        Dim IVA As Double
        Dim IEPS As Double
        Dim Total As Double
        Dim TotArticulos As Double

        ' Ends any pending code override that Meter would otherwise apply.
        CodigoMeter = ""
        Dim Costo As sCosto

        SubTotal = 0
        TotArticulos = 0
        Descuento = 0
        Precio = 0
        IVAPartida = 0
        IEPSPartida = 0
        TotalPartida = 0
        IVA = 0
        IEPS = 0
        Total = 0
        DescuentoP = 0
        For i = 0 To Grid.Rows.Count - 1
            ' DameCostito yields per-unit cost, discount, IVA and IEPS for the row's rates, with
            ' chkIVA passed along. Each of these is scaled by quantity below.
            Costo = modCompras.DameCostito(Grid.Item("COSTO", i).Value, Grid.Item("%IVA", i).Value, Grid.Item("%IEPS", i).Value, Grid.Item("%DESCTO", i).Value, chkIVA.Checked)
            Dim xCant As Double = 0
            ' A DEVOLUCION column, when the grid has one, supplies the quantity used for amounts.
            ' Otherwise CANTIDAD is used.
            If ExisteColumna("DEVOLUCION") Then
                xCant = Grid.Item("DEVOLUCION", i).Value
            Else
                xCant = Grid.Item("CANTIDAD", i).Value
            End If

            Descuento = Costo.Descuento * xCant
            SubTotal = Costo.Costo * xCant
            IVAPartida = Costo.IVA * xCant
            IEPSPartida = Costo.IEPS * xCant
            ' For example, per-unit cost 100, discount 10, IEPS 8 and IVA 16 at quantity 2 give
            ' subtotal 200, discount 20, IEPS 16, IVA 32 and a line total of 228.
            TotalPartida = SubTotal - Descuento + IEPSPartida + IVAPartida
            Grid.Item("SUBTOTAL", i).Value = SubTotal
            Grid.Item("DESCUENTO", i).Value = Descuento
            Grid.Item("IEPS", i).Value = IEPSPartida
            Grid.Item("IVA", i).Value = IVAPartida
            Grid.Item("TOTAL", i).Value = TotalPartida
            DescuentoP = DescuentoP + Descuento
            IVA = IVA + IVAPartida
            IEPS = IEPS + IEPSPartida
            Precio = Precio + SubTotal
            Total = Total + TotalPartida
            ' The article count always sums CANTIDAD through Val, even when amounts were based on
            ' DEVOLUCION.
            TotArticulos = TotArticulos + Val(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value)
        Next
        txtDescuento.Valor = DescuentoP
        txtIVA.Valor = IVA
        txtIEPS.Valor = IEPS
        txtSubTotal.Valor = Precio
        txtTotal.Valor = Total
        txtPartidas.Texto = Grid.Rows.Count
        txtArticulos.Texto = TotArticulos.ToString
    End Sub
    ''' <summary>
    ''' Shows a transient message. tmrMensaje's next tick hides it again.
    ''' </summary>
    Private Sub Mensajito(ByVal Texto As String)
        lblMensaje.Text = Texto
        lblMensaje.Visible = True
        tmrMensaje.Enabled = True
    End Sub
    ''' <summary>
    ''' Each focus timer disables itself on its first tick, so the focus change runs once, after the
    ''' current event handler has finished.
    ''' </summary>
    Private Sub tmrCantidad_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrCantidad.Tick
        tmrCantidad.Enabled = False
        txtCantidad.Enfoca()
    End Sub
    Private Sub tmrPrecio_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrPrecio.Tick
        tmrPrecio.Enabled = False
        txtCosto.Enfoca()
    End Sub
    Private Sub tmrCodigo_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrCodigo.Tick
        tmrCodigo.Enabled = False
        txtCodigo.Enfoca()
    End Sub

    Private Sub tmrMensaje_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrMensaje.Tick
        tmrMensaje.Enabled = False
        lblMensaje.Visible = False
    End Sub
    ''' <summary>
    ''' Returns the result of CreaMovimientoCXPAtomico. When payables are affected but no payable
    ''' concept is set, it shows a message and returns Nothing without touching the transaction.
    ''' </summary>
    Private Function CreaAbono(ByVal cnl As SqlClient.SqlConnection, ByVal trans As SqlClient.SqlTransaction, ByVal Referencia As String) As String
        If AfectaCxP And ConceptoCxP = "" Then
            Mensaje.Mensaje("No se ha especificado el concepto del Abono", "Imposible crear el movimiento en CxP", True, False, True)
            Exit Function
        End If
        Dim cCxP As New clsCxP.clsCxP
        ' Both dates come from txtFecha, the amount is the document total, and the description
        ' joins Concepto and the folio with a hyphen.
        CreaAbono = cCxP.CreaMovimientoCXPAtomico(cnl, trans, ConceptoCxP, txtUsuario.Texto, txtProveedor.Texto, txtFecha.Fecha, txtFecha.Fecha, True, txtTotal.Valor, Referencia, Concepto + "-" + txtFolio.Texto, "", 0, False, False, "A", 0, False, "", "", False)
    End Function
    ''' <summary>
    ''' Focus moves to the first visible of the general discount and credit days, and otherwise to
    ''' the item code.
    ''' </summary>
    Private Sub txtCliente_Avanza() Handles txtProveedor.Avanza
        If txtDescuentoGeneral.Visible Then
            Me.txtDescuentoGeneral.Enfoca()
        ElseIf Me.txtDiasCredito.Visible Then
            Me.txtDiasCredito.Focus()
        Else
            txtCodigo.Enfoca()
        End If

    End Sub
    ''' <summary>
    ''' Opens the supplier picker and copies its key only when the user confirms. Focus returns to
    ''' the supplier box either way.
    ''' </summary>
    Private Sub txtCliente_btnClick() Handles txtProveedor.btnClick
        Dim _cliente As New clsProveedores.clsProveedores
        With _cliente
            .Mostrar()
            If .OK Then
                txtProveedor.Texto = .Clave
            End If
        End With
        _cliente = Nothing
        txtProveedor.Enfoca()
    End Sub
    Private Sub txtCantidad_Avanza() Handles txtCantidad.Avanza
        txtCosto.Enfoca()
    End Sub

    Private Sub txtCantidad_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCantidad.Load
    End Sub

    Private Sub txtCosto_AutoValidateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCosto.AutoValidateChanged

    End Sub

    ''' <summary>
    ''' When the line-discount field is hidden, the item is added at once with the header discount
    ''' as its line discount. Otherwise capture continues in that field.
    ''' </summary>
    Private Sub txtCosto_Avanza() Handles txtCosto.Avanza

        If txtPDescto.Visible = False Then
            ' The quantity is checked as the literal text "0" here. Meter repeats the check on the
            ' numeric value.
            If txtCantidad.Texto = "0" Then
                Mensaje.Mensaje("La cantidad no puede ser 0", "", True, False, True)
                txtCantidad.Enfoca()
                Exit Sub
            End If
            ' IEPS is passed before IVA, matching Meter's parameter order.
            Meter(txtCodigo.Texto, lblDescripcion.Text, UMEDIDA, txtCantidad.Valor, txtCosto.Valor, txtIEPSP.Valor, txtIVAP.Valor, txtDescuentoGeneral.Valor)
        Else
            txtPDescto.Enfoca()
        End If

    End Sub

    Private Sub txtProveedor_txtLostFocus() Handles txtProveedor.txtLostFocus
        DatosProveedor()
    End Sub
    ''' <summary>
    ''' Fills the supplier's name, base discount and credit days from PROVEEDORES by key. A blank
    ''' key disables the supplier button and exits. A missing supplier flags the box through
    ''' ErrorProvider1. Any exception is reported in a message box.
    ''' </summary>
    Private Sub DatosProveedor()
        Try
            If Len(txtProveedor.Texto) = 0 Then
                txtProveedor.Texto = ""
                btnProveedor.Enabled = False
                Exit Sub
            End If
            Dim RS As New DataTable
            Dim Conx As New clsConexiones.clsConexiones
            Dim cnn As New SqlClient.SqlConnection
            Conx.Conexion(cnn)
            Dim Cmd As New SqlClient.SqlCommand("SELECT NOMBRE, DIAS_CREDITO, DESCTO_BASE FROM PROVEEDORES WHERE CLAVE=@CLAVE", cnn)
            Cmd.Parameters.AddWithValue("@CLAVE", txtProveedor.Texto)
            Dim DA As New SqlClient.SqlDataAdapter(Cmd)
            DA.Fill(RS)
            ' The connection is closed right after the fill, before the result is examined.
            cnn.Close()
            If RS.Rows.Count = 0 Then
                MsgBox("El Proveedor con la clave " & txtProveedor.Texto & " no se encontró.", MsgBoxStyle.Information)
                ErrorProvider1.SetError(txtProveedor, "El Proveedor con la clave " & txtProveedor.Texto & " no se encontró.")
                btnProveedor.Enabled = False
                txtNombreProveedor.Texto = ""
                btnProveedor.Enabled = False
            Else
                Dim DR As DataRow
                DR = RS.Rows(0)
                ErrorProvider1.Clear()
                btnProveedor.Enabled = True
                txtNombreProveedor.Texto = DR.Item("NOMBRE")
                txtDescuentoGeneral.Valor = DR.Item("DESCTO_BASE")
                txtDiasCredito.Texto = DR.Item("DIAS_CREDITO")
                If Len(txtNombreProveedor.Texto) > 0 Then
                    btnProveedor.Enabled = True
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub
    ''' <summary>
    ''' Loads the document definition for Concepto and applies it to the form. A blank concept or a
    ''' failed connection returns with nothing changed. When no definition row exists, btnAceptar is
    ''' disabled.
    ''' </summary>
    Private Sub CargaComportamiento(ByVal Concepto As String)
        If Concepto = "" Then
            Exit Sub
        End If
        Dim Conx As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        If Not Conx.Conexion(cnn) Then
            Exit Sub
        End If
        Dim SQL As String
        SQL = "SELECT  CONCEPTO, FOLIO, SERIE, CAPTURA_DESC_CAB, CAPTURA_DESC_PART, AFECTA_CXP, COSTO_PROMEDIO, ULTIMO_COSTO, CONCEPTOCXCP, CAPTURA_IVA, CANCELABLE FROM DEF_DOCTOS WHERE CLAVE=@CLAVE"
        Dim Cmd As New SqlClient.SqlCommand(SQL, cnn)
        Cmd.Parameters.AddWithValue("@CLAVE", Concepto)
        Dim RS As New DataTable
        Dim DA As New SqlClient.SqlDataAdapter(Cmd)
        DA.Fill(RS)
        If RS.Rows.Count = 0 Then
            MsgBox("No se ha especificado el documento por Default para esta familia.", MsgBoxStyle.Information)
            btnAceptar.Enabled = False
            cnn.Close()
            Exit Sub
        End If
        txtUsuario.Texto = modCompras.GlobalUsuario
        Dim DR As DataRow = RS.Rows(0)
        cnn.Close()
        ' The window title takes the first selected column, CONCEPTO.
        Me.Text = DR.Item(0)
        txtSerie.Texto = DR.Item("SERIE")
        txtFolio.Texto = DR.Item("FOLIO")
        CapturarDesctoCabeza = DR.Item("CAPTURA_DESC_CAB")
        CapturarDesctoPartidas = DR.Item("CAPTURA_DESC_PART")
        AfectaCxP = DR.Item("AFECTA_CXP")
        ' The credit-days and due-date fields are shown only for documents that affect payables.
        lblDiasCredito.Visible = AfectaCxP
        Me.txtDiasCredito.Visible = AfectaCxP
        lblFechaVencimiento.Visible = AfectaCxP
        txtFechaVencimiento.Visible = AfectaCxP
        auxAfectaCxP = AfectaCxP
        AfectaCtoPromedio = DR.Item("COSTO_PROMEDIO")
        AfectaUltCosto = DR.Item("ULTIMO_COSTO")
        CapturaIVA = DR.Item("CAPTURA_IVA")
        ' ConceptoCxP is replaced only when both the global and the document flag allow payables.
        ' Otherwise it keeps its previous value, which CreaAbono later checks.
        If gloAfectarCxP Then
            If AfectaCxP Then
                ConceptoCxP = DR.Item("CONCEPTOCXCP")
            End If
        End If
        btnCancelar.Enabled = DR.Item("CANCELABLE")
    End Sub
    ''' <summary>
    ''' Optionally overwrites every row's %DESCTO with the general discount and then recalculates
    ''' totals. Any exception ends the method silently.
    ''' </summary>
    Private Sub CambiaPrecios(Optional ByVal CambiarDescto As Boolean = False)
        Try
            For ii As Integer = 0 To Grid.Rows.Count - 1
                ' The loop stops at the first row whose quantity is DBNull.
                If Grid.Item(Grid.Columns("CANTIDAD").Index, ii).Value Is System.DBNull.Value Then
                    Exit For
                End If
                Dim Codigo As String
                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, ii).Value
                ' A row without a code returns from the method before Totales runs.
                If Codigo Is Nothing Then
                    Exit Sub
                End If
                If CambiarDescto Then
                    Grid.Item(Grid.Columns("%DESCTO").Index, ii).Value = txtDescuentoGeneral.Valor
                End If
            Next
            Totales()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The selected index picks the entry in Doctos. Its key becomes both Concepto and NotaActual
    ''' before the definition is loaded and the general discount is pushed to all lines.
    ''' </summary>
    Private Sub cboDocumento_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDocumento.SelectedIndexChanged
        Concepto = Doctos(cboDocumento.SelectedIndex).Clave
        Me.NotaActual = Me.Concepto
        Me.CargaComportamiento(Concepto)
        Me.CambiaPrecios(True)
        txtProveedor.Enfoca()
    End Sub

End Class
