' Shows one sale note, identified by ID, and lets the user take a payment against it, return items
' from it, or cancel it. The header comes from CABEZAS, the lines from PARTIDAS or PARTIDAS_PAGOS
' depending on TIPOCAJA, and earlier payments from INGRESOS_EGRESOS rows referenced 'ABONO'.
' Return quantities typed into the DEVOLUCION grid column are totalled in GridDetalle_CellEndEdit
' into txtDevoluciones, which lowers the suggested payment in txtAbono. btnAceptar_Click then
' processes the returns and writes the payment inside a transaction, and btnCancelar_Click marks
' the note cancelled and may reverse inventory. ID must be set before the form loads, and Ok
' becomes True once a payment or cancellation has been saved.
Imports clsConexiones.clsConexiones
Imports LibPrintTicketMatriz
Public Class frmInfoNota
    ''' <summary>
    ''' Primary key of the CABEZAS row. Every query in MostrarNota filters on it, so it has to be
    ''' assigned before Load fires.
    ''' </summary>
    Public ID As Long
    ''' <summary>
    ''' Holds the header's TIPO column. Cancellation joins it with the folio as "TIPO-FOLIO" to look
    ''' up line costs, and prefixes it with "C_" as the inventory reference.
    ''' </summary>
    Private NotaActual As String
    ''' <summary>
    ''' Header date, reused as the movement date when cancellation returns stock to inventory.
    ''' </summary>
    Private Fecha As Date
    Private Usuario As String
    ''' <summary>
    ''' Set True only after a payment or a cancellation has been committed, so the caller can tell
    ''' whether anything changed.
    ''' </summary>
    Public Ok As Boolean = False
    ''' <summary>
    ''' Assigned in GridDetalle_EditingControlShowing each time a cell enters edit mode, so that
    ''' cellTextBox_KeyPress runs on whichever editor is current.
    ''' </summary>
    Private WithEvents cellTextBox As DataGridViewTextBoxEditingControl
    ''' <summary>
    ''' Kept in the same order as cboConcepto.Items, so the combo's SelectedIndex picks the matching
    ''' Clave when a payment is saved.
    ''' </summary>
    Private Conceptos() As SConceptos
    ''' <summary>
    ''' Header FORMA_PAGO. btnCancelar_Click declares its own local FPago, which hides this field
    ''' there.
    ''' </summary>
    Private FPago As String
    ''' <summary>
    ''' Only assigned for the forms of payment PED and CRED. For any other value it stays Nothing,
    ''' and Retiro writes it as the CONCEPTO.
    ''' </summary>
    Private Concepto As String
    ''' <summary>
    ''' Set by CargaDocto from AFECTA_INV, but Devolucion overwrites both flags with Suma=True and
    ''' Resta=False right after calling CargaDocto.
    ''' </summary>
    Private Suma As Boolean
    Private Resta As Boolean
    ''' <summary>
    ''' One row of FORMAS_PAGO: the key saved with a payment, the text shown in the combo, and its
    ''' type.
    ''' </summary>
    Structure SConceptos
        Dim Clave As String
        Dim Descripcion As String
        Dim Tipo As String
    End Structure

    Private Sub frmInfoNota_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' All loading happens here, so the form shows nothing useful unless ID points to an
        ' existing header.
        MostrarNota()
    End Sub
    ''' <summary>
    ''' Fills in the client's name from CLIENTES using txtCliente. Any exception, including an
    ''' unknown client whose empty result makes Rows(0) throw, is swallowed and leaves the name as
    ''' it was.
    ''' </summary>
    Private Sub DatosCliente2()
        Try
            '*****************************
            '   OBTIENE NOMBRE DEL CLIENTE
            '*****************************
            Dim oConn As New clsConexiones.clsConexiones
            Dim SQLConn As New SqlClient.SqlConnection
            Dim DR As DataRow
            oConn.Conexion(SQLConn)
            ' Single quotes in the key are doubled before it is placed inside the quoted SQL
            ' literal.
            Dim d As DataTable = oConn.LeerSQL(String.Concat("SELECT NOMBRE FROM CLIENTES WHERE CLAVE='", Replace(txtCliente.Texto, "'", "''"), "'"), SQLConn)
            SQLConn.Close()
            DR = d.Rows(0)
            txtNombreCliente.Texto = DR.Item("NOMBRE")
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Loads the header, the payment concepts, the line totals, the line detail and the earlier
    ''' payments, then binds the two grids. The ordinal reads from tabla3 depend on the column order
    ''' in each SELECT.
    ''' </summary>
    Private Sub MostrarNota()
        Dim Tabla As String
        Dim cn As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection()
        Dim DR As DataRow
        Dim tabla3 As New DataTable
        Dim tabla2 As DataTable
        Dim SQL As String
        cn.Conexion(Cnn)
        Dim newColumn As DataColumn
        ' In COBROS mode the lines are read from PARTIDAS_PAGOS, but the header here is still read
        ' from CABEZAS.
        If TIPOCAJA = "COBROS" Then
            Tabla = "PARTIDAS_PAGOS"
        Else
            Tabla = "PARTIDAS"
        End If
        ' Items 0 to 7 below are read by position, so the first eight columns in this SELECT list
        ' must keep their order.
        SQL = "Select FOLIO, CLIENTE, TOTAL, PAGO, TIPO, FECHA, USUARIO, OBSERVACIONES, STATUS, FORMA_PAGO FROM CABEZAS " _
            & "WHERE ID=" & ID
        tabla3 = cn.LeerSQL(SQL, Cnn)
        txtFolio.Texto = tabla3(0).Item(0)
        txtCliente.Texto = tabla3(0).Item(1)
        ' The outstanding balance is TOTAL minus PAGO. For example, TOTAL 1500 and PAGO 400 give
        ' 1100.
        txtSaldo.Valor = tabla3(0).Item(2) - tabla3(0).Item(3)
        NotaActual = tabla3(0).Item(4)
        Fecha = tabla3(0).Item(5)
        Usuario = tabla3(0).Item(6)
        txtObservaciones.Texto = tabla3(0).Item(7)
        FPago = tabla3(0)("FORMA_PAGO")

        ' Concepto is only set for these two forms of payment and is read by Retiro.
        If FPago = "PED" Then Concepto = "PEDIDO"
        If FPago = "CRED" Then Concepto = "CREDITO"
        ' Must run after txtCliente has been filled, because the name lookup reads it.
        DatosCliente2()
        lblSaldo.Text = Format(txtSaldo.Valor, "#,##0.00")
        ' The suggested payment starts at the full balance. Entering returns later lowers it.
        txtAbono.Valor = txtSaldo.Valor
        ' A cancelled note ('C') keeps its details visible but disables payment entry.
        If tabla3(0)("STATUS") = "C" Then
            txtAbono.Enabled = False
            btnAceptar.Enabled = False
            cboConcepto.Enabled = False
        End If

        ' Each FORMAS_PAGO row goes into Conceptos and into the combo in the same loop, which
        ' keeps the index mapping between the two aligned.
        tabla3 = cn.LeerSQL("SELECT CLAVE, DESCRIPCION, TIPO FROM FORMAS_PAGO WHERE TIPO='I' AND PRIORIDAD<>100 AND PRIORIDAD <> 0 AND CLAVE<>'CREDITO'", Cnn)
        Dim i As Integer = 0
        For Each DR In tabla3.Rows
            ' The array grows by one slot for each row. Setting SelectedIndex to 0 afterwards
            ' needs at least one row to have been returned.
            ReDim Preserve Conceptos(i)
            Conceptos(i).Clave = DR.Item("CLAVE")
            Conceptos(i).Descripcion = DR.Item("DESCRIPCION")
            Conceptos(i).Tipo = DR.Item("TIPO")
            cboConcepto.Items.Add(DR.Item("DESCRIPCION"))
            i = i + 1
        Next
        ' Setting the index also raises cboConcepto_SelectedIndexChanged, which writes FPPEDIDO to
        ' Conf.ini.
        cboConcepto.SelectedIndex = 0

        ' Line count and total quantity sold for the note. These are shown as plain text.
        SQL = "Select count(id), sum(CANTIDAD) FROM " & Tabla & " WHERE IDVENTA=" & ID
        tabla3 = cn.LeerSQL(SQL, Cnn)
        txtPartidas.Texto = tabla3(0).Item(0)
        txtArticulos.Texto = tabla3(0).Item(1)

        ' CANTIDAD is the quantity sold minus DEVOLUCIONES, so later checks limit a new return to
        ' what has not already been returned. Lines are ordered by their ID.
        Dim SQL2 As String = "SELECT        TOP (100) PERCENT  dbo." & Tabla & ".CANTIDAD - dbo." & Tabla & ".DEVOLUCIONES AS CANTIDAD, dbo." & Tabla & ".DEVOLUCIONES, dbo." & Tabla & ".ID, dbo." & Tabla & ".COSTO, " _
                & "dbo." & Tabla & ".PRECIO_POLITICA, dbo." & Tabla & ".CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo." & Tabla & ".PRECIO_LISTA AS PRECIO, " _
                & "dbo." & Tabla & ".IEPS_PORC AS [%IEPS], " _
                & "dbo." & Tabla & ".IVA_PORC AS [%IVA], dbo." & Tabla & ".DESCUENTO_PORC AS [%DESCTO], dbo." & Tabla & ".IVA, dbo." & Tabla & ".IEPS, " _
                & "dbo." & Tabla & ".SUBTOTAL_ANTES_DESC AS SUBTOTAL, " _
                & "dbo." & Tabla & ".DESCUENTO, dbo." & Tabla & ".TOTAL, dbo." & Tabla & ".UMEDIDA AS UMED " _
                & " FROM            dbo.INVENTARIO INNER JOIN " _
                & "  dbo." & Tabla & " ON dbo.INVENTARIO.CODIGO = dbo." & Tabla & ".CODIGO " _
                & " WHERE dbo." & Tabla & ".IDVENTA = " & ID & _
                "ORDER BY dbo." & Tabla & ".ID"


        tabla3 = cn.LeerSQL(SQL2, Cnn)
        ' DEVOLUCION exists only in memory and never comes from the database. DefaultValue is set
        ' after the column is added to rows already loaded, so untouched cells hold DBNull, which
        ' is why every reader checks for DBNull. SetOrdinal(1) places the column right after
        ' CANTIDAD.
        newColumn = tabla3.Columns.Add("DEVOLUCION", Type.GetType("System.Double"))

        newColumn.DefaultValue = 0
        newColumn.SetOrdinal(1)

        tabla2 = New DataTable
        ' Earlier payments on this note. Their ID column is what gridAbonos_CellDoubleClick uses
        ' to cancel one of them.
        tabla2 = cn.LeerSQL("SELECT FECHA, USUARIO, IMPORTE, OBSERVACIONES, ID FROM INGRESOS_EGRESOS WHERE IDVENTA=" & ID & " AND REFERENCIA='ABONO'", Cnn)
        ' The connection can be closed before binding because both grids bind to tables already
        ' held in memory.
        Cnn.Close()
        GridDetalle.DataSource = tabla3
        GridDetalle.Refresh()
        ' Grid columns take the SQL aliases as their names, so these lookups depend on the aliases
        ' above. The hidden columns are still read by the return and cancellation code.
        GridDetalle.Columns("DEVOLUCIONES").Visible = False
        GridDetalle.Columns("COSTO").Visible = False
        GridDetalle.Columns("ID").Visible = False
        GridDetalle.Columns("PRECIO_POLITICA").Visible = False
        GridDetalle.Columns("%IEPS").Visible = False
        GridDetalle.Columns("%IVA").Visible = False
        GridDetalle.Columns("%DESCTO").Visible = False
        GridDetalle.Columns("IVA").Visible = False
        GridDetalle.Columns("IEPS").Visible = False
        GridDetalle.Columns("SUBTOTAL").Visible = False
        GridDetalle.Columns("DESCUENTO").Visible = False
        GridDetalle.Columns("UMED").Visible = False
        GridDetalle.Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
        GridDetalle.Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridDetalle.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
        GridDetalle.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        gridAbonos.DataSource = tabla2
        gridAbonos.Refresh()
        gridAbonos.Columns("IMPORTE").DefaultCellStyle.Format = "#,##0.00"
        gridAbonos.Columns("IMPORTE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridAbonos.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"

        ' A note that is already fully paid cannot take another payment.
        If txtSaldo.Valor = 0 Then
            txtAbono.Enabled = False
            btnAceptar.Enabled = False
            cboConcepto.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Collects every grid row with a positive return into a table (ID, CODIGO, CANTIDAD, COSTO,
    ''' price before VAT, IVA_PORC) and passes it, with the returned total, to
    ''' clsDevoluciones.Devolucion. Rows with DBNull or zero are skipped.
    ''' </summary>
    Private Sub NuevaDevolución()
        Dim TablaNueva As New DataTable
        With TablaNueva
            .Columns.Add("CODIGO")
            Dim nc As New DataColumn("ID")
            nc.DataType = System.Type.GetType("System.Int32")
            nc.DefaultValue = 0
            .Columns.Add(nc)
            Dim nc1 As New DataColumn("CANTIDAD")
            nc1.DataType = System.Type.GetType("System.Double")
            nc1.DefaultValue = 0
            .Columns.Add(nc1)
            Dim nc6 As New DataColumn("COSTO")
            nc6.DataType = System.Type.GetType("System.Double")
            nc6.DefaultValue = 0
            .Columns.Add(nc6)
            Dim nc2 As New DataColumn("PRECIO")
            nc2.DataType = System.Type.GetType("System.Double")
            nc2.DefaultValue = 0
            .Columns.Add(nc2)
            Dim nc0 As New DataColumn("IVA_PORC")
            nc0.DataType = System.Type.GetType("System.Double")
            nc0.DefaultValue = 0
            .Columns.Add(nc0)
        End With

        Dim cont As Integer
        Dim dr As DataRow
        Dim Der As Double
        Dim ganancia As Double
        For cont = 0 To GridDetalle.Rows.Count - 1
            If GridDetalle(GridDetalle.Columns("DEVOLUCION").Index, cont).Value IsNot DBNull.Value Then
                Der = GridDetalle(GridDetalle.Columns("DEVOLUCION").Index, cont).Value
                If Der > 0 Then
                    ' Removes VAT from the list price. For example, PRECIO 116 with %IVA 16 gives
                    ' 100. The zero passed as IEPS has no effect in PrecioSINIVA.
                    ganancia = PrecioSINIVA(GridDetalle(GridDetalle.Columns("PRECIO").Index, cont).Value, 0, GridDetalle(GridDetalle.Columns("%IVA").Index, cont).Value)
                    dr = TablaNueva.NewRow
                    dr.Item("ID") = GridDetalle(GridDetalle.Columns("ID").Index, cont).Value
                    dr.Item("CANTIDAD") = Der
                    dr.Item("CODIGO") = GridDetalle(GridDetalle.Columns("CODIGO").Index, cont).Value
                    dr.Item("COSTO") = GridDetalle(GridDetalle.Columns("COSTO").Index, cont).Value
                    dr.Item("IVA_PORC") = GridDetalle(GridDetalle.Columns("%IVA").Index, cont).Value
                    dr.Item("PRECIO") = ganancia
                    TablaNueva.Rows.Add(dr)
                End If
            End If
        Next
        Cursor = Cursors.WaitCursor
        ' The return is handed off with the note ID, the client key and txtDevoluciones, which is
        ' the sum of quantity times list price built in CellEndEdit.
        Dim obj As New clsDevoluciones
        obj.Devolucion(ID, txtCliente.Texto, txtDevoluciones.Valor, TablaNueva)
        Cursor = Cursors.Default
    End Sub
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' The payment plus the returned amount may not exceed the balance. For example, a balance
        ' of 1000 with a payment of 800 and returns of 300 gives 1100 and is rejected. CellEndEdit
        ' sets the payment to balance minus returns, so its suggested value always passes.
        If txtAbono.Valor + txtDevoluciones.Valor > txtSaldo.Valor Then
            Mensaje.Mensaje("El monto a abonar es mayor que el saldo del ticket", "", True, False, True)
            Exit Sub
        End If
        Dim valor As Double
        Dim dev As Double
        ' Checks each row again and caps any return above the remaining quantity at that quantity
        ' before the returns are processed.
        For i As Integer = 0 To GridDetalle.Rows.Count - 1
            valor = GridDetalle("CANTIDAD", i).Value
            If GridDetalle("DEVOLUCION", i).Value Is DBNull.Value = False Then
                dev = GridDetalle("DEVOLUCION", i).Value
            Else
                dev = 0
            End If
            If dev > valor Then
                Mensaje.Mensaje("La devolución no puede ser mayor que la cantidad de la partida.", "", True, False, True)
                GridDetalle("DEVOLUCION", i).Value = valor
            End If
        Next
        Cursor = Cursors.WaitCursor
        ' When there are returns, the drawer is opened on the printer named by IMPRESORAPOS in
        ' Conf.ini, and then NuevaDevolución records them. With no payment, f.Llenado is called
        ' here because the method exits just below.
        If txtDevoluciones.Valor > 0 Then
            Dim Ticket2 As New LibPrintTicketMatriz.Class1.CreaTicket
            Dim PuertoPOS As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
            Ticket2.impresora = PuertoPOS
            Ticket2.AbreCajon()
            NuevaDevolución()
            If txtAbono.Valor = 0 Then
                f.Llenado()
            End If
        End If
        ' A return with no payment ends here. Ok stays False and the buttons stay enabled.
        If txtAbono.Valor = 0 Then
            Exit Sub
        End If

        Dim Abono As Double
        Abono = txtAbono.Valor
        Dim cn As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        cn.Conexion(Cnn)
        Dim SQLTransit As SqlClient.SqlTransaction
        ' The PAGO update and the payment row are written in one transaction, so either both are
        ' saved or neither is.
        SQLTransit = Cnn.BeginTransaction("COMPRA")
        Dim obj As New clsNotas
        Dim newColumn As DataColumn
        Dim t5 As New DataTable
        t5 = New DataTable("INGRESOS")
        newColumn = New DataColumn("CAJA")
        newColumn.DataType = System.Type.GetType("System.Int32")
        t5.Columns.Add(newColumn)
        t5.Columns.Add("TIPO")
        t5.Columns.Add("CONCEPTO")
        t5.Columns.Add("REFERENCIA")
        t5.Columns.Add("OBSERVACIONES")
        Dim Newcol3 As New DataColumn("CANTIDAD")
        Newcol3.DataType = System.Type.GetType("System.Double")
        t5.Columns.Add(Newcol3)
        Dim Newcol As New DataColumn("IMPORTE")
        Newcol.DataType = System.Type.GetType("System.Double")
        t5.Columns.Add(Newcol)
        t5.Columns.Add("STATUS")
        Dim saldo, saldoN As Double
        Dim DR As DataRow
        Try
            saldoN = 0
            saldo = txtSaldo.Valor
            ' The payment is capped at the balance. When it equals the balance, PAGO is set to
            ' TOTAL directly rather than by addition, which leaves TOTAL-PAGO at exactly zero.
            If Abono > saldo Then Abono = saldo
            If Abono = saldo Then
                cn.EjecutaSQLAtomico("UPDATE CABEZAS SET PAGO = TOTAL " & " WHERE ID=" & ID, Cnn, SQLTransit)
            Else
                cn.EjecutaSQLAtomico("UPDATE CABEZAS SET PAGO = PAGO + " & Abono & " WHERE ID=" & ID, Cnn, SQLTransit)

            End If
            'Actualiza Estado de cuenta
            DR = t5.NewRow
            DR.Item("TIPO") = "I"
            ' The concept key comes from Conceptos at the combo's index, following the order set
            ' up in MostrarNota.
            DR.Item("CONCEPTO") = Conceptos(cboConcepto.SelectedIndex).Clave
            DR.Item("CANTIDAD") = txtAbono.Valor
            DR.Item("IMPORTE") = txtAbono.Valor
            DR.Item("STATUS") = "A"
            DR.Item("CAJA") = GlobalCaja
            DR.Item("REFERENCIA") = "ABONO"
            DR.Item("OBSERVACIONES") = txtObservaciones.Texto
            t5.Rows.Add(DR)
            ' The payment row is written as an income ('I') with reference ABONO and is tied to
            ' the note through ID. MostrarNota later lists it by that reference.
            obj.GrabaIngresoEgresoAtomico(t5, DameFechaPOS, Cnn, SQLTransit, ID, False, "")
            SQLTransit.Commit()
        Catch ex As Exception
            ' On failure the transaction is rolled back and the method returns before the client's
            ' balance is recalculated.
            Me.Cursor = Cursors.Default
            SQLTransit.Rollback()
            Cnn.Close()

            MsgBox(ex.Message)
            Exit Sub
        End Try
        ' After the commit, the client's SALDO is rebuilt as the sum of TOTAL-PAGO over all of
        ' that client's headers, rather than adjusted by the payment amount. This happens outside
        ' the transaction.
        Dim TableClientes As DataTable = cn.LeerSQL("SELECT SUM(TOTAL-PAGO) FROM CABEZAS WHERE CLIENTE='" & Replace(txtCliente.Texto, "'", "''") & "'", Cnn)
        cn.EjecutaSQL("UPDATE CLIENTES SET SALDO = " & TableClientes(0)(0) & " WHERE CLAVE='" & Replace(txtCliente.Texto, "'", "''") & "'", Cnn)
        Cnn.Close()
        Cursor = Cursors.Default
        Mensaje.Mensaje("Abono registrado con éxito.", "", True, False, True)
        ' Further payments and cancellation are blocked on this form after a payment, and only the
        ' receipt button is enabled.
        btnAceptar.Enabled = False
        btnCancelar.Enabled = False

        f.Llenado()
        Ok = True
        txtCliente.Enabled = False
        txtAbono.Enabled = False
        txtObservaciones.Enabled = False
        btnImprimeComprobante.Enabled = True

    End Sub
    Private Sub btnImprimeComprobante_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimeComprobante.Click
        ' Prints a receipt for the amount currently in txtAbono.
        ComprobanteCredito("..", txtAbono.Valor)
    End Sub
    ''' <summary>
    ''' Builds a fixed-format receipt line by line through clsImpimir and sends it with Imprimir.
    ''' The pending section prints at most one row, and only when the pending balance is above zero.
    ''' </summary>
    Private Sub ComprobanteCredito(ByVal Referencia As String, ByVal Total As Double)
        Dim clsImpr = New clsImpimir
        Dim Linea As String
        Linea = "# # # # # # # # # # # # # # # # # #"
        clsImpr.TextoCentro(Linea)
        Linea = "### RECIBO DE ABONO ###"
        clsImpr.TextoCentro(Linea)
        Linea = gloEMPRESA
        clsImpr.TextoCentro(Linea)
        Linea = "FECHA: " & Date.Now.ToString
        clsImpr.TextoCentro(Linea)
        clsImpr.Separador()
        Linea = "[" & txtCliente.Texto & "] " & txtNombreCliente.Texto
        clsImpr.TextoIzquierda(Linea)
        Linea = "MONTO: " & Format(Total, "#,##0.00")
        clsImpr.TextoIzquierda(Linea)
        Linea = "OBSERVACIONES: " & txtObservaciones.Texto
        clsImpr.TextoIzquierda(Linea)
        clsImpr.Separador()

        Linea = "----------------------------------------"
        clsImpr.TextoCentro(Linea)
        Linea = "# # # # # # # # # # # # # # # # # #"
        clsImpr.TextoCentro(Linea)
        Linea = "MOVIMIENTOS PENDIENTES"
        clsImpr.TextoCentro(Linea)
        Linea = ("FOLIO        TOTAL        SALDO ")
        clsImpr.TextoIzquierda(Linea)
        Linea = "-----------------------------------"
        clsImpr.TextoIzquierda(Linea)
        Dim Saldo As Double
        Dim SaldoP As Double
        Dim SaldoF As Double
        Dim La As String
        SaldoF = 0
        ' Saldo is the balance before this payment. SaldoP comes from txtSaldoPendiente, which is
        ' only refreshed when txtAbono loses focus.
        Saldo = txtSaldo.Valor
        SaldoP = Me.txtSaldoPendiente.Valor
        SaldoF = SaldoF + SaldoP
        If SaldoP > 0 Then
            ' Builds a 29-character line. The folio starts in column 1, the balance is
            ' right-aligned to end in column 19, and the pending amount ends in column 29. For
            ' example, "1,100.00" (8 characters) is written from column 12. The Mid statement
            ' overwrites in place, so nothing longer than the line is added.
            Linea = Space(29)
            Mid(Linea, 1) = txtFolio.Texto
            ' Unlike the "#,##0.00" pattern used elsewhere, this format has no forced leading
            ' zero, so amounts below 1 print as ".50".
            La = Format(Saldo, "#,##.00")
            Mid(Linea, 20 - Len(La)) = La
            La = Format(SaldoP, "#,##.00")
            Mid(Linea, 30 - Len(La)) = La
            clsImpr.TextoIzquierda(Linea)
        End If
        Linea = "-----------------------------------"
        clsImpr.TextoIzquierda(Linea)
        ' SaldoF starts at zero and only adds SaldoP, so the total shown equals the single pending
        ' amount.
        Linea = "SALDO PENDIENTE: " & Format(SaldoF, "#,##0.00")
        clsImpr.TextoIzquierda(Linea)
        Linea = "# # # # # # # # # # # # # # # # # #"
        clsImpr.TextoCentro(Linea)
        clsImpr.Imprimir()
    End Sub
    Private Sub txtAbono_Avanza() Handles txtAbono.Avanza
        ' Moving on from the amount field goes straight to the accept button.
        btnAceptar.Focus()
    End Sub
    Private Sub txtAbono_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAbono.Load
    End Sub
    ''' <summary>
    ''' Pending balance = balance minus payment. For example, 1100 - 400 = 700. It is recalculated
    ''' only on this event, not when CellEndEdit changes txtAbono.
    ''' </summary>
    Private Sub txtAbono_txtLostFocus() Handles txtAbono.txtLostFocus
        Dim cantidad As Double
        Dim Saldo As Double
        Dim Pendiente As Double
        cantidad = Me.txtAbono.Valor
        Saldo = Me.txtSaldo.Valor
        Pendiente = Saldo - cantidad
        Me.txtSaldoPendiente.Valor = Pendiente
    End Sub
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        ' Chooses how permission is checked. With no CANCELAR value in Ticket.ini, access 654
        ' alone decides. Otherwise, if the access check fails, frmClaveEliminar is shown and its
        ' Ok must be True to continue.
        Dim strCANCELAR As String = ObtenerDatosIni(AppPath() & "\Ticket.ini", "DATOS", "CANCELAR", "")
        If strCANCELAR = "" Then
            If Acceso.Acceso(654, True, "") = False Then Exit Sub
        Else
            If Acceso.Acceso(654, False, "") = False Then
                Dim FrmT As New frmClaveEliminar
                FrmT.ShowDialog()
                FrmT.Dispose()
                If FrmT.Ok = True Then
                Else
                    Exit Sub
                End If
            End If
        End If



        ' After permission, the user confirms, and any line that already has returns blocks
        ' cancellation entirely.
        If Mensaje.Mensaje("¿Deseas cancelar el pedido?", "", True, True, True) = False Then Exit Sub
        For i As Integer = 0 To GridDetalle.Rows.Count - 1
            ' DEVOLUCIONES is the stored quantity already returned, not the DEVOLUCION value being
            ' edited on this form.
            If GridDetalle(GridDetalle.Columns("DEVOLUCIONES").Index, i).Value > 0 Then
                Mensaje.Mensaje("No puedes cancelar una nota que tienes devoluciones.", "Debes hacer devolución total del documento.", True, False, True)
                Exit Sub
            End If
        Next
        Dim cn As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        Dim obj As New clsNotas
        Dim DR As DataRow
        Dim tabla3 As New DataTable
        Dim SQLTransit As SqlClient.SqlTransaction
        Dim FPago As String
        Dim REFERENCIA As String
        ' If no connection can be opened, the cancellation ends silently.
        If cn.Conexion(Cnn) = False Then
            Exit Sub
        Else
            SQLTransit = Cnn.BeginTransaction("COMPRA")
            REFERENCIA = ""
            ' Status is read inside the transaction, from CABEZAS_PAGOS in COBROS mode and from
            ' CABEZAS otherwise. The status update below always targets CABEZAS.
            If TIPOCAJA = "COBROS" Then
                tabla3 = cn.LeerSQLAtomico("SELECT STATUS, FORMA_PAGO, REFERENCIA FROM CABEZAS_PAGOS WHERE ID=" & ID, Cnn, SQLTransit)
            Else
                tabla3 = cn.LeerSQLAtomico("SELECT STATUS, FORMA_PAGO, REFERENCIA FROM CABEZAS WHERE ID=" & ID, Cnn, SQLTransit)
            End If
            DR = tabla3.Rows(0)
            ' Already cancelled ('C') or already paid ('P') notes are rejected. The rollback only
            ' releases the transaction because nothing has been written yet.
            If DR.Item("STATUS") = "C" Then
                SQLTransit.Rollback()
                Cnn.Close()
                Mensaje.Mensaje("No puedes cancelar una nota que ya cancelado.", "", True, False, True)
                Exit Sub
            End If
            If DR.Item("STATUS") = "P" Then
                SQLTransit.Rollback()
                Cnn.Close()
                Mensaje.Mensaje("No puedes cancelar una nota que ya fue pagada.", "", True, False, True)
                Exit Sub
            End If
            FPago = DR.Item("FORMA_PAGO")
            REFERENCIA = DR.Item("REFERENCIA")
            Try
                ' Marks the note cancelled, zeroes every income or expense row linked to it, and
                ' subtracts the remaining balance from the client. For example, a balance of 1100
                ' lowers a client SALDO of 5000 to 3900.
                cn.EjecutaSQLAtomico("UPDATE CABEZAS SET STATUS='C' WHERE ID=" & ID, Cnn, SQLTransit)
                cn.EjecutaSQLAtomico("UPDATE INGRESOS_EGRESOS SET STATUS='C', CANTIDAD=0, IMPORTE=0 WHERE IDVENTA=" & ID, Cnn, SQLTransit)
                cn.EjecutaSQLAtomico("UPDATE CLIENTES SET SALDO = SALDO - " & txtSaldo.Valor & " WHERE CLAVE='" & Replace(txtCliente.Texto, "'", "''") & "'", Cnn, SQLTransit)
                ' Stock is returned only outside VENTAS mode, and only when both GloCadaVenta and
                ' gloAfectarInventario are set.
                If TIPOCAJA <> "VENTAS" And GloCadaVenta = True Then
                    If gloAfectarInventario Then
                        Dim l_oMinv_IN As New clsMinv.clsMinv
                        'Variable Nueva Para Calcular el Detalle de Costos
                        Dim g_sglDetCostoTotal As Double = 0
                        Dim CodigoArt As String
                        Dim Cantidad As Double
                        ' serie - codigo - cantidad - costo prom - costo compra - fechaCaducidad - precioS/IVA - fecha
                        l_oMinv_IN.Inicializa(True, False)
                        l_oMinv_IN.CostoPromedio = True
                        l_oMinv_IN.UltimoCosto = False
                        Dim g_sglPrecioPartida As Double
                        For i As Integer = 0 To GridDetalle.Rows.Count - 1
                            ' The loop stops at the first row whose quantity is empty.
                            If Len(GridDetalle(GridDetalle.Columns("CANTIDAD").Index, i).Value) = 0 Then Exit For
                            Cantidad = GridDetalle("CANTIDAD", i).Value
                            CodigoArt = GridDetalle(GridDetalle.Columns("CODIGO").Index, i).Value
                            ' Lines with code "DESC" never produce an inventory movement.
                            If CodigoArt <> "DESC" Then
                                ' The cost of each line is looked up from its original movement,
                                ' using the key "TIPO-FOLIO".
                                g_sglDetCostoTotal = l_oMinv_IN.DameCostoPartida(GridDetalle(GridDetalle.Columns("CODIGO").Index, i).Value, NotaActual & "-" & txtFolio.Texto, Cnn, SQLTransit)
                                g_sglPrecioPartida = GridDetalle(GridDetalle.Columns("PRECIO_POLITICA").Index, i).Value
                                ' Price before tax. For example, 232 at 16% gives 200. The %IEPS
                                ' argument is accepted but not used by PrecioSINIVA.
                                g_sglPrecioPartida = PrecioSINIVA(g_sglPrecioPartida, GridDetalle(GridDetalle.Columns("%IEPS").Index, i).Value, GridDetalle(GridDetalle.Columns("%IVA").Index, i).Value)
                                ' The returns check above guarantees DEVOLUCIONES is zero here, so
                                ' CANTIDAD equals the quantity originally sold.
                                If Cantidad > 0 Then
                                    l_oMinv_IN.AddPartida("V", GridDetalle(GridDetalle.Columns("CODIGO").Index, i).Value, GridDetalle(GridDetalle.Columns("CANTIDAD").Index, i).Value, g_sglDetCostoTotal, g_sglPrecioPartida, Fecha, txtCliente.Texto, "", Usuario, "", "C_" & NotaActual, txtFolio.Texto, True, False, "MATRIZ", "", False, "", 0)
                                End If
                            End If
                        Next
                        ' All the lines are posted in one call within the cancellation
                        ' transaction, so a failure here also undoes the status changes.
                        l_oMinv_IN.EntradaAtomica(Fecha, txtFolio.Texto, Cnn, SQLTransit, False, True)
                        l_oMinv_IN = Nothing
                        'FIN DE LA EXISTENCIA
                    End If
                End If
                SQLTransit.Commit()
            Catch ex As Exception
                ' If the rollback itself throws, its details go to the console and the same error
                ' message is shown.
                Try
                    ' Attempt to roll back the transaction. 
                    SQLTransit.Rollback()
                    Cnn.Close()
                    Mensaje.Mensaje("Error al cancelar la nota." & vbCr & ex.Message, "", True, False, True)
                    Exit Sub
                Catch exRollback As Exception
                    ' Throws an InvalidOperationException if the connection 
                    ' is closed or the transaction has already been rolled 
                    ' back on the server. 
                    Console.WriteLine("Rollback Exception Type: {0}", exRollback.GetType())
                    Console.WriteLine("  Message: {0}", exRollback.Message)
                    Cnn.Close()
                    Mensaje.Mensaje("Error al cancelar la nota." & vbCr & ex.Message, "", True, False, True)
                    Exit Sub
                End Try
            End Try
            Cnn.Close()
            Mensaje.Mensaje("Nota cancelada con éxito.", "", True, False, True)
            btnCancelar.Enabled = False
            btnAceptar.Enabled = False
            txtAbono.Enabled = False
            ' The grids are not reloaded here. Only the buttons are disabled and Ok is set.
            f.Llenado()
            Ok = True
            obj = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Removes VAT only: Precio / (1 + IVA/100). For example, 116 at 16 gives 100, and an IVA of 0
    ''' returns the price unchanged. The IEPS parameter does not enter the calculation.
    ''' </summary>
    Private Function PrecioSINIVA(ByVal Precio As Double, ByVal IEPS As Double, ByVal IVA As Double) As Double
        PrecioSINIVA = Precio / (1 + (IVA / 100))
    End Function
    Private Sub GridDetalle_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles GridDetalle.CellBeginEdit
        ' Only the DEVOLUCION column can enter edit mode. Editing any other cell is cancelled.
        Dim columnName As String = GridDetalle.Columns(e.ColumnIndex).Name
        If columnName <> "DEVOLUCION" Then

            e.Cancel = True
        End If

    End Sub
    Private Sub cellTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cellTextBox.KeyPress
        Dim key As Char = e.KeyChar
        ' Apostrophes typed in the grid editor are turned into hyphens.
        If key = "'" Then
            e.KeyChar = "-"
        End If
    End Sub
    ''' <summary>
    ''' The grid reuses its editing control across cells, so the handler is removed before being
    ''' added to keep exactly one validar_Keypress subscription.
    ''' </summary>
    Private Sub GridDetalle_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles GridDetalle.EditingControlShowing
        ' Casting to TextBox works because only DEVOLUCION reaches edit mode, and it edits with a
        ' text box.
        Dim objEditar As TextBox = e.Control
        RemoveHandler objEditar.KeyPress, AddressOf validar_Keypress
        AddHandler objEditar.KeyPress, AddressOf validar_Keypress
        Me.cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)
        Dim l_TextEdit As TextBox
        l_TextEdit = e.Control
        With e.CellStyle
            ' Static keeps one bold font instance for this form and reuses it on each edit.
            Static Negrita As New Font(e.CellStyle.Font.FontFamily, 15, FontStyle.Bold)
            .Font = Negrita
            Dim colorSELECT As Long
            ' The highlight colour comes from COLORSELECCION in Tema.ini. The built-in value is
            ' used when that key is absent.
            colorSELECT = CLng(ObtenerDatosIni(AppPath() & "\Tema.ini", "DATOS", "COLORSELECCION", CStr(-47872)))
            .BackColor = Color.FromArgb(colorSELECT)
            .ForeColor = Color.White
        End With

    End Sub
    ''' <summary>
    ''' In the DEVOLUCION column only digits, backspace and one decimal point are accepted. The
    ''' empty first Case lets those keys through. And binds tighter than Or, so "." is refused once
    ''' the text already contains a point.
    ''' </summary>
    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim elIndiceDeLaColumna As Integer = Me.GridDetalle.CurrentCell.ColumnIndex
        If elIndiceDeLaColumna = Me.GridDetalle.Columns("DEVOLUCION").Index Then
            Select Case True
                Case Char.IsNumber(e.KeyChar) Or e.KeyChar = ChrW(Keys.Back) Or e.KeyChar = "." And DirectCast(sender, TextBox).Text.Contains(".") = False
                Case Else

                    e.Handled = True

            End Select
        End If
    End Sub
    Private Sub GridDetalle_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridDetalle.CellContentClick

    End Sub
    ''' <summary>
    ''' Caps the edited row's return at its remaining quantity, then recalculates the returned total
    ''' as the sum of DEVOLUCION × PRECIO over all rows. For example, 2 × 116 + 1 × 50 = 282. With a
    ''' balance of 1000, the payment becomes 718.
    ''' </summary>
    Private Sub GridDetalle_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridDetalle.CellEndEdit
        Dim TDevoluciones As Double = 0
        ' CANTIDAD here is the remaining quantity (sold minus already returned), as selected in
        ' MostrarNota.
        Dim vend As Double = GridDetalle("CANTIDAD", e.RowIndex).Value
        Dim devo As Double = If(GridDetalle("DEVOLUCION", e.RowIndex).Value Is DBNull.Value, 0, GridDetalle("DEVOLUCION", e.RowIndex).Value)
        If devo > vend Then
            Mensaje.Mensaje("La cantidad de la devolución no puede ser mayor que la cantidad vendida", "", True, False, True)
            GridDetalle(GridDetalle.Columns("DEVOLUCION").Index, e.RowIndex).Value = GridDetalle(GridDetalle.Columns("CANTIDAD").Index, e.RowIndex).Value
        End If
        For i As Integer = 0 To GridDetalle.Rows.Count - 1
            If GridDetalle(GridDetalle.Columns("DEVOLUCION").Index, i).Value Is DBNull.Value = False Then
                TDevoluciones = TDevoluciones + (GridDetalle("DEVOLUCION", i).Value * GridDetalle("PRECIO", i).Value)
            End If
        Next
        txtDevoluciones.Valor = TDevoluciones
        txtAbono.Valor = txtSaldo.Valor - txtDevoluciones.Valor
    End Sub
    ''' <summary>
    ''' Increments the folio counter for a document type in DEF_DOCTOS. This runs on its own
    ''' connection, outside any transaction.
    ''' </summary>
    Private Sub IncrementaFolio(ByVal Documento As String)
        Dim oConn As New clsConexiones.clsConexiones
        Dim SQLConn As New SqlClient.SqlConnection
        oConn.Conexion(SQLConn)
        oConn.EjecutaSQL("UPDATE DEF_DOCTOS SET FOLIO=FOLIO +1 WHERE  CLAVE='" & Replace(Documento, "'", "''") & "'", SQLConn)
        SQLConn.Close()
    End Sub
    ''' <summary>
    ''' Folio read from DEF_DOCTOS by CargaDocto and used to number the return document.
    ''' </summary>
    Private FolioDev As String
    ''' <summary>
    ''' Reads the document's DEF_DOCTOS row. AFECTA_INV 1 sets Suma, -1 sets Resta, and any other
    ''' value clears both. If no row exists, accept is disabled and FolioDev keeps its previous
    ''' value.
    ''' </summary>
    Private Sub CargaDocto(ByVal Documento As String)
        '****************************************************************
        '   LEE PARAMETROS DEL DOCO PARA CONOCER AFECTACION DE INVENTARIO
        '   SI SUMA O RESTA
        '****************************************************************
        Dim oConn As New clsConexiones.clsConexiones
        Dim SQLConn As New SqlClient.SqlConnection
        Dim DR As DataRow
        Dim Tabla As New DataTable
        oConn.Conexion(SQLConn)
        Tabla = oConn.LeerSQL("Select * from Def_Doctos where CLAVE='" & Replace(Documento, "'", "''") & "'", SQLConn)
        SQLConn.Close()
        If Tabla.Rows.Count = 0 Then
            MsgBox("No se encontro la configuración del documento " & Documento, MsgBoxStyle.Information)
            btnAceptar.Enabled = False
        Else
            DR = Tabla(0)
            If DR.Item("AFECTA_INV") = 1 Then
                Suma = True
                Resta = False
            ElseIf DR.Item("AFECTA_INV") = -1 Then
                Suma = False
                Resta = True
            Else
                Suma = False
                Resta = False
            End If
            FolioDev = DR.Item("Folio")
        End If

    End Sub
    ''' <summary>
    ''' Records a DEVPOS document in one transaction: an inventory entry for each returned line, a
    ''' header with negative amounts, negative-quantity lines, and DEVOLUCIONES increments. It
    ''' commits only after GrabaDoctoAtomico succeeds.
    ''' </summary>
    Private Sub Devolucion()
        Dim Documento As String = "DEVPOS"
        CargaDocto(Documento)
        Dim DR As DataRow
        Cursor = Cursors.WaitCursor
        '************ ABRE CONEXION A LA BASE '**************************************
        '****************************************************************************
        Dim oConn As New clsConexiones.clsConexiones
        Dim SQLConn As New SqlClient.SqlConnection
        If oConn.Conexion(SQLConn) = False Then
            Exit Sub
        End If
        '**************** INICIA TRANSACCION
        Dim oTrans As SqlClient.SqlTransaction
        oTrans = SQLConn.BeginTransaction("DEVOLUCION")
        Dim sFolio As Long
        Dim Clave As Long
        ' sFolio keeps the folio as first loaded, and txtFolio now shows the return's folio
        ' instead of the note's.
        sFolio = FolioDev
        txtFolio.Texto = sFolio
        Suma = True
        Resta = False
        Try
            Dim l_oMinv As New clsMinv.clsMinv
            l_oMinv.Inicializa(Suma, Resta)
            l_oMinv.CostoPromedio = False
            l_oMinv.UltimoCosto = False
            Dim dev As Double
            Dim g_sglDetCostoTotal As Double
            Dim g_sglPrecioPartida As Double
            For i As Integer = 0 To GridDetalle.Rows.Count - 1
                If GridDetalle(GridDetalle.Columns("DEVOLUCION").Index, i).Value Is DBNull.Value = False Then
                    dev = GridDetalle(GridDetalle.Columns("DEVOLUCION").Index, i).Value
                    ' The COSTO cell is also passed through PrecioSINIVA before it goes into the
                    ' inventory movement.
                    g_sglDetCostoTotal = GridDetalle(GridDetalle.Columns("COSTO").Index, i).Value
                    If dev > 0 Then
                        g_sglPrecioPartida = GridDetalle(GridDetalle.Columns("PRECIO").Index, i).Value
                        g_sglPrecioPartida = PrecioSINIVA(g_sglPrecioPartida, 0, GridDetalle(GridDetalle.Columns("%IVA").Index, i).Value)
                        l_oMinv.AddPartida("V", GridDetalle(GridDetalle.Columns("CODIGO").Index, i).Value, dev, PrecioSINIVA(g_sglDetCostoTotal, 0, GridDetalle(GridDetalle.Columns("%IVA").Index, i).Value), g_sglPrecioPartida, DameFechaPOS(), txtCliente.Texto, "", GlobalUsuario, "", Documento, FolioDev, Suma, Resta, "MATRIZ", "", False, "", 0)
                    End If
                End If
            Next
            ' Stock for all returned lines is posted in one call within the transaction, dated
            ' with DameFechaPOS.
            l_oMinv.EntradaAtomica(DameFechaPOS, FolioDev, SQLConn, oTrans, False, True)

            '''''''''********************************************************************
            '************************** GRABA DOCTO **************************************
            '*****************************************************************************
            '   AQUI EMPIEZA A LLENAR LA TABLA  QUE  LLEVA A LA CABECERA
            '******************************************************************************
            Dim f As New clsCrearTablas.clsCrearTablas
            Dim t As DataTable
            t = f.Cabeza

            DR = t.NewRow
            DR.Item("TIPO") = "DEVPOS"
            DR.Item("FECHA") = DameFechaPOS()
            DR.Item("FOLIO") = FolioDev
            DR.Item("HORA") = TimeOfDay
            DR.Item("USUARIO") = GlobalUsuario
            DR.Item("CLIENTE") = txtCliente.Texto
            DR.Item("CAJA") = GlobalCaja
            DR.Item("STATUS") = "A"
            DR.Item("REFERENCIA") = Documento & "-" & FolioDev
            ' Header amounts are the returned total made negative. For example, a return of 282 is
            ' written as -282 in the subtotal, total and payment columns.
            DR.Item("SUBTOTAL_ANTES_DESC") = txtDevoluciones.Valor * -1
            DR.Item("DESCUENTO_PORC") = 0
            DR.Item("DESCUENTO_MONTO") = 0
            DR.Item("SUBTOTAL_DESP_DESC") = txtDevoluciones.Valor * -1
            DR.Item("IVA") = 0
            DR.Item("IEPS") = 0
            DR.Item("TOTAL") = txtDevoluciones.Valor * -1
            DR.Item("TOTALANTESDESC") = 0
            DR.Item("TOTALPRECIO1") = txtDevoluciones.Valor * -1
            DR.Item("PAGO") = txtDevoluciones.Valor * -1
            DR.Item("CAMBIO") = 0
            ' The return inherits the original note's form of payment.
            DR.Item("FORMA_PAGO") = FPago
            t.Rows.Add(DR)

            ' Each line is stored with a negative quantity. For example, 2 units at 116 with 16%
            ' VAT give CANTIDAD -2, SUBTOTAL -200, IVA -32 and TOTAL -232.
            Dim TablaPartidas As DataTable = f.Partidas(False, False)
            For i As Integer = 0 To GridDetalle.Rows.Count - 1
                If GridDetalle(GridDetalle.Columns("DEVOLUCION").Index, i).Value IsNot DBNull.Value Then
                    dev = GridDetalle(GridDetalle.Columns("DEVOLUCION").Index, i).Value
                    If dev > 0 Then
                        DR = TablaPartidas.NewRow
                        g_sglPrecioPartida = GridDetalle(GridDetalle.Columns("PRECIO").Index, i).Value
                        DR.Item("TIPO_PROCTO") = "I"
                        DR.Item("NUM_PARTIDA") = 0
                        DR.Item("CODIGO") = GridDetalle(GridDetalle.Columns("CODIGO").Index, i).Value
                        DR.Item("PRECIO_LISTA") = g_sglPrecioPartida
                        DR.Item("PRECIO_SIVA") = PrecioSINIVA(g_sglPrecioPartida, 0, GridDetalle(GridDetalle.Columns("%IVA").Index, i).Value)
                        DR.Item("CANTIDAD") = dev * -1
                        DR.Item("SUBTOTAL_ANTES_DESC") = DR.Item("CANTIDAD") * PrecioSINIVA(g_sglPrecioPartida, 0, GridDetalle(GridDetalle.Columns("%IVA").Index, i).Value)
                        DR.Item("DESCUENTO_UNI") = 0
                        If GridDetalle(GridDetalle.Columns("%IVA").Index, i).Value Is DBNull.Value Then
                            DR.Item("IVA_PORC") = 0
                        Else
                            DR.Item("IVA_PORC") = Val(GridDetalle(GridDetalle.Columns("%IVA").Index, i).Value)
                        End If
                        DR.Item("IEPS_PORC") = 0
                        DR.Item("DESCUENTO_PORC") = 0
                        DR.Item("UMEDIDA") = "PZA"
                        DR.Item("PRECIO_CON_DESC") = PrecioSINIVA(g_sglPrecioPartida, 0, GridDetalle(GridDetalle.Columns("%IVA").Index, i).Value)
                        DR.Item("DESCUENTO") = 0
                        DR.Item("SUBTOTAL_DESP_DESC") = DR.Item("CANTIDAD") * PrecioSINIVA(g_sglPrecioPartida, 0, GridDetalle(GridDetalle.Columns("%IVA").Index, i).Value)
                        DR.Item("IVA") = (GridDetalle(GridDetalle.Columns("%IVA").Index, i).Value / 100) * DR.Item("SUBTOTAL_ANTES_DESC")
                        DR.Item("IEPS") = 0
                        DR.Item("TOTAL") = g_sglPrecioPartida * DR.Item("CANTIDAD")
                        DR.Item("PRECIO1") = g_sglPrecioPartida
                        DR.Item("APLICO_POLITICA") = False
                        DR.Item("PRECIO_POLITICA") = PrecioSINIVA(g_sglPrecioPartida, 0, GridDetalle(GridDetalle.Columns("%IVA").Index, i).Value)
                        DR.Item("COSTO") = g_sglDetCostoTotal
                        TablaPartidas.Rows.Add(DR)
                    End If
                End If
            Next

            ' These UPDATE statements run inside the same transaction as the document, so they are
            ' committed or rolled back together with it.
            For i As Integer = 0 To GridDetalle.Rows.Count - 1
                If GridDetalle(GridDetalle.Columns("DEVOLUCION").Index, i).Value IsNot DBNull.Value Then
                    dev = GridDetalle(GridDetalle.Columns("DEVOLUCION").Index, i).Value
                    If dev > 0 Then
                        Dim s As String
                        If TIPOCAJA = "COBROS" Then
                            s = "UPDATE PARTIDAS_PAGOS SET DEVOLUCIONES = DEVOLUCIONES + " & dev & " WHERE ID=" & ID
                        Else
                            s = "UPDATE PARTIDAS SET DEVOLUCIONES = DEVOLUCIONES + " & dev & " WHERE ID=" & ID
                        End If
                        oConn.EjecutaSQLAtomico(s, SQLConn, oTrans)

                    End If
                End If
            Next

            Dim obj As New clsNotas
            Dim Pagos As Boolean
            If TIPOCAJA = "COBROS" Then
                Pagos = True
            Else
                Pagos = False
            End If
            ' In COBROS mode GrabaDoctoAtomico is told to use the payment tables.
            Clave = obj.GrabaDoctoAtomico(t, TablaPartidas, SQLConn, oTrans, Pagos, False)
            oTrans.Commit()
        Catch ex1 As Exception
            Try
                ' Attempt to roll back the transaction. 
                oTrans.Rollback()
                SQLConn.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbCr & ex1.Message, "", True, False, True)
                Exit Sub
            Catch ex2 As Exception
                ' Throws an InvalidOperationException if the connection 
                ' is closed or the transaction has already been rolled 
                ' back on the server. 
                Console.WriteLine("Rollback Exception Type: {0}", ex2.GetType())
                Console.WriteLine("  Message: {0}", ex2.Message)
                SQLConn.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbCr & ex1.Message, "", True, False, True)
                Exit Sub
            End Try
        End Try
        SQLConn.Close()

        Dim s3 As String = ""
        If sFolio <> Val(FolioDev) Then
            s3 = "Por actualización el folio a cambiado a " & txtFolio.Texto
        End If

        btnAceptar.Enabled = False
        Cursor = Cursors.Default

        ' After the connection is closed, stock levels are sent through
        ' clsProcedures.EnviarExistenciasCloud.
        Dim obj2 As New clsProcedures.clsProcedures
        Call obj2.EnviarExistenciasCloud()
        obj2 = Nothing

    End Sub
    ''' <summary>
    ''' Builds a single expense row ('E') for the returned amount made negative, referenced
    ''' "DEVPOS-" plus the return folio, and writes it in its own transaction. A failure only shows
    ''' the message.
    ''' </summary>
    Private Sub Retiro()
        '*************************************
        '   GRABA EL RETIRO DEL EFECTIVO EN CAJA CORRESPONDIENTE A LA NOTA (DESHACE EL COBRO)
        '*************************************
        Dim TablaINGRESOS As New DataTable
        Dim newColumn As DataColumn
        TablaINGRESOS = New DataTable("INGRESOS")
        newColumn = New DataColumn("CAJA")
        newColumn.DataType = System.Type.GetType("System.Int32")
        TablaINGRESOS.Columns.Add(newColumn)
        TablaINGRESOS.Columns.Add("TIPO")
        TablaINGRESOS.Columns.Add("CONCEPTO")
        Dim newColumn1 As New DataColumn("CANTIDAD")
        newColumn1.DataType = System.Type.GetType("System.Double")
        TablaINGRESOS.Columns.Add(newColumn1)
        Dim Newcol As New DataColumn("IMPORTE")
        Newcol.DataType = System.Type.GetType("System.Double")
        TablaINGRESOS.Columns.Add(Newcol)
        TablaINGRESOS.Columns.Add("STATUS")
        TablaINGRESOS.Columns.Add("REFERENCIA")

        Dim DR As DataRow
        DR = TablaINGRESOS.NewRow
        DR.Item("TIPO") = "E"
        DR.Item("CONCEPTO") = Concepto
        DR.Item("REFERENCIA") = "DEVPOS-" & FolioDev
        DR.Item("CANTIDAD") = txtDevoluciones.Valor * -1
        DR.Item("IMPORTE") = txtDevoluciones.Valor * -1
        DR.Item("STATUS") = "A"
        DR.Item("CAJA") = GlobalCaja
        TablaINGRESOS.Rows.Add(DR)

        Dim Cnn As New SqlClient.SqlConnection
        Dim cn As New clsConexiones.clsConexiones

        If cn.Conexion(Cnn) = False Then
            Exit Sub
        End If
        Dim SQLTransit As SqlClient.SqlTransaction
        SQLTransit = Cnn.BeginTransaction("COMPRA")
        Dim obj As New clsNotas
        Try
            obj.GrabaIngresoEgresoAtomico(TablaINGRESOS, DameFechaPOS, Cnn, SQLTransit, ID, False, "")
            SQLTransit.Commit()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Cnn.Close()
        obj = Nothing

    End Sub
    ''' <summary>
    ''' Lowers the client's SALDO and raises the note's PAGO by the returned amount. These are two
    ''' separate statements with no transaction around them.
    ''' </summary>
    Private Sub DevolucionACliente()
        Dim cn As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        cn.Conexion(Cnn)
        cn.EjecutaSQL("UPDATE CLIENTES SET SALDO = SALDO - " & txtDevoluciones.Valor & " WHERE CLAVE='" & Replace(txtCliente.Texto, "'", "''") & "'", Cnn)
        cn.EjecutaSQL("UPDATE CABEZAS SET PAGO = PAGO + " & txtDevoluciones.Valor & " WHERE ID=" & ID, Cnn)

    End Sub
    Private Sub cboConcepto_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboConcepto.SelectedIndexChanged
        ' Every change of the combo, including the one set during loading, is saved to Conf.ini as
        ' FPPEDIDO.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "FPPEDIDO", CStr(cboConcepto.SelectedIndex))
    End Sub
    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint

    End Sub
    Private Sub gridAbonos_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridAbonos.CellContentClick

    End Sub
    ''' <summary>
    ''' After confirmation, cancels one earlier payment. If it is missing or already 'C', nothing
    ''' happens. Otherwise the payment row is zeroed, PAGO is reduced by the amount and the client's
    ''' SALDO is increased by it. For example, 400 moves PAGO from 400 to 0.
    ''' </summary>
    Private Sub gridAbonos_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridAbonos.CellDoubleClick
        If gridAbonos.CurrentRow.Index < 0 Then Exit Sub
        If Mensaje.Mensaje("¿Deseas cancelar el abono seleccionado?", "", False, True, True) = False Then Exit Sub
        Dim IDpago As Long
        Dim Importe As Double
        IDpago = gridAbonos(gridAbonos.Columns("ID").Index, gridAbonos.CurrentRow.Index).Value
        Importe = gridAbonos(gridAbonos.Columns("IMPORTE").Index, gridAbonos.CurrentRow.Index).Value
        Dim cn As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        cn.Conexion(Cnn)
        Dim tStatus As DataTable = cn.LeerSQL("SELECT STATUS FROM INGRESOS_EGRESOS WHERE ID=" & IDpago, Cnn)
        If tStatus.Rows.Count = 0 OrElse tStatus(0)("STATUS") = "C" Then
            Cnn.Close()
            Exit Sub
        End If
        ' These three updates run as separate statements without a transaction, and the grids are
        ' not refreshed afterwards.
        cn.EjecutaSQL("UPDATE INGRESOS_EGRESOS SET STATUS='C', CANTIDAD=0, IMPORTE=0 WHERE ID=" & IDpago, Cnn)
        cn.EjecutaSQL("UPDATE CABEZAS SET PAGO=PAGO - " & Importe & " WHERE ID=" & ID, Cnn)
        cn.EjecutaSQL("UPDATE CLIENTES SET SALDO=SALDO + " & Importe & " WHERE CLAVE='" & Replace(txtCliente.Texto, "'", "''") & "'", Cnn)
        Cnn.Close()
    End Sub
End Class
