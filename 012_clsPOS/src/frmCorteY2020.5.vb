' Builds the text of a "Corte Y" cash-register shift report and its e-mail data for one cut,
' chosen by the form field IDCorte; a value above zero reprints a stored cut. CorteY queries the
' sales-header table named by TablaCabezas, INGRESOS_EGRESOS payments and cash movements, and
' FORMAS_PAGO in a fixed order. It sends each printable line to Añade and copies most sections
' into the mailMovsCajas array through a running index. Form-level totals such as DineroEfectivo,
' TotalPedidos, AbonosPedidos and the FPago array are reset at the start and filled as sections
' are built. The blind-cut comparison, the payment-form totals and the closing orders check then
' read them. One SQL connection opened at the start serves every query and is closed at the end.
Imports clsPOS.clsCrearTablas
Imports System.Math
Imports clsPOS.clsCalculos
Imports clsPOS.clsMensaje
Imports clsPOS.ModCorreo
Imports clsPOS.ModServicios
Imports clsPOS.modPrincipal
Imports clsPOS.modPOS
Imports clsPOS.ModFacturar
Imports clsPOS.clsLotes
Imports clsPOS.clsI_E
Imports System.Net.Mail

Partial Public Class frmCorteY2020
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sections come in this order: header and folio range, total sales, cash float, cash sales
    ''' with their payment forms, orders with their payments, credit sales, credit payments by form
    ''' and by client, cash movements with subtotals, final withdrawal, blind-cut difference,
    ''' optional per-line detail, totals per payment form, cancelled tickets and returns. Each
    ''' mailMovsCajas entry is added by growing the array to index MovCajas and then incrementing
    ''' it, so MovCajas counts the entries written in this run.
    ''' </summary>
    Private Sub CorteY()
        ' Both totals feed the order-payment check near the end, so they start from zero on every
        ' run, reprints included.
        TotalPedidos = 0
        AbonosPedidos = 0
        Dim row As DataRow
        Dim dTable As New DataTable
        Dim dTable2 As DataTable
        ' The wait cursor set here is restored at the NoDev label once the report text is
        ' complete.
        Me.Cursor = Cursors.WaitCursor
        ' Kept with the other mail-prefixed fields that this method fills alongside the printed
        ' lines.
        mailUsuario = Me.txtUsuario.Texto
        Dim conx As New clsConexiones.clsConexiones
        Dim dbcon As New SqlClient.SqlConnection
        ' Every query below reuses this one connection through conx.LeerSQL; it is closed and
        ' disposed only at the end of the method.
        conx.Conexion(dbcon)
        ' A positive IDCorte selects a stored cut; the same test later adds the REIMPRESION
        ' heading, and IDCorte = 0 is what enables the order-payment check.
        If IDCorte > 0 Then
            SoloVer = True
        End If
        Dim strSQL As String
        Dim DiferenciaSimple As Double
        ' If no CORTEZ row matches, or its INICIO is NULL, HInicio and HFinal stay as empty
        ' strings; only INICIO is tested, and FIN is copied together with it.
        strSQL = "SELECT INICIO, FIN FROM CORTEZ WHERE ID=" & IDCorte
        dTable = conx.LeerSQL(strSQL, dbcon)
        HInicio = ""
        HFinal = ""
        If dTable.Rows.Count > 0 Then
            If dTable.Rows(0)(0) IsNot DBNull.Value Then
                HInicio = dTable.Rows(0)(0)
                HFinal = dTable.Rows(0)(1)
            Else
                HInicio = ""
                HFinal = ""
            End If
        End If
        '###########################################
        '###########################################
        '############ RECUPERA FOLIOS
        strSQL = "SELECT MIN(FOLIO), MAX(FOLIO) FROM " & TablaCabezas & " " & Condicion(IDCorte, False) & " AND TIPO <>'DEVPOS'"
        ' MIN and MAX over no matching rows still return one row whose values are NULL, which is
        ' how a cut with no tickets is recognised; headers of type DEVPOS are left out of the
        ' range.
        dTable = conx.LeerSQL(strSQL, dbcon)
        If dTable.Rows(0)(0) Is DBNull.Value Then
            Me.Cursor = Cursors.Default
            TotalVentas = 0
            dbcon.Close()
            btnImprimir.Enabled = False
        End If
        '############ RECUPERA FOLIOS
        dTable2 = New DataTable
        ' Income-type payment forms (TIPO='I') go into dTable2 so that dTable still holds the
        ' folio row used further down.
        dTable2 = conx.LeerSQL("SELECT CLAVE, DESCRIPCION, TIPO FROM FORMAS_PAGO WHERE TIPO='I'", dbcon)

        Dim FP As Integer = 0
        For Each row In dTable2.Rows
            ' FPago grows one slot per payment form, so three income forms give indexes 0 to 2;
            ' each slot's amount is set to 0 because ReDim Preserve keeps values from an earlier
            ' run.
            ReDim Preserve FPago(FP)
            FPago(FP).Concepto = row("CLAVE")
            FPago(FP).Monto = 0
            FPago(FP).Descripcion = row("DESCRIPCION")
            FP += 1
        Next
        btnImprimir.Enabled = True
        lstImprimir.Items.Clear()
        TotalVentas = 0
        'Parámetros nuevo para impresoras térmicas
        Dim Cont As Integer = 0, NumFilas As Integer
        Dim strLinea As String, strTXT As String
        ' Ticket lines are built on a 40-space buffer filled by Inserta at fixed columns, which
        ' keeps amounts of different widths lined up.
        strLinea = Space(40)
        ' Headings pass True, an empty label and 0 to Añade, while detail lines below pass False
        ' with a description and amount, so labelled amounts travel with the text.
        Añade("CORTE Y", clsTermica40.eTipo.Extra, True, "", 0)
        If IDCorte > 0 Then
            Añade("REIMPRESION", clsTermica40.eTipo.Grande, True, "", 0)
        End If
        strTXT = gloEMPRESA
        Añade(strTXT, clsTermica40.eTipo.Extra, True, "", 0)
        strTXT = gloCALLE & " " & gloNO_EXT & " " & gloNO_INT
        Añade(strTXT, clsTermica40.eTipo.Normal, True, "", 0)
        strTXT = "COL: " & gloCOLONIA & ", CP: " & gloCP
        Añade(strTXT, clsTermica40.eTipo.Normal, True, "", 0)
        strTXT = gloLOCALIDAD & ", " & gloESTADO
        Añade(strTXT, clsTermica40.eTipo.Normal, True, "", 0)
        strTXT = "FECHA CORTE: " & Format(txtFecha.Fecha, "dd/MMM/yy")
        Añade(strTXT, clsTermica40.eTipo.Normal, True, "", 0)
        strTXT = "FECHA IMPRESION: " & Date.Now.ToString("dd/MMM/yy  HH:mm")
        Añade(strTXT, clsTermica40.eTipo.Normal, True, "", 0)
        strTXT = "CAJA NUM: " & txtCaja.Text
        If txtUsuario.Visible = True Then
            strTXT += " - USUARIO: " & txtUsuario.Texto
        End If
        Añade(strTXT, clsTermica40.eTipo.Normal, True, "", 0)
        Dim Diferencia As Double = 0
        Dim FinalIngreso As Double = 0
        DineroEfectivo = 0

        Añade("======================================", clsTermica40.eTipo.Normal, True, "", 0)

        ' dTable still holds the MIN/MAX folio row, because the payment forms were read into
        ' dTable2; the range is printed, kept in mailFolios and stored in FolioIni and FolioFin.
        If dTable.Rows(0)(0) IsNot DBNull.Value Then
            mailFolios = dTable.Rows(0)(0) & " AL " & dTable.Rows(0)(1)
            Añade("FOLIOS: " & dTable.Rows(0)(0) & " AL " & dTable.Rows(0)(1), clsTermica40.eTipo.Mediana, True, "", 0)

            FolioIni = dTable.Rows(0)(0)
            FolioFin = dTable.Rows(0)(1)

        End If
        Dim dTable5 As New DataTable
        ' Unlike the folio query, this sum has no DEVPOS filter, so it totals every header that
        ' Condicion matches for the cut.
        strSQL = "SELECT SUM(TOTAL) FROM " & TablaCabezas & " " & Condicion(IDCorte, False)
        dTable5 = conx.LeerSQL(strSQL, dbcon)
        Dim TotalVenta2 As Double = 0
        If dTable5.Rows(0)(0) IsNot DBNull.Value Then
            TotalVenta2 = dTable5.Rows(0)(0)
            ' Caracteres holds the line width as text; at "30" shorter labels are used so label
            ' and amount fit a narrow ticket.
            If Caracteres <> "30" Then
                Añade("VENTAS TOTALES: " & Format(TotalVenta2, "#,##0.00"), clsTermica40.eTipo.Grande, True, "", 0)
            Else
                Añade("VENTA: " & Format(TotalVenta2, "#,##0.00"), clsTermica40.eTipo.Grande, True, "", 0)
            End If

        End If

        Añade("======================================", clsTermica40.eTipo.Normal, True, "", 0)

        mailTotalVentas = TotalVenta2
        DineroVentas = 0
        Dim MovCajas As Integer = 0
        ' The cash float is the sum of FONDO movements in the cut; it counts as cash both through
        ' Mete under EFECT and in DineroEfectivo, so the blind-cut figure starts from it.
        strSQL = "SELECT SUM(IMPORTE) FROM INGRESOS_EGRESOS " & CondicionIngreso(IDCorte, "*") & " AND CONCEPTO='FONDO'"
        dTable = conx.LeerSQL(strSQL, dbcon)
        If dTable.Rows(0)(0) IsNot DBNull.Value Then
            FondoCaja = dTable.Rows(0)(0)
            If Caracteres <> "30" Then
                Añade("FONDO DE CAJA: " & Formato(dTable.Rows(0)(0)), clsTermica40.eTipo.NormalNegrita, False, "FONDO DE CAJA", dTable.Rows(0)(0))
            Else
                Añade("FONDO: " & Formato(dTable.Rows(0)(0)), clsTermica40.eTipo.NormalNegrita, False, "FONDO DE CAJA", dTable.Rows(0)(0))
            End If
            Mete("EFECT", dTable.Rows(0)(0))

            Añade("--------------------------------------", clsTermica40.eTipo.Extra, True, "", 0)
            DineroEfectivo += dTable.Rows(0)(0)
        Else
            Añade("--------------------------------------", clsTermica40.eTipo.Extra, True, "", 0)
        End If
        Añade("", clsTermica40.eTipo.Extra, True, "", 0)
        '######################################################################################################################################################
        '######################################################################################################################################################
        'BUSCA VENTAS DE CONTADO
        Dim Preconta As Boolean = False
        Dim SuMa As Boolean = False
        ' Counter sales are headers with FORMA_PAGO CONT or EFECT; TotalVentas is overwritten by
        ' each later section, so at the end it holds the credit-sales figure or 0.
        strSQL = "SELECT SUM(TOTAL) FROM " & TablaCabezas & " " & Condicion(IDCorte, False) & " AND FORMA_PAGO IN ('CONT','EFECT')"
        dTable = conx.LeerSQL(strSQL, dbcon)
        If dTable.Rows(0)(0) Is DBNull.Value Then
            Añade("NO EXISTEN VENTAS CONTADO", clsTermica40.eTipo.Grande, True, "", 0)
            TotalVentas = 0
        Else
            'para las líneas de 30 caracteres
            If Caracteres <> "30" Then
                Añade("VENTAS CONTADO: " & Formato(dTable.Rows(0)(0)), clsTermica40.eTipo.Grande, True, "", 0)
            Else
                Añade("CONTADO: " & Formato(dTable.Rows(0)(0)), clsTermica40.eTipo.Grande, True, "", 0)
            End If
            TotalVentas = dTable.Rows(0)(0)
            Preconta = True

            ' A Titulo entry marks a section heading in mailMovsCajas; the detail entries that
            ' follow do not set it.
            ReDim Preserve mailMovsCajas(MovCajas)
            mailMovsCajas(MovCajas).Titulo = True
            mailMovsCajas(MovCajas).Observaciones = "VENTAS CONTADO"
            mailMovsCajas(MovCajas).Monto = TotalVentas
            MovCajas += 1
        End If
        Dim LimitarAñadir As Boolean = False
        If Preconta Then
            If Caracteres <> "30" Then
                Añade("FORMAS DE PAGO VENTAS CONTADO", clsTermica40.eTipo.NormalNegrita, True, "", 0)
            Else
                Añade("FORMAS DE PAGO", clsTermica40.eTipo.NormalNegrita, True, "", 0)
            End If
            ' Payments are joined to their sale header and payment form, summed per concept and
            ' kept only for headers with FORMA_PAGO CONT. For example, two EFECT payments of
            ' 700.00 and 500.00 become one EFECT line of 1,200.00.
            strSQL = "SELECT " &
                "       dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO, dbo.FORMAS_PAGO.DESCRIPCION " &
                " FROM dbo.CABEZAS INNER JOIN" &
                " dbo.INGRESOS_EGRESOS ON dbo.CABEZAS.ID = dbo.INGRESOS_EGRESOS.IDVENTA INNER JOIN" &
                " dbo.FORMAS_PAGO ON dbo.INGRESOS_EGRESOS.CONCEPTO = dbo.FORMAS_PAGO.CLAVE " &
                CondicionIngreso(IDCorte, "*") & " AND FORMAS_PAGO.TIPO='I' GROUP BY dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.CABEZAS.FORMA_PAGO, dbo.FORMAS_PAGO.DESCRIPCION HAVING" &
                "  (dbo.CABEZAS.FORMA_PAGO = N'CONT')"
            dTable = conx.LeerSQL(strSQL, dbcon)

            LimitarAñadir = False
            For Each row In dTable.Rows
                ReDim Preserve mailMovsCajas(MovCajas)
                mailMovsCajas(MovCajas).Observaciones = row("DESCRIPCION")
                mailMovsCajas(MovCajas).Monto = row("MONTO")
                MovCajas += 1
                strLinea = Space(40)
                ' Layout: concept key from column 3, amount right-aligned to column 19,
                ' description from column 20.
                strLinea = Inserta(strLinea, row("CONCEPTO"), 3, Alineacion.Izquierda)
                strTXT = Format(row("MONTO"), "#,##0.00")
                strLinea = Inserta(strLinea, strTXT, 19, Alineacion.Derecha)
                strLinea = Inserta(strLinea, row("DESCRIPCION"), 20, Alineacion.Izquierda)
                Añade(strLinea, clsTermica40.eTipo.Normal, False, row("DESCRIPCION"), row("MONTO"))
                FinalIngreso += row("MONTO")
                ' row(0) and row(1) are the CONCEPTO and MONTO columns, in the order of the SELECT
                ' above.
                Mete(row(0), row(1))
                LimitarAñadir = True
                ' Only EFECT payments add to DineroEfectivo, the figure used by the blind-cut
                ' comparison.
                If row("CONCEPTO") = "EFECT" Then
                    DineroEfectivo += row("MONTO")
                End If
            Next
        End If

        ' LimitarAñadir records whether the section printed detail lines, so the blank spacer is
        ' added only after a non-empty section and then reset for the next one.
        If LimitarAñadir Then
            Añade("", clsTermica40.eTipo.Extra, True, "", 0)
        End If
        LimitarAñadir = False
        '######################################################################################################################################################
        '######################################################################################################################################################
        'AHORA CON VENTAS A PEDIDOS
        Dim Pedido As Boolean = False
        ' Order sales (FORMA_PAGO PED) set TotalPedidos, the figure their payments are compared
        ' with at the end.
        strSQL = "SELECT SUM(TOTAL) FROM " & TablaCabezas & " " & Condicion(IDCorte, False) & " AND FORMA_PAGO='PED'"
        dTable = conx.LeerSQL(strSQL, dbcon)
        If dTable.Rows(0)(0) Is DBNull.Value Then
            TotalVentas = 0
        Else
            Añade("VENTAS PEDIDOS: " & Format(dTable.Rows(0)(0), "#,##0.00"), clsTermica40.eTipo.Grande, True, "", 0)
            TotalVentas = dTable.Rows(0)(0)
            Pedido = True
            TotalPedidos = dTable.Rows(0)(0)
            ReDim Preserve mailMovsCajas(MovCajas)
            mailMovsCajas(MovCajas).Titulo = True
            mailMovsCajas(MovCajas).Observaciones = "VENTAS PEDIDOS"
            mailMovsCajas(MovCajas).Monto = TotalVentas
            MovCajas += 1
        End If
        If Pedido Then
            ' Order payments are filtered by CondicionPagoPedidos instead of CondicionIngreso, and
            ' rows with concept PEDIDO are left out, so they never reach AbonosPedidos.
            strSQL = "SELECT " &
                "       dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO, dbo.FORMAS_PAGO.DESCRIPCION " &
                " FROM dbo.CABEZAS INNER JOIN" &
                " dbo.INGRESOS_EGRESOS ON dbo.CABEZAS.ID = dbo.INGRESOS_EGRESOS.IDVENTA INNER JOIN" &
                " dbo.FORMAS_PAGO ON dbo.INGRESOS_EGRESOS.CONCEPTO = dbo.FORMAS_PAGO.CLAVE " &
                CondicionPagoPedidos(IDCorte, "*") & " AND FORMAS_PAGO.TIPO='I' " &
                " AND INGRESOS_EGRESOS.CONCEPTO<>'PEDIDO'" &
                " GROUP BY dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.CABEZAS.FORMA_PAGO, dbo.FORMAS_PAGO.DESCRIPCION" &
                " HAVING  (dbo.CABEZAS.FORMA_PAGO = N'PED')"

            dTable = conx.LeerSQL(strSQL, dbcon)
            If dTable.Rows.Count > 0 Then

                Añade("FORMAS PAGOS PEDIDOS", clsTermica40.eTipo.NormalNegrita, True, "", 0)
                For Each row In dTable.Rows
                    ReDim Preserve mailMovsCajas(MovCajas)
                    mailMovsCajas(MovCajas).Observaciones = row("DESCRIPCION")
                    mailMovsCajas(MovCajas).Monto = row("MONTO")
                    MovCajas += 1
                    ' Here the concept starts at column 1, two columns left of the cash-sales
                    ' lines; the amount and description columns stay at 19 and 20.
                    strLinea = Space(40)
                    'UNA ADELANTE DE LA LLAVE
                    strLinea = Inserta(strLinea, row("CONCEPTO"), 1, Alineacion.Izquierda)
                    strTXT = Format(row("MONTO"), "#,##0.00")
                    strLinea = Inserta(strLinea, strTXT, 19, Alineacion.Derecha)
                    strLinea = Inserta(strLinea, row("DESCRIPCION"), 20, Alineacion.Izquierda)
                    Añade(strLinea, clsTermica40.eTipo.Normal, False, row("DESCRIPCION"), row("MONTO"))
                    FinalIngreso += row("MONTO")
                    Mete(row(0), row(1))
                    ' Each grouped payment adds to AbonosPedidos. With orders of 1,000.00 paid
                    ' 600.00 in EFECT and 400.00 in another form, the sum reaches 1,000.00 and the
                    ' check at the end shows no message.
                    AbonosPedidos += row("MONTO")
                    If row("CONCEPTO") = "EFECT" Then
                        DineroEfectivo += row("MONTO")
                    End If
                    LimitarAñadir = True
                    SuMa = True
                Next
            End If
        End If

        'Uso de crédito 7 OCT 2016
        'Requiere ver los abonos de la fecha
        If LimitarAñadir Then
            Añade("", clsTermica40.eTipo.Extra, True, "", 0)
        End If
        LimitarAñadir = False
        '######################################################################################################################################################
        '######################################################################################################################################################
        'AHORA LAS VENTAS A CREDITO
        Dim Credito As Boolean = False
        ' Credit sales print their total and then one line per credit ticket.
        strSQL = "SELECT SUM(TOTAL) FROM " & TablaCabezas & " " & Condicion(IDCorte, False) & " AND FORMA_PAGO='CRED'"
        dTable = conx.LeerSQL(strSQL, dbcon)
        If dTable.Rows(0)(0) Is DBNull.Value Then
            TotalVentas = 0
        Else
            'para las líneas de 30 caracteres
            If Caracteres <> "30" Then
                Añade("VENTAS A CREDITO: " & Format(dTable.Rows(0)(0), "#,##0.00"), clsTermica40.eTipo.Grande, True, "", 0)
            Else
                Añade("VENTA CREDITO: " & Format(dTable.Rows(0)(0), "#,##0.00"), clsTermica40.eTipo.Grande, True, "", 0)
            End If
            TotalVentas = dTable.Rows(0)(0)
            ReDim Preserve mailMovsCajas(MovCajas)
            mailMovsCajas(MovCajas).Titulo = True
            mailMovsCajas(MovCajas).Observaciones = "VENTAS A CREDITO"
            mailMovsCajas(MovCajas).Monto = TotalVentas
            MovCajas += 1
            ' Each credit ticket is joined to CLIENTES, so a ticket whose client key has no
            ' CLIENTES row does not appear in this list, even though its total is in the sum
            ' above.
            strSQL = "SELECT " &
                     " dbo.CABEZAS.FECHA, dbo.CABEZAS.FOLIO, dbo.CABEZAS.STATUS, dbo.CABEZAS.FORMA_PAGO, dbo.CLIENTES.NOMBRE, dbo.CABEZAS.TOTAL " &
                     " FROM  dbo.CABEZAS INNER JOIN" &
                     " dbo.CLIENTES ON dbo.CABEZAS.CLIENTE = dbo.CLIENTES.CLAVE " &
                     Condicion(IDCorte, False) & " AND " & "dbo.CABEZAS.FORMA_PAGO = 'CRED'"
            dTable = conx.LeerSQL(strSQL, dbcon)
            For Each row In dTable.Rows
                Dim Nombre As String = row("NOMBRE")

                ' The client name is cut to 30 characters and the amount right-aligned to column
                ' 39, the last useful column of the 40-character line.
                Nombre = Mid(Nombre, 1, 30)
                strLinea = Space(40)
                strLinea = Inserta(strLinea, Nombre, 1, Alineacion.Izquierda)
                strTXT = Format(row("TOTAL"), "#,##0.00")
                strLinea = Inserta(strLinea, strTXT, 39, Alineacion.Derecha)
                Añade(strLinea, clsTermica40.eTipo.Normal, False, Nombre, row("TOTAL"))


                ReDim Preserve mailMovsCajas(MovCajas)
                mailMovsCajas(MovCajas).Titulo = False
                mailMovsCajas(MovCajas).Observaciones = row("NOMBRE")
                mailMovsCajas(MovCajas).Monto = row("TOTAL")
                MovCajas += 1

            Next
        End If
        'Recorre abonos de la fecha y ya los pone con otro título
        '######################################################################################################################################################
        '######################################################################################################################################################
        'Pone la descripción de los ingresos
        strSQL = "SELECT " &
                       "       dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO, dbo.FORMAS_PAGO.DESCRIPCION " &
                       " FROM dbo.CABEZAS INNER JOIN" &
                       " dbo.INGRESOS_EGRESOS ON dbo.CABEZAS.ID = dbo.INGRESOS_EGRESOS.IDVENTA INNER JOIN" &
                       " dbo.FORMAS_PAGO ON dbo.INGRESOS_EGRESOS.CONCEPTO = dbo.FORMAS_PAGO.CLAVE " &
                       CondicionIngreso(IDCorte, "*") & " AND FORMAS_PAGO.TIPO='I' " &
                       " AND INGRESOS_EGRESOS.CONCEPTO NOT IN ('CREDITO','PEDIDO')" &
                       " GROUP BY dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.CABEZAS.FORMA_PAGO, dbo.FORMAS_PAGO.DESCRIPCION" &
                       " HAVING  (dbo.CABEZAS.FORMA_PAGO = N'CRED')"
        ' Payments received against credit sales, other than the CREDITO and PEDIDO concepts, are
        ' summed per payment form.
        dTable = conx.LeerSQL(strSQL, dbcon)

        ' The rows are walked twice: first to total them for the heading, then to print and record
        ' each form under it.
        If dTable.Rows.Count > 0 Then
            Dim SumaAbonosCredito As Double = 0
            For Each row In dTable.Rows
                SumaAbonosCredito += row("MONTO")
            Next
            'Imprime los ingresos al ticket
            Añade("ABONOS A CREDITO: " & Format(SumaAbonosCredito, "#,##0.00"), clsTermica40.eTipo.NormalNegrita, True, "", 0)
            Credito = True
            ReDim Preserve mailMovsCajas(MovCajas)
            mailMovsCajas(MovCajas).Titulo = True
            mailMovsCajas(MovCajas).Observaciones = "ABONOS A CREDITO"
            mailMovsCajas(MovCajas).Monto = SumaAbonosCredito
            MovCajas += 1
            For Each row In dTable.Rows
                ' HayAbonos is set only when at least one credit-payment row exists; nothing in
                ' this method clears it.
                HayAbonos = True

                'UNA ADELANTE LLAVE (B)
                strLinea = Space(40)
                strLinea = Inserta(strLinea, row("CONCEPTO"), 1, Alineacion.Izquierda)
                strTXT = Format(row("MONTO"), "#,##0.00")
                strLinea = Inserta(strLinea, strTXT, 19, Alineacion.Derecha)
                strLinea = Inserta(strLinea, row("DESCRIPCION"), 20, Alineacion.Izquierda)
                Añade(strLinea, clsTermica40.eTipo.Normal, False, row("DESCRIPCION"), row("MONTO"))
                FinalIngreso += row("MONTO")

                If row("CONCEPTO") = "EFECT" Then
                    DineroEfectivo += row("MONTO")
                End If
                '17/agos/2015 Insertado, porque no compraba bien las formas de pago
                Mete(row(0), row(1))
                LimitarAñadir = True
                ReDim Preserve mailMovsCajas(MovCajas)
                mailMovsCajas(MovCajas).Observaciones = row("DESCRIPCION")
                mailMovsCajas(MovCajas).Monto = row("MONTO")
                MovCajas += 1
            Next
        End If

        If LimitarAñadir Then
            Añade("", clsTermica40.eTipo.Extra, True, "", 0)
        End If
        LimitarAñadir = False
        '######################################################################################################################################################
        '######################################################################################################################################################
        If Credito Then

            strSQL = "SELECT INGRESOS_EGRESOS.IMPORTE, INGRESOS_EGRESOS.IDVENTA, " & TablaCabezas & ".CLIENTE " &
                " FROM dbo.INGRESOS_EGRESOS INNER JOIN " &
                " dbo." & TablaCabezas & " ON dbo.INGRESOS_EGRESOS.IDVENTA = dbo." & TablaCabezas & ".ID " & Condicion(IDCorte, False) &
                " AND INGRESOS_EGRESOS.REFERENCIA='ABONO'"
            ' The same credit payments are grouped by client instead of by payment form, so the
            ' heading's sum equals the total of the per-client lines below.
            strSQL = "SELECT" &
                     " SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS IMPORTE, " & TablaCabezas & ".CLIENTE " &
                     " FROM            dbo.CABEZAS INNER JOIN" &
                     " dbo.INGRESOS_EGRESOS ON dbo.CABEZAS.ID = dbo.INGRESOS_EGRESOS.IDVENTA INNER JOIN" &
                     " dbo.FORMAS_PAGO ON dbo.INGRESOS_EGRESOS.CONCEPTO = dbo.FORMAS_PAGO.CLAVE " &
                     CondicionIngreso(IDCorte, "*") & " AND FORMAS_PAGO.TIPO='I' " &
                     " AND INGRESOS_EGRESOS.CONCEPTO NOT IN ('CREDITO','PEDIDO') " &
                     " AND  (dbo.CABEZAS.FORMA_PAGO = N'CRED') " &
                     " GROUP BY dbo.CABEZAS.CLIENTE"
            dTable = conx.LeerSQL(strSQL, dbcon)
            Dim SumaAbonos As Double = 0
            For Each row In dTable.Rows
                SumaAbonos += row("IMPORTE")
            Next
            Añade("RELACION DE ABONOS: " & Format(SumaAbonos, "#,##0.00"), clsTermica40.eTipo.NormalNegrita, True, "", 0)
            ReDim Preserve mailMovsCajas(MovCajas)
            mailMovsCajas(MovCajas).Titulo = True
            mailMovsCajas(MovCajas).Observaciones = "RELACION DE ABONOS"
            mailMovsCajas(MovCajas).Monto = SumaAbonos
            MovCajas += 1
            For Each row In dTable.Rows
                Dim nomCte As String

                dTable2 = New DataTable
                ' The client key is looked up for its name, with single quotes doubled inside the
                ' literal; with no CLIENTES row the line shows CLIENTE ELIMINADO: followed by the
                ' key.
                dTable2 = conx.LeerSQL("SELECT NOMBRE FROM CLIENTES WHERE CLAVE='" & Replace(row("CLIENTE") & "", "'", "''") & "'", dbcon)
                If dTable2.Rows.Count = 0 Then
                    nomCte = "CLIENTE ELIMINADO:" & row("CLIENTE")
                Else
                    nomCte = dTable2.Rows(0)("NOMBRE")
                End If
                ' Names are cut to 25 characters here, shorter than the 30 used for credit
                ' tickets.
                nomCte = Mid(nomCte, 1, 25)
                strLinea = Space(40)
                strLinea = Inserta(strLinea, nomCte, 1, Alineacion.Izquierda)
                strTXT = Format(row("IMPORTE"), "#,##0.00")
                strLinea = Inserta(strLinea, strTXT, 39, Alineacion.Derecha)
                Añade(strLinea, clsTermica40.eTipo.Normal, False, nomCte, row("IMPORTE"))

                ReDim Preserve mailMovsCajas(MovCajas)
                mailMovsCajas(MovCajas).Titulo = False
                mailMovsCajas(MovCajas).Observaciones = nomCte
                mailMovsCajas(MovCajas).Monto = row("IMPORTE")
                MovCajas += 1
                LimitarAñadir = True
                SuMa = True
            Next

        End If

        If LimitarAñadir Then
            Añade("", clsTermica40.eTipo.Extra, True, "", 0)
        End If
        LimitarAñadir = False
        '######################################################################################################################################################
        '######################################################################################################################################################
        strSQL = "SELECT " &
                   "    dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.INGRESOS_EGRESOS.IMPORTE AS MONTO, dbo.INGRESOS_EGRESOS.OBSERVACIONES " &
                   " FROM dbo.INGRESOS_EGRESOS " & CondicionIngreso(IDCorte, "*") & " AND CONCEPTO NOT IN('EFECT','FONDO') AND REFERENCIA='' ORDER BY CONCEPTO, ID"
        ' Cash movements not tied to a sale (empty REFERENCIA), other than EFECT and FONDO, are
        ' ordered by CONCEPTO and ID so equal concepts sit together for the subtotals below.
        dTable = conx.LeerSQL(strSQL, dbcon)

        If dTable.Rows.Count > 0 Then
            Añade("MOVIMIENTOS DE CAJA", clsTermica40.eTipo.Mediana, True, "", 0)
            ReDim Preserve mailMovsCajas(MovCajas)
            mailMovsCajas(MovCajas).Titulo = True
            mailMovsCajas(MovCajas).Observaciones = "MOVIMIENTOS DE CAJA"
            MovCajas += 1
        End If
        Dim SumaConcepto As Double = 0
        Dim ConceptoAnterior As String = ""
        ' Control break: the running sum restarts when CONCEPTO changes, and the finished subtotal
        ' prints before the first line of the new concept. With rows GASTO 30, RETIRO 100 and
        ' RETIRO 50, the ticket shows GASTO 30, SUMA GASTO 30, RETIRO 100 and RETIRO 50, then SUMA
        ' RETIRO 150 from the block after the loop.
        For Each row In dTable.Rows
            ' Each movement amount, with its stored sign, is added to DineroEfectivo and passed to
            ' Mete as EFECT whatever its concept.
            DineroEfectivo += row(1)
            If ConceptoAnterior = "" Then
                ConceptoAnterior = row("CONCEPTO")
                SumaConcepto = row("MONTO")
            Else
                If ConceptoAnterior = row("CONCEPTO") Then
                    SumaConcepto += row("MONTO")
                Else
                    strLinea = Space(40)
                    ' A subtotal line has ####### marks at columns 1 and 26, with the sum
                    ' right-aligned to 19 between them; in the mail array it becomes a Total entry
                    ' named TOTAL plus the concept.
                    strLinea = Inserta(strLinea, "#######", 1, Alineacion.Izquierda)
                    strLinea = Inserta(strLinea, "#######", 26, Alineacion.Izquierda)
                    strTXT = Format(SumaConcepto, "#,##0.00")
                    strLinea = Inserta(strLinea, strTXT, 19, Alineacion.Derecha)
                    Añade(strLinea, clsTermica40.eTipo.NormalNegrita, False, "SUMA " & ConceptoAnterior, SumaConcepto)

                    ReDim Preserve mailMovsCajas(MovCajas)
                    mailMovsCajas(MovCajas).Total = True
                    mailMovsCajas(MovCajas).Observaciones = "TOTAL " & ConceptoAnterior
                    mailMovsCajas(MovCajas).Monto = SumaConcepto
                    MovCajas += 1

                    ConceptoAnterior = row("CONCEPTO")
                    SumaConcepto = row("MONTO")
                End If

            End If
            strLinea = Space(40)
            strLinea = Inserta(strLinea, row("CONCEPTO"), 1, Alineacion.Izquierda)
            strTXT = Format(row("MONTO"), "#,##0.00")
            strLinea = Inserta(strLinea, strTXT, 19, Alineacion.Derecha)
            ' When OBSERVACIONES is NULL the description column stays blank.
            If row(2) IsNot DBNull.Value Then
                strLinea = Inserta(strLinea, row("OBSERVACIONES"), 20, Alineacion.Izquierda)
            End If
            Añade(strLinea, clsTermica40.eTipo.Normal, False, row("OBSERVACIONES"), row("MONTO"))
            Mete("EFECT", row(1))
            ReDim Preserve mailMovsCajas(MovCajas)
            mailMovsCajas(MovCajas).Observaciones = row("CONCEPTO") & "  " & row(2)
            mailMovsCajas(MovCajas).Monto = row("MONTO")
            MovCajas += 1

        Next
        ' The last concept never meets a key change inside the loop, so its subtotal is written
        ' here; ConceptoAnterior is empty only when there were no movements.
        If ConceptoAnterior <> "" Then
            strLinea = Space(40)
            strLinea = Inserta(strLinea, "#######", 1, Alineacion.Izquierda)
            strLinea = Inserta(strLinea, "#######", 26, Alineacion.Izquierda)
            strTXT = Format(SumaConcepto, "#,##0.00")
            strLinea = Inserta(strLinea, strTXT, 19, Alineacion.Derecha)
            Añade(strLinea, clsTermica40.eTipo.NormalNegrita, False, "SUMA " & ConceptoAnterior, SumaConcepto)

            ReDim Preserve mailMovsCajas(MovCajas)
            mailMovsCajas(MovCajas).Total = True
            mailMovsCajas(MovCajas).Observaciones = "TOTAL " & ConceptoAnterior
            mailMovsCajas(MovCajas).Monto = SumaConcepto
            MovCajas += 1
        End If
        '######################
        If HuboRetiroFinal Then
            ' The final-withdrawal section prints only when HuboRetiroFinal is set, and none of it
            ' is added to mailMovsCajas.
            Añade("", clsTermica40.eTipo.Extra, True, "", 0)
            Añade("### RETIRO FINAL ###", clsTermica40.eTipo.NormalNegrita, True, "", 0)
            strLinea = Space(40)
            ' The Mid statement overwrites characters in place, so the buffer stays 40 characters
            ' long with headings at columns 12, 18 and 24.
            Mid(strLinea, 12) = "NOM"
            Mid(strLinea, 18) = "BILL"
            Mid(strLinea, 24) = "MONTO"
            Añade(strLinea, clsTermica40.eTipo.NormalNegrita, True, strLinea, 0)
            Añade("---------------------", -1, False, "", 0)
            ' Only grid rows whose third column is above zero print; column 0 is right-aligned to
            ' 12, column 1 to 17 and the formatted amount to 30.
            For Cont = 0 To GridMontos.Rows.Count - 1
                If Val(GridMontos.Item(2, Cont).Value) > 0 Then
                    strLinea = Space(40)
                    strTXT = GridMontos.Item(0, Cont).Value
                    strLinea = Inserta(strLinea, strTXT, 12, Alineacion.Derecha)
                    strTXT = GridMontos.Item(1, Cont).Value
                    strLinea = Inserta(strLinea, strTXT, 17, Alineacion.Derecha)
                    strTXT = Format(GridMontos.Item(2, Cont).Value, "#,##0.00")
                    strLinea = Inserta(strLinea, strTXT, 30, Alineacion.Derecha)
                    Añade(strLinea, clsTermica40.eTipo.Normal, True, strLinea, 0)
                End If
            Next
            Añade("---------------------", -1, False, "", 0)
            strLinea = Space(40)
            ' The txtMorralla value follows the counted rows, aligned to the same column 30.
            Mid(strLinea, 12) = "MORRALLA"
            strTXT = Format(txtMorralla.Valor, "#,##0.00")
            strLinea = Inserta(strLinea, strTXT, 30, Alineacion.Derecha)
            Añade(strLinea, clsTermica40.eTipo.Normal, True, strLinea, 0)
        End If
        '######################
        'AHORA LA COMPARACIÓN
        If CorteCiego Then
            Añade("", clsTermica40.eTipo.Extra, True, "", 0)
            strLinea = Space(40)
            ' In a blind cut the sign of DineroEfectivo picks the label. 500.00 prints FALTANTE
            ' 500.00, while -20.00 prints SOBRANTE with the text -20.00 and passes 20.00 to Añade
            ' as its amount.
            If DineroEfectivo >= 0 Then
                strLinea = Inserta(strLinea, "FALTANTE", 1, Alineacion.Izquierda)
                strTXT = Format(DineroEfectivo, "#,##0.00")
                Añade("FALTANTE   " & strTXT, clsTermica40.eTipo.NormalNegrita, False, "FALTANTE", DineroEfectivo)
            Else
                strLinea = Inserta(strLinea, "SOBRANTE", 1, Alineacion.Izquierda)
                strTXT = Format(DineroEfectivo, "#,##0.00")
                Añade("SOBRANTE   " & strTXT, clsTermica40.eTipo.NormalNegrita, False, "SOBRANTE", Math.Abs(DineroEfectivo))
            End If
            Añade("", clsTermica40.eTipo.Extra, True, "", 0)
        End If
        ' Per-line detail from DetalleLineas is inserted only when chkTotalesLinea is checked,
        ' before the payment-form totals.
        If chkTotalesLinea.Checked Then
            Añade("", clsTermica40.eTipo.Extra, True, "", 0)
            DetalleLineas()
        End If
        Añade("--------------------------------------", clsTermica40.eTipo.Extra, True, "", 0)
        'Total de cada forma de pago que haya ingresado
        For FP = 0 To UBound(FPago)
            ' The block from Diferente to Salir runs only if at least one FPago amount is above
            ' zero; otherwise GoTo Salir skips the whole TOTALES EN CAJA section, heading
            ' included.
            If FPago(FP).Monto > 0 Then
                GoTo Diferente
            End If
        Next
        GoTo Salir
Diferente:
        Añade("TOTALES EN CAJA", clsTermica40.eTipo.Grande, True, "", 0)
        ReDim Preserve mailMovsCajas(MovCajas)
        mailMovsCajas(MovCajas).Titulo = True
        mailMovsCajas(MovCajas).Observaciones = "TOTALES EN CAJA"
        mailMovsCajas(MovCajas).Monto = 0
        MovCajas += 1
        For FP = 0 To UBound(FPago)
            If FPago(FP).Monto > 0 Then
                strLinea = Space(40)
                ' Only forms with a positive amount print, with the description from column 3 and
                ' the amount right-aligned to 35 in the Mediana style.
                strLinea = Inserta(strLinea, FPago(FP).Descripcion, 3, Alineacion.Izquierda)
                strTXT = Format(FPago(FP).Monto, "#,##0.00")
                strLinea = Inserta(strLinea, strTXT, 35, Alineacion.Derecha)

                Añade(strLinea, clsTermica40.eTipo.Mediana, False, FPago(FP).Descripcion, FPago(FP).Monto)
                ReDim Preserve mailMovsCajas(MovCajas)
                mailMovsCajas(MovCajas).Observaciones = FPago(FP).Descripcion
                mailMovsCajas(MovCajas).Monto = FPago(FP).Monto
                MovCajas += 1
            End If
        Next
        Añade("--------------------------------------", clsTermica40.eTipo.Extra, True, "", 0)
Salir:

        ' Condicion is called with True here for the cancelled-ticket list, while every other
        ' header query in this method passes False.
        strSQL = "SELECT        dbo.CABEZAS.FOLIO, dbo.CABEZAS.TOTAL, dbo.CABEZAS.FORMA_PAGO, dbo.CLIENTES.NOMBRE " &
            "FROM " & TablaCabezas & " INNER JOIN " &
            " dbo.CLIENTES ON dbo." & TablaCabezas & ".CLIENTE = dbo.CLIENTES.CLAVE " & Condicion(IDCorte, True)

        dTable = conx.LeerSQL(strSQL, dbcon)
        ' With no cancelled tickets, GoTo NoCan skips the heading and goes straight to the
        ' returns.
        If dTable.Rows.Count = 0 Then
            GoTo NoCan
        End If
        Añade("TICKETS CANCELADOS", clsTermica40.eTipo.Grande, True, "", 0)
        ReDim Preserve mailMovsCajas(MovCajas)

        mailMovsCajas(MovCajas).Titulo = True
        mailMovsCajas(MovCajas).Observaciones = "TICKETS CANCELADOS"
        ' The header amount is the sum of the cancelled tickets listed below.
        mailMovsCajas(MovCajas).Monto = CDbl(dTable.Compute("SUM(TOTAL)", ""))
        MovCajas += 1
        Dim NomCute As String
        For Each row In dTable.Rows

            ' The text is folio, payment form and the first 25 characters of the client name, then
            ' cut to 30 so the amount at column 39 does not overlap it.
            NomCute = row("Folio") & " - " & row("FORMA_PAGO") & " -" & Mid(row("NOMBRE"), 1, 25)
            NomCute = Mid(NomCute, 1, 30)
            strLinea = Space(40)
            strLinea = Inserta(strLinea, NomCute, 1, Alineacion.Izquierda)
            strTXT = Format(row("TOTAL"), "#,##0.00")

            strLinea = Inserta(strLinea, strTXT, 39, Alineacion.Derecha)
            Añade(strLinea, clsTermica40.eTipo.Normal, False, row("Folio") & " - " & row("FORMA_PAGO") & " -" & Mid(row("NOMBRE"), 1, 25), row("TOTAL"))

            ReDim Preserve mailMovsCajas(MovCajas)
            mailMovsCajas(MovCajas).Titulo = False
            mailMovsCajas(MovCajas).Observaciones = row("Folio") & " - " & row("FORMA_PAGO") & " -" & Mid(row("NOMBRE"), 1, 25)
            mailMovsCajas(MovCajas).Monto = row("TOTAL")
            MovCajas += 1

        Next

NoCan:
        '######################################################################################################################################################
        '######################################################################################################################################################
        'DEVOLUCIONES
        strSQL = "SELECT " &
                "   dbo.CABEZAS.FOLIO, " &
                "   dbo.CABEZAS.FORMA_PAGO, dbo.CLIENTES.NOMBRE, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.PARTIDAS.TOTAL " &
                " FROM dbo.CABEZAS INNER JOIN" &
                " dbo.CLIENTES ON dbo.CABEZAS.CLIENTE = dbo.CLIENTES.CLAVE INNER JOIN" &
                " dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA INNER JOIN " &
                " dbo.INVENTARIO ON dbo.PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO" &
                " WHERE  dbo.CABEZAS.TIPO = 'DEVPOS' " & CondicionDevoluciones(IDCorte, False)
        ' Returns are item rows of DEVPOS headers joined to PARTIDAS and INVENTARIO, so a return
        ' with three items gives three rows sharing one folio.
        dTable = conx.LeerSQL(strSQL, dbcon)
        If dTable.Rows.Count = 0 Then
            GoTo NoDev
        End If
        Añade("DEVOLUCIONES", clsTermica40.eTipo.Grande, True, "", 0)
        ReDim Preserve mailMovsCajas(MovCajas)
        mailMovsCajas(MovCajas).Titulo = True
        mailMovsCajas(MovCajas).Observaciones = "DEVOLUCIONES"
        ' As with the cancelled header, Monto here is the sum of the returned items listed below.
        mailMovsCajas(MovCajas).Monto = Math.Abs(CDbl(dTable.Compute("SUM(TOTAL)", "")))
        MovCajas += 1
        Dim NomCute2 As String
        For Each row In dTable.Rows

            ' Each item prints two ticket lines: the folio line with amount 0, then the item line
            ' with quantity and total as absolute values. One mailMovsCajas entry holds both lines
            ' through Concepto1, Concepto2 and Monto2, with Devolucion set.
            NomCute = row("Folio") & " - " & row("FORMA_PAGO") & " -" & Mid(row("NOMBRE"), 1, 25)
            ' The folio text is cut to 39 characters because no amount is printed on this line.
            NomCute = Mid(NomCute, 1, 39)
            strLinea = Space(40)
            strLinea = Inserta(strLinea, NomCute, 1, Alineacion.Izquierda)
            Añade(strLinea, clsTermica40.eTipo.Normal, False, "F:" & row("Folio") & " - " & row("FORMA_PAGO") & " -" & Mid(row("NOMBRE"), 1, 25), 0)

            ReDim Preserve mailMovsCajas(MovCajas)

            mailMovsCajas(MovCajas).Titulo = False
            mailMovsCajas(MovCajas).Observaciones = ""
            mailMovsCajas(MovCajas).Concepto1 = "F:" & row("Folio") & " - " & row("FORMA_PAGO") & " -" & row("NOMBRE")
            mailMovsCajas(MovCajas).Monto2 = 0
            mailMovsCajas(MovCajas).Devolucion = True
            NomCute = Abs(row("CANTIDAD")) & " - " & row("DESCRIPCION")
            strLinea = Space(40)
            strLinea = Inserta(strLinea, NomCute, 1, Alineacion.Izquierda)
            strTXT = Format(row("TOTAL"), "#,##0.00")
            strLinea = Inserta(strLinea, strTXT, 39, Alineacion.Derecha)
            Añade(strLinea, clsTermica40.eTipo.Normal, False, Abs(row("CANTIDAD")) & " - " & row("DESCRIPCION"), Abs(row("TOTAL")))

            mailMovsCajas(MovCajas).Concepto2 = Abs(row("CANTIDAD")) & " - " & row("DESCRIPCION")
            mailMovsCajas(MovCajas).Monto2 = Abs(row("TOTAL"))
            MovCajas += 1

        Next

NoDev:
        Me.Cursor = Cursors.Default

        ' This check runs only for the cut in progress (IDCorte = 0). TotalPedidos is the sum of
        ' order tickets and AbonosPedidos the sum of their payment lines, compared rounded to
        ' cents; for example, 1,000.00 in orders against 600.00 paid shows the message. The method
        ' still finishes the report either way.
        If IDCorte = 0 And Math.Round(TotalPedidos, 2) <> Math.Round(AbonosPedidos, 2) Then
            Mensaje.Mensaje("No puedes realizar el corte, pendiente meter pago de pedidos.", "", True, False, True)
        End If

        Añade("", clsTermica40.eTipo.Extra, True, "", 0)
        ' The footer depends on CARACTERES read from Datos.ini in the application folder, with 40
        ' passed as the last argument; a value of 40 selects the longer footer.
        If ObtenerDatosIni(AppPath() & "\Datos.ini", "DATOS", "CARACTERES", 40) = 40 Then
            Añade("RenreRo, Administración y punto de venta", clsTermica40.eTipo.Pequeña, True, "", 0)
        Else
            Añade("RenreRo, punto de venta", clsTermica40.eTipo.Pequeña, True, "", 0)
        End If
        ' The connection opened at the start is closed and disposed here, after the last query.
        dbcon.Close()
        dbcon.Dispose()


    End Sub
End Class
