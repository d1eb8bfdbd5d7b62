''' <summary>
''' Lists orders and shows the lines of the selected one, and also holds sale-note operations:
''' cancelling a note, computing a return's amounts, and printing through several routes.
''' btnMostrar_Click fills GridListado. GridListado_SelectionChanged stores the row position in
''' PosicionC and the order ID in IDNota, then calls MostrarNota to fill GridDetalle and the line
''' counters. The cancel and print handlers read IDNota and GridDetalle's columns, and
''' btnImprimir_Click picks a print route from Conf.ini flags. PrintNordavio_PrintPage and
''' PrintSysalor_PrintPage share IDDetalle as a cursor between pages, so it must be set to 0 before
''' each Print call.
''' </summary>
Public Class frmConsultasPedidos2

    Dim FechaHoy As Date
    ''' <summary>
    ''' Running totals of a return. GridDetalle_CellEndEdit clears and rebuilds them on every edit.
    ''' </summary>
    Dim Total As Double
    Dim SubTotal As Double
    Dim IVA As Double
    Dim IEPS As Double
    ''' <summary>
    ''' ID of the selected listing row, set in GridListado_SelectionChanged. Every query in the
    ''' cancel and print paths uses this value.
    ''' </summary>
    Dim IDNota As Long
    Dim UsuarioElaboro As String
    Dim Fecha As String
    Dim FolioNota As String
    ''' <summary>
    ''' Used both as the key into Ticket.ini's TICKET section and in the inventory reference "C_"
    ''' &amp; NotaActual.
    ''' </summary>
    Dim NotaActual As String
    Dim Observaciones As String
    Dim Suma As Boolean
    Dim Resta As Boolean
    Dim FolioDev As String
    ''' <summary>
    ''' Row index in GridListado of the selected item. The cancel handler writes the new STATUS back
    ''' to this row.
    ''' </summary>
    Dim PosicionC As Integer
    ''' <summary>
    ''' Filled from the note's CLIENTE column during cancellation and passed to CalculaSaldo after
    ''' the commit.
    ''' </summary>
    Dim Cliente As String
    ''' <summary>
    ''' Page cursor for the printed layouts. Each page reads only lines with ID greater than this
    ''' value and leaves it at the last line printed.
    ''' </summary>
    Dim IDDetalle As Long
    ''' <summary>
    ''' Compared with "CRED" in btnImprimir_Click to choose the credit-format print.
    ''' </summary>
    Dim FP As String

    ''' <summary>
    ''' ImprimeTexto handles only Derecha differently. Izquierda and Centro both draw the text
    ''' starting at the given point.
    ''' </summary>
    Private Enum sAlineacion
        Izquierda = 1
        Centro = 2
        Derecha = 3
    End Enum

    ''' <summary>
    ''' Header values of one note as read by DatosTicket. Saldo is the unpaid part, never below
    ''' zero.
    ''' </summary>
    Private Structure SDatosTicket
        Dim ID As Long
        Dim Fecha As Date
        Dim Total As Double
        Dim Pago As Double
        Dim Saldo As Double
        Dim FormaPago As String
        Dim CorteZ As Boolean
    End Structure
    ''' <summary>
    ''' Reads one CABEZAS row by ID through the caller's connection and transaction, so the read
    ''' takes part in the same unit of work. It expects a row for the ID.
    ''' </summary>
    Private Function DatosTicket(ByVal ID As Long, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlClient.SqlConnection, ByVal myTrans As SqlClient.SqlTransaction) As SDatosTicket
        Dim Tabla As New DataTable

        'obtiene datos generales de la notas...
        Tabla = cls.LeerSQLAtomico("SELECT        STATUS, FECHA, TOTAL, PAGO, FORMA_PAGO, CORTEZ FROM dbo.CABEZAS WHERE ID=" & ID, cnx, myTrans)

        ' The function name serves as the return variable, so each assignment fills a field of the
        ' structure that is returned.
        DatosTicket.ID = ID
        DatosTicket.Fecha = Tabla(0)("FECHA")
        DatosTicket.Total = Tabla(0)("TOTAL")
        DatosTicket.Pago = Tabla(0)("PAGO")
        ' The balance keeps the cents: TOTAL 150.75 and PAGO 100 give 50.75.
        DatosTicket.Saldo = Math.Round(CDbl(Tabla(0)("TOTAL") - Tabla(0)("PAGO")), 2)
        DatosTicket.FormaPago = Tabla(0)("FORMA_PAGO")
        DatosTicket.CorteZ = Tabla(0)("CORTEZ")

        ' Overpayment gives a negative difference, and this clamps it to 0.
        If DatosTicket.Saldo < 0 Then DatosTicket.Saldo = 0

    End Function

    ''' <summary>
    ''' Sets all three date pickers and FechaHoy to the POS date, not the machine clock, and shows
    ''' the current till and user from globals.
    ''' </summary>
    Private Sub frmConsultas2_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        txtFecha.Fecha = DameFechaPOS()
        FechaHoy = DameFechaPOS()
        txtFechaIni.Fecha = DameFechaPOS()
        txtFechaFin.Fecha = DameFechaPOS()
        txtCaja.Texto = GlobalCaja
        txtUsuario.Texto = GlobalUsuario
        panelBoton.Height = 32
        GridListado.RowsDefaultCellStyle.BackColor = Color.White
        ' Both grids get white rows that alternate with a light tint so rows are easier to read.
        GridListado.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")
        GridDetalle.RowsDefaultCellStyle.BackColor = Color.White
        GridDetalle.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")
    End Sub

    ''' <summary>
    ''' Enter is marked handled and replaced with a Tab keystroke, so it moves focus to the next
    ''' control instead of acting as Enter.
    ''' </summary>
    Private Sub frmConsultas2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If (e.KeyChar = Chr(Keys.Enter)) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Loads ID and OBSERVACIONES for every row of PEDIDOS into the listing and shows a wait cursor
    ''' while it runs.
    ''' </summary>
    Private Sub btnMostrar_Click(sender As System.Object, e As System.EventArgs) Handles btnMostrar.Click
        Dim FechaIni As String
        Dim FechaFin As String

        Me.Cursor = Cursors.WaitCursor

        FechaIni = Format(txtFechaIni.Fecha, "yyyyMMdd")
        FechaFin = Format(txtFechaFin.Fecha, "yyyyMMdd")

        Dim OrdStr As String = ""
        Dim SqlStr As String

        SqlStr = "SELECT ID, OBSERVACIONES FROM PEDIDOS"

        Dim cnEmpleados As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        cnEmpleados.Conexion(cnn)

        Dim Tabla As New DataTable
        Tabla = cnEmpleados.LeerSQL(SqlStr, cnn)

        ' The connection is closed right after the read. The DataTable keeps the rows, so the grid
        ' binding still works.
        cnn.Close()

        GridListado.DataSource = Tabla
        GridListado.Refresh()

        ' ID is hidden from view but stays in the data. GridListado_SelectionChanged reads it by
        ' column name.
        GridListado.Columns("ID").Visible = False

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Fills the line count, the unit count and the detail grid for one order, using two queries on
    ''' a single connection.
    ''' </summary>
    Private Sub MostrarNota(ByVal ID As Long)
        Dim cls As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        Dim Tabla As New DataTable
        Dim SqlStr As String
        cls.Conexion(cnn)

        ' COUNT returns 0 when there are no lines, but SUM returns NULL in that case, which the
        ' next lines handle.
        SqlStr = "Select count(id), sum(CANTIDAD) FROM DETALLE_PEDIDOS WHERE IDPEDIDO=" & ID

        Tabla = cls.LeerSQL(SqlStr, cnn)

        txtPartidas.Texto = Tabla(0)(0)
        ' A NULL sum, meaning no lines, is shown as 0 items.
        txtArticulos.Texto = If(Tabla(0)(1) Is DBNull.Value, 0, Tabla(0)(1))

        'muestra detalle del pedido

        SqlStr = "SELECT        TOP (100) PERCENT dbo.DETALLE_PEDIDOS.CODIGO,  dbo.INVENTARIO.DESCRIPCION, dbo.DETALLE_PEDIDOS.CANTIDAD " & _
                " " & _
                "FROM            dbo.DETALLE_PEDIDOS INNER JOIN " & _
                " dbo.INVENTARIO ON dbo.DETALLE_PEDIDOS.CODIGO = dbo.INVENTARIO.CODIGO " & _
                " WHERE (dbo.DETALLE_PEDIDOS.IDPEDIDO = " & ID & ") " & _
                " ORDER BY dbo.DETALLE_PEDIDOS.ID"

        ' The detail uses an inner join with INVENTARIO, so a line whose CODIGO is missing from
        ' INVENTARIO is counted in Partidas above but does not appear in the grid.
        Tabla = cls.LeerSQL(SqlStr, cnn)
        cnn.Close()

        GridDetalle.DataSource = Tabla
        GridDetalle.Refresh()

        ' CANTIDAD shows two decimals with thousands separators and is right-aligned, for example
        ' 1234.5 appears as 1,234.50.
        GridDetalle.Columns("CANTIDAD").DefaultCellStyle.Format = "#,##0.00"
        GridDetalle.Columns("CANTIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

    End Sub

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    ''' <summary>
    ''' Recomputes CLIENTES.SALDO for one customer from their open credit notes.
    ''' </summary>
    Private Sub CalculaSaldo(ByVal Cliente As String)
        Dim CXC As Boolean
        Dim Credito As Boolean

        ' Both flags come from the DATOS section of Conf.ini and default to False when the key is
        ' missing.
        CXC = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CXCPOS", False)
        Credito = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CREDITOPOS", False)
        'si se pide crédito al cliente entonces calcula el saldo... pero si registra su saldo entonces no se calcula

        If Credito And CXC = False Then
            ' Runs only when CREDITOPOS is on and CXCPOS is off. When the receivables module is in
            ' use, it keeps the balance itself.
            Dim cls As New clsConexiones.clsConexiones
            Dim cnn As SqlClient.SqlConnection
            cls.Conexion(cnn)

            'Calcula el saldo del cliente.

            Dim ClienteSql As String = Replace(Cliente, "'", "''")
            Dim Tabla As DataTable
            ' Only active credit notes that are not fully paid count. For example, notes of 100
            ' paid 40 and 50 paid 0 give a balance of 110.
            Tabla = cls.LeerSQL("SELECT SUM(dbo.CABEZAS.TOTAL) - SUM(dbo.CABEZAS.PAGO) AS SALDO FROM CABEZAS where CLIENTE='" & ClienteSql & "' AND FORMA_PAGO='CRED' AND STATUS='A' AND PAGO<TOTAL", cnn)

            ' With no matching notes, SUM yields NULL and the customer's balance is set to 0.
            If Tabla(0)(0) Is DBNull.Value Then
                cls.EjecutaSQL("UPDATE CLIENTES SET SALDO=0 WHERE CLAVE='" & ClienteSql & "'", cnn)
            Else
                ' The computed number is concatenated directly into the UPDATE, so its text form
                ' is what gets stored.
                cls.EjecutaSQL("UPDATE CLIENTES SET SALDO=" & Tabla(0)(0) & " WHERE CLAVE='" & ClienteSql & "'", cnn)
            End If

            cnn.Close()
        End If
    End Sub
    ''' <summary>
    ''' Cancels the selected note inside one transaction. It marks the note cancelled, reverses cash
    ''' entries or receivables, returns stock and reverses loyalty points, then commits. Permission
    ''' and business checks run before any database change.
    ''' </summary>
    Private Sub btnCancelar_Click(sender As System.Object, e As System.EventArgs)
        ' When Ticket.ini has no CANCELAR value, access right 654 is checked on its own. Otherwise
        ' a user without that right can still go ahead by entering a key in frmClaveEliminar.
        Dim Pedir As String = ObtenerDatosIni(AppPath() & "\Ticket.ini", "DATOS", "CANCELAR", "")

        If Pedir = "" Then
            If Acceso.Acceso(654, True, "") = False Then Exit Sub
        Else
            If Acceso.Acceso(654, False, "") = False Then
                Dim frm As New frmClaveEliminar

                frm.ShowDialog()
                frm.Dispose()

                ' Cancellation continues only when the key dialog reports Ok.
                If frm.Ok Then
                Else
                    Exit Sub
                End If
            End If
        End If

        If Mensaje.Mensaje("¿Deseas cancelar el ticket seleccionado?", "", True, True, True) = False Then Exit Sub

        ' Any line with a positive DEVOLUCIONES value blocks cancellation. A partly returned note
        ' must be fully returned instead.
        For i As Integer = 0 To GridDetalle.Rows.Count - 1
            If GridDetalle.Item(GridDetalle.Columns("DEVOLUCIONES").Index, i).Value > 0 Then
                Mensaje.Mensaje("No puedes cancelar una nota que tienes devoluciones.", "Debes hacer devolución total del documento.", True, False, True)
                Exit Sub
            End If
        Next

        'si se registro un abono no se puede cancelar... se deberá hacer devolución con importe suficiene para retirar totalmente
        If lblSaldo.Visible Then
            ' A balance below the total means a payment was recorded. For example, a total of 500
            ' with a balance of 300 blocks cancellation.
            If txtSaldo.Valor < txtTotal.Valor Then
                Mensaje.Mensaje("La nota ya ha tenido abonos, no es posible cancelarla por esta razón, deberas de hacer una devolución total para que el abono de la nota se considere como saldo a favor del cliente", "", True, False, True)
                Exit Sub
            End If
        End If

        Dim cls As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        Dim ObjSql As New clsNotas
        Dim Tabla As New DataTable

        ' If the connection cannot be opened, the handler stops before a transaction is started.
        If cls.Conexion(cnn) = False Then Exit Sub

        Dim myTrans As SqlClient.SqlTransaction
        ' From here on, each write goes through myTrans, so a failure at any step rolls back every
        ' earlier step.
        myTrans = cnn.BeginTransaction("COMPRA")

        Dim Referencia As String = ""
        ' Collection tills keep their notes in CABEZAS_PAGOS. The other tills use CABEZAS.
        If TIPOCAJA = "COBROS" Then
            Tabla = cls.LeerSQLAtomico("SELECT STATUS, FORMA_PAGO, REFERENCIA, CLIENTE FROM CABEZAS_PAGOS WHERE ID=" & IDNota, cnn, myTrans)
        Else
            Tabla = cls.LeerSQLAtomico("SELECT STATUS, FORMA_PAGO, REFERENCIA, CLIENTE FROM CABEZAS WHERE ID=" & IDNota, cnn, myTrans)
        End If


        ' The note is expected to exist. Its status is checked inside the transaction before
        ' anything is written.
        Dim Rw As DataRow = Tabla.Rows(0)
        If Rw("STATUS") = "C" Then
            Mensaje.Mensaje("No puedes cancelar una nota que ya cancelado.", "", True, False, True)
            myTrans.Rollback()
            cnn.Close()
            Exit Sub
        End If

        ' Notes already cancelled ("C") or paid ("P") are rejected, the transaction is rolled back
        ' and the connection is closed.
        If Rw("STATUS") = "P" Then
            Mensaje.Mensaje("No puedes cancelar una nota que ya fue pagada.", "", True, False, True)
            myTrans.Rollback()
            cnn.Close()
            Exit Sub
        End If

        Dim FormaDePago As String = Rw("FORMA_PAGO")
        Dim Folio As String
        Folio = Rw("REFERENCIA")
        Dim MsgCXC As String = ""

        Try
            ' Cliente is a form field, so the value is still there for CalculaSaldo after the
            ' commit.
            Cliente = Rw("CLIENTE").ToString
            'primero cancela el documento origen

            If TIPOCAJA = "COBROS" Then
                ' The source document is marked cancelled first. The later reversals then run
                ' against a note that is already in status C.
                ObjSql.EjecutaSQLAtomico("UPDATE CABEZAS_PAGOS SET STATUS='C' WHERE ID=" & IDNota, cnn, myTrans)
            Else
                ObjSql.EjecutaSQLAtomico("UPDATE CABEZAS SET STATUS='C' WHERE ID=" & IDNota, cnn, myTrans)
            End If

            'verifica si hay que cancelar el cobro
            If FormaDePago = "CONT" Then
                ' A cash note is reversed by writing expense rows that mirror its income rows.
                Dim TablaIngresos As DataTable
                ' This read goes through ObjSql.LeerSQL without the open connection and
                ' transaction.
                TablaIngresos = ObjSql.LeerSQL("SELECT  CONCEPTO, IMPORTE FROM INGRESOS_EGRESOS WHERE IDVENTA=" & IDNota)

                'PREPARAR LA TABLA PARA GRABAR EL PAGO...
                Dim TablaPagos As DataTable
                Dim Registro As DataRow
                Dim Rw2 As DataRow
                Dim Col As DataColumn

                TablaPagos = New DataTable
                ' The second constructor replaces the table from the line before with one named
                ' INGRESOS. CANTIDAD and IMPORTE are typed as Double so negative amounts keep
                ' their numeric type.
                TablaPagos = New DataTable("INGRESOS")
                TablaPagos.Columns.Add("TIPO")
                TablaPagos.Columns.Add("CONCEPTO")
                TablaPagos.Columns.Add("REFERENCIA")

                Col = New DataColumn("CANTIDAD")
                Col.DataType = System.Type.GetType("System.Double")
                TablaPagos.Columns.Add(Col)

                Col = New DataColumn("IMPORTE")
                Col.DataType = System.Type.GetType("System.Double")
                TablaPagos.Columns.Add(Col)

                TablaPagos.Columns.Add("STATUS")

                ' Each income row becomes an "E" row with the sign flipped. For example, IMPORTE
                ' 250 turns into CANTIDAD and IMPORTE -250, referenced as "C-" plus the note's
                ' REFERENCIA. GrabaIngresoAtomico then saves them in the same transaction.
                For Each Rw2 In TablaIngresos.Rows
                    Registro = TablaPagos.NewRow
                    Registro("TIPO") = "E"
                    Registro("CONCEPTO") = Rw2("CONCEPTO")
                    Registro("CANTIDAD") = -Rw2("IMPORTE")
                    Registro("IMPORTE") = -Rw2("IMPORTE")
                    Registro("STATUS") = "A"
                    Registro("REFERENCIA") = "C-" & Folio
                    TablaPagos.Rows.Add(Registro)
                Next

                'graba la cabeza y detalle del gasto.
                ObjSql.GrabaIngresoAtomico(TablaPagos, txtFecha.Fecha, cnn, myTrans, IDNota, False)
            ElseIf FormaDePago = "CRED" Then
                Dim CXC As Boolean
                ' With CXCPOS on, the receivables movement that matches the customer and folio is
                ' cancelled. Otherwise the note's INGRESOS_EGRESOS rows are zeroed and marked C.
                CXC = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CXCPOS", False)

                If CXC Then
                    Dim objCXC As New clsCxC.clsCxC
                    Dim IDCXC As Long

                    'obtiene el documento identificador si existe...

                    IDCXC = objCXC.ValidaMovimientoCxC(txtCliente.Texto, txtFolio.Texto, txtFolio.Texto)

                    ' ValidaMovimientoCxC returns a positive ID only when a movement exists. When
                    ' none is found, nothing is cancelled in receivables.
                    If IDCXC > 0 Then
                        MsgCXC = objCXC.CancelaMovimientoCxCAtomico(IDCXC, cnn, myTrans, "")
                    End If
                Else
                    ObjSql.EjecutaSQLAtomico("UPDATE INGRESOS_EGRESOS SET STATUS='C', CANTIDAD=0, IMPORTE=0 WHERE IDVENTA=" & IDNota, cnn, myTrans)
                End If
            End If

            'DEVOLVER LAS EXISTENCIAS AL INVENTARIO...
            If TIPOCAJA <> "VENTAS" And GloCadaVenta Then
                ' Stock goes back only when the till type is not VENTAS, GloCadaVenta is set and
                ' gloAfectarInventario is on.
                If gloAfectarInventario Then
                    Dim MINV As New clsMinv.clsMinv
                    Dim Precio As Double
                    Dim Precio2 As Double
                    Dim CP As Double = 0

                    ' The movement is valued at average cost, not last cost.
                    MINV.Inicializa(True, False)

                    MINV.CostoPromedio = True
                    MINV.UltimoCosto = False

                    ' The loop stops at the first row whose CANTIDAD is empty. Rows after that row
                    ' are not returned to stock.
                    For Ind As Integer = 0 To GridDetalle.Rows.Count - 1
                        If Len(GridDetalle.Item(GridDetalle.Columns("CANTIDAD").Index, Ind).Value) > 0 Then
                            Dim cdg As String
                            cdg = GridDetalle.Item(GridDetalle.Columns("CODIGO").Index, Ind).Value
                            ' "DESC" rows are skipped because they carry no stock.
                            If cdg <> "DESC" Then
                                ' The cost comes from the original movement, found by the item
                                ' code and the reference made of lblNota.Tag, a dash and the
                                ' folio.
                                CP = MINV.DameCostoPartida(GridDetalle.Item(GridDetalle.Columns("CODIGO").Index, Ind).Value,
                                lblNota.Tag & "-" & txtFolio.Texto, cnn, myTrans)
                                Precio2 = GridDetalle.Item(GridDetalle.Columns("PRECIO_POLITICA").Index, Ind).Value
                                ' PRECIO_POLITICA is reduced to its pre-tax value. PrecioSINIVA
                                ' takes only IVA into account, so 116 at 16% IVA gives 100.
                                Precio = PrecioSINIVA(Precio2, GridDetalle.Item(GridDetalle.Columns("%IEPS").Index, Ind).Value, GridDetalle.Item(GridDetalle.Columns("%IVA").Index, Ind).Value)
                                MINV.AddPartida("V", GridDetalle.Item(GridDetalle.Columns("CODIGO").Index, Ind).Value, GridDetalle.Item(GridDetalle.Columns("CANTIDAD").Index, Ind).Value, CP, Precio, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, "", "C_" & NotaActual, txtFolio.Texto, True, False, "MATRIZ", "", False, "", 0)
                            End If
                        Else
                            Exit For
                        End If
                    Next
                    ' All collected lines are posted as one inventory entry within the same
                    ' transaction.
                    MINV.EntradaAtomica(txtFecha.Fecha, txtFolio.Texto, cnn, myTrans, False, True)
                    MINV = Nothing
                End If
            End If

            ' Points are reversed only when ACUMULA is on in Conf.ini.
            Dim Acumula As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACUMULA", False)

            If Acumula Then
                Dim TablaPuntos As DataTable
                Dim Fila As DataRow

                TablaPuntos = New DataTable
                TablaPuntos.Columns.Add("CODIGO")

                Dim Col As DataColumn
                Col = New DataColumn("PRECIO")
                Col.DataType = System.Type.GetType("System.Double")
                Col.DefaultValue = 0
                TablaPuntos.Columns.Add(Col)
                Col = New DataColumn("CANTIDAD")
                Col.DataType = System.Type.GetType("System.Double")
                Col.DefaultValue = 0
                TablaPuntos.Columns.Add(Col)

                ' Unlike the stock loop, this loop copies every grid row, DESC rows included, with
                ' PRECIO and CANTIDAD.
                For Ind As Integer = 0 To GridDetalle.Rows.Count - 1
                    Fila = TablaPuntos.NewRow
                    Fila("CODIGO") = GridDetalle.Item(GridDetalle.Columns("CODIGO").Index, Ind).Value
                    Fila("PRECIO") = GridDetalle.Item(GridDetalle.Columns("PRECIO").Index, Ind).Value
                    Fila("CANTIDAD") = GridDetalle.Item(GridDetalle.Columns("CANTIDAD").Index, Ind).Value
                    TablaPuntos.Rows.Add(Fila)
                Next

                AcumulaPuntosAtomico(TablaPuntos, Cliente, IDNota, 1, 0, cnn, myTrans, True)
            End If
            ' The commit runs only after every step above has succeeded. Any exception before it
            ' lands in the Catch block.
            myTrans.Commit()
        Catch ex As Exception
            Try
                ' The original error is reported either way. When Rollback itself throws, its type
                ' and message go only to the console.
                myTrans.Rollback()
                cnn.Close()
                Mensaje.Mensaje("Error al cancelar la nota." & vbCrLf & ex.Message, "", True, False, True)
                Exit Sub
            Catch exRoll As Exception

                Console.WriteLine("Rollback Exception Type: {0}", exRoll.GetType)
                Console.WriteLine("  Message: {0}", exRoll.Message)
                cnn.Close()
                Mensaje.Mensaje("Error al cancelar la nota." & vbCrLf & ex.Message, "", True, False, True)
                Exit Sub
            End Try
        End Try
        ' Reached only after a successful commit, because both Catch paths exit the method.
        cnn.Close()

        ' The balance is recomputed on a separate connection after the commit, so it sees the
        ' cancelled status.
        CalculaSaldo(Cliente)
        lblStatus.Text = "DOCUMENTO CANCELADO"
        Mensaje.Mensaje("Nota cancelada con éxito.", "", True, False, True)
        ' The listing is updated in place, so the change shows without reloading from the
        ' database.
        GridListado.Item("STATUS", PosicionC).Value = "C"
        ObjSql = Nothing

    End Sub

    ''' <summary>
    ''' Each time a cell editor is shown, it gets digit filtering and a bold white-on-red style.
    ''' </summary>
    Private Sub GridDetalle_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles GridDetalle.EditingControlShowing
        Dim T2 As TextBox = CType(e.Control, TextBox)
        ' The handler is removed before it is added, because the editing TextBox is reused.
        ' Without this step, each edit would attach one more copy of the handler.
        RemoveHandler T2.KeyPress, AddressOf validar_Keypress
        AddHandler T2.KeyPress, AddressOf validar_Keypress

        ' Keeps the current editing control in cellTextBox.
        cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)
        With e.CellStyle
            ' Static creates the bold font once and reuses it on every later edit.
            Static Negrita As New Font(.Font.FontFamily, 10, FontStyle.Bold)
            .Font = Negrita
            .BackColor = Color.Red
            .ForeColor = Color.White
        End With

    End Sub


    ''' <summary>
    ''' Filters keystrokes only while the DEVOLUCION column is being edited. Other columns are not
    ''' edited at all, because CellBeginEdit cancels them.
    ''' </summary>
    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If GridDetalle.CurrentCell.ColumnIndex = GridDetalle.Columns("DEVOLUCION").Index Then
            Dim c As Char
            c = e.KeyChar

            ' And binds tighter than Or, so the "no dot yet" test applies only to the "." key.
            ' Digits and Backspace always pass. For example, typing "12" and then "." is accepted,
            ' a second "." is rejected, and letters are rejected.
            Dim T As TextBox
            T = sender
            '--(Char.IsNumber(c) = True) fuerza a que se admitan solo números
            '-- c = Chr(8) hace que se pueda borrar a la izquierda
            '-- T.Text.Contains(".") = False hace que solo se admita un punto decimal.
            If Char.IsNumber(c) Or c = Chr(8) Or CStr(c) = "." And T.Text.Contains(".") = False Then
                e.Handled = False
            Else
                e.Handled = True 'ignora la pulsación de la tecla.
            End If
        End If

    End Sub

    ''' <summary>
    ''' Cancels edits on every column except DEVOLUCION, which makes DEVOLUCION the only editable
    ''' field.
    ''' </summary>
    Private Sub GridDetalle_CellBeginEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles GridDetalle.CellBeginEdit
        Dim Columna As String
        Columna = GridDetalle.Columns(e.ColumnIndex).Name
        If Columna <> "DEVOLUCION" Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Runs two passes. The first caps each return at the sold quantity. The second rebuilds
    ''' SubTotal, Total and IVA from the returned quantities. IEPS is reset to 0 and stays there.
    ''' </summary>
    Private Sub GridDetalle_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridDetalle.CellEndEdit
        Total = 0
        SubTotal = 0
        IVA = 0
        IEPS = 0

        'RECORRER EL DETALLE DE LA NOTA PARA VALIDAR LAS DEVOLUCIONES NO EXCEDAN LO VENDIDO...
        For Ind1 As Integer = 0 To GridDetalle.Rows.Count - 1
            If GridDetalle.Item(GridDetalle.Columns("DEVOLUCION").Index, Ind1).Value IsNot DBNull.Value Then
                Dim Cantidad As Double
                Dim CantDev As Double
                Cantidad = GridDetalle.Item(GridDetalle.Columns("CANTIDAD").Index, Ind1).Value
                CantDev = GridDetalle.Item(GridDetalle.Columns("DEVOLUCION").Index, Ind1).Value

                ' An over-return is replaced by the full sold quantity, not rejected. For example,
                ' 5 entered against 3 sold becomes 3.
                If CantDev > Cantidad Then
                    Mensaje.Mensaje("La cantidad de la devolución no puede ser mayor que la cantidad vendida", "", True, False, True)
                    GridDetalle.Item(GridDetalle.Columns("DEVOLUCION").Index, Ind1).Value = GridDetalle.Item(GridDetalle.Columns("CANTIDAD").Index, Ind1).Value

                End If
            End If
        Next

        'RECORRER EL DETALLE DE LA NOTA PARA CALCULAR EL ARTICULO REGRESADO MANUALMENTE..., PARA CALCULAR EL IMPORTE DE LA NOTADE CRÉDITO...

        For Ind As Integer = 0 To GridDetalle.Rows.Count - 1
            If GridDetalle.Item(GridDetalle.Columns("DEVOLUCION").Index, Ind).Value IsNot DBNull.Value Then
                Dim Precio As Double


                ' Discounted unit price. For example, PRECIO 116 with %DESCTO 10 gives 104.4.
                Precio = GridDetalle.Item(GridDetalle.Columns("PRECIO").Index, Ind).Value * (1 - (GridDetalle.Item(GridDetalle.Columns("%DESCTO").Index, Ind).Value / 100))

                ' The tax-free price. For example, 104.4 at 16% IVA gives 90.
                Precio = PrecioSINIVA(Precio, 0, GridDetalle.Item(GridDetalle.Columns("%IVA").Index, Ind).Value)

                ' Val reads the leading number of the cell's text. With DEVOLUCION 2, SubTotal
                ' grows by 180.
                SubTotal += Precio * Val(GridDetalle.Item(GridDetalle.Columns("DEVOLUCION").Index, Ind).Value)

                ' The gross amount for the same line is 2 × 104.4 = 208.8.
                Total += (Val(GridDetalle.Item(GridDetalle.Columns("DEVOLUCION").Index, Ind).Value) * GridDetalle.Item(GridDetalle.Columns("PRECIO").Index, Ind).Value * (1 - (GridDetalle.Item(GridDetalle.Columns("%DESCTO").Index, Ind).Value / 100)))

                ' IVA is the gross total minus the net total, so the example above gives 28.8. It
                ' is recomputed after each line from the running totals.
                IVA = Total - SubTotal
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes only IVA: the price is divided by 1 plus the rate. 116 at 16 gives 100, and an IVA
    ''' of 0 returns the price unchanged.
    ''' </summary>
    Private Function PrecioSINIVA(ByVal Precio As Double, ByVal IEPS As Double, ByVal IVA As Double) As Double
        Dim Resultado As Double
        Resultado = Precio / (1 + (IVA / 100))

        Return Resultado
    End Function


    ''' <summary>
    ''' Adds 1 to the folio of one document type in DEF_DOCTOS. The increment is done in SQL in a
    ''' single UPDATE statement.
    ''' </summary>
    Private Sub IncrementaFolio(ByVal Documento As String)
        'incrementa el folio del documento
        Dim cls As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        cls.Conexion(cnn)

        ' Single quotes in the key are doubled so the literal stays valid SQL.
        cls.EjecutaSQL("UPDATE DEF_DOCTOS SET FOLIO=FOLIO +1 WHERE  CLAVE='" & Replace(Documento, "'", "''") & "'", cnn)
        cnn.Close()
    End Sub
    ''' <summary>
    ''' Builds the note's header and lines into an XML file with schema and opens the "Crédito"
    ''' report preview. Conf.ini must name RUTAFORMATOCXC, or the method stops with a message.
    ''' </summary>
    Private Sub ImprimirCrystalEltevel()
        Dim Formato As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RUTAFORMATOCXC", "")
        If Formato = "" Then
            Mensaje.Mensaje("No has especificado el formato de impresión de la nota a crédito", "", True, False, True)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        Dim cls As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection

        If cls.Conexion(cnn) = False Then Exit Sub

        Dim Ds As New DataSet
        Dim SqlAd As SqlClient.SqlDataAdapter
        Dim SqlStpartidas2 As String
        Dim SqlStr3 As String
        Dim OrdStr As String
        Dim Filtro As String = ""

        ' Collection tills read CABEZAS_PAGOS and PARTIDAS_PAGOS instead of CABEZAS and PARTIDAS.
        If TIPOCAJA = "COBROS" Then
            Filtro = "_PAGOS"
        End If

        SqlStpartidas2 = "SELECT     dbo.CABEZAS" & Filtro & ".*, dbo.CLIENTES.*  FROM dbo.CABEZAS" & Filtro & " INNER JOIN  dbo.CLIENTES ON dbo.CABEZAS" & Filtro & ".CLIENTE = dbo.CLIENTES.CLAVE  WHERE dbo.CABEZAS" & Filtro & ".ID = " & IDNota

        ' Both SELECTs go in one batch, so Fill creates two tables in order, renamed below to
        ' CABEZA and PARTIDAS.
        SqlStr3 = SqlStpartidas2 & ";" & "SELECT     dbo.PARTIDAS" & Filtro & ".*, dbo.INVENTARIO.*  FROM   dbo.PARTIDAS" & Filtro & " INNER JOIN  dbo.INVENTARIO ON dbo.PARTIDAS" & Filtro & ".CODIGO = dbo.INVENTARIO.CODIGO  WHERE dbo.PARTIDAS" & Filtro & ".IDVENTA = " & IDNota

        OrdStr = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ORDEN", "DEFAULT")

        Select Case OrdStr
            Case "DEFAULT"
                OrdStr = " ORDER BY PARTIDAS" & Filtro & ".ID"
            Case "CODIGO"
                OrdStr = " ORDER BY PARTIDAS" & Filtro & ".CODIGO"
            Case "DESCRIPCION"
                OrdStr = " ORDER BY INVENTARIO.DESCRIPCION"
            Case "LINEACODIGO"
                OrdStr = " ORDER BY INVENTARIO.LINEA, INVENTARIO.CODIGO"
            Case "LINEADESCRIPCION"
                OrdStr = " ORDER BY INVENTARIO.LINEA, INVENTARIO.DESCRIPCION"
            Case "UBICACIONCODIGO"
                OrdStr = " ORDER BY CAST(INVENTARIO.UBICACION AS int), INVENTARIO.CODIGO"
            Case "UBICACIONDESCRIPCION"
                OrdStr = " ORDER BY CAST(INVENTARIO.UBICACION AS int), INVENTARIO.DESCRIPCION"
        End Select


        ' The ORDER BY is added at the end of the batch, so it sorts only the second, lines query.
        SqlStr3 = SqlStr3 & OrdStr

        SqlAd = New SqlClient.SqlDataAdapter(SqlStr3, cnn)
        SqlAd.Fill(Ds)

        Ds.Tables(0).TableName = "CABEZA"
        Ds.Tables(1).TableName = "PARTIDAS"
        cnn.Close()

        Dim Path As String = AppPath()
        ' The root of AppPath is the drive. The XML folder must already exist on
        ' that drive, and WriteSchema keeps the column types for the report.
        Path = System.IO.Path.GetPathRoot(AppPath()) & "XML\Factura.xml"
        Ds.WriteXml(Path, XmlWriteMode.WriteSchema)

        Me.Cursor = Cursors.Default

        Dim Rp As New ReportesImpresiones.clsReportesImpresiones
        Rp.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Preliminar
        Rp.Titulo = "Impresión de factura"
        Rp.Periodo = ""
        ' The report key is "Crédito". The second argument names the print as NOTA, the till and
        ' the folio.
        Rp.Imprimir("Crédito", "NOTA-" & txtCaja.Texto & "-" & txtFolio.Texto)
        Rp = Nothing
    End Sub
    Private Sub btnImprimir_Click(sender As System.Object, e As System.EventArgs)

        Dim Jalviro As Boolean

        Jalviro = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "JALVIRO", False)

        ' Print routes are tried in a fixed order, and the first Conf.ini flag that is on wins.
        ' The order is JALVIRO, then CRED with CXCPOS, IMPRIME2020, SYSALOR2, DRAVORIO (except in
        ' VENTASCOBRO), IMPRIMEMEDIA, and finally the Ticket.ini format for NotaActual.
        If Jalviro Then
            ImprimirCrystalEltevel()
            Exit Sub
        End If

        Dim CXC As Boolean
        Dim Sysalor As Boolean
        Dim Puebla As Boolean
        Dim Dravorio As Boolean
        Dim Media As Boolean

        CXC = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CXCPOS", False)

        ' Credit notes go to the Crystal credit layout only when the receivables module is on.
        ' Otherwise the remaining flags are checked.
        If FP = "CRED" And CXC Then
            ImprimirCrystal()
        Else
            Puebla = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRIME2020", False)

            If Puebla Then
                Dim Formato As New clsTermica80.clsTermica
                ' The 80 mm thermal format prints the note directly from its ID.
                Formato.Imprime(IDNota, True, False)
            Else
                Sysalor = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SYSALOR2", False)
                If Sysalor Then

                    ' Two copies are printed. IDDetalle is reset so the first page starts at the
                    ' note's first line.
                    PrintSysalor.PrinterSettings.Copies = 2
                    IDDetalle = 0
                    PrintSysalor.Print()
                Else
                    Dravorio = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DRAVORIO", False)

                    If Dravorio And TIPOCAJA <> "VENTASCOBRO" Then
                        ImprimirCrystal()
                    Else
                        Media = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRIMEMEDIA", False)
                        If Media Then
                            ' Same reset before the half-letter layout, whose PrintPage event
                            ' pages through the lines using IDDetalle.
                            IDDetalle = 0
                            PrintNordavio.Print()
                        Else
                            Dim RutaFormato As String
                            Try
                                ' The ticket layout file is looked up per note type, using
                                ' NotaActual as the key in Ticket.ini's TICKET section.
                                RutaFormato = ObtenerDatosIni(AppPath() & "\Ticket.ini", "TICKET", NotaActual, "")
                                If Len(RutaFormato) = 0 Then
                                    Mensaje.Mensaje("No se ha especificado la ruta del archivo de impresión de ticket para este tipo de nota.", "", True, False, True)
                                    Exit Sub
                                End If

                                If Not System.IO.File.Exists(RutaFormato) Then
                                    Mensaje.Mensaje("No se encontro el archivo de impresión de ticket especificado en la ruta : " & RutaFormato, "", True, False, True)
                                    Exit Sub
                                End If

                                ' Printed as a reprint with payment and change both 0, since no
                                ' money changes hands now.
                                Dim frmImp As New clsTicketPos
                                frmImp.Reimpresion = True
                                frmImp.IDVenta = IDNota
                                frmImp.Pago = 0
                                frmImp.Cambio = 0
                                frmImp.Ruta = RutaFormato

                                frmImp.Imprime(TIPOCAJA)
                                frmImp = Nothing
                            Catch ex As Exception
                                ' Errors from the ticket route are shown as a message and not
                                ' rethrown.
                                Mensaje.Mensaje(ex.Message, "", True, False, True)
                            End Try

                        End If
                    End If

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same two-table XML export as ImprimirCrystalEltevel. The layout path from RUTAFORMATOCXC is
    ''' passed to SeleccionFormato together with the XML path, without checking that the path is
    ''' empty first.
    ''' </summary>
    Private Sub ImprimirCrystal()

        Me.Cursor = Cursors.WaitCursor
        Dim Formato As String

        Dim cls As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection

        If cls.Conexion(cnn) = False Then Exit Sub

        Dim Ds As New DataSet
        Dim SqlAd As SqlClient.SqlDataAdapter
        Dim SqlStr2 As String
        Dim OrdStr As String
        Dim Filtro As String = ""

        If TIPOCAJA = "COBROS" Then
            Filtro = "_PAGOS"
        End If

        SqlStr2 = "SELECT     dbo.CABEZAS" & Filtro & ".*, dbo.CLIENTES.*  FROM dbo.CABEZAS" & Filtro & " INNER JOIN  dbo.CLIENTES ON dbo.CABEZAS" & Filtro & ".CLIENTE = dbo.CLIENTES.CLAVE  WHERE dbo.CABEZAS" & Filtro & ".ID=" & IDNota

        SqlStr2 = SqlStr2 & ";" & "SELECT     dbo.PARTIDAS" & Filtro & ".*, dbo.INVENTARIO.*  FROM   dbo.PARTIDAS" & Filtro & " INNER JOIN  dbo.INVENTARIO ON dbo.PARTIDAS" & Filtro & ".CODIGO = dbo.INVENTARIO.CODIGO  WHERE dbo.PARTIDAS" & Filtro & ".IDVENTA = " & IDNota

        OrdStr = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ORDEN", "DEFAULT")

        Select Case OrdStr
            Case "DEFAULT"
                OrdStr = " ORDER BY PARTIDAS" & Filtro & ".ID"
            Case "CODIGO"
                OrdStr = " ORDER BY PARTIDAS" & Filtro & ".CODIGO"
            Case "DESCRIPCION"
                OrdStr = " ORDER BY INVENTARIO.DESCRIPCION"
            Case "LINEACODIGO"
                OrdStr = " ORDER BY INVENTARIO.LINEA, INVENTARIO.CODIGO"
            Case "LINEADESCRIPCION"
                OrdStr = " ORDER BY INVENTARIO.LINEA, INVENTARIO.DESCRIPCION"
            Case "UBICACIONCODIGO"
                OrdStr = " ORDER BY CAST(INVENTARIO.UBICACION AS int), INVENTARIO.CODIGO"
            Case "UBICACIONDESCRIPCION"
                OrdStr = " ORDER BY CAST(INVENTARIO.UBICACION AS int), INVENTARIO.DESCRIPCION"
        End Select


        SqlStr2 = SqlStr2 & OrdStr

        SqlAd = New SqlClient.SqlDataAdapter(SqlStr2, cnn)
        SqlAd.Fill(Ds)

        Ds.Tables(0).TableName = "CABEZA"
        Ds.Tables(1).TableName = "PARTIDAS"
        cnn.Close()

        Formato = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RUTAFORMATOCXC", "")
        Dim Path As String = AppPath()
        Path = System.IO.Path.GetPathRoot(AppPath()) & "XML\Factura.xml"
        Ds.WriteXml(Path, XmlWriteMode.WriteSchema)

        Me.Cursor = Cursors.Default

        Dim Rp As New ReportesImpresiones.clsReportesImpresiones
        Rp.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Preliminar
        Rp.Titulo = "Impresión de nota de venta a crédito"
        Rp.Periodo = ""
        Rp.SeleccionFormato(Formato, Path)
        Rp = Nothing
    End Sub

    ''' <summary>
    ''' Removes IEPS first and then IVA from the remainder. For example, 127.6 with IEPS 10 and IVA
    ''' 16 gives 116 and then 100.
    ''' </summary>
    Function PrecioMENOSIVA(ByVal Precio As Double, ByVal IEPS As Double, ByVal IVA As Double) As Double
        Dim Resultado As Double
        Resultado = Precio / (1 + (IEPS / 100))
        Resultado = Resultado / (1 + (IVA / 100))

        Return Resultado
    End Function
    ''' <summary>
    ''' The grid's column collection returns Nothing for an unknown name, which this method turns
    ''' into a Boolean.
    ''' </summary>
    Private Function ExisteColumna(ByVal Columna As String) As Boolean
        If GridDetalle.Columns(Columna) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Saves each width change of the listing to POS.ini, in section DATOSLISTADO, under the
    ''' column's name.
    ''' </summary>
    Private Sub GridListado_ColumnWidthChanged(sender As System.Object, e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles GridListado.ColumnWidthChanged
        EscribirDatosIni(AppPath() & "\POS.ini", "DATOSLISTADO", e.Column.Name, e.Column.Width)
    End Sub

    ''' <summary>
    ''' Right-aligned text is drawn inside an 80-unit-wide box starting at X, so it ends at X+80.
    ''' Every other alignment draws from the point (X, Y). The font and format are disposed after
    ''' each call.
    ''' </summary>
    Private Sub ImprimeTexto(ByVal Texto As String, ByVal X As Integer, ByVal Y As Integer, ByVal Alineación As sAlineacion, ByVal e As System.Drawing.Printing.PrintPageEventArgs, Optional ByVal Tamaño As Integer = 12)
        Dim fuente As New Font("Arial", Tamaño)

        Dim Alinear As New StringFormat(StringFormatFlags.NoClip)
        If Alineación = sAlineacion.Derecha Then
            Alinear.Alignment = StringAlignment.Far
            Alinear.LineAlignment = StringAlignment.Far
            e.Graphics.DrawString(Texto, fuente, Brushes.Black, New Rectangle(X, Y, 80, fuente.Height), Alinear)
        Else
            e.Graphics.DrawString(Texto, fuente, Brushes.Black, X, Y)
        End If
        fuente.Dispose() : Alinear.Dispose()
    End Sub

    ''' <summary>
    ''' The half-letter layout. Each page re-reads the header and the lines after IDDetalle, prints
    ''' up to 30 lines and asks for another page. The total prints only on the last page.
    ''' </summary>
    Private Sub PrintNordavio_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintNordavio.PrintPage
        Dim printFont As New Font("Arial", 12)

        Dim topMargin As Double = e.MarginBounds.Top
        Dim yPos As Double = 0
        Dim linesPerPage As Double = 12
        Dim Alto As Integer = 100

        linesPerPage = 122 - Alto

        ImprimeTexto(gloEMPRESA, 200, 40, sAlineacion.Izquierda, e, 20)

        'aquí va la impresión de los detalles del ticket de venta...


        Dim cls As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        Dim Tabla As New DataTable
        cls.Conexion(cnn)

        Dim SqlStr As String

        SqlStr = "SELECT        dbo.CLIENTES.*, dbo.CABEZAS.* FROM            dbo.CABEZAS INNER JOIN  dbo.CLIENTES ON dbo.CABEZAS.CLIENTE = dbo.CLIENTES.CLAVE WHERE ID=" & IDNota
        Tabla = cls.LeerSQL(SqlStr, cnn)

        Dim Total As Double
        Total = Tabla(0)("TOTAL")

        Dim Tabla2 As New DataTable

        ' ID > IDDetalle resumes after the last line printed on the previous page. With IDDetalle
        ' at 0, the read starts from the first line.
        SqlStr = "SELECT   PARTIDAS.*, INVENTARIO.* FROM  PARTIDAS INNER JOIN  dbo.INVENTARIO ON PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO WHERE dbo.PARTIDAS.IDVENTA = " & IDNota & " AND ID>" & IDDetalle & " ORDER BY PARTIDAS.ID"

        Tabla2 = cls.LeerSQL(SqlStr, cnn)
        cnn.Close()

        Dim Y As Double
        Dim Lineas As Integer
        Dim Cant As Double
        Dim Descripción As String
        Dim Precio As Double
        Dim Total2 As Double

        'imprime datos generales....
        ImprimeTexto("FOLIO: " & txtFolio.Texto, 540, 40, sAlineacion.Izquierda, e, 12)

        Dim sFecha As String
        ' The printed date is the current date, not the note's FECHA.
        sFecha = Format(Now, "dd/MMM/yy")

        e.Graphics.DrawString(sFecha, printFont, Brushes.Black, 540, 80)

        ImprimeTexto(Tabla(0)("NOMBRE"), 200, 70, sAlineacion.Izquierda, e, 12)
        ImprimeTexto(Tabla(0)("CALLE") & " " & Tabla(0)("NO_EXT"), 200, 90, sAlineacion.Izquierda, e, 12)
        ImprimeTexto(Tabla(0)("COLONIA") & " " & Tabla(0)("CP"), 200, 110, sAlineacion.Izquierda, e, 12)

        Dim Tamaño As Integer = 25
        Dim Codigo2 As Bitmap
        Codigo2 = Codigo128(IDNota, False, Tamaño)

        ImprimeTexto(Tabla(0)("OBSERVACIONES"), 200, 120, sAlineacion.Izquierda, e, 12)

        Y = 160
        Lineas = 0

        ' IDDetalle is updated before each line is drawn, so it always holds the last line placed
        ' on this page.
        For Each Rw As DataRow In Tabla2.Rows
            IDDetalle = Rw("ID")
            Cant = Rw("CANTIDAD")
            Descripción = Trim(Rw("DESCRIPCION"))
            Precio = Rw("PRECIO_LISTA")
            Total2 = Rw("TOTAL")

            ImprimeTexto(Format(Cant, "#,##0.00"), 150, Y, sAlineacion.Derecha, e, 12)
            ImprimeTexto(Descripción, 250, Y, sAlineacion.Izquierda, e, 12)
            ImprimeTexto(Format(Precio, "#,##0.00"), 450, Y, sAlineacion.Derecha, e, 12)
            ImprimeTexto(Format(Total2, "#,##0.00"), 560, Y, sAlineacion.Derecha, e, 12)

            Y = Y + 20
            Lineas += 1
            ' With 45 lines, page 1 shows 30 and "Partidas: 30", and page 2 shows 15 and the
            ' total. With exactly 30 lines, a second page is requested that carries only the
            ' total.
            If Lineas = 30 Then
                ImprimeTexto("Partidas: " & Lineas, 400, 700, sAlineacion.Derecha, e, 12)
                Lineas = 0
                e.HasMorePages = True
                Exit Sub
            End If


        Next

        'Se imprime la suma total
        ImprimeTexto("Total:", 400, 760, sAlineacion.Derecha, e, 12)
        ImprimeTexto(Format(Total, "#,##0.00"), 560, 760, sAlineacion.Derecha, e, 12)

    End Sub

    ''' <summary>
    ''' Shows the detail of the row that is now current. Exceptions are ignored, for example when no
    ''' row is current, so the previous detail stays on screen.
    ''' </summary>
    Private Sub GridListado_SelectionChanged(sender As Object, e As System.EventArgs) Handles GridListado.SelectionChanged

        Try


            PosicionC = GridListado.CurrentRow.Index

            ' IDNota is set before MostrarNota, so later cancel or print actions refer to this
            ' row.
            IDNota = GridListado("ID", PosicionC).Value

            MostrarNota(IDNota)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Pre-printed form layout. It prints the note's date, customer, address and observations on
    ''' each page, 22 lines per page starting at Y 270, and the total at the bottom of the last page
    ''' only.
    ''' </summary>
    Private Sub PrintSysalor_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintSysalor.PrintPage
        Dim printFont As New Font("Arial", 12)

        Dim topMargin As Double = e.MarginBounds.Top
        Dim yPos As Double = 0
        Dim linesPerPage As Double = 12
        Dim Alto As Integer = 50

        linesPerPage = 150


        Dim cls As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        Dim Tabla As New DataTable
        cls.Conexion(cnn)

        Dim SqlStr As String

        SqlStr = "SELECT        dbo.CABEZAS.FECHA, dbo.CABEZAS.OBSERVACIONES, dbo.CABEZAS.DIRECCION, dbo.CLIENTES.NOMBRE, dbo.CABEZAS.TOTAL " & _
                " FROM dbo.CABEZAS INNER JOIN dbo.CLIENTES ON dbo.CABEZAS.CLIENTE = dbo.CLIENTES.CLAVE " & _
                " WHERE dbo.CABEZAS.ID = " & IDNota
        Tabla = cls.LeerSQL(SqlStr, cnn)

        Dim Total As Double
        Total = Tabla(0)("TOTAL")


        Dim Tabla2 As New DataTable

        ' Uses the same IDDetalle cursor as the half-letter layout, so btnImprimir_Click resets it
        ' to 0 before printing.
        SqlStr = "SELECT   PARTIDAS.*, INVENTARIO.* FROM  PARTIDAS INNER JOIN  dbo.INVENTARIO ON PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO WHERE dbo.PARTIDAS.IDVENTA = " & IDNota & " AND ID>" & IDDetalle & " ORDER BY PARTIDAS.ID"

        Tabla2 = cls.LeerSQL(SqlStr, cnn)

        cnn.Close()


        'imprime datos generales....

        Dim Tamaño As Integer = 25
        Dim Codigo2 As Bitmap
        Codigo2 = Codigo128(IDNota, False, Tamaño)

        ImprimeTexto(Format(Tabla(0)("FECHA"), "dd/MMM/yy"), 400, 55, sAlineacion.Izquierda, e, 12)
        ImprimeTexto(Tabla(0)("NOMBRE"), 250, 180, sAlineacion.Izquierda, e, 12)
        ImprimeTexto(Tabla(0)("DIRECCION"), 250, 200, sAlineacion.Izquierda, e, 12)

        ImprimeTexto(Tabla(0)("OBSERVACIONES"), 130, 730, sAlineacion.Izquierda, e, 12)

        Dim Y As Double
        Dim Cant As Double
        Dim Descripción As String
        Dim Precio As Double
        Dim Total2 As Double


        Y = 270
        Dim Lineas As Integer = 0

        For Each Rw As DataRow In Tabla2.Rows
            IDDetalle = Rw("ID")
            Cant = Rw("CANTIDAD")
            Descripción = Trim(Rw("DESCRIPCION"))
            Precio = Rw("PRECIO_LISTA")
            Total2 = Rw("TOTAL")

            ImprimeTexto(Format(Cant, "#,##0.00"), 130, Y, sAlineacion.Derecha, e)
            ImprimeTexto(Descripción, 230, Y, sAlineacion.Izquierda, e)
            ImprimeTexto(Format(Precio, "#,##0.00"), 450, Y, sAlineacion.Derecha, e)
            ImprimeTexto(Format(Total2, "#,##0.00"), 550, Y, sAlineacion.Derecha, e)

            Y = Y + 20
            Lineas += 1
            ' After 22 lines the page ends and HasMorePages makes the print document raise this
            ' event again. The next page continues from IDDetalle.
            If Lineas = 22 Then
                Lineas = 0
                e.HasMorePages = True
                Exit Sub
            End If
        Next

        'Se imprime la suma total
        ImprimeTexto(Format(Total, "#,##0.00"), 530, 730, sAlineacion.Derecha, e)

    End Sub

    Private Sub GridListado_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridListado.CellContentClick

    End Sub

End Class
