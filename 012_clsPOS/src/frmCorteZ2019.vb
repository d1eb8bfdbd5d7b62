' Builds and prints the daily Z cut of one cash register. It refuses while the day still has
' records without a Y cut, and it shows an existing Z cut as a reprint. When none exists it writes
' a 40-column report into lstImprimir. The report lists each Y cut of the date, a payment summary
' and optional detail sections. Printing a new cut first saves a CORTEZ row through GrabarCorteZ.
' It then stamps that ID onto the day's sale headers and INGRESOS_EGRESOS rows, and finally sends
' the list lines to the printer. The WHERE clauses come from Condicion, which also refreshes the
' shared strFecha. FolioIni, FolioFin, VentaTotal and TotalDineroVentaTotal carry values from the
' report build into RelizarCorteZ.
Imports System.Data.SqlClient

Public Class frmCorteZ2019
    ''' <summary>
    ''' Set to True after the first print. From then on, further prints skip writing a cut, and
    ''' closing the form calls formPos2024.Desactivar.
    ''' </summary>
    Public SehizoCorte As Boolean = False
    Public FolioCorteZ As Long 'Indica el folio de corte para el ticket
    Public Caja As String
    ''' <summary>
    ''' A caller that sets this above zero before the form loads gets a read-only reprint.
    ''' btnRefresh_Click also fills it from ExisteCorte.
    ''' </summary>
    Public IDCorte As Long  'Indica el ID de corte
    Public FechaCorte As Date
    Public UsuarioCorte As String
    ''' <summary>
    ''' Assigned first in CorteZ and then rebuilt by RelacionCortez from the Y cuts. RelizarCorteZ
    ''' saves the final pair with the Z cut.
    ''' </summary>
    Private FolioIni As Long
    Private FolioFin As Long
    ''' <summary>
    ''' Sum of the MONTO of every Y cut listed by RelacionCortez, saved as the Z cut's MONTO. No
    ''' code in this class sets it back to zero.
    ''' </summary>
    Private TotalDineroVentaTotal As Double
    Private TotalDineroCredito As Double
    Private TotalDineroEfectivo As Double
    Private TotalAbonos As Double
    ''' <summary>
    ''' Header and line table names, chosen on load from TIPOCAJA and spliced into every query.
    ''' </summary>
    Private TablaCabezas As String
    Private TablaPartidas As String
    Private MetePend As Boolean = False
    ''' <summary>
    ''' Loaded only in btnRefresh_Click, so a reprint opened from Load keeps the default False and
    ''' takes the non-blind branches.
    ''' </summary>
    Private CorteCiego As Boolean
    ''' <summary>
    ''' Sum of TOTAL from CorteZ, printed as VENTA TOTAL inside RelacionCortez.
    ''' </summary>
    Private VentaTotal As Double
    ''' <summary>
    ''' yyyyMMdd date shared by Condicion, btnRefresh_Click and DetalleAgrupar. RelacionCortez and
    ''' RelizarCorteZ declare their own local of the same name.
    ''' </summary>
    Private strFecha As String
    Private YaRealizado As Boolean = False

    ''' <summary>
    ''' Derecha equals 2, so the calls that pass a literal 2 to Inserta right-align.
    ''' </summary>
    Private Enum Alineacion
        Izquierda = 1
        Derecha = 2
    End Enum

    ''' <summary>
    ''' Reading option defaults from Conf.ini here also sets the checkbox states that Condicion and
    ''' the detail sections read later.
    ''' </summary>
    Private Sub frmCorteZ2019_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Any TIPOCAJA other than VENTASCOBRO uses the _PAGOS table pair.
        If TIPOCAJA = "VENTASCOBRO" Then
            TablaCabezas = "CABEZAS"
            TablaPartidas = "PARTIDAS"
        Else
            TablaCabezas = "CABEZAS_PAGOS"
            TablaPartidas = "PARTIDAS_PAGOS"
        End If
        chkTotalesLinea.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "TOTALESXLINEA", False)
        chkAgrupar.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "AGRUPARNOTA", False)
        chkFacturas.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "MOSTRARFACTURADOS", False)
        chkCanceladas.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "MOSTRARCANCELADAS", False)
        ' If the stored value differs from the box's current state, this raises
        ' chkResumen_CheckedChanged, which writes the same value back.
        chkResumen.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RESUMEN", False)
        'folioncorte por caja
        FolioCorteZ = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FOLIOCORTEZ", 1)

        chkActivos.Checked = GloActivos
        chkPagados.Checked = GloPagados
        txtCaja.Text = GlobalCaja
        ' Reprint path: the caller's Caja and FechaCorte replace the UI values. The report is
        ' built at once, the ID footer is added, and only printing stays enabled.
        If IDCorte > 0 Then
            txtCaja.Text = Caja
            btnRefresh.Visible = False
            txtFecha.Fecha = FechaCorte
            Me.Cursor = Cursors.WaitCursor
            CorteZ()
            Añade("", False)
            Añade("************************************", False)
            Añade("ID CORTE: " & IDCorte, True)
            Añade("************************************", False)
            Me.Cursor = Cursors.Default
            btnRefresh.Enabled = False
            txtFecha.Enabled = False
            btnImprimir.Enabled = True
        Else
            Me.Text = "Elaboración Corte Z"
            txtFecha.Fecha = DameFechaPOS()
        End If
    End Sub

    ''' <summary>
    ''' Fills 40 columns with Caracter and overlays Texto at (40 - length) / 2. For " CORTE Z " (9
    ''' chars), 31 / 2 = 15.5, and assigning to Integer rounds to even, giving column 16. Because
    ''' nothing lifts a zero start, Texto must be at most 38 characters.
    ''' </summary>
    Private Sub Titulo(ByVal Texto As String, ByVal Caracter As String)
        Dim ReglonMostrar As String
        Dim DesdeToncito As Integer
        Dim Cadena, Tamaño As Integer

        Tamaño = Len(Texto)
        ReglonMostrar = Space(40)
        For Cadena = 1 To 40
            Mid(ReglonMostrar, Cadena) = Caracter
        Next
        DesdeToncito = 40 - Tamaño
        DesdeToncito = DesdeToncito / 2
        Mid(ReglonMostrar, DesdeToncito) = Texto
        lstImprimir.Items.Add(ReglonMostrar)
    End Sub

    ''' <summary>
    ''' Writes Longitud copies of Caracter as one list line, 40 by default to match the ticket
    ''' width.
    ''' </summary>
    Private Sub Rayitas(ByVal Caracter As String, Optional ByVal Longitud As Integer = 40)
        Dim ReglonMostrar As String
        Dim Cadena As Integer

        ReglonMostrar = Space(Longitud)
        For Cadena = 1 To Longitud
            Mid(ReglonMostrar, Cadena, 1) = Caracter
        Next
        lstImprimir.Items.Add(ReglonMostrar)
    End Sub

    ''' <summary>
    ''' Centered text starts at (40 - length) / 2, rounded to even. Ten characters start at column
    ''' 15; 11 characters give 14.5, which becomes 14. A result of 0, from a length of 39 to 41, is
    ''' lifted to 1. Longer text gives a start below 1. The Mid statement never lengthens the
    ''' 40-space line, so the tail of the text beyond column 40 is cut.
    ''' </summary>
    Private Sub Añade(ByVal Texto As String, Optional ByVal Centro As Boolean = False)
        Dim ReglonMostrar As String
        Dim Desde As Integer
        Dim Longitud As Integer

        If Centro = False Then
            lstImprimir.Items.Add(Texto)
        ElseIf Centro = True Then
            Longitud = Len(Texto)
            ReglonMostrar = Space(40)
            Desde = 40 - Longitud
            Desde = Desde / 2
            If Desde = 0 Then Desde = 1
            Mid(ReglonMostrar, Desde) = Texto
            lstImprimir.Items.Add(ReglonMostrar)
        End If
    End Sub

    ''' <summary>
    ''' Overlays Texto on the fixed-width Cadena without changing its length. Izquierda starts at
    ''' Posicion. Derecha ends just before Posicion: "1,234.50" with Posicion 30 fills columns 22 to
    ''' 29. Characters past the end of Cadena are dropped.
    ''' </summary>
    Private Function Inserta(ByVal Cadena As String, ByVal Texto As String, ByVal Posicion As Integer, Optional ByVal Alinea As Alineacion = Alineacion.Izquierda)
        Select Case Alinea
            Case Alineacion.Izquierda
                Mid(Cadena, Posicion) = Texto
            Case Alineacion.Derecha
                Mid(Cadena, Posicion - Len(Texto)) = Texto
        End Select
        Return Cadena
    End Function

    ''' <summary>
    ''' Totals the day's cut-stamped headers by STATUS. It labels "F" as FACTURADOS and every other
    ''' status as POR FACTURAR, one line per status group.
    ''' </summary>
    Private Sub DetalleFacturadas()
        Dim cTexto As String
        Dim Total As String
        Dim P As New clsConexiones.clsConexiones
        Dim dts As New DataTable
        Dim cn As SqlConnection
        cn = New SqlConnection
        P.Conexion(cn)

        Añade("", False)
        Añade("# # # DETALLE DE FACTURAS # # #", True)
        ' Condicion(1) keeps only headers that already carry an IDCORTEZ, which are the ones
        ' covered by some Y cut.
        dts = P.LeerSQL("SELECT  STATUS, SUM(TOTAL) AS TOTAL FROM " & TablaCabezas & " " & Condicion(1) & "  GROUP BY STATUS ", cn)
        cn.Close()
        For Each DR As Object In dts.Rows
            Total = Space(40)

            If DR("STATUS") = "F" Then
                Total = Inserta(Total, "FACTURADOS", 1)
            Else
                Total = Inserta(Total, "POR FACTURAR", 1)
            End If
            cTexto = Format(DR("TOTAL"), "#,##0.00")
            Total = Inserta(Total, cTexto, 30, Alineacion.Derecha)
            Añade(Total)
        Next
    End Sub


    ''' <summary>
    ''' Groups cut-stamped headers by TIPO. The HAVING clause reads strFecha after Condicion(1) has
    ''' been evaluated in the same expression, so it sees the freshly formatted date.
    ''' </summary>
    Private Sub DetalleAgrupar()
        Dim cTexto As String
        Dim Total As String
        Dim P As New clsConexiones.clsConexiones
        Dim dts As New DataTable
        Dim cn As SqlConnection
        cn = New SqlConnection
        P.Conexion(cn)

        Añade("", False)
        Añade("# # # DETALLE X TIPO NOTA # # #", True)
        dts = P.LeerSQL("SELECT TIPO, FECHA, SUM(TOTAL) AS TOTAL FROM " & TablaCabezas & " " & Condicion(1) & " GROUP BY TIPO, FECHA having fecha='" & strFecha & "'", cn)
        cn.Close()
        For Each DR As Object In dts.Rows
            Total = Space(40)
            Total = Inserta(Total, DR("TIPO"), 1)
            cTexto = Format(DR("TOTAL"), "#,##0.00")
            Total = Inserta(Total, cTexto, 30, Alineacion.Derecha)
            Añade(Total)
        Next
        Añade("", False)
    End Sub

    ''' <summary>
    ''' Lists each cancelled note with its folio and total. The heading and trailing blank line
    ''' appear only when at least one row exists.
    ''' </summary>
    Private Sub DetalleCanceladas()
        Dim Total, cTexto As String
        Dim P As New clsConexiones.clsConexiones
        Dim dts As New DataTable
        Dim cn As SqlConnection
        cn = New SqlConnection
        P.Conexion(cn)

        ' Passing True makes Condicion select STATUS 'C' and ignore the checkbox status filter.
        dts = P.LeerSQL("SELECT FOLIO, TOTAL FROM " & TablaCabezas & " " & Condicion(1, True), cn)

        If dts.Rows.Count > 0 Then
            Añade("# # # NOTAS CANCELADAS # # #", False)
            For Each DR As Object In dts.Rows
                Total = Space(40)
                Total = Inserta(Total, DR("FOLIO"), 1)
                cTexto = Format(DR("TOTAL"), "#,##0.00")
                ' The amount ends at column 14, just before the right-align position 15.
                Total = Inserta(Total, cTexto, 15, 2)
                Añade(Total)
            Next
            Añade("", False)
        End If
    End Sub

    ''' <summary>
    ''' Sums line totals per INVENTARIO.LINEA by joining the line table to inventory on CODIGO and
    ''' to the headers on IDVENTA = ID. The header filter comes from Condicion(1).
    ''' </summary>
    Private Sub DetalleLineas()
        Dim cTexto, Total As String
        Dim P As New clsConexiones.clsConexiones
        Dim dts As New DataTable
        Dim cn As SqlConnection
        cn = New SqlConnection
        P.Conexion(cn)

        dts = P.LeerSQL(" SELECT     dbo.INVENTARIO.LINEA, SUM(dbo." & TablaPartidas & ".TOTAL) AS MONTO " _
                      & "FROM         dbo.INVENTARIO INNER JOIN " _
                      & " dbo." & TablaPartidas & " ON dbo.INVENTARIO.CODIGO = dbo." & TablaPartidas & ".CODIGO INNER JOIN " _
                      & "dbo." & TablaCabezas & " ON dbo." & TablaPartidas & ".IDVENTA = dbo." & TablaCabezas & ".ID " & Condicion(1) & _
                      " GROUP BY dbo.INVENTARIO.LINEA", cn)
        cn.Close()
        Añade("", False)
        Añade("### RESUMEN DE LINEAS ###", True)
        For Each DR As Object In dts.Rows
            Total = Space(40)
            ' A null LINEA leaves the label blank but still prints the amount.
            If DR("LINEA") IsNot DBNull.Value Then Total = Inserta(Total, DR("LINEA"), 1)
            cTexto = Format(DR("MONTO"), "#,##0.00")
            Total = Inserta(Total, cTexto, 30, 2)
            Añade(Total)
        Next
        Añade("", False)
    End Sub

    ''' <summary>
    ''' Checks in order before building a new report. Records of the date still without a Y cut
    ''' block it. On CXCPOS cash registers, unstamped INGRESOS_EGRESOS rows also block it. An
    ''' existing Z cut switches to reprint mode. Only then are there sales to total.
    ''' </summary>
    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        Dim P As New clsConexiones.clsConexiones
        Dim CajaCXC As Boolean

        ' CorteCiego is read here so the blind-cut branches in RelacionCortez follow the current
        ' Conf.ini.
        CorteCiego = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTECIEGO", False)
        strFecha = Format(txtFecha.Fecha, "yyyyMMdd")

        Dim dts As New DataTable
        Dim cn As New SqlConnection
        P.Conexion(cn)
        ' Condicion(0) selects headers with IDCORTEZ = 0. Any row means a sale not yet covered by
        ' a Y cut.
        dts = P.LeerSQL("SELECT FOLIO FROM " & TablaCabezas & " " & Condicion(0), cn)
        If dts.Rows.Count > 0 Then
            cn.Close()
            Mensaje.Mensaje("Aún existen ventas pendientes por realizar el corte Y", "", True, False, True)
        Else
            'validamos si es caja de cxc o pos, para ver si se han hecho abonos sin marcarles el corte Y
            CajaCXC = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CXCPOS", False)
            If CajaCXC = True Then
                ' This check is date-only and does not filter by caja.
                dts = P.LeerSQL("SELECT USUARIO FROM INGRESOS_EGRESOS WHERE FECHA='" & Format(txtFecha.Fecha, "yyyyMMdd") & "' AND IDCORTEZ=0", cn)
                If dts.Rows.Count > 0 Then
                    cn.Close()
                    Mensaje.Mensaje("Existen pagos de crédito que no han sido mostrados en el corte Y del usuario.", "", True, False, True)
                    Exit Sub
                End If
            End If
            ' A found ID is kept in IDCorte. That makes btnImprimir_Click print without writing a
            ' new cut.
            IDCorte = ExisteCorte(txtFecha.Fecha, txtCaja.Text, "Z", "")
            If IDCorte > 0 Then
                Mensaje.Mensaje("Ya se fué realizado el corte, se mostrará solo informativo", "", True, False, True)
                btnRefresh.Visible = False
                Me.Cursor = Cursors.WaitCursor
                CorteZ()
                Añade("", False)
                Añade("************************************", False)
                Añade("ID CORTE: " & IDCorte, True)
                Añade("************************************", False)
                btnRefresh.Enabled = False
                txtFecha.Enabled = False
                btnImprimir.Enabled = True
            Else
                Me.Cursor = Cursors.WaitCursor
                ' A null MIN means no cut-stamped, non-DEVPOS header exists for the date and caja,
                ' so printing is disabled.
                dts = P.LeerSQL("SELECT MIN(FOLIO), MAX(FOLIO) FROM " & TablaCabezas & " " & Condicion(1) & " AND TIPO <>'DEVPOS'", cn)
                If dts(0)(0) Is DBNull.Value Then
                    Me.Cursor = Cursors.Default
                    cn.Close()
                    btnImprimir.Enabled = False
                    Mensaje.Mensaje("No existen ventas por totalizar", "", True, False, True)
                Else
                    cn.Close()
                    MetePend = False
                    btnImprimir.Enabled = True
                    lstImprimir.Items.Clear()
                    CorteZ()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the whole report. The header is followed by the Y-cut relation, then each optional
    ''' section whose box is checked, in the fixed order agrupar, lineas, facturas, canceladas. It
    ''' also rechecks the folio range, so the reprint path from Load gets the same empty guard.
    ''' </summary>
    Private Sub CorteZ()
        Dim P As New clsConexiones.clsConexiones
        Dim dts As New DataTable
        Dim cn As New SqlConnection
        Dim cTexto As String
        Dim Empresa As String

        Me.Cursor = Cursors.WaitCursor
        P.Conexion(cn)
        ' DEVPOS rows are left out of the folio range but not out of the SUM below.
        dts = P.LeerSQL("SELECT MIN(FOLIO), MAX(FOLIO) FROM " & TablaCabezas & " " & Condicion(1) & " AND TIPO<>'DEVPOS'", cn)
        If dts(0)(0) Is DBNull.Value Then
            Me.Cursor = Cursors.Default
            cn.Close()
            btnImprimir.Enabled = False
            Mensaje.Mensaje("No existen ventas por totalizar", "", True, False, True)
            Exit Sub
        End If

        cn.Close()
        lstImprimir.Items.Clear()

        cTexto = Space(40)

        Rayitas("#")

        Titulo(" CORTE Z ", "#")
        ' Only a known IDCorte marks the report as a reprint; a cut written during this session
        ' does not.
        If IDCorte > 0 Then Titulo(" REIMPRESION ", "#")
        Rayitas("#")
        Añade("", False)
        Empresa = gloEMPRESA
        Añade(Empresa, False)
        cTexto = gloCALLE & " " & gloNO_EXT & " " & gloNO_INT
        Añade(cTexto, False)
        cTexto = "COL: " & gloCOLONIA & ", CP: " & gloCP
        Añade(cTexto, False)
        cTexto = gloLOCALIDAD & ", " & gloESTADO
        Añade(cTexto, False)
        cTexto = "FECHA CORTE: " & txtFecha.Fecha
        Añade(cTexto, False)
        cTexto = "FECHA IMPRESION: " & Date.Now.ToString("dd/MMM/yy  hh:mm tt")
        Añade(cTexto, False)
        cTexto = "CAJA NUM: " & txtCaja.Text
        Añade(cTexto, False)

        Añade("", False)
        ' These values are overwritten by RelacionCortez, called a few lines below. The saved
        ' folios therefore come from the Y cuts.
        FolioIni = dts(0)(0)
        FolioFin = dts(0)(1)
        Añade("FOLIOS DEL: " & FolioIni & " AL " & FolioFin, False)
        dts = P.LeerSQL("SELECT SUM(TOTAL) FROM " & TablaCabezas & " " & Condicion(1), cn)

        ' When the sum is null, VentaTotal keeps its previous value.
        If dts(0)(0) Is DBNull.Value Then
            Añade("*** NO EXISTEN VENTAS ***", True)
        Else
            VentaTotal = dts(0)(0)
        End If
        Añade("", False)
        ' VentaTotal must be set before this call, because RelacionCortez prints it.
        Call RelacionCortez()
        If chkAgrupar.Checked = True Then
            Call DetalleAgrupar()
        End If
        If chkTotalesLinea.Checked = True Then
            Call DetalleLineas()
        End If
        If chkFacturas.Checked = True Then
            Call DetalleFacturadas()
        End If
        If chkCanceladas.Checked = True Then
            Call DetalleCanceladas()
        End If

        cn.Close()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Prints one block per Y cut of the date and caja, then a day summary and cash totals. Amounts
    ''' are right-aligned so that at most 40 columns are used.
    ''' </summary>
    Private Sub RelacionCortez()
        Dim P As New clsConexiones.clsConexiones

        'debe ser simepre maximo 40 caracteres de longitud

        Dim dtsIngresos As DataTable
        Dim dtsCab As DataTable

        Dim cn As New SqlConnection
        Dim cTexto As String
        Dim strFecha As String

        Dim DRIngresos As Object
        Dim DRCab As DataRow
        Dim txtImporte As String
        Dim strCondicionIDCORTE As String
        Dim newDate As String
        Dim DRIngresosCanc As Object
        Dim DRAbonos As Object
        Dim DRAbonosF As Object


        Dim TotalEfect As Double = 0
        Dim TotalDeb As Double = 0
        Dim TotalCred As Double = 0
        Dim TotalAbonos As Double = 0

        'ESTA PARTE ES PARA IMPRIMIR LOS CORTESX (RELACION)
        strFecha = Format(txtFecha.Fecha, "yyyyMMdd")
        P.Conexion(cn)
        dtsCab = New DataTable
        Rayitas("#")
        Añade("### RELACION DE CORTES ###", True)
        Rayitas("#")

        ' Rows with TIPO other than 'Z' are the Y cuts. The caja is compared as a number via Val.
        dtsCab = P.LeerSQL("SELECT * FROM CORTEZ WHERE FECHA='" & strFecha & "' AND CAJA=" & Val(txtCaja.Text) & " AND TIPO<>'Z'", cn)
        ' Reset so the loop can take the first Y cut's lowest folio and the last Y cut's highest
        ' one.
        FolioIni = 0
        FolioFin = 0

        For Each DRCab In dtsCab.Rows
            TotalEfect = 0
            TotalDeb = 0
            TotalCred = 0
            TotalAbonos = 0

            Añade("", False)
            cTexto = Space(40)
            Añade("IDCORTE   USUARIO   HORA    TOTAL", False)

            ' Row layout: ID at column 2, user at 10, hour at 19, amount ending at column 35.
            cTexto = Inserta(cTexto, DRCab("ID"), 2)
            cTexto = Inserta(cTexto, DRCab("USUARIO"), 10)

            txtImporte = Format(DRCab("HORA"), "HH:mm")
            cTexto = Inserta(cTexto, txtImporte, 19)

            txtImporte = Format(DRCab("MONTO"), "#,##0.00")
            cTexto = Inserta(cTexto, txtImporte, 36, 2)
            ' TotalEfect starts each cut from its recorded MONTO. The cash sales, empty-REFERENCIA
            ' rows and cash abonos below are added to it.
            TotalEfect = DRCab("MONTO")
            TotalDineroVentaTotal = TotalDineroVentaTotal + (DRCab("MONTO"))

            Añade(cTexto, False)

            '-----------------------------
            'PARTE PARA LA QUE SE PONGAN LOS FOLIOS INICIO Y FIN
            '-------------------------------------
            cTexto = "SELECT MIN(FOLIO), MAX(FOLIO) FROM " & TablaCabezas & " WHERE IDCORTEZ=" & DRCab("ID") & " AND TIPO<>'DEVPOS'"
            dtsIngresos = P.LeerSQL(cTexto, cn)

            Añade("FOLIOS DEL: " & dtsIngresos(0)(0) & " AL " & dtsIngresos(0)(1), False)

            Añade("", False)

            ' Appending "" turns a DBNull MIN into "", and Val gives 0. A Y cut without folios
            ' therefore leaves FolioIni open for the next cut. FolioFin always takes the latest
            ' cut's value.
            If FolioIni = 0 Then
                FolioIni = Val(dtsIngresos(0)(0) & "")
            End If

            FolioFin = Val(dtsIngresos(0)(1) & "")


            'ESTE EL FOLIO CORTEZ
            newDate = "IDCORTEZ=" & DRCab("ID")

            strCondicionIDCORTE = " dbo.CABEZAS.STATUS IN('A','F') "

            cTexto = "SELECT        dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO, " _
                    & "dbo.FORMAS_PAGO.DESCRIPCION " _
                    & "FROM dbo.INGRESOS_EGRESOS INNER JOIN " _
                    & " dbo.CABEZAS ON dbo.INGRESOS_EGRESOS.IDVENTA = dbo.CABEZAS.ID INNER JOIN " _
                    & " dbo.FORMAS_PAGO ON dbo.INGRESOS_EGRESOS.CONCEPTO = dbo.FORMAS_PAGO.CLAVE " _
                    & "WHERE dbo.CABEZAS.FECHA = '" & strFecha & "' " _
                    & "AND dbo.CABEZAS." & newDate & " AND " & strCondicionIDCORTE _
                    & " GROUP BY dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.FORMAS_PAGO.DESCRIPCION"

            ' Sums this Y cut's sale-linked movements (IDVENTA > 0) by payment concept, with the
            ' FORMAS_PAGO description as the third column.
            cTexto = "SELECT        dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO, " _
                  & "dbo.FORMAS_PAGO.DESCRIPCION " _
                  & " FROM  dbo.INGRESOS_EGRESOS INNER JOIN " _
                  & "  dbo.FORMAS_PAGO ON dbo.INGRESOS_EGRESOS.CONCEPTO = dbo.FORMAS_PAGO.CLAVE " _
                  & " WHERE dbo.INGRESOS_EGRESOS." & newDate & " And dbo.INGRESOS_EGRESOS.IDVENTA > 0 " _
                  & "GROUP BY dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.FORMAS_PAGO.DESCRIPCION"

            dtsIngresos = P.LeerSQL(cTexto, cn)
            For Each DRIngresos In dtsIngresos.Rows
                cTexto = Space(40)
                cTexto = Inserta(cTexto, DRIngresos("CONCEPTO"), 1)
                txtImporte = Format(DRIngresos("MONTO"), "#,##0.00")
                cTexto = Inserta(cTexto, txtImporte, 22, 2)
                cTexto = Inserta(cTexto, DRIngresos(2), 25)
                Añade(cTexto, False)
                ' Only CREDITO and EFECT feed the totals; other concepts are printed only.
                If DRIngresos(0) = "CREDITO" Then TotalCred = TotalCred + DRIngresos("MONTO")
                If DRIngresos(0) = "EFECT" Then TotalEfect = TotalEfect + DRIngresos("MONTO")
            Next


            ' Rows of this cut with an empty REFERENCIA are listed one by one with their
            ' OBSERVACIONES. Each amount is added to TotalEfect whatever its concept.
            cTexto = "SELECT     dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.INGRESOS_EGRESOS.IMPORTE AS MONTO, dbo.INGRESOS_EGRESOS.OBSERVACIONES " _
                    & " FROM dbo.INGRESOS_EGRESOS " _
                    & " WHERE dbo.INGRESOS_EGRESOS.FECHA = '" & strFecha & "' AND dbo.INGRESOS_EGRESOS." & newDate & " AND dbo.INGRESOS_EGRESOS.REFERENCIA='' "

            dtsIngresos = P.LeerSQL(cTexto, cn)
            For Each DRIngresos In dtsIngresos.Rows
                cTexto = Space(40)
                cTexto = Inserta(cTexto, DRIngresos("CONCEPTO"), 1)
                txtImporte = Format(DRIngresos("MONTO"), "#,##0.00")
                cTexto = Inserta(cTexto, txtImporte, 19, 2)
                cTexto = Inserta(cTexto, DRIngresos(2), 20)
                Añade(cTexto, False)
                TotalEfect = TotalEfect + DRIngresos("MONTO")
            Next

            cTexto = "SELECT     dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO " _
                    & " FROM dbo.INGRESOS_EGRESOS " _
                    & " WHERE dbo.INGRESOS_EGRESOS.FECHA = '" & strFecha & "' AND dbo.INGRESOS_EGRESOS." & newDate & " AND dbo.INGRESOS_EGRESOS.REFERENCIA='ABONO' " _
                    & " GROUP BY INGRESOS_EGRESOS.CONCEPTO"

            ' ABONO rows grouped by concept. All of them count toward TotalAbonos, but only EFECT
            ' ones count toward the cash figure.
            dtsIngresos = P.LeerSQL(cTexto, cn)
            If dtsIngresos.Rows.Count > 0 Then
                Añade("", False)
                Añade("### ABONOS ###", True)
                For Each DRAbonosF In dtsIngresos.Rows
                    cTexto = Space(40)
                    cTexto = Inserta(cTexto, DRAbonosF("CONCEPTO"), 1)
                    txtImporte = Format(DRAbonosF("MONTO"), "#,##0.00")
                    cTexto = Inserta(cTexto, txtImporte, 15, 2)
                    TotalAbonos = TotalAbonos + DRAbonosF("MONTO")
                    If DRAbonosF("CONCEPTO") = "EFECT" Then TotalEfect = TotalEfect + DRAbonosF("MONTO")
                    Añade(cTexto, False)
                Next
            End If

            ' In a blind cut the remaining cash is labelled by sign. For example, MONTO 1,000,
            ' EFECT sales 800 and empty-REFERENCIA rows of -1,200 give 600, printed as FALTANTE
            ' 600.00. A total of -50 prints as SOBRANTE 50.00.
            If CorteCiego = True Then
                Rayitas("-")
                cTexto = Space(40)
                If TotalEfect >= 0 Then
                    cTexto = Inserta(cTexto, "FALTANTE", 1)
                    txtImporte = Format(TotalEfect, "#,##0.00")
                Else
                    TotalEfect = Math.Abs(TotalEfect)
                    cTexto = Inserta(cTexto, "SOBRANTE", 1)
                    txtImporte = Format(TotalEfect, "#,##0.00")
                End If
                cTexto = Inserta(cTexto, txtImporte, 30, 2)
                Añade(cTexto, False)
                Rayitas("+")
            Else
                Rayitas("+")
            End If


        Next
        Añade("", False)
        Rayitas("=")
        Rayitas("=")
        cTexto = Space(40)
        ' VentaTotal comes from CorteZ and is the header sum for the whole day, not the sum of the
        ' Y cuts above.
        cTexto = Inserta(cTexto, "VENTA TOTAL", 1)
        txtImporte = Format(VentaTotal, "#,##0.00")
        cTexto = Inserta(cTexto, txtImporte, 30, 2)
        Añade(cTexto, False)
        Rayitas("=")
        Rayitas("=")
        Añade("", False)

        'PARTE PARA VER INGRESOS / EGRESOS
        Dim totalEfectGeneral As Double = 0
        Dim totalEfectRealGeneral As Double = 0
        Dim totalCreditoGeneral As Double = 0
        Dim HuboFinal As Boolean = False


        Añade("### RESUMEN DE INGRESOS/EGRESOS ###", True)
        strCondicionIDCORTE = " dbo.CABEZAS.STATUS IN('A','F') "
        strCondicionIDCORTE = strCondicionIDCORTE + " AND dbo.CABEZAS.CAJA=" & Val(txtCaja.Text)

        cTexto = "SELECT        dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO, " _
                & "dbo.FORMAS_PAGO.DESCRIPCION " _
                & "FROM dbo.INGRESOS_EGRESOS INNER JOIN " _
                & " dbo.CABEZAS ON dbo.INGRESOS_EGRESOS.IDVENTA = dbo.CABEZAS.ID INNER JOIN " _
                & " dbo.FORMAS_PAGO ON dbo.INGRESOS_EGRESOS.CONCEPTO = dbo.FORMAS_PAGO.CLAVE " _
                & "WHERE dbo.CABEZAS.FECHA = '" & strFecha & "' " _
                & "AND " & strCondicionIDCORTE _
                & " GROUP BY dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.FORMAS_PAGO.DESCRIPCION"

        ' The condition in newDate still holds the last Y cut processed in the loop, so this
        ' summary sums that cut's sale-linked movements by concept.
        cTexto = "SELECT        dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO, " _
                & "dbo.FORMAS_PAGO.DESCRIPCION " _
                & " FROM  dbo.INGRESOS_EGRESOS INNER JOIN " _
                & "  dbo.FORMAS_PAGO ON dbo.INGRESOS_EGRESOS.CONCEPTO = dbo.FORMAS_PAGO.CLAVE " _
                & " WHERE dbo.INGRESOS_EGRESOS." & newDate & " And dbo.INGRESOS_EGRESOS.IDVENTA > 0 " _
                & "GROUP BY dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.FORMAS_PAGO.DESCRIPCION"

        totalEfectGeneral = 0
        totalCreditoGeneral = 0
        dtsIngresos = P.LeerSQL(cTexto, cn)
        For Each DRIngresos In dtsIngresos.Rows
            cTexto = Space(40)
            cTexto = Inserta(cTexto, DRIngresos("CONCEPTO"), 1)
            txtImporte = Format(DRIngresos("MONTO"), "#,##0.00")
            cTexto = Inserta(cTexto, txtImporte, 19, 2)
            cTexto = Inserta(cTexto, DRIngresos(2), 20)
            Añade(cTexto, False)
            ' CREDITO feeds VENTA A CREDITO. EFECT feeds both the general cash total and the real
            ' cash total.
            If DRIngresos(0) = "CREDITO" Then totalCreditoGeneral = totalCreditoGeneral + DRIngresos(1)
            If DRIngresos(0) = "EFECT" Then
                totalEfectGeneral = totalEfectGeneral + DRIngresos(1)
                totalEfectRealGeneral = totalEfectRealGeneral + DRIngresos(1)
            End If
        Next

        Añade("", False)

        ' From here on, the caja filter uses GlobalCaja on INGRESOS_EGRESOS, not the txtCaja value
        ' used by the header queries.
        strCondicionIDCORTE = " AND dbo.INGRESOS_EGRESOS.CAJA=" & Val(GlobalCaja)
        cTexto = "SELECT     dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO " _
                    & " FROM dbo.INGRESOS_EGRESOS " _
                    & " WHERE dbo.INGRESOS_EGRESOS.FECHA = '" & strFecha & "' " _
                    & " AND dbo.INGRESOS_EGRESOS.REFERENCIA='' " & strCondicionIDCORTE _
                    & " GROUP BY dbo.INGRESOS_EGRESOS.CONCEPTO ORDER BY CONCEPTO"

        dtsIngresos = P.LeerSQL(cTexto, cn)
        For Each DRIngresosCanc In dtsIngresos.Rows
            cTexto = Space(40)
            cTexto = Inserta(cTexto, DRIngresosCanc("CONCEPTO"), 1)
            txtImporte = Format(DRIngresosCanc("MONTO"), "#,##0.00")
            cTexto = Inserta(cTexto, txtImporte, 19, 2)
            ' A FINAL concept is left out of totalEfectGeneral and only raises HuboFinal. Every
            ' row of this query, FINAL included, goes into totalEfectRealGeneral.
            If Not DRIngresosCanc("CONCEPTO") = "FINAL" Then
                totalEfectGeneral = totalEfectGeneral + DRIngresosCanc("MONTO")
            Else
                If DRIngresosCanc("CONCEPTO") = "FINAL" Then HuboFinal = True
            End If
            Añade(cTexto, False)
            totalEfectRealGeneral = totalEfectRealGeneral + DRIngresosCanc(1)
        Next

        cTexto = "SELECT     dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO " _
                   & " FROM dbo.INGRESOS_EGRESOS " _
                   & " WHERE dbo.INGRESOS_EGRESOS.FECHA = '" & strFecha & "' " _
                   & " AND dbo.INGRESOS_EGRESOS.REFERENCIA='ABONO' " & strCondicionIDCORTE _
                   & " GROUP BY INGRESOS_EGRESOS.CONCEPTO"
        dtsIngresos = P.LeerSQL(cTexto, cn)
        If dtsIngresos.Rows.Count > 0 Then
            Añade("", False)
            Añade("### ABONOS ###", True)
            For Each DRAbonos In dtsIngresos.Rows
                cTexto = Space(40)
                cTexto = Inserta(cTexto, DRAbonos("CONCEPTO"), 1)
                txtImporte = Format(DRAbonos("MONTO"), "#,##0.00")
                cTexto = Inserta(cTexto, txtImporte, 15, 2)

                ' Cash abonos add to the real total, while every abono adds to the general total.
                ' For example, EFECT sales 800, FINAL 300, another row of -200 and abonos EFECT
                ' 100 and another 50 give a real total of 1,000 and a general total of 750.
                If DRAbonos("CONCEPTO") = "EFECT" Then totalEfectRealGeneral = totalEfectRealGeneral + DRAbonos("MONTO")
                totalEfectGeneral = totalEfectGeneral + DRAbonos("MONTO")

                Añade(cTexto, False)
            Next
        End If
        ' Without a blind cut the real total is printed as TOTAL EN CAJA. With one, it is printed
        ' as FALTANTE when zero or more and as SOBRANTE with its absolute value when negative.
        If CorteCiego = False Then

            Rayitas("=")
            cTexto = Space(40)
            cTexto = Inserta(cTexto, "TOTAL EN CAJA", 1)
            txtImporte = Format(totalEfectRealGeneral, "#,##0.00")
            cTexto = Inserta(cTexto, txtImporte, 30, 2)
            Añade(cTexto, False)
        Else
            Añade("", False)
            Rayitas("=")
            cTexto = Space(40)

            If totalEfectRealGeneral >= 0 Then
                cTexto = Inserta(cTexto, "FALTANTE", 1)
                txtImporte = Format(totalEfectRealGeneral, "#,##0.00")
            Else
                totalEfectRealGeneral = Math.Abs(totalEfectRealGeneral)
                cTexto = Inserta(cTexto, "SOBRANTE", 1)
                txtImporte = Format(totalEfectRealGeneral, "#,##0.00")
            End If
            cTexto = Inserta(cTexto, txtImporte, 30, 2)
            Añade(cTexto, False)

        End If

        cTexto = Space(40)
        cTexto = Inserta(cTexto, "VENTA A CREDITO", 1)
        txtImporte = Format(totalCreditoGeneral, "#,##0.00")
        cTexto = Inserta(cTexto, txtImporte, 30, 2)
        Añade(cTexto, False)

        Añade("========================================", False)

        ' Only when a FINAL row exists is the general total printed as a second TOTAL EN CAJA
        ' line.
        If HuboFinal = True Then
            cTexto = Space(40)
            cTexto = Inserta(cTexto, "TOTAL EN CAJA", 1)
            txtImporte = Format(totalEfectGeneral, "#,##0.00")
            cTexto = Inserta(cTexto, txtImporte, 30, 2)
            Añade(cTexto, False)
        End If

        Añade("", False)
        cn.Close()

    End Sub

    ''' <summary>
    ''' Builds the shared WHERE clause on TablaCabezas for the selected date and caja. 0 selects
    ''' rows with IDCORTEZ = 0; any other value selects rows already stamped with a cut.
    ''' </summary>
    Private Function Condicion(ByVal CondicionIDCorte As Integer, Optional ByVal Canceladas As Boolean = False) As String
        Dim Texto As String

        ' Refreshing strFecha here is the reason callers that read strFecha after calling this
        ' function see the current picker date.
        strFecha = Format(txtFecha.Fecha, "yyyyMMdd")
        Dim Activos As Boolean
        Dim Pagados As Boolean

        Activos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACTIVOS", True)
        Pagados = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGADOS", False)

        Texto = " WHERE " & TablaCabezas & ".FECHA='" & strFecha & "'"
        Texto = Texto & " AND " & TablaCabezas & ".CAJA = " & Val(txtCaja.Text)
        If CondicionIDCorte = 0 Then
            Texto = Texto & " AND " & TablaCabezas & ".IDCORTEZ = 0"
        Else
            Texto = Texto & " AND " & TablaCabezas & ".IDCORTEZ <> 0"
        End If


        ' The status filter follows the checkboxes. Both checked gives A, P and F; only Activos
        ' gives A and F; only Pagados gives P and F. With neither checked no status term is added.
        If Canceladas = True Then
            Texto = Texto & " AND " & TablaCabezas & ".STATUS ='C' "
        Else
            If chkActivos.Checked = True And chkPagados.Checked = True Then
                Texto = Texto & " AND " & TablaCabezas & ".STATUS IN('A','P','F') "
            Else
                If chkActivos.Checked = True And chkPagados.Checked = False Then
                    Texto = Texto & " AND " & TablaCabezas & ".STATUS IN('A','F') "
                Else
                    If chkActivos.Checked = False And chkPagados.Checked = True Then
                        Texto = Texto & " AND " & TablaCabezas & ".STATUS IN('P','F') "
                    End If
                End If
            End If
        End If

        Return Texto
    End Function

    ''' <summary>
    ''' Same date and IDCORTEZ rule as Condicion, with no caja or status term. The default "*" adds
    ''' no REFERENCIA filter, and any other value is matched exactly.
    ''' </summary>
    Private Function CondicionIngreso(ByVal CondicionIDCorte As Integer, Optional ByVal Referencia As String = "*") As String
        Dim Texto As String

        strFecha = Format(txtFecha.Fecha, "yyyyMMdd")
        Dim Activos As Boolean
        Dim Pagados As Boolean

        Activos = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACTIVOS", True)
        Pagados = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGADOS", False)

        Texto = " WHERE FECHA='" & strFecha & "'"
        If CondicionIDCorte = 0 Then
            Texto = Texto & " AND IDCORTEZ = 0"
        Else
            Texto = Texto & " AND IDCORTEZ <> 0"
        End If

        If Referencia <> "*" Then
            Texto = Texto & " AND REFERENCIA= '" & Referencia & "' "
        End If


        Return Texto
    End Function


    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        If SehizoCorte Then formPos2024.Desactivar()
        Me.Close()
    End Sub

    ''' <summary>
    ''' A new cut is written only when no cut ID is known and nothing was printed yet. Declining the
    ''' confirmation leaves without printing. Otherwise every list line is sent left-aligned,
    ''' followed by a separator and the print call.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim Renglon As Integer
        Dim Texto As String
        Dim Imp As clsImpimir
        If IDCorte > 0 Or SehizoCorte = True Then
        Else
            If Mensaje.Mensaje("Al imprimir el corte se realizará el cierre", "¿Deseas continuar?", False, True, True) = True Then
                RelizarCorteZ()
                btnRefresh.Enabled = False
                txtFecha.Enabled = False
            Else
                Exit Sub
            End If
        End If

        Imp = New clsImpimir
        For Renglon = 0 To lstImprimir.Items.Count - 1
            Texto = lstImprimir.Items(Renglon).ToString
            Imp.TextoIzquierda(Texto)
        Next
        Imp.Separador()
        Imp.Imprimir()
        ' After the first print SehizoCorte blocks another write, even though IDCorte was never
        ' set from the new ID.
        SehizoCorte = True
        btnRefresh.Enabled = False
        txtFecha.Enabled = False
    End Sub

    ''' <summary>
    ''' Saves the Z cut and then stamps it on the day's records. It returns the new ID, which comes
    ''' from GrabarCorteZ.
    ''' </summary>
    Private Function RelizarCorteZ() As Long
        Dim dtsCorteZ As New DataTable
        Dim Creador As clsCrearTablas.clsCrearTablas
        Dim DRCorteZ As DataRow
        Dim clsNotas As Global.clsPOS.clsNotas
        Dim strCorteZ As Long
        Dim strFecha As String
        Dim sql As String

        '------------------------------------------
        Creador = New clsCrearTablas.clsCrearTablas
        ' The single row carries the folios and TotalDineroVentaTotal left by the last report
        ' build, so the report must be built before this runs.
        dtsCorteZ = Creador.TablaCorteZ()
        DRCorteZ = dtsCorteZ.NewRow()
        DRCorteZ("FECHA") = txtFecha.Fecha
        DRCorteZ("HORA") = Date.Now
        DRCorteZ("USUARIO") = GlobalUsuario
        DRCorteZ("CAJA") = GlobalCaja
        DRCorteZ("FOLIOINI") = FolioIni
        DRCorteZ("FOLIOFIN") = FolioFin
        DRCorteZ("TIPO") = "Z"
        DRCorteZ("MONTO") = TotalDineroVentaTotal
        dtsCorteZ.Rows.Add(DRCorteZ)

        clsNotas = New Global.clsPOS.clsNotas
        ' The ID footer is appended to lstImprimir before btnImprimir_Click reads the list, so the
        ' printed ticket includes it.
        strCorteZ = clsNotas.GrabarCorteZ(dtsCorteZ)
        Añade("", False)
        Añade("************************************", False)
        Añade("ID CORTE: " & strCorteZ, True)
        Añade("************************************", False)

        'ya hice el corte, ahora viene gurdar datos y no mostrar mas
        Dim strCondicionIDCORTE As String

        'AHORA RECOGEMOS LOS VALORES INGRESADOS
        strCondicionIDCORTE = ""

        If chkActivos.Checked = True And chkPagados.Checked = True Then
            strCondicionIDCORTE = " STATUS IN('A','P','F') "
        Else
            If chkActivos.Checked = True And chkPagados.Checked = False Then
                strCondicionIDCORTE = " STATUS IN('A','F') "
            Else
                If chkActivos.Checked = False And chkPagados.Checked = True Then
                    strCondicionIDCORTE = " STATUS IN('P','F') "
                Else
                    ' Unlike Condicion, having neither box checked here matches every status.
                    strCondicionIDCORTE = " 1=1 "
                End If
            End If
        End If
        strFecha = Format(txtFecha.Fecha, "yyyyMMdd")
        strCondicionIDCORTE = strCondicionIDCORTE _
                        & " AND FECHA='" & strFecha & "'"
        ' Only rows still without a Z cut for the date are stamped. This filter has no CAJA term.
        strCondicionIDCORTE = strCondicionIDCORTE + " AND IDCORTEZ = 0"

        sql = "UPDATE " & TablaCabezas & " SET CORTEZ=1, IDCORTEZ=" & strCorteZ & " WHERE " & strCondicionIDCORTE
        clsNotas.EjecutaSQL(sql)
        ' The same status, date and IDCORTEZ filter is reused on INGRESOS_EGRESOS, so that table
        ' is filtered on its own STATUS, FECHA and IDCORTEZ columns.
        sql = "UPDATE INGRESOS_EGRESOS SET IDCORTEZ=" & strCorteZ & " WHERE " & strCondicionIDCORTE
        clsNotas.EjecutaSQL(sql)

        clsNotas = Nothing
        Mensaje.Mensaje("Corte realizado con éxito.", "", True, False, True)
        btnImprimir.Enabled = True

        strFecha = Format(txtFecha.Fecha, "yyyyMMdd")
        ' Writes CORTE = True into a per-date file named CORTE plus yyyyMMdd in the application
        ' folder.
        Call EscribirDatosIni(AppPath() & "\CORTE" & strFecha, "DATOS", "CORTE", True)
        Return strCorteZ
    End Function

    ''' <summary>
    ''' Persists the option at once, so the next load restores it.
    ''' </summary>
    Private Sub chkResumen_CheckedChanged(sender As Object, e As EventArgs) Handles chkResumen.CheckedChanged
        Call EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "RESUMEN", chkResumen.Checked)
    End Sub

    ''' <summary>
    ''' Clicking the label unlocks txtCaja. Every query filter reads the caja number from that box
    ''' through Val.
    ''' </summary>
    Private Sub lblCaja_Click(sender As Object, e As EventArgs) Handles lblCaja.Click
        txtCaja.Enabled = True
    End Sub
End Class
