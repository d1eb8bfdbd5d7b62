''' <summary>
''' Lists sales notes for a date range, caja and optional user in a grid, sums them by status, and
''' prints the list with tax breakdowns on a ticket printer. Load seeds the filters from globals,
''' and Refresh queries CABEZAS (or CABEZAS_PAGOS when TIPOCAJA is "COBROS") into Grid and writes a
''' status-filtered sum to txtTotal. Printing reads Grid and txtTotal back, so it depends on a prior
''' refresh. Outside COBROS mode it also calls DameMonto and DameFacturado, which query PARTIDAS
''' joined to CABEZAS and return Montos split by IVA_PORC.
''' </summary>
Public Class frmReporteNotas

    Private strPrinter As String

    Private Sub frmRepIngresosEgresos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both dates start at DameFechaPOS(), so the first refresh covers a single day; the caja
        ' and both status boxes are taken from globals.
        txtFechaIni.Fecha = DameFechaPOS()
        txtFechaFin.Fecha = DameFechaPOS()
        txtCaja.Texto = GlobalCaja
        chkActivos.Checked = GloActivos
        chkPagados.Checked = GloPagados

        ' In a cashier cut the user box is shown and filled with the current user, so the listing
        ' and DameMonto filter by that user. In a day cut it is hidden and blanked, which drops
        ' the filter. With neither flag set, the box keeps its designer state.
        If GloCortexCajero = True Then
            lblUsuario.Visible = True
            txtUsuario.Visible = True
            txtUsuario.Texto = GlobalUsuario
        ElseIf GloCortexDia = True Then
            lblUsuario.Visible = False
            txtUsuario.Visible = False
            txtUsuario.Texto = ""
        End If

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Dim Partidas As clsNotas
        Dim dtPartidas As DataTable
        Dim StrCadena As String
        Dim FechaI As String
        Dim FechaF As String
        Dim Suma As Double
        Dim Contador As Integer
        ' The yyyyMMdd strings go into quoted literals for BETWEEN, which includes both end dates.
        FechaI = Format(txtFechaIni.Fecha, "yyyyMMdd")
        FechaF = Format(txtFechaFin.Fecha, "yyyyMMdd")
        Dim StrTablas As String = ""

        ' The "_PAGOS" suffix swaps every table name to the _PAGOS pair; DameMonto and
        ' DameFacturado apply the same switch.
        If TIPOCAJA = "COBROS" Then
            StrTablas = "_PAGOS"
        End If


        StrCadena = "SELECT ID, FECHA, REFERENCIA, STATUS, USUARIO, TOTAL " & _
        " FROM dbo.CABEZAS" & StrTablas & " WHERE FECHA between '" & FechaI & "' and '" & FechaF & "' "
        ' The caja condition is added only when the box has text; Val turns non-numeric text into
        ' 0 and "12abc" into 12.
        If Len(txtCaja.Texto) > 0 Then
            StrCadena = StrCadena & " AND dbo.CABEZAS" & StrTablas & ".CAJA=" & Val(txtCaja.Texto) & " "
        End If
        If Len(txtUsuario.Texto) > 0 Then
            ' Single quotes in the user name are doubled so the SQL literal stays closed, e.g.
            ' O'NEIL becomes O''NEIL.
            StrCadena = StrCadena & " AND dbo.CABEZAS" & StrTablas & ".USUARIO='" & txtUsuario.Texto.Replace("'", "''") & "' "
        End If

        StrCadena = StrCadena & " ORDER BY ID"

        Partidas = New clsNotas
        dtPartidas = New DataTable
        dtPartidas = Partidas.LeerSQL(StrCadena)
        Partidas = Nothing

        ' The columns are looked up by name after binding, so TOTAL, FECHA, STATUS, ID, REFERENCIA
        ' and USUARIO must stay in the SELECT list for this method and printing to find them.
        Grid.DataSource = dtPartidas
        Grid.Refresh()
        Grid.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Grid.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"

        ' Null totals are skipped. In COBROS mode only status A counts. Otherwise F always counts,
        ' plus A when chkActivos is checked, or P when only chkPagados is checked, since Activos
        ' wins if both are. Example: rows F 100, A 50, P 30 give 150 with Activos, 130 with only
        ' Pagados, 100 with neither.
        For Contador = 0 To Grid.Rows.Count - 1
            If Grid.Item(Grid.Columns("TOTAL").Index, Contador).Value Is DBNull.Value Then
            Else
                If TIPOCAJA = "COBROS" Then
                    If Grid.Item(Grid.Columns("STATUS").Index, Contador).Value = "A" Then
                        Suma = Suma + Val(Grid.Item(Grid.Columns("TOTAL").Index, Contador).Value)
                    End If
                Else
                    If Grid.Item(Grid.Columns("STATUS").Index, Contador).Value = "F" Then
                        Suma = Suma + Val(Grid.Item(Grid.Columns("TOTAL").Index, Contador).Value)
                    ElseIf chkActivos.Checked = True Then
                        If Grid.Item(Grid.Columns("STATUS").Index, Contador).Value = "A" Then
                            Suma = Suma + Val(Grid.Item(Grid.Columns("TOTAL").Index, Contador).Value)
                        End If
                    ElseIf chkPagados.Checked = True Then
                        If Grid.Item(Grid.Columns("STATUS").Index, Contador).Value = "P" Then
                            Suma = Suma + Val(Grid.Item(Grid.Columns("TOTAL").Index, Contador).Value)
                        End If
                    End If
                End If
            End If
        Next
        ' Printing is enabled only at this point, because it reads the rows and the total that
        ' this refresh left in Grid and txtTotal.
        txtTotal.Valor = Suma
        btnImprimir.Enabled = True
    End Sub

    ''' <summary>
    ''' T0 holds SUBT for lines with IVA_PORC 0, T16 holds SUBT for lines with IVA_PORC 16, and IVA
    ''' holds the tax of the 16 lines. The printed TOTAL is their sum, e.g. 100 + 200 + 32 = 332.
    ''' </summary>
    Structure Montos
        Dim T0 As Double
        Dim T16 As Double
        Dim IVA As Double
    End Structure

    ''' <summary>
    ''' Sums the lines of notes in the statuses chosen on screen: only A in COBROS mode, otherwise F
    ''' plus A or P when one is checked, filtered by caja and optionally by user.
    ''' </summary>
    Private Function DameMonto() As Montos
        Dim Estatus As String
        Dim dtMontos As New DataTable
        Dim Montos As Montos
        Dim StrCriterio As String
        Dim Criterio As String
        Dim FechaIni As String
        Dim Conx As clsConexiones.clsConexiones
        Dim cnn As SqlClient.SqlConnection
        Dim Renglon As DataRow
        Dim StrTablas As String = ""

        If TIPOCAJA = "COBROS" Then
            Estatus = " ='A'"
            StrTablas = "_PAGOS"
        Else
            If chkActivos.Checked = True Then
                Estatus = " IN ('A','F')"
            ElseIf chkPagados.Checked = True Then
                Estatus = " IN ('P','F')"
            Else
                Estatus = " ='F'"
            End If
        End If

        StrCriterio = ""

        If Len(txtUsuario.Texto) > 0 Then
            StrCriterio = StrCriterio & " AND dbo.CABEZAS" & StrTablas & ".USUARIO='" & txtUsuario.Texto.Replace("'", "''") & "' "
        End If

        FechaIni = Format(txtFechaIni.Fecha, "yyyyMMdd")
        ' Unlike the listing, the caja condition is always present, so an empty caja box yields
        ' CAJA =0. Groups are formed by FECHA and IVA_PORC, and HAVING keeps only the start date,
        ' so the end date plays no part here.
        Criterio = "SELECT     dbo.PARTIDAS" & StrTablas & ".IVA_PORC, SUM(dbo.PARTIDAS" & StrTablas & ".SUBTOTAL_DESP_DESC) AS SUBT, SUM(dbo.PARTIDAS" & StrTablas & ".IVA) AS IVA, SUM(dbo.PARTIDAS" & StrTablas & ".TOTAL) AS TOTAL " & _
         " FROM         dbo.CABEZAS" & StrTablas & " INNER JOIN  dbo.PARTIDAS" & StrTablas & " ON dbo.CABEZAS" & StrTablas & ".ID = dbo.PARTIDAS" & StrTablas & ".IDVENTA  WHERE dbo.CABEZAS" & StrTablas & ".STATUS " & Estatus & _
         " AND dbo.CABEZAS" & StrTablas & ".CAJA =" & Val(txtCaja.Texto) & StrCriterio & " GROUP BY dbo.CABEZAS" & StrTablas & ".FECHA, dbo.PARTIDAS" & StrTablas & ".IVA_PORC  HAVING  dbo.CABEZAS" & StrTablas & ".FECHA = '" & FechaIni & "'"
        Conx = New clsConexiones.clsConexiones
        cnn = New SqlClient.SqlConnection
        ' If Conexion reports failure, the function leaves before filling Montos, so the caller
        ' receives all fields at 0 and prints 0.00.
        If Conx.Conexion(cnn) = False Then
            Exit Function
        End If
        dtMontos = Conx.LeerSQL(Criterio, cnn)

        ' Only IVA_PORC 0 and 16 are read. Rows at any other rate are ignored, a rate with no row
        ' leaves its fields at 0, and the IVA of rate-0 rows is not kept.
        For Each Renglon In dtMontos.Rows
            If Renglon("IVA_PORC") = 0 Then
                Montos.T0 = Renglon("SUBT")
            ElseIf Renglon("IVA_PORC") = 16 Then
                Montos.T16 = Renglon("SUBT")
                Montos.IVA = Renglon("IVA")
            End If
        Next
        cnn.Close()
        Return Montos
    End Function
    ''' <summary>
    ''' Same totals as DameMonto but for invoiced notes: status P in COBROS mode, otherwise F
    ''' whichever boxes are checked. No user filter is applied here.
    ''' </summary>
    Private Function DameFacturado() As Montos
        Dim Estatus As String
        Dim dtMontos As New DataTable
        Dim Montos As Montos
        Dim FechaIni As String
        Dim Conx As clsConexiones.clsConexiones
        Dim cnn As SqlClient.SqlConnection
        Dim Renglon As DataRow
        Dim Sql As String
        Dim StrTablas As String = ""

        If TIPOCAJA = "COBROS" Then
            Estatus = " ='P'"
            StrTablas = "_PAGOS"
        Else
            If chkActivos.Checked = True Then
                Estatus = " IN ('F')"
            Else
                Estatus = " IN ('F')"
            End If
        End If

        FechaIni = Format(txtFechaIni.Fecha, "yyyyMMdd")
        ' As in DameMonto, the caja condition is always present and HAVING keeps only the start
        ' date's groups.
        Sql = "SELECT     dbo.PARTIDAS" & StrTablas & ".IVA_PORC, SUM(dbo.PARTIDAS" & StrTablas & ".SUBTOTAL_DESP_DESC) AS SUBT, SUM(dbo.PARTIDAS" & StrTablas & ".IVA) AS IVA, SUM(dbo.PARTIDAS" & StrTablas & ".TOTAL) AS TOTAL " & _
         " FROM         dbo.CABEZAS" & StrTablas & " INNER JOIN  dbo.PARTIDAS" & StrTablas & " ON dbo.CABEZAS" & StrTablas & ".ID = dbo.PARTIDAS" & StrTablas & ".IDVENTA  WHERE dbo.CABEZAS" & StrTablas & ".STATUS " & Estatus & _
         " AND dbo.CABEZAS" & StrTablas & ".CAJA =" & Val(txtCaja.Texto) & _
         " GROUP BY dbo.CABEZAS" & StrTablas & ".FECHA, dbo.PARTIDAS" & StrTablas & ".IVA_PORC  HAVING  dbo.CABEZAS" & StrTablas & ".FECHA = '" & FechaIni & "'"
        Conx = New clsConexiones.clsConexiones
        cnn = New SqlClient.SqlConnection
        ' On a failed connection the caller again gets a zero-filled Montos.
        If Conx.Conexion(cnn) = False Then
            Exit Function
        End If
        dtMontos = Conx.LeerSQL(Sql, cnn)

        ' Same mapping as DameMonto: rate 0 fills T0, rate 16 fills T16 and IVA, and other rates
        ' are dropped.
        For Each Renglon In dtMontos.Rows
            If Renglon("IVA_PORC") = 0 Then
                Montos.T0 = Renglon("SUBT")
            ElseIf Renglon("IVA_PORC") = 16 Then
                Montos.T16 = Renglon("SUBT")
                Montos.IVA = Renglon("IVA")
            End If
        Next
        cnn.Close()
        Return Montos
    End Function

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim Contador As Integer
        Dim Suma As Double
        Dim Texto As String
        ' Longitud is the CARACTERES entry under DATOS in Conf.ini in the application folder. Only
        ' exactly 30 selects the narrow layout; any other value uses the 40-column branch, whose
        ' widths are fixed.
        Dim Longitud As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CARACTERES", 40)

        Dim Renglon As String
        Dim impresora As New clsImpimir
        Dim MontosNotas As Montos
        Dim MontosFact As Montos
        ' The narrow header prints the chosen start and end dates as well as the print time.
        If Longitud = 30 Then
            Texto = "## LISTADO DE NOTAS DE VENTA ##"
            impresora.TextoCentro(Texto)

            Texto = gloEMPRESA
            impresora.TextoCentro(Texto)
            Texto = gloCALLE + " " + gloNO_EXT + " " + gloNO_INT
            impresora.TextoCentro(Texto)

            Texto = "COL: " + gloCOLONIA + ", CP: " + gloCP
            impresora.TextoCentro(Texto)
            Texto = gloLOCALIDAD + ", " + gloESTADO
            impresora.TextoCentro(Texto)
            Texto = "FECHA: " & txtFechaIni.Fecha & " al " & txtFechaFin.Fecha
            impresora.TextoCentro(Texto)

            Texto = "FECHA IMPRESION: " & Date.Now.ToString
            impresora.TextoCentro(Texto)
            Texto = "CAJA NUM: " & txtCaja.Texto
            impresora.TextoCentro(Texto)

            Texto = "ST ID      NOTA    USUARIO      TOTAL "
            impresora.TextoIzquierda(Texto)

            ' Rows with a null or zero TOTAL are skipped. The zero check uses Val of the cell, so
            ' a total that Val reads as 0 is left out too.
            For Contador = 0 To Grid.Rows.Count - 1
                ' Rows with a null or zero total are skipped, and later rows are still printed.
                If Grid.Item(Grid.Columns("TOTAL").Index, Contador).Value Is DBNull.Value Then
                    Continue For
                End If
                ' Fields are overlaid with Mid onto 29 spaces: STATUS from 1, ID from 3,
                ' REFERENCIA from 10, USUARIO from 18, and the total last. Mid never lengthens the
                ' line, so overflow is cut, and each later write covers the tail of the earlier
                ' one; ID keeps only positions 3 to 9.
                Renglon = Space(29)
                Suma = Val(Grid.Item(Grid.Columns("TOTAL").Index, Contador).Value)
                If Suma = 0 Then
                    Continue For
                End If

                Texto = Grid.Item(Grid.Columns("STATUS").Index, Contador).Value
                Mid(Renglon, 1) = Texto
                Texto = Grid.Item(Grid.Columns("ID").Index, Contador).Value
                Mid(Renglon, 3) = Texto
                Texto = Grid.Item(Grid.Columns("REFERENCIA").Index, Contador).Value
                Mid(Renglon, 10) = Texto
                Texto = Grid.Item(Grid.Columns("USUARIO").Index, Contador).Value
                Mid(Renglon, 18) = Texto
                Texto = Format(Suma, "#,##0.00")
                ' Example: 1234.5 formats as "1,234.50", 8 characters, so it starts at 29 - 8 = 21
                ' and fills 21 to 28. A text of 28 or more characters would give a start below 1,
                ' which Mid rejects with an ArgumentException.
                Mid(Renglon, 29 - Texto.Length) = Texto
                impresora.TextoIzquierda(Renglon)
            Next


            Renglon = "--------------------------------"
            impresora.TextoIzquierda(Renglon)
            ' Here Renglon is Space(30). TOTAL starts at 10 and the grand total ends at 28,
            ' matching the row totals.
            Renglon = Space(Longitud)
            Mid(Renglon, 10) = "TOTAL"
            Texto = txtTotal.Valor.ToString("#,##0.00")
            Mid(Renglon, 29 - Len(Texto)) = Texto
            impresora.TextoIzquierda(Renglon)
            impresora.Separador()
            ' In COBROS mode nothing follows the grand total; the two breakdown sections print
            ' only in other modes.
            If TIPOCAJA = "COBROS" Then

            Else

                Texto = "##### DESGLOCE #####"
                impresora.TextoCentro(Texto)
                ' The heading follows the same precedence as the sums, so Activos wins. With
                ' neither box checked, it ends at "Y ".
                Texto = "NOTAS FACTURADAS Y "
                If chkActivos.Checked = True Then
                    Texto = Texto + "ACTIVAS"
                ElseIf chkPagados.Checked = True Then
                    Texto = Texto + "PAGADAS"
                End If

                impresora.TextoCentro(Texto)
                ' DameMonto runs its own query at print time, so these figures come from the
                ' database as it is now, not from Grid.
                MontosNotas = DameMonto()
                Renglon = Space(Longitud)
                Mid(Renglon, 10) = "VENTAS T0"
                Texto = Format(MontosNotas.T0, "#,##0.00")
                ' Breakdown amounts use 30 - Len, so they end at column 29, one to the right of
                ' the listing totals; "0.00" starts at 26.
                Mid(Renglon, 30 - Len(Texto)) = Texto
                impresora.TextoIzquierda(Renglon)

                Renglon = Space(Longitud)
                Mid(Renglon, 10) = "VENTAS T16"
                Texto = Format(MontosNotas.T16, "#,##0.00")
                Mid(Renglon, 30 - Len(Texto)) = Texto
                impresora.TextoIzquierda(Renglon)

                Renglon = Space(Longitud)
                Mid(Renglon, 10) = "IVA"
                Texto = Format(MontosNotas.IVA, "#,##0.00")
                Mid(Renglon, 30 - Len(Texto)) = Texto
                impresora.TextoIzquierda(Renglon)

                Renglon = Space(Longitud)
                Mid(Renglon, 10) = "TOTAL"
                Texto = Format((MontosNotas.T0 + MontosNotas.T16 + MontosNotas.IVA), "#,##0.00")
                Mid(Renglon, 30 - Len(Texto)) = Texto
                impresora.TextoIzquierda(Renglon)
                impresora.Separador()
                Texto = "##### FACTURADO #####"
                impresora.TextoCentro(Texto)
                ' DameFacturado opens a second, separate connection.
                MontosFact = DameFacturado()
                Renglon = Space(Longitud)
                Mid(Renglon, 10) = "VENTAS T0"
                Texto = Format(MontosFact.T0, "#,##0.00")
                Mid(Renglon, 30 - Len(Texto)) = Texto
                impresora.TextoIzquierda(Renglon)

                Renglon = Space(Longitud)
                Mid(Renglon, 10) = "VENTAS T16"
                Texto = Format(MontosFact.T16, "#,##0.00")
                Mid(Renglon, 30 - Len(Texto)) = Texto
                impresora.TextoIzquierda(Renglon)

                Renglon = Space(Longitud)
                Mid(Renglon, 10) = "IVA"
                Texto = Format(MontosFact.IVA, "#,##0.00")
                Mid(Renglon, 30 - Len(Texto)) = Texto
                impresora.TextoIzquierda(Renglon)

                Renglon = Space(Longitud)
                Mid(Renglon, 10) = "TOTAL"
                Texto = Format((MontosFact.T0 + MontosFact.T16 + MontosFact.IVA), "#,##0.00")
                Mid(Renglon, 30 - Len(Texto)) = Texto
                impresora.TextoIzquierda(Renglon)
                Renglon = "--------------------------------"
                impresora.TextoCentro(Renglon)
            End If

        Else

            ' The 40-column header shows only the print time as FECHA, not the chosen date range.
            Texto = "### LISTADO DE NOTAS DE VENTA ###"
            impresora.TextoCentro(Texto)

            Texto = gloEMPRESA
            impresora.TextoCentro(Texto)
            Texto = gloCALLE + " " + gloNO_EXT + " " + gloNO_INT
            impresora.TextoCentro(Texto)

            Texto = "COL: " + gloCOLONIA + ", CP: " + gloCP
            impresora.TextoCentro(Texto)
            Texto = gloLOCALIDAD + ", " + gloESTADO
            impresora.TextoCentro(Texto)
            Texto = "FECHA: " & Date.Now.ToString
            impresora.TextoCentro(Texto)
            Texto = "CAJA NUM: " & txtCaja.Texto
            impresora.TextoCentro(Texto)

            Texto = "ST ID      NOTA    USUARIO      TOTAL "
            impresora.TextoIzquierda(Texto)

            For Contador = 0 To Grid.Rows.Count - 1
                ' Same skip rule as the 30-column layout: rows with a null or zero total are left
                ' out.
                If Grid.Item(Grid.Columns("TOTAL").Index, Contador).Value Is DBNull.Value Then
                    Continue For
                End If
                ' Same overlay on 39 spaces: USUARIO moves to 21 and the total ends at 38, e.g.
                ' "1,234.50" starts at 31.
                Renglon = Space(39)
                Suma = Val(Grid.Item(Grid.Columns("TOTAL").Index, Contador).Value)
                If Suma = 0 Then
                    Continue For
                End If

                Texto = Grid.Item(Grid.Columns("STATUS").Index, Contador).Value
                Mid(Renglon, 1) = Texto
                Texto = Grid.Item(Grid.Columns("ID").Index, Contador).Value
                Mid(Renglon, 3) = Texto
                Texto = Grid.Item(Grid.Columns("REFERENCIA").Index, Contador).Value
                Mid(Renglon, 10) = Texto
                Texto = Grid.Item(Grid.Columns("USUARIO").Index, Contador).Value
                Mid(Renglon, 21) = Texto
                Texto = Format(Suma, "#,##0.00")
                Mid(Renglon, 39 - Texto.Length) = Texto
                impresora.TextoIzquierda(Renglon)
            Next


            Renglon = "----------------------------------------"
            impresora.TextoIzquierda(Renglon)
            ' The width is fixed at 40 here whatever Longitud says; TOTAL starts at 20 and the
            ' amount ends at 38.
            Renglon = Space(40)
            Mid(Renglon, 20) = "TOTAL"
            Texto = txtTotal.Valor.ToString("#,##0.00")
            Mid(Renglon, 39 - Len(Texto)) = Texto
            impresora.TextoIzquierda(Renglon)
            impresora.Separador()
            If TIPOCAJA = "COBROS" Then

            Else

                Texto = "##### DESGLOCE #####"
                impresora.TextoCentro(Texto)
                Texto = "NOTAS FACTURADAS Y "
                If chkActivos.Checked = True Then
                    Texto = Texto + "ACTIVAS"
                ElseIf chkPagados.Checked = True Then
                    Texto = Texto + "PAGADAS"
                End If
                impresora.TextoCentro(Texto)
                MontosNotas = DameMonto()
                Renglon = Space(40)
                ' In this layout, breakdown labels start at 15 and amounts end at 39 through 40 -
                ' Len.
                Mid(Renglon, 15) = "VENTAS T0"
                Texto = Format(MontosNotas.T0, "#,##0.00")
                Mid(Renglon, 40 - Len(Texto)) = Texto
                impresora.TextoIzquierda(Renglon)

                Renglon = Space(40)
                Mid(Renglon, 15) = "VENTAS T16"
                Texto = Format(MontosNotas.T16, "#,##0.00")
                Mid(Renglon, 40 - Len(Texto)) = Texto
                impresora.TextoIzquierda(Renglon)

                Renglon = Space(40)
                Mid(Renglon, 15) = "IVA"
                Texto = Format(MontosNotas.IVA, "#,##0.00")
                Mid(Renglon, 40 - Len(Texto)) = Texto
                impresora.TextoIzquierda(Renglon)

                Renglon = Space(40)
                Mid(Renglon, 15) = "TOTAL"
                Texto = Format((MontosNotas.T0 + MontosNotas.T16 + MontosNotas.IVA), "#,##0.00")
                Mid(Renglon, 40 - Len(Texto)) = Texto
                impresora.TextoIzquierda(Renglon)

                impresora.Separador()
                Texto = "##### FACTURADO #####"
                impresora.TextoCentro(Texto)
                MontosFact = DameFacturado()
                Renglon = Space(40)
                Mid(Renglon, 15) = "VENTAS T0"
                Texto = Format(MontosFact.T0, "#,##0.00")
                Mid(Renglon, 40 - Len(Texto)) = Texto
                impresora.TextoIzquierda(Renglon)

                Renglon = Space(40)
                Mid(Renglon, 15) = "VENTAS T16"
                Texto = Format(MontosFact.T16, "#,##0.00")
                Mid(Renglon, 40 - Len(Texto)) = Texto
                impresora.TextoIzquierda(Renglon)

                Renglon = Space(40)
                Mid(Renglon, 15) = "IVA"
                Texto = Format(MontosFact.IVA, "#,##0.00")
                Mid(Renglon, 40 - Len(Texto)) = Texto
                impresora.TextoIzquierda(Renglon)

                Renglon = Space(40)
                Mid(Renglon, 15) = "TOTAL"
                Texto = Format((MontosFact.T0 + MontosFact.T16 + MontosFact.IVA), "#,##0.00")
                Mid(Renglon, 40 - Len(Texto)) = Texto
                impresora.TextoIzquierda(Renglon)


                Renglon = "----------------------------------------"
                impresora.TextoCentro(Renglon)
            End If
        End If

        ' Imprimir is called once, after every section has been passed to impresora.
        impresora.Separador()
        impresora.Imprimir()

    End Sub


    ''' <summary>
    ''' On Avanza a Tab keystroke is sent, so focus moves to the next control in tab order;
    ''' txtFechaFin and txtUsuario do the same.
    ''' </summary>
    Private Sub txtFechaIni_Avanza() Handles txtFechaIni.Avanza
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtFechaFin_Avanza() Handles txtFechaFin.Avanza
        SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' This handler and the other empty handlers below run no code.
    ''' </summary>
    Private Sub txtFechaIni_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFechaIni.Load

    End Sub

    Private Sub txtUsuario_Avanza() Handles txtUsuario.Avanza
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtUsuario_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUsuario.Load

    End Sub

    Private Sub lblUsuario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUsuario.Click

    End Sub

    Private Sub txtCaja_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCaja.Load

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub chkPagados_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPagados.CheckedChanged

    End Sub

    Private Sub chkActivos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkActivos.CheckedChanged

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub txtFechaFin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFechaFin.Load

    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub txtTotal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTotal.Load

    End Sub

    Private Sub btnAyuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAyuda.Click

    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub
End Class
