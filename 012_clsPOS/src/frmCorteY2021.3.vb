' Builds the CORTE Y ticket for a period, or rebuilds it when an existing cut is reprinted. CorteY
' runs a fixed sequence of SQL queries over one shared connection and turns each result into
' printed lines through Añade, plus matching entries in mailMovsCajas. The sections come in order:
' header and folio range, total sales, cash fund, cash sales with their payment forms, order sales
' and their payments, credit sales, credit payments, and cash movements. After those come the
' optional final withdrawal and blind-cut difference, the payment-form totals, canceled tickets
' and returns. Running state is shared across sections: ImporteTarjeta gathers the fund, EFECT
' payments and movement amounts; Mete receives concept and amount pairs; FPago is rebuilt at zero
' before any section runs. Only a new cut (IDCorte = 0) is blocked when order payments do not
' match order totals.
Imports System.Data.SqlClient


Partial Public Class frmCorteY2021
    Inherits Form


    ''' <summary>
    ''' Ind is the next free slot in mailMovsCajas. Every section grows the array with ReDim
    ''' Preserve to Ind and then increments Ind, so mail entries follow the same order as the
    ''' printed lines.
    ''' </summary>
    Private Sub CorteY()
        Dim St2 As String
        'Contadores de cuantas formas de pago existen
        Dim Cont As Integer
        Dim ResFin As Double
        ' Reset on each call because the order section adds to AbonosPedidos with += and the final
        ' check compares it with TotalPedidos. A value left over from an earlier call would skew
        ' that comparison.
        TotalPedidos = 0 : AbonosPedidos = 0
        Cursor = Cursors.WaitCursor
        mailUsuario = txtUsuario.Texto
        ' Conx.Conexion prepares Cnn, and every LeerSQL call below reuses it. It is closed on the
        ' early exit for an empty period, and again before the order-payment check.
        Dim Conx As New clsConexiones.clsConexiones, Cnn As New SqlConnection
        Dim Dt As New Data.DataTable, Dr1 As Data.DataRow, ImporteNeto As Double, TotalRetiros As Double
        Dim Sql As String
        Dim Msg As String, Nombre As String
        Dim DtClientes As Data.DataTable, Clave As String

        Dim ImporteTarjeta As Double, Dt1 As Data.DataTable, Dt2 As Data.DataTable
        Dim VentasCredito As Boolean, VentasContado As Boolean, VentasPedidos As Boolean, VentasEfectivo As Boolean


        Conx.Conexion(Cnn)

        ' A positive IDCorte means an existing cut is being shown again, which sets SoloVer and
        ' adds a REIMPRESION line to the ticket.
        If IDCorte > 0 Then
            SoloVer = True
        Else

        End If


        ' IDCorte is concatenated as a number, so a new cut looks up ID 0. When no row comes back,
        ' or INICIO is null, HInicio and HFinal stay empty.
        Sql = "SELECT INICIO, FIN FROM CORTEZ WHERE ID=" & IDCorte
        Dt = Conx.LeerSQL(Sql, Cnn)

        HInicio = ""
        HFinal = ""

        If Dt.Rows.Count > 0 Then
            If Dt(0).Item(0) IsNot System.DBNull.Value Then
                HInicio = Dt(0)(0)
                HFinal = Dt(0)(1)
            Else
                HInicio = ""
                HFinal = ""
            End If

        End If

        ' The folio range leaves out returns (TIPO DEVPOS). MIN over no matching rows still
        ' returns one row holding NULL, and that NULL is the test for an empty period just below.
        Sql = "SELECT MIN(FOLIO), MAX(FOLIO) FROM " & TablaCabezas & " " & Condicion(IDCorte, False) & " AND TIPO <>'DEVPOS'"
        Dt = Conx.LeerSQL(Sql, Cnn)

        ' On an empty period the method leaves before lstImprimir is cleared or any line is added.
        ' Printing is disabled and TotalVentas is set to 0.
        If Dt(0).Item(0) Is System.DBNull.Value Then
            Cursor = Cursors.Default : TotalVentas = 0 : Cnn.Close()
            btnImprimir.Enabled = False
            Exit Sub
        End If

        Dt1 = New Data.DataTable


        ' FPago is rebuilt with one zero-amount slot per income payment form (TIPO 'I'), growing
        ' by one element per row. The TOTALES EN CAJA loop later walks it up to UBound.
        Dt1 = Conx.LeerSQL("SELECT CLAVE, DESCRIPCION, TIPO FROM FORMAS_PAGO WHERE TIPO='I'", Cnn)
        Cont = 0
        For Each Dr1 In Dt1.Rows
            ReDim Preserve FPago(Cont)

            FPago(Cont).Concepto = Dr1.Item("CLAVE")
            FPago(Cont).Monto = 0
            FPago(Cont).Descripcion = Dr1.Item("DESCRIPCION")
            Cont += 1
        Next

        btnImprimir.Enabled = True
        lstImprimir.Items.Clear()

        TotalVentas = 0
        ' Detail lines are laid out in a 40-character buffer. Inserta receives a column and an
        ' alignment for each piece of text.
        St2 = Space(40)
        Añade("CORTE Y", clsTermica40.eTipo.Extra, True, "", 0)
        If IDCorte > 0 Then
            Añade("REIMPRESION", clsTermica40.eTipo.Grande, True, "", 0)
        End If

        Msg = gloEMPRESA : Añade(Msg, clsTermica40.eTipo.Extra, True, "", 0)
        msg = gloCALLE & " " & gloNO_EXT & " " & gloNO_INT
        Añade(Msg, clsTermica40.eTipo.Normal, True, "", 0)
        Msg = "COL: " & gloCOLONIA & ", CP: " + gloCP : Añade(Msg, clsTermica40.eTipo.Normal, True, "", 0)
        Msg = gloLOCALIDAD + ", " + gloESTADO : Añade(Msg, clsTermica40.eTipo.Normal, True, "", 0)

        ' The cut date comes from txtFecha, while the print date is the current clock time.
        Msg = "FECHA CORTE: " & Format(txtFecha.Fecha, "dd/MMM/yy") : Añade(Msg, clsTermica40.eTipo.Normal, True, "", 0)
        Msg = "FECHA IMPRESION: " & Date.Now.ToString("dd/MMM/yy  HH:mm") : Añade(Msg, clsTermica40.eTipo.Normal, True, "", 0)
        Msg = "CAJA NUM: " + txtCaja.Text
        ' The user name is printed only while its field is visible. The mail field mailUsuario is
        ' set from it regardless.
        If txtUsuario.Visible Then
            Msg += " - USUARIO: " + txtUsuario.Texto
        End If
        Añade(msg, clsTermica40.eTipo.Normal, True, "", 0)

        ' ImporteTarjeta collects the fund, every EFECT payment line and every cash-movement
        ' amount. Its final sign chooses between FALTANTE and SOBRANTE in a blind cut.
        ImporteTarjeta = 0
        ImporteNeto = 0
        TotalRetiros = 0
        Añade("======================================", clsTermica40.eTipo.Normal, True, "", 0)

        ' Dt still holds the MIN/MAX folio row from the first query, because only Dt1 was reused
        ' in between. The NULL case has already exited, so this branch always runs, and
        ' reassigning Dt earlier would break it.
        If Dt(0).Item(0) IsNot System.DBNull.Value Then
            mailFolios = Dt(0).Item(0) & " AL " & Dt(0).Item(1)
            Añade("FOLIOS: " & Dt(0).Item(0) & " AL " & Dt(0).Item(1), clsTermica40.eTipo.Mediana, True, "", 0)
            FolioIni = Dt(0).Item(0) : FolioFin = Dt(0).Item(1)
        End If


        Dt2 = New Data.DataTable
        ' Unlike the folio query, this sum has no DEVPOS filter, so any returns matched by
        ' Condicion count toward VENTAS TOTALES.
        Sql = "SELECT SUM(TOTAL) FROM " & TablaCabezas & " " & Condicion(IDCorte, False)
        Dt2 = Conx.LeerSQL(Sql, Cnn)
        ImporteNeto = 0
        If Dt2(0).Item(0) IsNot System.DBNull.Value Then
            ImporteNeto = Dt2(0).Item(0)
            Añade("VENTAS TOTALES: " & Format(ImporteNeto, "#,##0.00"), clsTermica40.eTipo.Grande, True, "", 0)
        End If

        Añade("======================================", clsTermica40.eTipo.Normal, True, "", 0)
        mailTotalVentas = ImporteNeto

        DineroVentas = 0
        Dim Ind As Integer = 0

        ' Fund deposits for the period. When there are none, FondoCaja keeps whatever value it
        ' already had, and nothing is passed to Mete or added to ImporteTarjeta.
        Sql = "SELECT SUM(IMPORTE) FROM INGRESOS_EGRESOS " & CondicionIngreso(IDCorte, "*") & " AND CONCEPTO='FONDO'"
        Dt = Conx.LeerSQL(Sql, Cnn)

        If Dt(0).Item(0) IsNot System.DBNull.Value Then
            FondoCaja = Dt(0).Item(0)
            Añade("FONDO DE CAJA: " & Formato(Dt(0).Item(0)), clsTermica40.eTipo.NormalNegrita, False, "FONDO DE CAJA", Dt(0).Item(0))

            ' The fund is handed to Mete under EFECT, the same concept used for cash payments.
            Mete("EFECT", Dt(0).Item(0))
            Añade("--------------------------------------", clsTermica40.eTipo.Extra, True, "", 0)
            ImporteTarjeta += Dt(0).Item(0)
        Else
            Añade("--------------------------------------", clsTermica40.eTipo.Extra, True, "", 0)
        End If

        Añade("", clsTermica40.eTipo.Extra, True, "", 0)

        VentasEfectivo = False : VentasContado = False
        ' TotalVentas is overwritten by the contado, pedidos and crédito sections in turn. After
        ' the method ends it holds the credit-sales total, or 0 when there were no credit sales.
        Sql = "SELECT SUM(TOTAL) FROM " & TablaCabezas & " " & Condicion(IDCorte, False) & " AND FORMA_PAGO='CONT'"
        Dt = Conx.LeerSQL(Sql, Cnn)

        If Dt(0).Item(0) Is System.DBNull.Value Then
            Añade("NO EXISTEN VENTAS CONTADO", clsTermica40.eTipo.Grande, True, "", 0) : TotalVentas = 0
        Else
            Añade("VENTAS CONTADO: " & Formato(Dt(0).Item(0)), clsTermica40.eTipo.Grande, True, "", 0) : TotalVentas = Dt(0).Item(0)
            VentasContado = True

            ' Title entries carry Titulo = True and the section total. Detail entries below set
            ' only Observaciones and Monto.
            ReDim Preserve mailMovsCajas(Ind)
            mailMovsCajas(Ind).Titulo = True
            mailMovsCajas(Ind).Observaciones = "VENTAS CONTADO"
            mailMovsCajas(Ind).Monto = TotalVentas
            Ind += 1
        End If

        Dim Impresas11 As Boolean = False

        If VentasContado = True Then

            Añade("FORMAS DE PAGO VENTAS CONTADO", clsTermica40.eTipo.NormalNegrita, True, "", 0)

            ' Selects payments linked to cash-sale headers, summed per payment concept. HAVING
            ' tests FORMA_PAGO, which is in the GROUP BY, so it filters like a WHERE. Column 0 is
            ' CONCEPTO and column 1 is MONTO. This query names dbo.CABEZAS directly rather than
            ' TablaCabezas.
            Sql = "SELECT        dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO, dbo.FORMAS_PAGO.DESCRIPCION  " &
            "FROM dbo.CABEZAS INNER JOIN dbo.INGRESOS_EGRESOS " &
            "ON dbo.CABEZAS.ID = dbo.INGRESOS_EGRESOS.IDVENTA " &
            "INNER JOIN dbo.FORMAS_PAGO ON dbo.INGRESOS_EGRESOS.CONCEPTO = dbo.FORMAS_PAGO.CLAVE " & CondicionIngreso(IDCorte, "*") &
            " AND FORMAS_PAGO.TIPO='I' " &
            "GROUP BY dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.CABEZAS.FORMA_PAGO, dbo.FORMAS_PAGO.DESCRIPCION " &
            "HAVING  (dbo.CABEZAS.FORMA_PAGO = N'CONT')"

            Dt = Conx.LeerSQL(Sql, Cnn)
            Impresas11 = False
            For Each Dr1 In Dt.Rows
                ReDim Preserve mailMovsCajas(Ind)
                mailMovsCajas(Ind).Observaciones = Dr1.Item("DESCRIPCION")
                mailMovsCajas(Ind).Monto = Dr1("MONTO")
                Ind += 1

                St2 = Space(40)
                ' Layout: concept at column 3, amount right-aligned at column 19, description from
                ' column 20.
                St2 = Inserta(St2, Dr1.Item("CONCEPTO"), 3, Alineacion.Izquierda)
                Msg = Format(Dr1.Item("MONTO"), "#,##0.00")
                St2 = Inserta(St2, Msg, 19, Alineacion.Derecha)
                St2 = Inserta(St2, Dr1.Item("DESCRIPCION"), 20, Alineacion.Izquierda)
                Añade(St2, clsTermica40.eTipo.Normal, False, Dr1.Item("DESCRIPCION"), Dr1.Item("MONTO"))

                ResFin += Dr1.Item("MONTO")

                ' Item(0) and Item(1) are the CONCEPTO and MONTO columns of the query.
                Mete(Dr1.Item(0), Dr1.Item(1))
                Impresas11 = True

                ' Only EFECT payments feed ImporteTarjeta; other payment forms reach Mete but not
                ' the blind-cut balance.
                If Dr1.Item("CONCEPTO") = "EFECT" Then
                    ImporteTarjeta += Dr1.Item("MONTO")
                End If

            Next
        End If
        ' A blank spacer line is added only when at least one payment line was printed.
        If Impresas11 Then Añade("", clsTermica40.eTipo.Extra, True, "", 0)

        Impresas11 = False : VentasPedidos = False


        ' TotalPedidos is set only when order sales exist. Otherwise it stays at 0 from the reset,
        ' which matches an AbonosPedidos of 0.
        Sql = "SELECT SUM(TOTAL) FROM " & TablaCabezas & " " & Condicion(IDCorte, False) & " AND FORMA_PAGO='PED'"
        Dt = Conx.LeerSQL(Sql, Cnn)
        If Dt(0).Item(0) Is System.DBNull.Value Then
            TotalVentas = 0
        Else
            Añade("VENTAS PEDIDOS: " & Format(Dt(0).Item(0), "#,##0.00"), clsTermica40.eTipo.Grande, True, "", 0) : TotalVentas = Dt(0).Item(0)
            VentasPedidos = True
            TotalPedidos = Dt(0).Item(0)
            ReDim Preserve mailMovsCajas(Ind)
            mailMovsCajas(Ind).Titulo = True
            mailMovsCajas(Ind).Observaciones = "VENTAS PEDIDOS"
            mailMovsCajas(Ind).Monto = TotalVentas
            Ind += 1
        End If

        If VentasPedidos = True Then

            ' Payments on orders are filtered by CondicionPagoPedidos instead of CondicionIngreso,
            ' and the PEDIDO concept is left out. Their sum in AbonosPedidos must equal
            ' TotalPedidos for a new cut to finish.
            Sql = "SELECT        dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO, dbo.FORMAS_PAGO.DESCRIPCION  " &
            "FROM dbo.CABEZAS INNER JOIN dbo.INGRESOS_EGRESOS ON dbo.CABEZAS.ID = dbo.INGRESOS_EGRESOS.IDVENTA " &
            "INNER JOIN " &
            "dbo.FORMAS_PAGO ON dbo.INGRESOS_EGRESOS.CONCEPTO = dbo.FORMAS_PAGO.CLAVE " & CondicionPagoPedidos(IDCorte, "*") &
            " AND FORMAS_PAGO.TIPO='I'  " &
            "AND INGRESOS_EGRESOS.CONCEPTO<>'PEDIDO' " &
            "GROUP BY dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.CABEZAS.FORMA_PAGO, dbo.FORMAS_PAGO.DESCRIPCION " &
            "HAVING  (dbo.CABEZAS.FORMA_PAGO = N'PED')"

            Dt = Conx.LeerSQL(Sql, Cnn)

            If Dt.Rows.Count > 0 Then
                Añade("FORMAS PAGOS PEDIDOS", clsTermica40.eTipo.NormalNegrita, True, "", 0)

                For Each Dr1 In Dt.Rows

                    ReDim Preserve mailMovsCajas(Ind)
                    mailMovsCajas(Ind).Observaciones = Dr1.Item("DESCRIPCION")
                    mailMovsCajas(Ind).Monto = Dr1.Item("MONTO")
                    Ind += 1

                    St2 = Space(40)
                    ' Here the concept starts at column 1, not column 3 as in the cash-sales
                    ' section.
                    St2 = Inserta(St2, Dr1.Item("CONCEPTO"), 1, Alineacion.Izquierda)
                    Msg = Format(Dr1.Item("MONTO"), "#,##0.00")
                    St2 = Inserta(St2, Msg, 19, Alineacion.Derecha)
                    St2 = Inserta(St2, Dr1.Item("DESCRIPCION"), 20, Alineacion.Izquierda)
                    Añade(St2, clsTermica40.eTipo.Normal, False, Dr1.Item("DESCRIPCION"), Dr1.Item("MONTO"))

                    ResFin += Dr1.Item("MONTO")

                    Mete(Dr1.Item(0), Dr1.Item(1))
                    ' For example, orders totalling 1,000.00 with payment rows of 600.00 and
                    ' 400.00 give an AbonosPedidos of 1,000.00, and the cut goes ahead. With only
                    ' the 600.00 row, the final check stops it.
                    AbonosPedidos += Dr1("MONTO")

                    If Dr1.Item("CONCEPTO") = "EFECT" Then
                        ImporteTarjeta += Dr1.Item("MONTO")
                    End If
                    Impresas11 = True
                    VentasEfectivo = True
                Next
            End If

        End If
        If Impresas11 Then Añade("", clsTermica40.eTipo.Extra, True, "", 0)

        Impresas11 = False : VentasCredito = False

        ' Credit sales are listed individually, because a credit sale brings in no payment at this
        ' point.
        Sql = "SELECT SUM(TOTAL) FROM " & TablaCabezas & " " & Condicion(IDCorte, False) & " AND FORMA_PAGO='CRED'"
        Dt = Conx.LeerSQL(Sql, Cnn)
        If Dt(0).Item(0) Is System.DBNull.Value Then
            TotalVentas = 0
        Else
            Añade("VENTAS A CREDITO: " & Format(Dt(0).Item(0), "#,##0.00"), clsTermica40.eTipo.Grande, True, "", 0) : TotalVentas = Dt(0).Item(0)

            ReDim Preserve mailMovsCajas(Ind)
            mailMovsCajas(Ind).Titulo = True
            mailMovsCajas(Ind).Observaciones = "VENTAS A CREDITO"
            mailMovsCajas(Ind).Monto = TotalVentas
            Ind += 1

            'Busca las ventas a credito
            Sql = "SELECT  dbo.CABEZAS.FECHA, dbo.CABEZAS.FOLIO, dbo.CABEZAS.STATUS," &
            " dbo.CABEZAS.FORMA_PAGO," &
            " dbo.CLIENTES.NOMBRE, dbo.CABEZAS.TOTAL  " &
            "FROM  dbo.CABEZAS INNER JOIN dbo.CLIENTES " &
            "ON dbo.CABEZAS.CLIENTE = dbo.CLIENTES.CLAVE " & Condicion(IDCorte, False) & " AND dbo.CABEZAS.FORMA_PAGO = 'CRED'"

            ' Prints one line per credit sale: the client name cut to 30 characters at column 1,
            ' and the total right-aligned at column 39. The mail entry keeps the full name.
            Dt2 = Conx.LeerSQL(Sql, Cnn)

            For Each Dr1 In Dt2.Rows
                Nombre = Dr1.Item("NOMBRE")
                Nombre = Mid(Nombre, 1, 30)

                St2 = Space(40)
                St2 = Inserta(St2, Nombre, 1, Alineacion.Izquierda)
                Msg = Format(Dr1.Item("TOTAL"), "#,##0.00")
                St2 = Inserta(St2, Msg, 39, Alineacion.Derecha)
                Añade(St2, clsTermica40.eTipo.Normal, False, Nombre, Dr1.Item("TOTAL"))

                ReDim Preserve mailMovsCajas(Ind)
                mailMovsCajas(Ind).Titulo = False
                mailMovsCajas(Ind).Observaciones = Dr1("NOMBRE")
                mailMovsCajas(Ind).Monto = Dr1("TOTAL")
                Ind += 1

            Next
        End If

        ' Runs whether or not credit sales were found above. Payments tied to credit-sale headers
        ' are summed per concept, leaving out the CREDITO and PEDIDO concepts. VentasCredito is
        ' set only inside this result, so it marks that payments exist, not that sales do.
        Sql = "SELECT        dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO, dbo.FORMAS_PAGO.DESCRIPCION  " &
            "FROM dbo.CABEZAS INNER JOIN dbo.INGRESOS_EGRESOS ON dbo.CABEZAS.ID = dbo.INGRESOS_EGRESOS.IDVENTA " &
            "INNER JOIN dbo.FORMAS_PAGO ON dbo.INGRESOS_EGRESOS.CONCEPTO = dbo.FORMAS_PAGO.CLAVE " & CondicionIngreso(IDCorte, "*") &
            " AND FORMAS_PAGO.TIPO='I'  " &
            "AND INGRESOS_EGRESOS.CONCEPTO NOT IN ('CREDITO','PEDIDO') " &
            "GROUP BY dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.CABEZAS.FORMA_PAGO, dbo.FORMAS_PAGO.DESCRIPCION " &
            "HAVING  (dbo.CABEZAS.FORMA_PAGO = N'CRED')"
        Dt = Conx.LeerSQL(Sql, Cnn)

        ' Dt is read twice: the first pass sums Abonos so the header can be printed before the
        ' detail lines.
        If Dt.Rows.Count > 0 Then
            Dim Abonos As Double = 0
            For Each Dr1 In Dt.Rows
                Abonos += Dr1.Item("MONTO")
            Next

            Añade("ABONOS A CREDITO: " & Format(Abonos, "#,##0.00"), clsTermica40.eTipo.NormalNegrita, True, "", 0)
            VentasCredito = True

            ReDim Preserve mailMovsCajas(Ind)
            mailMovsCajas(Ind).Titulo = True
            mailMovsCajas(Ind).Observaciones = "ABONOS A CREDITO"
            mailMovsCajas(Ind).Monto = Abonos
            Ind += 1

            For Each Dr1 In Dt.Rows
                ' HayAbonos is only ever set to True here; this method never clears it.
                HayAbonos = True

                St2 = Space(40)
                St2 = Inserta(St2, Dr1.Item("CONCEPTO"), 1, Alineacion.Izquierda)
                Msg = Format(Dr1.Item("MONTO"), "#,##0.00")
                St2 = Inserta(St2, Msg, 19, Alineacion.Derecha)
                St2 = Inserta(St2, Dr1.Item("DESCRIPCION"), 20, Alineacion.Izquierda)
                Añade(St2, clsTermica40.eTipo.Normal, False, Dr1.Item("DESCRIPCION"), Dr1.Item("MONTO"))

                ResFin += Dr1.Item("MONTO")

                If Dr1.Item("CONCEPTO") = "EFECT" Then
                    ImporteTarjeta += Dr1.Item("MONTO")
                End If

                Mete(Dr1.Item(0), Dr1.Item(1))
                Impresas11 = True

                ReDim Preserve mailMovsCajas(Ind)
                mailMovsCajas(Ind).Observaciones = Dr1.Item("DESCRIPCION")
                mailMovsCajas(Ind).Monto = Dr1.Item("MONTO")
                Ind += 1

            Next
        End If

        If Impresas11 Then Añade("", clsTermica40.eTipo.Extra, True, "", 0)
        Impresas11 = False
        If VentasCredito Then
            Sql = "SELECT INGRESOS_EGRESOS.IMPORTE, INGRESOS_EGRESOS.IDVENTA, " & TablaCabezas & ".CLIENTE " &
            " FROM dbo.INGRESOS_EGRESOS INNER JOIN " &
            " dbo." & TablaCabezas & " ON dbo.INGRESOS_EGRESOS.IDVENTA = dbo." & TablaCabezas & ".ID " & Condicion(IDCorte, False) & " AND INGRESOS_EGRESOS.REFERENCIA='ABONO'"


            ' Uses the same joins and filters as the ABONOS A CREDITO query, grouped by client
            ' instead of concept. It therefore sums the same rows, so TotalAb comes out equal to
            ' Abonos.
            Sql = "SELECT SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS IMPORTE, " & TablaCabezas & ".CLIENTE " &
            " FROM " &
            " dbo.CABEZAS INNER JOIN dbo.INGRESOS_EGRESOS ON dbo.CABEZAS.ID = dbo.INGRESOS_EGRESOS.IDVENTA INNER JOIN " &
            " dbo.FORMAS_PAGO ON dbo.INGRESOS_EGRESOS.CONCEPTO = dbo.FORMAS_PAGO.CLAVE " & CondicionIngreso(IDCorte, "*") & " AND FORMAS_PAGO.TIPO='I' " &
            " AND INGRESOS_EGRESOS.CONCEPTO NOT IN ('CREDITO','PEDIDO') " &
            " AND  (dbo.CABEZAS.FORMA_PAGO = N'CRED') " &
            " GROUP BY dbo.CABEZAS.CLIENTE"

            Dt = Conx.LeerSQL(Sql, Cnn)
            Dim TotalAb As Double = 0

            For Each Dr1 In Dt.Rows
                TotalAb += Dr1.Item(0)
            Next

            Añade("RELACION DE ABONOS: " & Format(TotalAb, "#,##0.00"), clsTermica40.eTipo.NormalNegrita, True, "", 0)

            ReDim Preserve mailMovsCajas(Ind)
            mailMovsCajas(Ind).Titulo = True
            mailMovsCajas(Ind).Observaciones = "RELACION DE ABONOS"
            mailMovsCajas(Ind).Monto = TotalAb
            Ind += 1

            For Each Dr1 In Dt.Rows
                DtClientes = New Data.DataTable
                ' The client key is embedded as a quoted literal with its single quotes doubled.
                ' DtClientes(0) needs a matching CLIENTES row; if none exists, indexing row 0
                ' fails.
                DtClientes = Conx.LeerSQL("SELECT NOMBRE FROM CLIENTES WHERE CLAVE='" & Replace(Dr1.Item("CLIENTE") & "", "'", "''") & "'", Cnn)
                Nombre = DtClientes(0).Item("Nombre")
                ' Names are cut to 25 characters here, against 30 in the credit-sales list.
                Nombre = Mid(Nombre, 1, 25)

                St2 = Space(40)
                St2 = Inserta(St2, Nombre, 1, Alineacion.Izquierda)
                Msg = Format(Dr1.Item("IMPORTE"), "#,##0.00")
                St2 = Inserta(St2, Msg, 39, Alineacion.Derecha)
                Añade(St2, clsTermica40.eTipo.Normal, False, Nombre, Dr1.Item("IMPORTE"))

                ReDim Preserve mailMovsCajas(Ind)
                mailMovsCajas(Ind).Titulo = False
                mailMovsCajas(Ind).Observaciones = DtClientes(0)("NOMBRE")
                mailMovsCajas(Ind).Monto = Dr1.Item("IMPORTE")
                Ind += 1

                Impresas11 = True
                VentasEfectivo = True
            Next
        End If

        '*****= Inicia Movimientos de Caja *****

        If Impresas11 Then Añade("", clsTermica40.eTipo.Extra, True, "", 0)

        Impresas11 = False
        ' Selects the remaining cash movements: every concept except EFECT and FONDO, with an
        ' empty REFERENCIA. ORDER BY CONCEPTO keeps equal concepts adjacent, and the subtotal
        ' logic below depends on that.
        Sql = "SELECT     dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.INGRESOS_EGRESOS.IMPORTE AS MONTO, dbo.INGRESOS_EGRESOS.OBSERVACIONES  " &
            "FROM dbo.INGRESOS_EGRESOS " &
            CondicionIngreso(IDCorte, "*") &
            " AND CONCEPTO NOT IN('EFECT','FONDO') " &
            "AND REFERENCIA='' " &
            "ORDER BY CONCEPTO, ID"

        Dt = Conx.LeerSQL(Sql, Cnn)

        If Dt.Rows.Count > 0 Then
            Añade("MOVIMIENTOS DE CAJA", clsTermica40.eTipo.Mediana, True, "", 0)
            ReDim Preserve mailMovsCajas(Ind)
            mailMovsCajas(Ind).Titulo = True
            mailMovsCajas(Ind).Observaciones = "MOVIMIENTOS DE CAJA"
            Ind += 1
        End If

        ' ConceptoX is the concept of the open group and TotPCon its running sum. For rows A 100,
        ' A 50, B 30, the B row closes group A with SUMA A 150.00, printed before B's own detail
        ' line, and starts a new sum of 30.
        Dim TotPCon As Double = 0, ConceptoX As String = ""

        For Each Dr1 In Dt.Rows

            ' Each movement's MONTO is added with the sign it has in the database.
            ImporteTarjeta += Dr1.Item(1)

            If ConceptoX = "" Then
                ConceptoX = Dr1.Item("CONCEPTO")
                TotPCon = Dr1.Item("MONTO")
            Else
                If ConceptoX = Dr1.Item("CONCEPTO") Then
                    TotPCon += Dr1.Item("MONTO")
                Else
                    St2 = Space(40)
                    ' "#######" markers fill columns 1 and 26 around the right-aligned subtotal.
                    St2 = Inserta(St2, "#######", 1, Alineacion.Izquierda)
                    St2 = Inserta(St2, "#######", 26, Alineacion.Izquierda)

                    Msg = Format(TotPCon, "#,##0.00")
                    St2 = Inserta(St2, Msg, 19, Alineacion.Derecha)
                    Añade(St2, clsTermica40.eTipo.NormalNegrita, False, "SUMA " & ConceptoX, TotPCon)

                    ReDim Preserve mailMovsCajas(Ind)
                    mailMovsCajas(Ind).Total = True
                    mailMovsCajas(Ind).Observaciones = "TOTAL " & ConceptoX
                    mailMovsCajas(Ind).Monto = TotPCon
                    Ind += 1

                    ConceptoX = Dr1.Item("CONCEPTO")
                    TotPCon = Dr1.Item("MONTO")
                End If
            End If

            St2 = Space(40)
            St2 = Inserta(St2, Dr1.Item("CONCEPTO"), 1, Alineacion.Izquierda)
            Msg = Format(Dr1.Item("MONTO"), "#,##0.00")
            St2 = Inserta(St2, Msg, 19, Alineacion.Derecha)

            ' OBSERVACIONES goes into the printed text only when it is not null.
            If Dr1.Item(2) IsNot System.DBNull.Value Then
                St2 = Inserta(St2, Dr1.Item("OBSERVACIONES"), 20, Alineacion.Izquierda)
            End If

            Añade(St2, clsTermica40.eTipo.Normal, False, Dr1.Item("OBSERVACIONES"), Dr1.Item("MONTO"))

            ' Every movement is handed to Mete under EFECT, whatever its own concept.
            Mete("EFECT", Dr1.Item(1))

            ReDim Preserve mailMovsCajas(Ind)
            mailMovsCajas(Ind).Observaciones = Dr1.Item("CONCEPTO") & "  " & Dr1.Item("OBSERVACIONES")
            mailMovsCajas(Ind).Monto = Dr1.Item("MONTO")
            Ind += 1
        Next

        ' The loop prints a subtotal only on a change of concept, so the last group's sum is
        ' printed here. Like the sums inside the loop, this one is also added to mailMovsCajas.
        If ConceptoX <> "" Then
            St2 = Space(40)
            St2 = Inserta(St2, "#######", 1, Alineacion.Izquierda)
            St2 = Inserta(St2, "#######", 26, Alineacion.Izquierda)

            Msg = Format(TotPCon, "#,##0.00")
            St2 = Inserta(St2, Msg, 19, Alineacion.Derecha)
            Añade(St2, clsTermica40.eTipo.NormalNegrita, False, "SUMA " & ConceptoX, TotPCon)

            ReDim Preserve mailMovsCajas(Ind)
            mailMovsCajas(Ind).Total = True
            mailMovsCajas(Ind).Observaciones = "TOTAL " & ConceptoX
            mailMovsCajas(Ind).Monto = TotPCon
            Ind += 1
        End If


        '*****= Termina Movimientos de Caja *****
        If HuboRetiroFinal Then

            Añade("", clsTermica40.eTipo.Extra, True, "", 0)
            ' The final-withdrawal section is printed from the GridMontos form grid and
            ' txtMorralla, not from the database.
            Añade("### RETIRO FINAL ###", clsTermica40.eTipo.NormalNegrita, True, "", 0)

            St2 = Space(40)
            Mid(St2, 12) = "NOM"
            Mid(St2, 18) = "BILL"
            Mid(St2, 24) = "MONTO"


            Añade(St2, clsTermica40.eTipo.NormalNegrita, True, St2, 0)
            Añade("---------------------", -1, False, "", 0)

            ' Grid columns are 0 (denomination), 1 (count) and 2 (amount). Rows whose amount
            ' column is zero or blank are skipped.
            For I = 0 To GridMontos.Rows.Count - 1
                If Val(GridMontos.Item(2, I).Value) > 0 Then
                    St2 = Space(40)
                    Msg = GridMontos.Item(0, I).Value
                    St2 = Inserta(St2, Msg, 12, Alineacion.Derecha)
                    Msg = GridMontos.Item(1, I).Value
                    St2 = Inserta(St2, Msg, 17, Alineacion.Derecha)
                    Msg = Format(GridMontos.Item(2, I).Value, "#,##0.00")
                    St2 = Inserta(St2, Msg, 30, Alineacion.Derecha)

                    Añade(St2, clsTermica40.eTipo.Normal, True, St2, 0)
                End If
            Next

            Añade("---------------------", -1, False, "", 0)


            St2 = Space(40)
            ' The Mid statement overwrites the buffer in place starting at column 12, keeping its
            ' length of 40.
            Mid(St2, 12) = "MORRALLA"

            Msg = Format(txtMorralla.Valor, "#,##0.00")
            St2 = Inserta(St2, Msg, 30, Alineacion.Derecha)

            Añade(St2, clsTermica40.eTipo.Normal, True, St2, 0)

        End If


        If CorteCiego Then
            Añade("", clsTermica40.eTipo.Extra, True, "", 0)

            St2 = Space(40)
            ' A zero balance prints FALTANTE 0.00. A negative balance such as -25 is made positive
            ' and printed as SOBRANTE 25.00.
            If ImporteTarjeta >= 0 Then
                St2 = Inserta(St2, "FALTANTE", 1, Alineacion.Izquierda)
                Msg = Format(ImporteTarjeta, "#,##0.00")
                Añade("FALTANTE   " & Msg, clsTermica40.eTipo.NormalNegrita, False, "FALTANTE", ImporteTarjeta)
            Else
                ImporteTarjeta = Math.Abs(ImporteTarjeta)
                St2 = Inserta(St2, "SOBRANTE", 1, Alineacion.Izquierda)
                Msg = Format(ImporteTarjeta, "#,##0.00")
                Añade("SOBRANTE   " & Msg, clsTermica40.eTipo.NormalNegrita, False, "SOBRANTE", ImporteTarjeta)
            End If

            Añade("", clsTermica40.eTipo.Extra, True, "", 0)
        End If

        '*****= INICIA TOTALES POR LINEA *****
        If chkTotalesLinea.Checked Then
            ' DetalleLineas runs at this point in the sequence, and only when the line-totals box
            ' is checked.
            Añade("", clsTermica40.eTipo.Extra, True, "", 0)
            DetalleLineas()
        End If


        Añade("--------------------------------------", clsTermica40.eTipo.Extra, True, "", 0)

        Añade("TOTALES EN CAJA", clsTermica40.eTipo.Grande, True, "", 0)

        ' The TOTALES EN CAJA title entry carries a Monto of 0; the payment-form entries that
        ' follow hold the amounts.
        ReDim Preserve mailMovsCajas(Ind)
        mailMovsCajas(Ind).Titulo = True
        mailMovsCajas(Ind).Observaciones = "TOTALES EN CAJA"
        mailMovsCajas(Ind).Monto = 0
        Ind += 1


        ' Only payment forms with a positive total are listed; zero and negative totals are
        ' skipped. The description goes at column 3 and the amount is right-aligned at column 35.
        For I = 0 To UBound(FPago)
            If FPago(I).Monto > 0 Then
                St2 = Space(40)
                St2 = Inserta(St2, FPago(I).Descripcion, 3, Alineacion.Izquierda)
                Msg = Format(FPago(I).Monto, "#,##0.00")
                St2 = Inserta(St2, Msg, 35, Alineacion.Derecha)
                Añade(St2, clsTermica40.eTipo.Mediana, False, FPago(I).Descripcion, FPago(I).Monto)

                ReDim Preserve mailMovsCajas(Ind)
                mailMovsCajas(Ind).Observaciones = FPago(I).Descripcion
                mailMovsCajas(Ind).Monto = FPago(I).Monto
                Ind += 1
            End If
        Next

        Añade("--------------------------------------", clsTermica40.eTipo.Extra, True, "", 0)

        ' Condicion is called with True here, where every other call passes False. The rows it
        ' returns make up TICKETS CANCELADOS.
        Sql = "SELECT        dbo.CABEZAS.FOLIO, dbo.CABEZAS.TOTAL, dbo.CABEZAS.FORMA_PAGO, dbo.CLIENTES.NOMBRE" &
              " FROM " & TablaCabezas & " INNER JOIN  dbo.CLIENTES ON dbo." & TablaCabezas & ".CLIENTE = dbo.CLIENTES.CLAVE " & Condicion(IDCorte, True)

        Dt = Conx.LeerSQL(Sql, Cnn)

        If Dt.Rows.Count = 0 Then

        Else
            Añade("TICKETS CANCELADOS", clsTermica40.eTipo.Grande, True, "", 0)

            ReDim Preserve mailMovsCajas(Ind)
            mailMovsCajas(Ind).Titulo = True
            mailMovsCajas(Ind).Observaciones = "TICKETS CANCELADOS"
            ' Dt.Compute sums TOTAL over the rows already read, so no second query is needed.
            mailMovsCajas(Ind).Monto = CDbl(Dt.Compute("SUM(TOTAL)", ""))
            Ind += 1

            For Each Dr1 In Dt.Rows
                ' Joins folio, payment form and name (name cut to 25), then cuts the whole string
                ' to 30 so it stays clear of the amount at column 39.
                St2 = Dr1.Item("Folio") & " - " & Dr1.Item("FORMA_PAGO") & " -" & Mid(Dr1.Item("NOMBRE"), 1, 25)
                St2 = Mid(St2, 1, 30)
                Msg = Space(40)
                St2 = Inserta(Msg, St2, 1, Alineacion.Izquierda)
                Msg = Format(Dr1.Item("Total"), "#,##0.00")
                St2 = Inserta(St2, Msg, 39, Alineacion.Derecha)
                Añade(St2, clsTermica40.eTipo.Normal, False, Dr1.Item("Folio") & " - " & Dr1.Item("FORMA_PAGO") & " -" & Mid(Dr1.Item("NOMBRE"), 1, 25), Dr1.Item("Total"))

                ReDim Preserve mailMovsCajas(Ind)
                mailMovsCajas(Ind).Titulo = False
                mailMovsCajas(Ind).Observaciones = Dr1.Item("Folio") & " - " & Dr1.Item("FORMA_PAGO") & " -" & Mid(Dr1.Item("NOMBRE"), 1, 25)
                mailMovsCajas(Ind).Monto = Dr1.Item("Total")
                Ind += 1
            Next
        End If

        'DEVOLUCIONES

        Sql = "SELECT    dbo.CABEZAS.FOLIO,    dbo.CABEZAS.FORMA_PAGO, dbo.CLIENTES.NOMBRE, dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.PARTIDAS.TOTAL " &
            " FROM dbo.CABEZAS INNER JOIN dbo.CLIENTES ON dbo.CABEZAS.CLIENTE = dbo.CLIENTES.CLAVE " &
            "INNER JOIN dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA INNER JOIN  dbo.INVENTARIO ON dbo.PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO " &
            "WHERE  dbo.CABEZAS.TIPO = 'DEVPOS' " & CondicionDevoluciones(IDCorte, False)

        ' Returns come back as one row per returned item (PARTIDAS joined to INVENTARIO), so a
        ' folio with several items appears several times.
        Dt = Conx.LeerSQL(Sql, Cnn)

        If Dt.Rows.Count = 0 Then

        Else
            Añade("DEVOLUCIONES", clsTermica40.eTipo.Grande, True, "", 0)

            ReDim Preserve mailMovsCajas(Ind)
            mailMovsCajas(Ind).Titulo = True
            mailMovsCajas(Ind).Observaciones = "DEVOLUCIONES"
            ' The header amount is the absolute value of the summed item totals.
            mailMovsCajas(Ind).Monto = Math.Abs(CDbl(Dt.Compute("SUM(TOTAL)", "")))
            Ind += 1

            For Each Dr1 In Dt.Rows
                Clave = Dr1.Item("Folio") & " - " & Dr1.Item("FORMA_PAGO") & " -" & Mid(Dr1.Item("NOMBRE"), 1, 25)
                Clave = Mid(Clave, 1, 39)
                St2 = Space(40)
                St2 = Inserta(St2, Clave, 1, Alineacion.Izquierda)
                Añade(St2, clsTermica40.eTipo.Normal, False, "F:" & Dr1.Item("Folio") & " - " & Dr1.Item("FORMA_PAGO") & " -" & Mid(Dr1.Item("NOMBRE"), 1, 25), 0)

                ' Each returned item fills one mail entry with both texts: Concepto1 holds the
                ' folio line, while Concepto2 and Monto2 hold the item line, and the entry is
                ' flagged Devolucion.
                ReDim Preserve mailMovsCajas(Ind)
                mailMovsCajas(Ind).Titulo = False
                mailMovsCajas(Ind).Observaciones = ""
                mailMovsCajas(Ind).Concepto1 = "F:" & Dr1.Item("Folio") & " - " & Dr1.Item("FORMA_PAGO") & " -" & Dr1.Item("NOMBRE")
                mailMovsCajas(Ind).Monto2 = 0

                mailMovsCajas(Ind).Devolucion = True

                Clave = Math.Abs(Dr1.Item("CANTIDAD")) & " - " & Dr1.Item("DESCRIPCION")
                St2 = Space(40)
                St2 = Inserta(St2, Clave, 1, Alineacion.Izquierda)
                ' The printed amount keeps its stored sign, while the amount passed to Añade and
                ' to Monto2 is absolute.
                Msg = Format(Dr1.Item("Total"), "#,##0.00")
                St2 = Inserta(St2, Msg, 39, Alineacion.Derecha)
                Añade(St2, clsTermica40.eTipo.Normal, False, Math.Abs(Dr1.Item("CANTIDAD")) & " - " & Dr1.Item("DESCRIPCION"), Math.Abs(Dr1.Item("TOTAL")))

                mailMovsCajas(Ind).Concepto2 = Math.Abs(Dr1.Item("CANTIDAD")) & " - " & Dr1.Item("DESCRIPCION")
                mailMovsCajas(Ind).Monto2 = Math.Abs(Dr1.Item("TOTAL"))

                Ind += 1
            Next

        End If

        ' The connection is closed before the order-payment check, so that check's early exit
        ' leaves nothing open.
        Cursor = Cursors.Default
        Cnn.Close()

        ' This check runs only for a new cut (IDCorte = 0), never on a reprint. It runs after
        ' every ticket line has been added, so on a mismatch the ticket is already built but the
        ' footer is not appended. Both values are compared rounded to cents, so a payment total
        ' that differs by a cent still blocks the cut.
        If IDCorte = 0 And Math.Round(TotalPedidos, 2) <> Math.Round(AbonosPedidos, 2) Then
            Mensaje.Mensaje("No puedes realizar el corte, pendiente meter pago de pedidos.", "", True, False, True)
            Exit Sub
        End If

        Añade("", clsTermica40.eTipo.Extra, True, "", 0)

        ' The footer text depends on CARACTERES in the DATOS section of Conf.ini; only a value of
        ' exactly 40 selects the longer text.
        If Val(ObtenerDatosIni(AppPath & "\Conf.ini", "DATOS", "CARACTERES", CStr(40))) = 40 Then
            Añade("RenreRo, Administración y punto de venta", clsTermica40.eTipo.Pequeña, True, "", 0)
        Else
            Añade("RenreRo, punto de venta", clsTermica40.eTipo.Pequeña, True, "", 0)
        End If
    End Sub

End Class
