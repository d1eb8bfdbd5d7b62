' Handles the capture screen of a purchase document. Items typed into the code, quantity and cost
' boxes are appended to the grid by Meter, and Totales then recomputes every row and the header
' totals from DameCostito. Picking a document type loads its behaviour flags from DEF_DOCTOS and
' reapplies the general discount to the grid. Leaving the supplier box looks up the supplier's
' name, credit days and base discount. ActualizaPartida and CreaCargo run inside a connection and
' transaction supplied by the caller, and CodigoMeter, AfectaCxP and ConceptoCxP carry state
' between these methods.
Imports System.Data.SqlClient
Imports clsCxP
Imports clsProveedores
Imports ClassLibrary1

Partial Public Class frmCompra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates one line item, appends it as a new grid row, recomputes all totals and resets the
    ''' entry controls for the next item. PIEPS comes before PIVA in the parameter list, so callers
    ''' must pass them in that order.
    ''' </summary>
    Private Sub Meter(ByVal Codigo As String, ByVal Descripcion As String, ByVal UMed As String, ByVal Cantidad As Double, ByVal Costo As Double, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal PDescto As Double)
        'primero definimos si el articulo se puede vender
        If Cantidad = 0 Then
            modCompras.Mensaje.Mensaje("La cantidad no puede ser 0", , , , True)
            txtCantidad.Enfoca()
            Exit Sub
        End If
        ' A non-empty CodigoMeter replaces the typed code. Totales clears it, so the override
        ' lasts for a single row.
        If CodigoMeter <> ""
            Codigo = CodigoMeter
        End If
        ' A blank description means no item was looked up for the code, so focus goes back to the
        ' code box and nothing is added.
        If Trim(Descripcion) = "" Then
            txtCodigo.Enfoca()
            Exit Sub
        End If


        Dim SumCantidad As Double, sumCosto As Double, SumTotal As Double
        Dim intx, Col, ColCantidad, ColCosto, ColIVA, ColIEPS, ColTOTAL, ColUMED, ColPDESCTO As Integer
        Dim RENG As Integer
        Dim intCant, intCant1 As Integer
        ColCantidad = Grid.Columns("CANTIDAD").Index
        ColCosto = Grid.Columns("COSTO").Index
        ColIVA = Grid.Columns("%IVA").Index
        ColIEPS = Grid.Columns("%IEPS").Index
        ColTOTAL = Grid.Columns("TOTAL").Index
        ColUMED = Grid.Columns("UMED").Index
        ColPDESCTO = Grid.Columns("%DESCTO").Index

        Col = Grid.Columns("CODIGO").Index
        Dim Filtro
        ' With chkIVA checked the entered cost includes taxes, and IVA is divided out before IEPS.
        ' For example, 116 with 16% IVA and 8% IEPS gives 116/1.16 = 100, then 100/1.08 ≈ 92.59.
        If chkIVA.Checked Then
            'quitamos iva y ieps
            Costo = Costo / (1 + (PIVA / 100))
            Costo = Costo / (1 + (PIEPS / 100))
        End If

        ' The row count is read before Add, so RENG indexes the row that Add appends at the end.
        RENG = Grid.Rows.Count
        Grid.Rows.Add()
        Grid(Col, RENG).Value = Codigo
        Col = Grid.Columns("DESCRIPCION").Index
        Grid(Col, RENG).Value = Descripcion
        Grid(ColUMED, RENG).Value = UMed
        Grid(ColCantidad, RENG).Value = Cantidad
        Grid(ColCosto, RENG).Value = Costo
        Grid(ColIVA, RENG).Value = PIVA
        Grid(ColIEPS, RENG).Value = PIEPS
        Grid(ColPDESCTO, RENG).Value = PDescto

        Avanzo = 1
        ' Totales also fills RENGLON, SUBTOTAL, DESCUENTO, IEPS, IVA and TOTAL for the new row.
        Totales()
        Grid.Rows(RENG).Selected = True

        Grid.CurrentCell = Grid.Rows(RENG).Cells(0)
        txtCodigo.Texto = ""
        txtCantidad.Valor = 0
        txtCosto.Valor = 0
        lblDescripcion.Text = ""
        lblExistencia.Text = ""
        txtIVAP.Valor = 0
        txtIVAP.Enabled = False
        txtIEPSP.Valor = 0
        txtIEPSP.Enabled = False
        ' The per-line discount box returns to the general discount, so the next item starts with
        ' the header discount.
        txtPDescto.Valor = txtDescuentoGeneral.Valor
        ' Focus is moved back to the code box through the timer tick rather than right away.
        tmrCodigo.Enabled = True
        txtCodigo.Enfoca()

    End Sub
    ''' <summary>
    ''' Rebuilds every row's amounts and the header totals from scratch. DameCostito gives per-unit
    ''' cost, discount, IEPS and IVA, and each is multiplied by the quantity. For example, quantity
    ''' 2 with unit values 100, 10, 0 and 14.4 gives subtotal 200, discount 20, IVA 28.8 and total
    ''' 200 - 20 + 0 + 28.8 = 208.8.
    ''' </summary>
    Private Sub Totales()
        Dim intx As Integer
        Dim ImporteT, DESCUENTO, IVA, IEPS, TOTAL As Double
        Dim TotArticulos As Double
        Dim Iva1, importe As Double
        Dim COSTO As Double
        Dim DescuentoPar As Double, IepsPar As Double
        ' Clearing CodigoMeter here ends the one-row code override that Meter applies.
        CodigoMeter = ""
        Dim rr As sCosto
        ImporteT = 0 : DESCUENTO = 0 : Iva1 = 0 : TOTAL = 0 : COSTO = 0 : IVA = 0 : IEPS = 0
        TotArticulos = 0 : DescuentoPar = 0 : IepsPar = 0

        For intx = 0 To Grid.Rows.Count - 1
            rr = DameCostito(Grid("COSTO", intx).Value, Grid("%IVA", intx).Value, Grid("%IEPS", intx).Value, Grid("%DESCTO", intx).Value, chkIVA.Checked)

            DescuentoPar = rr.Descuento * Grid("CANTIDAD", intx).Value
            COSTO = rr.Costo * Grid("CANTIDAD", intx).Value
            IepsPar = rr.IEPS * Grid("CANTIDAD", intx).Value
            Iva1 = rr.IVA * Grid("CANTIDAD", intx).Value
            importe = COSTO - DescuentoPar + IepsPar + Iva1

            ' Rows are renumbered 1..n on every pass, so RENGLON follows the current grid order.
            Grid("RENGLON", intx).Value = intx + 1
            Grid("SUBTOTAL", intx).Value = COSTO
            Grid("DESCUENTO", intx).Value = DescuentoPar
            Grid("IEPS", intx).Value = IepsPar
            Grid("IVA", intx).Value = Iva1
            Grid("TOTAL", intx).Value = importe

            DESCUENTO = DESCUENTO + DescuentoPar
            IVA = IVA + Iva1
            IEPS = IEPS + IepsPar
            ImporteT = ImporteT + COSTO
            TOTAL = TOTAL + importe
            ' TotArticulos sums quantities through Val, while txtPartidas below counts rows. Two
            ' rows of 3 and 5 give 2 partidas and 8 articles.
            TotArticulos = TotArticulos + Val(Grid.Item(Grid.Columns("CANTIDAD").Index, intx).Value)
        Next intx
        txtDescuento.Valor = DESCUENTO
        txtIVA.Valor = IVA
        txtIEPS.Valor = IEPS
        txtSubTotal.Valor = ImporteT
        txtTotal.Valor = TOTAL
        txtPartidas.Texto = Grid.Rows.Count
        txtArticulos.Texto = TotArticulos.ToString
    End Sub
    ''' <summary>
    ''' Shows a status message, and tmrMensaje hides it again on its next tick.
    ''' </summary>
    Private Sub Mensajito(ByVal Texto As String)
        lblMensaje.Text = Texto
        lblMensaje.Visible = True
        tmrMensaje.Enabled = True
    End Sub
    ''' <summary>
    ''' These focus timers are one-shot: each disables itself before moving focus, so every Enabled
    ''' = True produces exactly one focus change.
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
    ''' Ref selects the source document table: P for PEDIDOS, C for COTIZACIONES, R for REMISIONES.
    ''' ENLAZADOS on the _part row with that ID grows by Cantidad. The table name comes only from
    ''' these fixed literals, and the values are passed as parameters. Both commands join the
    ''' caller's transaction, so they commit or roll back with the rest of the save.
    ''' </summary>
    Private Sub ActualizaPartida(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction, ByVal Ref As String, ByVal ID As Long, ByVal Codigo As String, ByVal Cantidad As Double)
        Dim comando As SqlCommand
        Dim st As String, Tabla As String
        If Ref = "P" Then
            Tabla = "PEDIDOS"
        ElseIf Ref = "C" Then
            Tabla = "COTIZACIONES"
        ElseIf Ref = "R" Then
            Tabla = "REMISIONES"
        End If
        comando = New SqlCommand
        Dim sql As String = "Update " & Tabla & "_part set ENLAZADOS=ENLAZADOS +  @Cantidad where ID= @ID"
        comando = New SqlCommand(sql, cnl)
        comando.Parameters.AddWithValue("@Cantidad", Cantidad)
        comando.Parameters.AddWithValue("@ID", ID)
        comando.Transaction = Trans
        comando.ExecuteNonQuery()
        ' Only orders also reduce the item's pending-to-supply quantity in INVENTARIO by the same
        ' amount.
        If Ref = "P" Then
            Dim sql2 As String = "Update INVENTARIO SET PENDXSURTIR = PENDXSURTIR - @Cantidad where Codigo= @Codigo"
            comando = New SqlCommand(sql2, cnl)
            comando.Parameters.AddWithValue("@Cantidad", Cantidad)
            ' A Nothing code is sent as an empty string so the parameter always has a value.
            comando.Parameters.AddWithValue("@Codigo", If(Codigo, ""))
            comando.Transaction = Trans
            comando.ExecuteNonQuery()
        End If
        'Ahora le restamos a Inventario PENDXSURTIR
    End Sub
    ''' <summary>
    ''' Creates the accounts-payable charge for the document total inside the caller's transaction
    ''' and returns its movement ID. When CxP is affected but no concept is set, it shows a message
    ''' and returns Nothing without creating anything.
    ''' </summary>
    Private Function CreaCargo(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction) As String
        If AfectaCxP And ConceptoCxP = "" Then
            modCompras.Mensaje.Mensaje("No se ha especificado el concepto del Cargo", "Imposible crear el movimiento en CxP", True, , True)
            Exit Function
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim objCxP As New clsCxP.clsCxP
        Dim Referencia As String, Referencia2 As String
        ' The flag swaps which reference goes first. With serie A, folio 15 and reference F-99,
        ' Referencia is F-99 and Referencia2 is A-15 when the flag is on, and the reverse when it
        ' is off.
        If gloREFERENCIACxP Then
            Referencia = txtReferencia.Texto
            Referencia2 = txtSerie.Texto & "-" & txtFolio.Texto
        Else
            Referencia = txtSerie.Texto & "-" & txtFolio.Texto
            Referencia2 = txtReferencia.Texto
        End If
        Dim MovID As String
        MovID = objCxP.CreaMovimientoCXPAtomico(cnl, Trans, ConceptoCxP, txtUsuario.Texto, txtProveedor.Texto, txtFecha.Fecha, txtFechaVencimiento.Fecha, True, txtTotal.Valor, Referencia, Referencia2, "")
        Me.Cursor = Cursors.Default
        Return MovID
    End Function
    ''' <summary>
    ''' Moves focus along the header and skips boxes that are hidden. Credit days is visible only
    ''' when the document affects CxP.
    ''' </summary>
    Private Sub txtProveedor_Avanza() Handles txtProveedor.Avanza
        If txtDescuentoGeneral.Visible Then
            txtDescuentoGeneral.Enfoca()
        ElseIf txtDiasCredito.Visible Then
            txtDiasCredito.Enfoca()
        ElseIf txtReferencia.Visible Then
            txtReferencia.Enfoca()
        Else
            txtCodigo.Enfoca()
        End If
    End Sub
    ''' <summary>
    ''' The supplier key is copied only when the picker returns OK, and focus always returns to the
    ''' supplier box.
    ''' </summary>
    Private Sub txtCliente_btnClick() Handles txtProveedor.btnClick
        Dim FormaCli As New clsProveedores.clsProveedores
        With FormaCli
            .Mostrar()
            If .OK Then
                txtProveedor.Texto = .Clave
            End If
        End With
        FormaCli = Nothing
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
    ''' When the per-line discount box is hidden, Enter on the cost adds the item at once with the
    ''' general discount. Otherwise focus moves on to the discount box.
    ''' </summary>
    Private Sub txtCosto_Avanza() Handles txtCosto.Avanza
        If txtPDescto.Visible = False Then
            ' This only catches the literal text "0"; Meter checks the numeric value again.
            If txtCantidad.Texto = "0" Then
                modCompras.Mensaje.Mensaje("La cantidad no puede ser 0", , , , True)
                txtCantidad.Enfoca()
                Exit Sub
            End If
            Meter(txtCodigo.Texto, lblDescripcion.Text, UMEDIDA, txtCantidad.Valor, txtCosto.Valor, txtIEPSP.Valor, txtIVAP.Valor, _
                  txtDescuentoGeneral.Valor)
        Else
            txtPDescto.Enfoca()
        End If
    End Sub
    Private Sub txtProveedor_txtLostFocus() Handles txtProveedor.txtLostFocus
        DatosProveedor()
    End Sub
    ''' <summary>
    ''' Loads the supplier named in txtProveedor. Single quotes in the key are doubled before it
    ''' goes into the query text. Any exception is shown as a message box, and the form keeps its
    ''' previous values.
    ''' </summary>
    Private Sub DatosProveedor()
        Try

            If Len(txtProveedor.Texto) = 0 Then
                txtProveedor.Texto = ""
                btnProveedor.Enabled = False
                Exit Sub
            End If
            Dim DT As New DataTable
            Dim nreg As DataRow
            Dim cn As New clsConexiones.clsConexiones
            Dim cnn As New SqlConnection

            Call cn.Conexion(cnn)
            ' The connection is closed right after the read, and the result is used from the
            ' DataTable.
            DT = cn.LeerSQL("SELECT NOMBRE, DIAS_CREDITO, DESCTO_BASE FROM PROVEEDORES WHERE CLAVE='" & Replace(txtProveedor.Texto, "'", "''") & "'", cnn)
            cnn.Close()
            If DT.Rows.Count = 0 Then
                MsgBox("El Proveedor con la clave " & txtProveedor.Texto & " no se encontró.", MsgBoxStyle.Information)
                ErrorProvider1.SetError(txtProveedor, "El Proveedor con la clave " & txtProveedor.Texto & " no se encontró.")

                btnProveedor.Enabled = False
                txtNombreProveedor.Texto = ""
                btnProveedor.Enabled = False
            Else
                nreg = DT.Rows(0)
                ErrorProvider1.Clear()
                btnProveedor.Enabled = True
                txtNombreProveedor.Texto = nreg("NOMBRE")
                ' The general discount is overwritten with the supplier's base discount. Rows
                ' already in the grid keep their own %DESCTO until CambiaPrecios(True) runs.
                txtDescuentoGeneral.Valor = nreg("DESCTO_BASE")

                txtDiasCredito.Texto = nreg("DIAS_CREDITO")
                If Len(txtNombreProveedor.Texto) > 0 Then btnProveedor.Enabled = True

            End If
        Catch er As Exception
            MsgBox(er.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Applies the document type's row from DEF_DOCTOS: the window title, series, folio, discount
    ''' and tax capture flags, cost update flags and whether CxP is affected. If no row is found, it
    ''' disables btnAceptar and leaves the other settings unchanged.
    ''' </summary>
    Private Sub CargaComportamiento(ByVal Concepto As String)
        If Concepto = "" Then Exit Sub
        Dim cl As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        ' If the connection cannot be opened, the method returns silently and every flag keeps its
        ' previous value.
        If Not cl.Conexion(cnn) Then Exit Sub


        Dim nreg As DataRow
        Dim st As String
        st = "SELECT  CONCEPTO, FOLIO, SERIE, CAPTURA_DESC_CAB, CAPTURA_DESC_PART, AFECTA_CXP, COSTO_PROMEDIO, ULTIMO_COSTO, CONCEPTOCXCP, CAPTURA_IVA, CANCELABLE FROM DEF_DOCTOS WHERE CLAVE='" & Replace(Concepto, "'", "''") & "'"
        Dim dt As DataTable
        dt = cl.LeerSQL(st, cnn)
        If dt.Rows.Count = 0 Then

            MsgBox("No se ha especificado el documento por Default para esta familia.", MsgBoxStyle.Information)
            btnAceptar.Enabled = False
            cnn.Close()
            Exit Sub
        End If

        txtUsuario.Texto = GlobalUsuario
        nreg = dt.Rows(0)
        cnn.Close()
        Me.Text = nreg("CONCEPTO")
        txtSerie.Texto = nreg("SERIE")
        txtFolio.Texto = nreg("FOLIO")
        CapturarDesctoCabeza = nreg("CAPTURA_DESC_CAB")
        CapturarDesctoPartidas = nreg("CAPTURA_DESC_PART")
        AfectaCxP = nreg("AFECTA_CXP")
        ' When CxP is not affected, the supplier button moves into the slot of txtSaldo, which is
        ' hidden below.
        If Not AfectaCxP Then
            btnProveedor.Location = txtSaldo.Location
        End If
        lblDiasCredito.Visible = AfectaCxP
        txtDiasCredito.Visible = AfectaCxP
        lblFechaVencimiento.Visible = AfectaCxP
        txtFechaVencimiento.Visible = AfectaCxP
        auxAfectaCxP = AfectaCxP
        txtSaldo.Visible = AfectaCxP


        AfectaCtoPromedio = nreg("COSTO_PROMEDIO")
        AfectaUltCosto = nreg("ULTIMO_COSTO")
        CapturaIVA = nreg("CAPTURA_IVA")
        ' ConceptoCxP is set only when both the global and the document flag allow it. Otherwise
        ' it keeps whatever value it already had.
        If gloAfectarCxP Then
            If AfectaCxP Then ConceptoCxP = nreg("CONCEPTOCXCP")
        End If

        btnCancelar.Enabled = nreg("CANCELABLE")
    End Sub
    ''' <summary>
    ''' With CambiarDescto set, each row's %DESCTO is replaced by the general discount, and then
    ''' totals are recomputed. Any exception is swallowed.
    ''' </summary>
    Private Sub CambiaPrecios(Optional ByVal CambiarDescto As Boolean = False)
        Try
            Dim Codigo As String
            Dim intx As Integer

            For intx = 0 To Grid.Rows.Count - 1
                ' The loop stops at the first row whose quantity is DBNull, so rows after it keep
                ' their old discount.
                If Grid(Grid.Columns("CANTIDAD").Index, intx).Value Is DBNull.Value Then Exit For
                Codigo = Grid(Grid.Columns("CODIGO").Index, intx).Value
                ' A row without a code ends the method before Totales runs, so the totals are not
                ' refreshed.
                If Codigo Is Nothing Then Exit Sub
                If CambiarDescto Then Grid(Grid.Columns("%DESCTO").Index, intx).Value = txtDescuentoGeneral.Valor
            Next
            Totales()
        Catch er As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The order matters: the document's behaviour is loaded first, then the general discount is
    ''' pushed into the grid, and then focus goes to the supplier box.
    ''' </summary>
    Private Sub cboDocumento_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDocumento.SelectedIndexChanged
        Concepto = Doctos(cboDocumento.SelectedIndex).Clave
        NotaActual = Concepto
        CargaComportamiento(Concepto)
        CambiaPrecios(True)
        txtProveedor.Enfoca()
    End Sub
End Class
