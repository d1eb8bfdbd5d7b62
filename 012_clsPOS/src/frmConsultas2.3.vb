' Lets the user search past sales by date range, narrowed optionally by till, user, item
' description and client name, and lists the matching sale headers in GridListado.
' btnMostrar_Click picks one of four SQL statements depending on which of description and name are
' filled, runs it through clsConexiones and formats the grid. MostrarNota loads one sale's counts,
' balance, line items and payment methods into the detail controls. When the shared TIPOCAJA is
' "COBROS", both routines read the CABEZAS_PAGOS and PARTIDAS_PAGOS tables instead of CABEZAS and
' PARTIDAS. CalculaSaldo recomputes a client's stored balance from open credit sales.
Imports clsPOS.modPOS

Imports clsConexiones
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Imports System.IO.StreamWriter

Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmConsultas2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Seeds every date box with DameFechaPOS and the till and user filters with the session
    ''' globals, so a first Mostrar click lists today's sales for this till and user.
    ''' </summary>
    Private Sub frmConsultas2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFecha.Fecha = DameFechaPOS()
        FechaHoy = DameFechaPOS()
        txtFechaIni.Fecha = DameFechaPOS()
        txtFechaFin.Fecha = DameFechaPOS()
        txtCaja.Texto = GlobalCaja
        txtUsuario.Texto = GlobalUsuario
        panelBoton.Height = 32
        btnAceptar.Visible = False
        ' btnAceptar is hidden and stacked exactly on btnImprimir's position, so making it visible
        ' puts it in the print button's place without moving anything else.
        btnAceptar.Left = btnImprimir.Left
        btnAceptar.Top = btnImprimir.Top
        GridListado.RowsDefaultCellStyle.BackColor = Color.White
        ' ConvertToRbg turns the hex string into a Color; both grids alternate white rows with
        ' this light tint.
        GridListado.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")

        GridDetalle.RowsDefaultCellStyle.BackColor = Color.White
        GridDetalle.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")
    End Sub

    Private Sub frmConsultas2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Turns Enter into Tab so the user can move from field to field with Enter.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            e.Handled = True 'el enter ya no llega al formulario así que no se disparan los eventos
            SendKeys.Send("{TAB}") 'mandamos llamar el tabulador
        End If
    End Sub

    ''' <summary>
    ''' Builds the listing query from the filter boxes, reads it in one round trip, binds it to
    ''' GridListado, then hides and formats columns by name. This means every branch below must
    ''' return the same column names.
    ''' </summary>
    Private Sub btnMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrar.Click

        Dim oConec As clsConexiones.clsConexiones
        Dim cnn As SqlConnection
        Dim TablaDatos As DataTable

        Dim sqlLista As String
        Dim xIni As String
        Dim xFin As String = Format(txtFechaIni.Fecha(), "yyyyMMdd")
        Dim PARAMETRO As String = ""

        Cursor = Cursors.WaitCursor

        ' Dates go to SQL as eight-digit year-month-day strings, a form SQL Server reads the same
        ' under any language setting. BETWEEN includes both the start and the end value.
        xIni = Format(txtFechaIni.Fecha(), "yyyyMMdd")
        xFin = Format(txtFechaFin.Fecha(), "yyyyMMdd")


        If Len(txtCaja.Texto) > 0 Then
            ' Val keeps only the leading number, so "12a" filters till 12 and non-numeric text
            ' filters till 0.
            PARAMETRO = " AND CABEZAS.CAJA=" & Val(txtCaja.Texto)
        End If

        If Len(txtUsuario.Texto) > 0 Then
            ' Doubling single quotes keeps a quote typed in the box inside the SQL string literal;
            ' the description and name filters below do the same.
            PARAMETRO = PARAMETRO & " AND CABEZAS.USUARIO='" & Replace(txtUsuario.Texto, "'", "''") & "'"
        End If


        ' Four cases. If neither description nor name is given, only headers and clients are
        ' joined. A description alone adds the PARTIDAS and INVENTARIO joins. A name alone adds
        ' PARTIDAS and filters in HAVING. Both given combines the two LIKE filters.
        If Len(txtDescripción.Texto) = 0 And Len(txtNombre.Texto) = 0 Then
            sqlLista = "SELECT   dbo.CABEZAS.USUARIO, dbo.CABEZAS.FOLIO, dbo.CABEZAS.CLIENTE, dbo.CLIENTES.NOMBRE, dbo.CABEZAS.STATUS, dbo.CABEZAS.TIPO, dbo.CABEZAS.ID, dbo.CABEZAS.FECHA, dbo.CABEZAS.HORA, " _
                      & " CABEZAS.SUBTOTAL_ANTES_DESC, CABEZAS.DESCUENTO_MONTO, CABEZAS.IVA, CABEZAS.IEPS, dbo.CABEZAS.TOTAL,  " _
                      & " dbo.CABEZAS.FORMA_PAGO, dbo.CABEZAS.OBSERVACIONES" _
                      & " FROM dbo.CABEZAS INNER JOIN dbo.CLIENTES ON dbo.CABEZAS.CLIENTE = dbo.CLIENTES.CLAVE " _
                      & " WHERE    dbo.CABEZAS.FECHA BETWEEN '" & xIni & "' AND '" & xFin & "' " & PARAMETRO

        ElseIf Len(txtDescripción.Texto) > 0 And Len(txtNombre.Texto) = 0 Then
            ' This branch joins the line items; DISTINCT keeps one row per sale when several of
            ' its lines match the description.
            sqlLista = "SELECT DISTINCT    dbo.CABEZAS.USUARIO,  dbo.CABEZAS.FOLIO, dbo.CABEZAS.CLIENTE, dbo.CLIENTES.NOMBRE, dbo.CABEZAS.STATUS, dbo.CABEZAS.TIPO, dbo.CABEZAS.ID, dbo.CABEZAS.FECHA, dbo.CABEZAS.HORA, " _
                       & " CABEZAS.SUBTOTAL_ANTES_DESC, CABEZAS.DESCUENTO_MONTO, CABEZAS.IVA, CABEZAS.IEPS, dbo.CABEZAS.TOTAL, dbo.CABEZAS.FORMA_PAGO, " _
                       & " dbo.CABEZAS.OBSERVACIONES FROM dbo.CABEZAS INNER JOIN " _
                       & " dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA INNER JOIN dbo.CLIENTES ON dbo.CABEZAS.CLIENTE = dbo.CLIENTES.CLAVE INNER JOIN dbo.INVENTARIO ON dbo.PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO  " _
                       & " WHERE  dbo.INVENTARIO.DESCRIPCION LIKE '%" & Replace(txtDescripción.Texto, "'", "''") & "%'  AND dbo.CABEZAS.FECHA BETWEEN '" & xIni & "' AND '" & xFin & "'" & PARAMETRO

        ElseIf Len(txtDescripción.Texto) = 0 And Len(txtNombre.Texto) > 0 Then
            ' The join to PARTIDAS yields one row per line item, so GROUP BY over every selected
            ' column folds them back to one row per sale. The name and date tests sit in HAVING,
            ' and the till and user filters in PARAMETRO go into WHERE.
            sqlLista = "SELECT    dbo.CABEZAS.USUARIO,  dbo.CABEZAS.FOLIO, dbo.CABEZAS.CLIENTE, dbo.CLIENTES.NOMBRE, dbo.CABEZAS.STATUS, dbo.CABEZAS.TIPO, dbo.CABEZAS.ID, dbo.CABEZAS.FECHA, dbo.CABEZAS.HORA, " _
                       & " CABEZAS.SUBTOTAL_ANTES_DESC, CABEZAS.DESCUENTO_MONTO, CABEZAS.IVA, CABEZAS.IEPS, dbo.CABEZAS.TOTAL, dbo.CABEZAS.FORMA_PAGO, " _
                       & " dbo.CABEZAS.OBSERVACIONES FROM  dbo.CABEZAS INNER JOIN dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA INNER JOIN " _
                       & " dbo.CLIENTES ON dbo.CABEZAS.CLIENTE = dbo.CLIENTES.CLAVE WHERE dbo.CABEZAS.FECHA BETWEEN '" & xIni & "' AND '" & xFin & "'" & PARAMETRO & " GROUP BY dbo.CABEZAS.USUARIO, dbo.CABEZAS.FOLIO, dbo.CABEZAS.CLIENTE, dbo.CLIENTES.NOMBRE, dbo.CABEZAS.STATUS, dbo.CABEZAS.TIPO, dbo.CABEZAS.ID, dbo.CABEZAS.FECHA, dbo.CABEZAS.HORA, " _
                       & " dbo.CABEZAS.SUBTOTAL_ANTES_DESC,  dbo.CABEZAS.DESCUENTO_MONTO, dbo.CABEZAS.IVA, dbo.CABEZAS.IEPS, dbo.CABEZAS.TOTAL, dbo.CABEZAS.FORMA_PAGO, dbo.CABEZAS.OBSERVACIONES " _
                       & " HAVING dbo.CLIENTES.NOMBRE LIKE '%" & Replace(txtNombre.Texto, "'", "''") & "%' AND dbo.CABEZAS.FECHA BETWEEN '" & xIni & "' AND '" & xFin & "'"

            If Len(txtCaja.Texto) > 0 Then
                PARAMETRO = sqlLista & " WHERE CABEZAS.CAJA=" & Val(txtCaja.Texto)
            End If

            If Len(txtUsuario.Texto) > 0 Then
                If Len(txtCaja.Texto) > 0 Then PARAMETRO = PARAMETRO & " AND CABEZAS.USUARIO='" & Replace(txtUsuario.Texto, "'", "''") & "'" Else PARAMETRO = sqlLista & " WHERE CABEZAS.USUARIO='" & Replace(txtUsuario.Texto, "'", "''") & "'"
            End If
        ElseIf Len(txtDescripción.Texto) > 0 And Len(txtNombre.Texto) > 0 Then
            ' Same joins as the description-only case plus the client-name LIKE; DISTINCT again
            ' collapses sales whose several lines match.
            sqlLista = "SELECT DISTINCT    dbo.CABEZAS.USUARIO,  dbo.CABEZAS.FOLIO, dbo.CABEZAS.CLIENTE, dbo.CLIENTES.NOMBRE, dbo.CABEZAS.STATUS, dbo.CABEZAS.TIPO, dbo.CABEZAS.ID, dbo.CABEZAS.FECHA, dbo.CABEZAS.HORA, " _
                       & " CABEZAS.SUBTOTAL_ANTES_DESC, CABEZAS.DESCUENTO_MONTO, CABEZAS.IVA, CABEZAS.IEPS, dbo.CABEZAS.TOTAL, dbo.CABEZAS.FORMA_PAGO,  dbo.CABEZAS.OBSERVACIONES FROM dbo.CABEZAS INNER JOIN " _
                       & " dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA INNER JOIN dbo.CLIENTES ON dbo.CABEZAS.CLIENTE = dbo.CLIENTES.CLAVE INNER JOIN dbo.INVENTARIO ON dbo.PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO " _
                       & " WHERE   dbo.INVENTARIO.DESCRIPCION LIKE '%" & Replace(txtDescripción.Texto, "'", "''") & "%'  AND dbo.CLIENTES.NOMBRE LIKE '%" & Replace(txtNombre.Texto, "'", "''") & "%' AND dbo.CABEZAS.FECHA BETWEEN '" & xIni & "' AND '" & xFin & "'" & PARAMETRO

        End If


        ' Newest sales first, assuming IDs grow with each sale.
        sqlLista = sqlLista & " ORDER BY CABEZAS.ID DESC"

        ' A plain text substitution renames both tables everywhere in the statement, including the
        ' dbo.-qualified names. Any other identifier containing these words would be renamed too.
        ' It runs once per click, so the suffix is never doubled.
        If TIPOCAJA = "COBROS" Then
            sqlLista = Replace(sqlLista, "CABEZAS", "CABEZAS_PAGOS")
            sqlLista = Replace(sqlLista, "PARTIDAS", "PARTIDAS_PAGOS")
        End If

        ' Conexion prepares cnn; the DataTable created on the next line is replaced by the one
        ' LeerSQL returns, and the connection is closed once the rows are read.
        oConec = New clsConexiones.clsConexiones
        cnn = New SqlConnection
        oConec.Conexion(cnn)
        TablaDatos = New DataTable
        TablaDatos = oConec.LeerSQL(sqlLista, cnn)
        cnn.Close()

        GridListado.DataSource = TablaDatos
        GridListado.Refresh()

        ' ID stays in the bound data, hidden, so the selected row's sale can still be read from
        ' the grid; the tax and discount breakdown is hidden as well.
        GridListado.Columns("ID").Visible = False
        GridListado.Columns("USUARIO").Visible = False
        GridListado.Columns("SUBTOTAL_ANTES_DESC").Visible = False
        GridListado.Columns("DESCUENTO_MONTO").Visible = False
        GridListado.Columns("IVA").Visible = False
        GridListado.Columns("IEPS").Visible = False

        GridListado.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
        GridListado.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        GridListado.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        GridListado.Columns("HORA").DefaultCellStyle.Format = "hh:mm:ss"

        AjustaGrid()

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills the detail panel for one sale. Order of steps: line and article counts, balance, line
    ''' items, then payment methods, all on one connection that is closed before the grids are
    ''' bound.
    ''' </summary>
    Private Sub MostrarNota(ByVal ID As Long)

        Dim oConec As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        oConec.Conexion(cnn)

        Dim dtConsulta As New DataTable
        Dim sSQL As String
        Dim mco As Boolean

        Dim dtFormasPago As DataTable

        Dim sCAB As String
        Dim sPART As String

        If TIPOCAJA = "COBROS" Then
            sPART = "PARTIDAS_PAGOS"
            sCAB = "CABEZAS_PAGOS"
        Else
            sPART = "PARTIDAS"
            sCAB = "CABEZAS"
        End If

        ' COUNT always returns a row, but SUM is NULL when the sale has no lines, so the article
        ' count falls back to 0 on the line below.
        sSQL = "Select count(id), sum(CANTIDAD) FROM " & sPART & " WHERE IDVENTA=" & ID
        dtConsulta = oConec.LeerSQL(sSQL, cnn)

        txtPartidas.Texto = dtConsulta(0)(0)
        txtArticulos.Texto = If(IsDBNull(dtConsulta(0)(1)), 0, dtConsulta(0)(1))

        ' COMODINPOS chooses where the item description comes from. False takes it from
        ' INVENTARIO, true from the line's own DESCRIPCION column. Both queries still inner-join
        ' INVENTARIO, so a line whose code is missing from INVENTARIO is left out.
        mco = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMODINPOS", False)

        ' The balance is only computed when its label is shown. When DRAVORIO is set, the balance
        ' is the whole total, so txtTotal must already hold this sale's total.
        If lblSaldo.Visible Then
            Dim mDravorio As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DRAVORIO", False)

            If Not mDravorio Then
                ' The balance is the header's TOTAL minus PAGO; for example, 850.00 total with
                ' 500.00 paid shows 350.00.
                dtConsulta = oConec.LeerSQL("SELECT TOTAL-PAGO FROM " & sCAB & " WHERE ID=" & ID, cnn)
                txtSaldo.Valor = dtConsulta(0)(0)
            Else
                txtSaldo.Valor = txtTotal.Valor
            End If
        End If

        If Not mco Then
            ' CANTIDAD shown is net of returns: 5 sold with 2 returned displays 3, while the raw
            ' returns stay in DEVOLUCIONES.
            sSQL = "SELECT        TOP (100) PERCENT  dbo." & sPART & ".CANTIDAD - dbo." & sPART & ".DEVOLUCIONES AS CANTIDAD, dbo." & sPART & ".DEVOLUCIONES, dbo." & sPART & ".ID, dbo." & sPART & ".COSTO, " _
                & " dbo." & sPART & ".PRECIO_POLITICA, dbo." & sPART & ".CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo." & sPART & ".PRECIO_LISTA AS PRECIO, " _
                & " dbo." & sPART & ".IEPS_PORC AS [%IEPS],  dbo." & sPART & ".IVA_PORC AS [%IVA], dbo." & sPART & ".DESCUENTO_PORC AS [%DESCTO], " _
                & " dbo." & sPART & ".IVA, dbo." & sPART & ".IEPS, dbo." & sPART & ".SUBTOTAL_ANTES_DESC AS SUBTOTAL, " _
                & " dbo." & sPART & ".DESCUENTO, dbo." & sPART & ".TOTAL, dbo." & sPART & ".UMEDIDA AS UMED " _
                & " FROM            dbo.INVENTARIO INNER JOIN  dbo." & sPART & " ON dbo.INVENTARIO.CODIGO = dbo." & sPART & ".CODIGO " _
                & " WHERE dbo." & sPART & ".IDVENTA = " & ID & "ORDER BY dbo." & sPART & ".ID"
        Else
            sSQL = "SELECT        TOP (100) PERCENT  dbo." & sPART & ".CANTIDAD - dbo." & sPART & ".DEVOLUCIONES AS CANTIDAD, dbo." & sPART & ".DEVOLUCIONES, dbo." & sPART & ".ID, dbo." & sPART & ".COSTO, " _
                   & " dbo." & sPART & ".PRECIO_POLITICA, dbo." & sPART & ".CODIGO, dbo." & sPART & ".DESCRIPCION, dbo." & sPART & ".PRECIO_LISTA AS PRECIO, " _
                   & " dbo." & sPART & ".IEPS_PORC AS [%IEPS],  dbo." & sPART & ".IVA_PORC AS [%IVA], dbo." & sPART & ".DESCUENTO_PORC AS [%DESCTO], " _
                   & " dbo." & sPART & ".IVA, dbo." & sPART & ".IEPS, dbo." & sPART & ".SUBTOTAL_ANTES_DESC AS SUBTOTAL, " _
                   & " dbo." & sPART & ".DESCUENTO, dbo." & sPART & ".TOTAL, dbo." & sPART & ".UMEDIDA AS UMED " _
                   & " FROM            dbo.INVENTARIO INNER JOIN  dbo." & sPART & " ON dbo.INVENTARIO.CODIGO = dbo." & sPART & ".CODIGO " _
                   & " WHERE dbo." & sPART & ".IDVENTA = " & ID & "ORDER BY dbo." & sPART & ".ID"
        End If

        dtConsulta = oConec.LeerSQL(sSQL, cnn)
        ' Adds an in-memory DEVOLUCION column defaulting to 0 and moves it to position 1, right
        ' after CANTIDAD. That position is why it is hidden later through Columns(1).
        Dim columna As DataColumn = dtConsulta.Columns.Add("DEVOLUCION", GetType(Double))
        columna.DefaultValue = 0
        columna.SetOrdinal(1)

        'obtenemos las formas de pago
        dtFormasPago = oConec.LeerSQL("SELECT       dbo.FORMAS_PAGO.CLAVE, dbo.FORMAS_PAGO.DESCRIPCION, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS FORMAPAGO " _
                                      & "FROM  dbo.FORMAS_PAGO INNER JOIN dbo.INGRESOS_EGRESOS ON dbo.FORMAS_PAGO.CLAVE = dbo.INGRESOS_EGRESOS.CONCEPTO INNER JOIN  dbo." & sCAB & " ON dbo.INGRESOS_EGRESOS.IDVENTA = dbo." & sCAB & ".ID " _
                                      & " WHERE dbo." & sCAB & ".ID = " & IDNota & "  AND FORMAS_PAGO.CLAVE NOT IN('CREDITO','PEDIDO')  GROUP BY dbo.FORMAS_PAGO.CLAVE, dbo.FORMAS_PAGO.DESCRIPCION", cnn)
        gridIngreso.DataSource = dtFormasPago
        gridIngreso.Refresh()
        ' Column 0 is the CLAVE key; hiding it leaves the description and the summed amount.
        gridIngreso.Columns(0).Visible = False

        cnn.Close()

        GridDetalle.DataSource = dtConsulta
        GridDetalle.Refresh()
        ' Index 1 is the DEVOLUCION column placed there by SetOrdinal; the rest are hidden by
        ' name, so they must match the aliases in the line-item query.
        GridDetalle.Columns(1).Visible = False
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

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs only when CREDITOPOS is on and CXCPOS is off. It adds up TOTAL minus PAGO over the
    ''' client's active credit sales that are still unpaid and writes the result to CLIENTES.SALDO.
    ''' For example, open sales of 500 and 300 with 200 and 0 paid store 600. It always reads
    ''' CABEZAS, whatever TIPOCAJA holds.
    ''' </summary>
    Private Sub CalculaSaldo(ByVal Cliente As String)
        ' calculamos el saldo
        Dim mCXC As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CXCPOS", False)
        Dim mCred As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CREDITOPOS", False)
        Dim oConec As clsConexiones.clsConexiones
        Dim cnn As SqlConnection
        Dim dtResultados As DataTable

        If mCred And Not mCXC Then
            oConec = New clsConexiones.clsConexiones
            oConec.Conexion(cnn)
            dtResultados = oConec.LeerSQL("SELECT SUM(dbo.CABEZAS.TOTAL) - SUM(dbo.CABEZAS.PAGO) AS SALDO FROM CABEZAS where CLIENTE='" & Replace(Cliente, "'", "''") & "' AND FORMA_PAGO='CRED' AND STATUS='A' AND PAGO<TOTAL", cnn)

            ' With no open credit sale the SUM is NULL, so the balance is written as 0 instead of
            ' concatenating a null into the UPDATE.
            If dtResultados(0)(0) Is DBNull.Value Then
                oConec.EjecutaSQL("UPDATE CLIENTES SET SALDO=0 WHERE CLAVE='" & Replace(Cliente, "'", "''") & "'", cnn)
            Else
                oConec.EjecutaSQL("UPDATE CLIENTES SET SALDO=" & dtResultados(0)(0) & " WHERE CLAVE='" & Replace(Cliente, "'", "''") & "'", cnn)
            End If
            cnn.Close()
        End If

    End Sub

End Class
