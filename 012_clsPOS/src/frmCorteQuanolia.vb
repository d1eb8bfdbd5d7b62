' Builds a 40-column end-of-day cut report as lines in the lstImprimir list box and prints those
' lines on a ticket. Loading the form fills the date, till and user boxes from globals and
' Conf.ini settings. The refresh button then runs a series of queries for that date through
' clsNotas.LeerSQL and turns each result row into a padded line with Inserta and Añade. The print
' button copies the list box lines, in order, into a clsImpimir job. The list box is the only
' state the two buttons share, so refresh must run before printing or the ticket holds no report
' lines.
Imports VB = Microsoft.VisualBasic
Imports clsPOS.modPOS
Imports clsOLE
Imports LibPrintTicketMatriz

Public Class frmCorteQuanolia


    ''Determinamos la alineacion del texto 1 = Izquierda, 2 = Derecha
    Private Enum Alineacion
        Izquierda = 1
        Derecha = 2
    End Enum

    ''' <summary>
    ''' Rebuilds the whole report for the date in txtFecha. Till total = non-CREDITO payment rows +
    ''' unreferenced INGRESOS_EGRESOS rows; credit total = CREDITO rows only. Example: EFECTIVO 500,
    ''' TARJETA 300, CREDITO 200 and a loose entry of -50 give TOTAL EN CAJA 750.00 and TOTAL
    ''' CREDITO 200.00.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' Clearing first stops a second refresh from appending a second copy of the report.
        lstImprimir.Items.Clear()
        Dim Str, Cad As String
        Dim Total, TotalIngresos, TotalCreditos As Double
        Dim SQLQUery, SQLQueryIngresos As String
        Dim SaldosAnteriores As Double
        ' Every line starts as 40 spaces, the same width Añade centres to.
        Str = Space(40)
        Añade("# # # # # # # # # # # # # # # #", True)
        Añade("### CORTE Z ###", True)

        Dim s As String = gloEMPRESA
        Añade(s)
        s = gloCALLE & " " & gloNO_EXT & " " & gloNO_INT
        Añade(s)
        s = "COL: " & gloCOLONIA & ", CP: " & gloCP
        Añade(s)
        s = gloLOCALIDAD & ", " & gloESTADO
        Añade(s)
        s = "FECHA CORTE: " & txtFecha.Fecha
        Añade(s)
        s = "FECHA IMPRESION: " & Date.Now.ToString("dd/MMM/yy  hh:mm tt")
        Añade(s)
        s = "CAJA NUM: " & txtCaja.Text
        ' The user text is appended to the same line as the till number.
        If txtUsuario.Visible Then
            s &= "USUARIO: " & txtUsuario.Texto
        End If
        Añade(s)
        Añade("")

        Dim N2 As New clsNotas
        Dim Dt2 As New DataTable
        ' The date is sent as a yyyyMMdd string and compared as text with FECHA.
        Dim fecha As String = Format(Me.txtFecha.Fecha, "yyyyMMdd")
        Dim Sqlstring = "SELECT MIN(FOLIO), MAX(FOLIO) FROM CABEZAS_PAGOS WHERE FECHA='" & fecha & "'"
        Dt2 = N2.LeerSQL(Sqlstring)
        Añade("FOLIOS DEL: " & Dt2(0)(0) & " AL " & Dt2(0)(1))

        Dim SQLStr As String = "SELECT SUM(TOTAL) FROM CABEZAS_PAGOS WHERE FECHA='" & fecha & "' AND STATUS<>'C'"
        Dt2 = N2.LeerSQL(SQLStr)
        Añade("TOTAL DE VENTAS: " & VB.Format(Dt2(0)(0), "#,##0.00"))
        Añade("")
        ' The 1 converts to True, so the heading is centred.
        Añade("# # # FORMAS DE PAGO # # #", 1)

        'ingresos por forma de pago
        Dim Sqlstring1 = ""
        ' Only payments with status A or F that are not yet tied to a Z cut (IDCORTEZ = 0) are
        ' counted.
        Dim Filtro As String = " dbo.CABEZAS_PAGOS.STATUS IN('A','F') "
        ' Val keeps only the leading number of the till box, so non-numeric text filters on 0.
        If VB.Len(txtCaja.Text) > 0 Then Filtro += " AND dbo.CABEZAS_PAGOS.CAJA=" & VB.Val(txtCaja.Text)
        If VB.Len(txtUsuario.Texto) > 0 Then Filtro += " AND dbo.CABEZAS_PAGOS.USUARIO='" & Replace(txtUsuario.Texto, "'", "''") & "' "
        Sqlstring1 = "SELECT        dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO, dbo.FORMAS_PAGO.DESCRIPCION " & _
                    "FROM dbo.INGRESOS_EGRESOS INNER JOIN  " & _
                    "dbo.CABEZAS_PAGOS ON dbo.INGRESOS_EGRESOS.IDVENTA = dbo.CABEZAS_PAGOS.ID INNER JOIN  " & _
                    "dbo.FORMAS_PAGO ON dbo.INGRESOS_EGRESOS.CONCEPTO = dbo.FORMAS_PAGO.CLAVE " & _
                    "WHERE dbo.CABEZAS_PAGOS.FECHA = '" & fecha & "' AND dbo.CABEZAS_PAGOS.IDCORTEZ = 0  AND " & Filtro & " GROUP BY dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.FORMAS_PAGO.DESCRIPCION"
        Dt2 = N2.LeerSQL(Sqlstring1)
        total = 0
        TotalIngresos = 0
        TotalCreditos = 0
        ' Concept from column 1, amount ending at column 14, payment-form description from column
        ' 18.
        For Each DRow As DataRow In Dt2.Rows
            Str = Space(40)
            Str = Inserta(Str, DRow("CONCEPTO"), 1)
            cad = VB.Format(DRow("MONTO"), "#,##0.00")
            Str = Inserta(Str, cad, 15, Alineacion.Derecha)
            Str = Inserta(Str, DRow(2), 18)
            Añade(Str)
            ' Credit sales are listed but kept out of the till total, because no money entered the
            ' till.
            If DRow(0) <> "CREDITO" Then
                Total += DRow(1)
                TotalIngresos += DRow(1)
            Else
                TotalCreditos += DRow(1)
            End If
        Next
        ' This filter is rebuilt on the INGRESOS_EGRESOS columns because the second query does not
        ' join CABEZAS_PAGOS. Each condition starts with AND because it follows the REFERENCIA
        ' condition.
        Filtro = ""
        If VB.Len(txtCaja.Text) > 0 Then Filtro += " AND dbo.INGRESOS_EGRESOS.CAJA=" & VB.Val(txtCaja.Text)
        If VB.Len(txtUsuario.Texto) > 0 Then Filtro += " AND dbo.INGRESOS_EGRESOS.USUARIO='" & Replace(txtUsuario.Texto, "'", "''") & "' "
        ' Entries with an empty REFERENCIA are not linked to a sale. Every such row is added to
        ' the till total whatever its concept, so negative amounts reduce it.
        Sqlstring1 = "SELECT     dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO " & _
                    " FROM dbo.INGRESOS_EGRESOS " & _
                    " WHERE dbo.INGRESOS_EGRESOS.FECHA = '" & fecha & "' AND dbo.INGRESOS_EGRESOS.IDCORTEZ=0 AND dbo.INGRESOS_EGRESOS.REFERENCIA='' " & Filtro & _
                    " GROUP BY INGRESOS_EGRESOS.CONCEPTO"
        Dt2 = N2.LeerSQL(Sqlstring1)
        For Each DRow As DataRow In Dt2.Rows
            Str = Space(40)
            Str = Inserta(Str, DRow("CONCEPTO"), 1)
            cad = VB.Format(DRow("MONTO"), "#,##0.00")
            Str = Inserta(Str, cad, 15, Alineacion.Derecha)
            Añade(Str)
            TotalIngresos += DRow(1)
        Next
        ' The till total is also shown on the form, not just in the report.
        Me.txtTotalIngresos.Valor = TotalIngresos
        Añade("----------------------------------------")
        Str = Space(40)
        Str = Inserta(Str, "TOTAL EN CAJA", 1)
        cad = VB.Format(TotalIngresos, "#,##0.00")
        Str = Inserta(Str, cad, 30, Alineacion.Derecha)
        Añade(Str)

        Str = Space(40)
        Str = Inserta(Str, "TOTAL CREDITO", 1)
        cad = VB.Format(TotalCreditos, "#,##0.00")
        Str = Inserta(Str, cad, 30, Alineacion.Derecha)
        Añade(Str)

        Añade("----------------------------------------")

        Añade("")
        Añade("# # # DETALLE DE VENTAS # # #", 1)
        ' HAVING filters the grouped rows to the one date. Unlike the payment section, this query
        ' has no till, user or IDCORTEZ filter, so it covers the whole day.
        SQLQUery = "SELECT        TIPO, FECHA, SUM(TOTAL) AS TOTAL FROM CABEZAS_PAGOS WHERE STATUS<>'C' " &
               "GROUP BY TIPO, FECHA having fecha='" & fecha & "'"
        Dt2 = N2.LeerSQL(SQLQUery)
        For Each DRow As DataRow In Dt2.Rows
            Str = Space(40)
            Str = Inserta(Str, DRow("TIPO"), 1)
            cad = VB.Format(DRow("TOTAL"), "#,##0.00")
            Str = Inserta(Str, cad, 30, Alineacion.Derecha)
            Añade(Str)
        Next

        'detalle de facturadas
        Añade("")
        Añade("")
        Añade("# # # DETALLE DE FACTURAS # # #", 1)

        ' Each non-cancelled status gets its own line. F prints as FACTURADOS and any other status
        ' as POR FACTURAR, so two different statuses can produce two POR FACTURAR lines.
        SQLQUery = "SELECT  FECHA, STATUS, SUM(TOTAL) AS TOTAL FROM CABEZAS_PAGOS " & _
                   "GROUP BY FECHA, STATUS having fecha='" & fecha & "' AND STATUS<>'C'"

        Dt2 = N2.LeerSQL(SQLQUery)
        For Each DRow As DataRow In Dt2.Rows
            Str = Space(40)
            If DRow("STATUS") = "F" Then
                Str = Inserta(Str, "FACTURADOS", 1)
            Else
                Str = Inserta(Str, "POR FACTURAR", 1)
            End If
            cad = VB.Format(DRow("TOTAL"), "#,##0.00")
            Str = Inserta(Str, cad, 30, Alineacion.Derecha)
            Añade(Str)
        Next
        Añade("")

        'Cargos--
        Dim Dt5 As DataTable
        Añade("# # # DETALLE DE CXC # # #", 1)
        SaldosAnteriores = 0
        ' The prior balance is the sum of MOVIMIENTO over header rows plus detail rows dated
        ' before the cut day. A NULL sum is skipped, so it counts as zero. Example: headers 1,000
        ' and details -400 give 600.00.
        Dt5 = N2.LeerSQL("SELECT SUM(MOVIMIENTO) FROM CXC WHERE CABEZA=1 AND FECHA<'" & fecha & "' AND STATUS='A'")
        If Dt5(0)(0) IsNot DBNull.Value Then
            SaldosAnteriores = Dt5(0)(0)
        Else

        End If
        Dt5 = N2.LeerSQL("SELECT SUM(MOVIMIENTO) FROM CXC WHERE DETALLE=1 AND FECHA<'" & fecha & "' AND STATUS='A'")
        If Dt5(0)(0) IsNot DBNull.Value Then
            SaldosAnteriores += Dt5(0)(0)
        Else

        End If
        Str = Space(40)
        Str = Inserta(Str, "SALDO ANTES:", 1)
        cad = VB.Format(SaldosAnteriores, "#,##0.00")
        Str = Inserta(Str, cad, 30, Alineacion.Derecha)
        Añade(Str)

        ' Charges come from header rows flagged TCARGO and payments from detail rows flagged
        ' TABONO, both on the cut date. A NULL sum prints as 0.00.
        Dt5 = N2.LeerSQL("SELECT SUM(CARGO) FROM CXC WHERE CABEZA=1 AND TCARGO=1 AND FECHA='" & fecha & "' AND STATUS='A'")
        Str = Space(40)
        Str = Inserta(Str, "CARGOS:", 1)
        If Dt5(0)(0) IsNot DBNull.Value Then
            cad = VB.Format(Dt5(0)(0), "#,##0.00")
        Else
            cad = "0.00"
        End If
        Str = Inserta(Str, cad, 30, Alineacion.Derecha)
        Añade(Str)

        Dt5 = N2.LeerSQL("SELECT SUM(ABONO) FROM CXC WHERE DETALLE=1 AND TABONO=1 AND FECHA='" & fecha & "' AND STATUS='A'")
        Str = Space(40)
        Str = Inserta(Str, "ABONOS:", 1)
        If Dt5(0)(0) IsNot DBNull.Value Then
            cad = VB.Format(Dt5(0)(0), "#,##0.00")
        Else
            cad = "0.00"
        End If
        Str = Inserta(Str, cad, 30, Alineacion.Derecha)
        Añade(Str)

        ' The final balance is read directly as SUM(SALDO) of header rows up to and including the
        ' date. It is not computed from the three lines above, so the lines need not add up.
        Dt5 = N2.LeerSQL("SELECT SUM(SALDO) FROM CXC WHERE CABEZA=1 AND FECHA<='" & fecha & "' AND STATUS='A'")
        Str = Space(40)
        Str = Inserta(Str, "SALDO FINAL:", 1)
        If Dt5(0)(0) IsNot DBNull.Value Then
            cad = VB.Format(Dt5(0)(0), "#,##0.00")
        Else
            cad = "0.00"
        End If
        Str = Inserta(Str, cad, 30, Alineacion.Derecha)
        Añade(Str)
        Añade("")
        Añade("# # # MOVIMIENTOS DE CXC # # #", 1)

        Dim Dt6 As DataTable
        ' Credit sales for the date, with no till or user filter. Folio is at column 1, client
        ' name from column 7, and the amount ends at column 39. Because the amount is written
        ' last, it overwrites the end of a long name.
        SQLQueryIngresos = "SELECT     dbo.CABEZAS_PAGOS.FECHA, dbo.CABEZAS_PAGOS.FOLIO, dbo.CABEZAS_PAGOS.CLIENTE, dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.INGRESOS_EGRESOS.IMPORTE, " & _
    " dbo.CLIENTES.NOMBRE FROM dbo.CABEZAS_PAGOS INNER JOIN " & _
   "dbo.INGRESOS_EGRESOS ON dbo.CABEZAS_PAGOS.ID = dbo.INGRESOS_EGRESOS.IDVENTA INNER JOIN  " & _
  "dbo.CLIENTES ON dbo.CABEZAS_PAGOS.CLIENTE = dbo.CLIENTES.CLAVE " & _
"WHERE  dbo.INGRESOS_EGRESOS.CONCEPTO = 'CREDITO' AND  dbo.CABEZAS_PAGOS.FECHA='" & fecha & "'"
        Dt6 = N2.LeerSQL(SQLQueryIngresos)
        Añade("* * * CREDITOS * * *", 1)
        For Each drow As DataRow In Dt6.Rows
            Str = Space(40)
            Str = Inserta(Str, drow(1), 1)
            Str = Inserta(Str, drow(5), 7)
            ' Abs prints a negative IMPORTE without its sign.
            cad = VB.Format(Math.Abs(drow(4)), "#,##0.00")
            Str = Inserta(Str, cad, 40, Alineacion.Derecha)
            Añade(Str)
        Next

        Dim Dt7 As DataTable

        ' Payments are CXC rows with TCARGO = 0 and TABONO = 1 on the date. MOVIMIENTO is printed
        ' as stored, without Abs.
        SQLQueryIngresos = "SELECT     dbo.CLIENTES.CLAVE, dbo.CLIENTES.NOMBRE, dbo.CXC.MOVIMIENTO, dbo.CXC.REFERENCIA, dbo.CXC.FECHA FROM  " &
"dbo.CXC INNER JOIN  dbo.CLIENTES ON dbo.CXC.CLIENTE = dbo.CLIENTES.CLAVE WHERE     dbo.CXC.TCARGO = 0 AND dbo.CXC.TABONO = 1 AND  dbo.CXC.FECHA='" & fecha & "'"
        Dt7 = N2.LeerSQL(SQLQueryIngresos)
        Añade("* * * ABONOS * * *", 1)
        For Each row As DataRow In Dt7.Rows
            Str = Space(40)
            Str = Inserta(Str, row(3), 1)
            Str = Inserta(Str, row(1), 7)
            cad = VB.Format(row(2), "#,##0.00")
            Str = Inserta(Str, cad, 40, Alineacion.Derecha)
            Añade(Str)
        Next
    End Sub

    ''' <summary>
    ''' Centring puts the text at column (40 - length) / 2. Assigning to the Integer rounds half to
    ''' even: the 15-character "### CORTE Z ###" gives 12.5 → 12. Text of 39 or more characters
    ''' gives a start below 1, which the Mid statement rejects with an error.
    ''' </summary>
    Private Sub Añade(ByVal Texto As String, Optional ByVal Centro As Boolean = False)
        Dim Cad As String
        Dim i As Integer
        If Centro = False Then
            lstImprimir.Items.Add(Texto)
        ElseIf Centro = True Then
            i = VB.Len(Texto)
            Cad = Space(40)
            i = 40 - i
            i = i / 2
            ' The Mid statement overwrites in place and never lengthens the string, so centred
            ' lines stay 40 characters long.
            Mid(Cad, i) = Texto
            lstImprimir.Items.Add(Cad)
        End If
    End Sub

    ''' <summary>
    ''' Returns a modified copy, so callers must assign the result back. With Derecha, Posicion must
    ''' be greater than the text length; for example, an amount at column 15 can be at most 14
    ''' characters. Text reaching past column 40 is cut off, because Mid never extends the string.
    ''' </summary>
    Private Function Inserta(ByVal Cadena As String, ByVal Texto As String, ByVal Posicion As Integer, Optional ByVal Alinea As Alineacion = Alineacion.Izquierda)
        Select Case Alinea
            Case Alineacion.Izquierda
                Mid(Cadena, Posicion) = Texto
            Case Alineacion.Derecha
                Mid(Cadena, Posicion - (Len(Texto))) = Texto
        End Select
        Return Cadena
    End Function

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim i As Integer
        Dim Str As String
        Dim Imp As New clsImpimir
        ' Lines are already padded and centred, so each is sent unchanged as left-aligned text.
        For i = 0 To lstImprimir.Items.Count - 1
            Str = lstImprimir.Items(i).ToString
            Imp.TextoIzquierda(Str)
        Next
        Imp.Separador()
        Imp.Imprimir()
    End Sub

    Private Sub frmCorteQuanolia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The date is set first, so a refresh right after loading reports the POS's current day.
        txtFecha.Fecha = DameFechaPOS()
        chkTotalesLinea.Checked = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "TOTALESXLINEA", False)
        Dim vExcepcion, vTodas As Boolean
        vExcepcion = ObtenerDatosIni(AppPath() + "\Conf.ini", "CORTEY", "CORTEY", True)
        ' The CORTEY setting only changes the window title.
        If vExcepcion Then Me.Text = "Elaboración Corte Y"

        txtUsuario.Texto = GlobalUsuario
        chkActivos.Checked = GloActivos
        chkPagados.Checked = GloPagados
        ' In per-cashier mode the user box filters the payment queries and the detail tab is
        ' hidden. In per-day mode the user text is emptied, so refresh adds no user condition.
        If modPOS.GloCortexCajero Then
            lblUsuario.Visible = True
            txtUsuario.Visible = True
            txtUsuario.Text = GlobalUsuario
            tabControl.HideTabPage(tabDetalle)
        ElseIf GloCortexDia Then
            lblUsuario.Visible = False
            txtUsuario.Visible = False
            txtUsuario.Texto = ""
            Me.tabControl.ShowTabPage(tabDetalle)
        End If
        ' The message depends on whether inventory is adjusted at the cut or already adjusted on
        ' every sale. When inventory is not adjusted at all, the label is hidden.
        If gloAfectarInventario And Not GloCadaVenta Then
            lblMensajeInventario.Text = "El inventario se afectará al momento de realizar el Corte"
        ElseIf gloAfectarInventario And GloCadaVenta Then
            lblMensajeInventario.Text = "El inventario ya fue afectado en cada venta"
        ElseIf Not gloAfectarInventario Then
            lblMensajeInventario.Visible = False
        End If
        If GloCorteZTodas Then
            lblTodas.Visible = True
            lblCaja.Visible = False
            txtCaja.Visible = False
        Else
            lblCaja.Visible = True
            txtCaja.Visible = True
            txtCaja.Text = GlobalCaja
        End If
        ' This runs after both branches. When the cut covers all tills the hidden till box is left
        ' empty, so the payment queries do not filter by till.
        If GloCorteZTodas Then txtCaja.Text = "" Else txtCaja.Text = GlobalCaja
        ' The TODAS setting overrides the checkbox values copied from the globals above.
        vTodas = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "TODAS", False)
        If vTodas Then
            chkActivos.Checked = True
            chkPagados.Checked = True
        End If
        Dim vcscorteciego As Boolean
        vcscorteciego = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "CORTECIEGO", False)
        ' In blind-cut mode the refresh button is disabled, so the report cannot be built from it,
        ' and btnRetFinal is shown instead.
        If vcscorteciego Then
            btnRetFinal.Visible = True
            btnRetFinal.Enabled = True
            btnRefresh.Enabled = False

        End If
    End Sub

 
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        ' Closing discards the report lines, since they live only in the list box.
        Me.Close()
       
    End Sub
End Class
