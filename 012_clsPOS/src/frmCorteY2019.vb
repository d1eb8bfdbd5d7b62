' Builds, shows, prints and emails the "Y" cash cut for a till, working against the sales header
' and line tables, INGRESOS_EGRESOS and CORTEZ. Load reads its settings from Conf.ini and the bill
' denominations from Montos.ini, picks the header and line tables from TIPOCAJA, and then either
' opens a stored cut read-only (IDCorte > 0) or prepares a new one. CorteY runs the queries
' filtered by Condicion and CondicionIngreso, writes a 40-column report into lstImprimir, and
' fills mailMovsCajas and mailLineas, which EnviarGMail later renders as HTML. RelizarCorteY
' stores the cut and stamps its id on the rows, so it must run after CorteY has set FolioIni,
' FolioFin and TotalVentas. In blind mode btnAplicar records the final withdrawal first, and
' CorteY then performs the cut itself.
Imports System.IO
Imports System.Net.Mail

Public Class frmCorteY2019

  ' -----------------------------------
  ' Recibe valores desde la forma llamante
  ' -----------------------------------
  Public SehizoCorte As Boolean = False
  ''' <summary>
  ''' Loaded from the FOLIOCORTEZ key of Conf.ini when the form loads, with 1 as the default.
  ''' </summary>
  Public FolioCorteZ As Long
  Public Caja As String
  ''' <summary>
  ''' Zero means a new cut and any positive value means a stored cut is being viewed. Queries filter
  ''' IDCORTEZ by this value, so before a cut they pick rows still at 0. RelizarCorteY overwrites it
  ''' with the id that GrabarCorteZ returns.
  ''' </summary>
  Public IDCorte As Long
  Public FechaCorte As Date
  Public UsuarioCorte As String

  ''' <summary>
  ''' First and last sale folio found by CorteY, excluding DEVPOS rows. RelizarCorteY copies both
  ''' into the CORTEZ record.
  ''' </summary>
  Private FolioIni As Long
  Private FolioFin As Long
  ''' <summary>
  ''' Sum of TOTAL for the filtered headers. RelizarCorteY saves it as MONTO.
  ''' </summary>
  Private TotalVentas As Double = 0
  Private GranTotal As Double = 0
  Private DineroVentas As Double
  Private DineroCredito As Double
  ''' <summary>
  ''' Name of the header table and, on the next line, the line-item table, chosen at load. Every
  ''' query in the form concatenates these names.
  ''' </summary>
  Private TablaCabezas As String
  Private TablaPartidas As String
  ''' <summary>
  ''' Set by CorteY when IDCorte &gt; 0. It keeps CorteY from performing a blind cut again while a
  ''' stored cut is reprinted.
  ''' </summary>
  Private SoloVer As Boolean = False
  ''' <summary>
  ''' Set to True after RelizarCorteY stores a cut, or after btnAplicar finishes the withdrawal and
  ''' the report.
  ''' </summary>
  Public Ok As Boolean = False

  ''' <summary>
  ''' Kept parallel to cboConcepto: entry n holds the key of combo item n, and RetiroFinal reads it
  ''' by SelectedIndex.
  ''' </summary>
  Private Conceptos() As SConceptos
  Private Asunto As String = "PRUEBA ENVIO CORTE"
  Private eto As String = "cajero@correo.example"
  Private GranCosto As Double
  Private GranPrecio As Double

  Private Sub frmCorteY2019_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    Dim ArchivoMontos As String
    Dim Campo As String
    Dim Indice As Integer

    ' The string setting is converted implicitly to Boolean. The next check can hide the button
    ' again, so it shows only when both DATOS/CORREO and CORREOCORTE/CORREOCORTE are true.
    btnMail.Visible = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORREO", CStr(False))
    If ObtenerDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "CORREOCORTE", CStr(False)) = False Then
      btnMail.Visible = False
    End If

    ' -----------------------------------
    '  Prepara la estructura de las columnas del grid de montos
    ' -----------------------------------
    ArchivoMontos = AppPath() & "\Montos.ini"
    ' CAMPO1 is read once before the loop, so the loop runs only if at least one denomination
    ' exists. Each CAMPOn becomes one grid row with its value in NOMINAL. The loop stops at the
    ' first missing key, so numbering must be consecutive: CAMPO1=500, CAMPO2=200 and no CAMPO3
    ' give two rows.
    Indice = 1

    ' -----------------------------------
    ' ' Busca si ya fue definido en el ini
    ' -----------------------------------
    Campo = ObtenerDatosIni(ArchivoMontos, "DATOS", "CAMPO" & Indice, "")

    GridMontos.Columns.Add("NOMINAL", "NOMINAL")
    GridMontos.Columns.Add("BILLETES", "BILLETES")
    GridMontos.Columns.Add("MONTO", "MONTO")

    GridMontos.Columns.Item("NOMINAL").Width = 70
    GridMontos.Columns.Item("BILLETES").Width = 70
    GridMontos.Columns.Item("MONTO").DefaultCellStyle.Format = "#,##0.00"
    GridMontos.Columns.Item("MONTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

    Do While Len(Campo) > 0
      Campo = ObtenerDatosIni(ArchivoMontos, "DATOS", "CAMPO" & Indice, "")
      If Len(Campo) > 0 Then
        GridMontos.Rows.Add()
        GridMontos.Item(GridMontos.Columns.Item("NOMINAL").Index, Indice - 1).Value = Campo
      End If
      Indice = Indice + 1
    Loop

    ' Blind mode: the cashier counts the cash on the withdrawal tab, and the report then shows the
    ' difference instead of the expected cash.
    CorteCiego = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTECIEGO", CStr(False)))
    ' "VENTASCOBRO" selects the sales tables and any other value selects the payment tables.
    ' DameCosto applies its own test to TIPOCAJA.
    If TIPOCAJA = "VENTASCOBRO" Then
      TablaCabezas = "CABEZAS"
      TablaPartidas = "PARTIDAS"
    Else
      TablaCabezas = "CABEZAS_PAGOS"
      TablaPartidas = "PARTIDAS_PAGOS"
    End If

    If CorteCiego = True Then
      ' ------------------------------------
      '   No requiere ocultar el grid de montos ciegos
      ' ------------------------------------
    Else
      ' Outside blind mode the counting tab is hidden, and btnMostrar lets the user preview the
      ' report before printing performs the cut.
      tabControl.HideTabPage(tabRetiroFinal)
      btnMostrar.Visible = True
    End If

    chkTotalesLinea.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "TOTALESXLINEA", CStr(False)))
    chkAgrupar.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "AGRUPARNOTA", CStr(False)))
    chkFacturas.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "MOSTRARFACTURADOS", CStr(False)))
    chkCanceladas.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "MOSTRARCANCELADAS", CStr(False)))
    FolioCorteZ = CLng(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FOLIOCORTEZ", CStr(1)))
    txtCaja.Text = GlobalCaja
    chkActivos.Checked = GloActivos
    chkPagados.Checked = GloPagados

    ' A stored cut is shown read-only with its own till, user and date. Those fields feed
    ' Condicion, so the same rows are found again.
    If IDCorte > 0 Then
      txtCaja.Text = Caja
      btnMail.Enabled = True
      lblConcepto.Visible = False
      cboConcepto.Visible = False
      btnAplicar.Visible = False
      txtUsuario.Texto = UsuarioCorte
      txtFecha.Fecha = FechaCorte
      ' ------------------------------------
      '   Leer informacion del corte
      ' ------------------------------------
      Me.Cursor = Cursors.WaitCursor
      If CorteCiego = True Then
        ' RET<id>.ini is written by CorteY after a blind cut. It has one section per nominal
        ' value, each holding a BILLETES key, plus the MORRALLA and OBSERVACIONES sections.
        ArchivoMontos = AppPath() & "\RET" & IDCorte & ".ini"
        '   --------------------------------
        '       Afinar los datos del corte
        '   --------------------------------
        For Indice = 0 To GridMontos.Rows.Count - 1
          Campo = ObtenerDatosIni(ArchivoMontos, GridMontos.Item(0, Indice).Value, "BILLETES", "")
          If Len(Campo) > 0 Then
            GridMontos.Item(1, Indice).Value = Campo
            ' MONTO is rebuilt as BILLETES times NOMINAL, for example 3 × 200 = 600.
            GridMontos.Item(GridMontos.Columns.Item("MONTO").Index, Indice).Value = GridMontos.Item(GridMontos.Columns.Item("BILLETES").Index, Indice).Value * GridMontos.Item(GridMontos.Columns.Item("NOMINAL").Index, Indice).Value
          End If
        Next

        Call Totales()
        txtMorralla.Valor = Val(ObtenerDatosIni(ArchivoMontos, "MORRALLA", "MORRALLA", "0"))
        txtMorralla.Enabled = False
        txtObservaciones.Texto = ObtenerDatosIni(AppPath() & "\RET" & CStr(IDCorte) & ".ini", "OBSERVACIONES", "OBSERVACIONES", "")
        txtObservaciones.Enabled = False
        txtObservaciones.Enabled = False
        GridMontos.Enabled = False

      End If
      ' IDCorte is positive here, so CorteY only rebuilds the report and never stores a new cut.
      Call CorteY()
      Me.Cursor = Cursors.Default
      btnMostrar.Enabled = False
      btnAplicar.Enabled = False
      txtFecha.Enabled = False
    Else
      Me.Text = "Elaboración Corte Y"

      ' ------------------------------------
      '   Elaborando un corte
      ' ------------------------------------
      txtUsuario.Texto = GlobalUsuario
      ' Only blind mode enables the final withdrawal and the Aplicar button for a new cut.
      If CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTECIEGO", CStr(False))) Then
        btnRetFinal.Visible = True
        btnRetFinal.Enabled = True
        btnAplicar.Enabled = True
      End If
      txtFecha.Fecha = DameFechaPOS()

      ' ----------------------------------------
      ' Leer los conceptos de egreso para el retiro final
      ' ----------------------------------------
      Dim myNotas As New clsNotas
      Dim myTablaConceptos As New DataTable
      Dim Indice1 As Integer

      ' Lists the egress payment forms that can serve as the withdrawal concept, leaving out the
      ' listed system keys. Each row goes into Conceptos and the combo in the same order, which
      ' keeps their indexes aligned.
      myTablaConceptos = myNotas.LeerSQL("SELECT CLAVE, DESCRIPCION, TIPO FROM FORMAS_PAGO WHERE CLAVE NOT IN ('CREDITO','APERTURA','COMISION','EFECT') AND TIPO='E'")

      Dim Fila As DataRow
      Indice1 = 0
      For Each Fila In myTablaConceptos.Rows
        ReDim Preserve Conceptos(Indice1)
        Conceptos(Indice1).Clave = Fila.Item("CLAVE")
        Conceptos(Indice1).Descripcion = Fila.Item("DESCRIPCION")
        Conceptos(Indice1).Tipo = Fila.Item("TIPO")
        cboConcepto.Items.Add(Fila.Item("DESCRIPCION"))
        Indice1 = Indice1 + 1
      Next

      myNotas = Nothing

      Dim IndiceLista As Integer
      ' INDICERET preselects a concept. An index above the last item leaves the combo without a
      ' selection.
      IndiceLista = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "INDICERET", CStr(0))
      If IndiceLista > cboConcepto.Items.Count - 1 Then
      Else
        cboConcepto.SelectedIndex = IndiceLista
      End If
    End If

  End Sub
  ''' <summary>
  ''' Appends one report line. With Centro the text is overlaid on 40 spaces starting at (40 −
  ''' length) / 2; for a 10-character text that is 30 / 2 = 15. The Mid statement never changes the
  ''' string's length, so anything past column 40 is cut off.
  ''' </summary>
  Private Sub Añade(ByVal Texto As String, Optional ByVal Centro As Boolean = False)
    Dim TextoCentro As String
    Dim Longitud As Integer

    If Not Centro Then
      lstImprimir.Items.Add(Texto)
    Else
      If Centro Then
        Longitud = Len(Texto)
        TextoCentro = Space(40)
        Longitud = 40 - Longitud
        Longitud = Longitud / 2
        Mid(TextoCentro, Longitud) = Texto
        lstImprimir.Items.Add(TextoCentro)
      End If
    End If
  End Sub
  ''' <summary>
  ''' Writes a 40-character banner: the line is filled with Caracter, then the text is overlaid near
  ''' the center. " CORTE Y " has 9 characters, so 31 / 2 = 15.5 rounds to even 16 and the text
  ''' starts at column 16.
  ''' </summary>
  Private Sub Titulo(ByVal Texto As String, ByVal Caracter As String)
    Dim Longitud As Integer
    Dim TextoCentro As String
    Dim Indice As Integer

    Longitud = Len(Texto)
    TextoCentro = Space(40)
    For Indice = 1 To 40
      Mid(TextoCentro, Indice) = Caracter
    Next
    Longitud = 40 - Longitud
    Longitud = Longitud / 2
    Mid(TextoCentro, Longitud) = Texto
    lstImprimir.Items.Add(TextoCentro)
  End Sub
  ''' <summary>
  ''' Adds a rule made of Longitud copies of Caracter; 40 matches the report width.
  ''' </summary>
  Private Sub Rayitas(ByVal Caracter As String, Optional ByVal Longitud As Integer = 40)
    Dim TextoCentro As String
    Dim Indice As Integer

    TextoCentro = Space(Longitud)
    For Indice = 1 To Longitud
      Mid(TextoCentro, Indice, 1) = Caracter
    Next
    lstImprimir.Items.Add(TextoCentro)
  End Sub
  Private Enum Alineacion
    Izquierda = 1
    Derecha
  End Enum
  ''' <summary>
  ''' Overwrites part of Cadena without changing its length. Left alignment starts at Posicion.
  ''' Right alignment ends just before Posicion: "1,234.50" (8 characters) at 30 fills columns 22 to
  ''' 29. Callers pass 40-space strings, so the amount columns line up.
  ''' </summary>
  Private Function Inserta(ByVal Cadena As String, ByVal Texto As String, ByVal Posicion As Integer, Optional ByVal Alinea As Alineacion = Alineacion.Izquierda)

    Select Case Alinea
      Case Alineacion.Izquierda
        Mid(Cadena, Posicion) = Texto
      Case Alineacion.Derecha
        Mid(Cadena, Posicion - Len(Texto)) = Texto
    End Select
    Inserta = Cadena

  End Function
  ''' <summary>
  ''' Sums TOTAL by STATUS over the same filtered headers. "F" is printed as invoiced and every
  ''' other status as still to invoice.
  ''' </summary>
  Private Sub DetalleFacturadas()
    Dim SQLLeer As String
    Dim myConn As New clsConexiones.clsConexiones
    Dim TablaTurnos As New DataTable
    Dim myConexion As SqlClient.SqlConnection
    Dim Cadena As String
    Dim Monto As String
    Dim Fila As Object

    myConexion = New SqlClient.SqlConnection
    myConn.Conexion(myConexion)

    Call Añade("", False)
    Call Añade("### DETALLE DE FACTURAS ###", True)
    SQLLeer = "SELECT  STATUS, SUM(TOTAL) AS TOTAL FROM " & TablaCabezas & " " & Condicion(IDCorte) & "  GROUP BY STATUS "
    TablaTurnos = myConn.LeerSQL(SQLLeer, myConexion)
    myConexion.Close()
    For Each Fila In TablaTurnos.Rows
      Cadena = Space(40)
      If Fila("STATUS") = "F" Then
        Cadena = Inserta(Cadena, "FACTURADOS", 1)
      Else
        Cadena = Inserta(Cadena, "POR FACTURAR", 1)
      End If
      Monto = Format(Fila("TOTAL"), "#,##0.00")
      Cadena = Inserta(Cadena, Monto, 30, Alineacion.Derecha)
      Call Añade(Cadena)
    Next

  End Sub
  ''' <summary>
  ''' Totals by note TIPO. The HAVING clause reads strFecha after Condicion has already set it while
  ''' the string is built from left to right, so both refer to the same date.
  ''' </summary>
  Private Sub DetalleAgrupar()
    Dim SQLLeer As String
    Dim myConn As New clsConexiones.clsConexiones
    Dim TablaTurnos As New DataTable
    Dim myConexion As SqlClient.SqlConnection
    Dim Cadena As String
    Dim Monto As String
    Dim Fila As Object

    myConexion = New SqlClient.SqlConnection
    myConn.Conexion(myConexion)

    Call Añade("", False)
    Call Añade("### DETALLE X TIPO NOTA ###", True)
    SQLLeer = "SELECT TIPO, FECHA, SUM(TOTAL) AS TOTAL FROM " & TablaCabezas & " " & Condicion(IDCorte) & " GROUP BY TIPO, FECHA having fecha='" & strFecha & "'"
    TablaTurnos = myConn.LeerSQL(SQLLeer, myConexion)
    myConexion.Close()
    For Each Fila In TablaTurnos.Rows
      Cadena = Space(40)
      Cadena = Inserta(Cadena, Fila("TIPO"), 1)
      Monto = Format(Fila("TOTAL"), "#,##0.00")
      Cadena = Inserta(Cadena, Monto, 30, Alineacion.Derecha)
      Call Añade(Cadena)
    Next
    Call Añade("", False)

  End Sub
  ''' <summary>
  ''' Condicion(…, True) swaps the checkbox status filter for STATUS='C'. The section is printed
  ''' only when at least one cancelled note exists.
  ''' </summary>
  Private Sub DetalleCanceladas()
    Dim SQLLeer As String
    Dim Monto As String
    Dim myConn As New clsConexiones.clsConexiones
    Dim NotasCanceladas As New DataTable
    Dim myConexion As SqlClient.SqlConnection
    Dim Cadena As String
    Dim Fila As Object

    myConexion = New SqlClient.SqlConnection
    myConn.Conexion(myConexion)

    ' ------------------------------------
    ' Obtener las notas canceladas
    ' ------------------------------------
    SQLLeer = "SELECT FOLIO, TOTAL FROM " & TablaCabezas & " " & Condicion(IDCorte, True)
    NotasCanceladas = myConn.LeerSQL(SQLLeer, myConexion)
    If NotasCanceladas.Rows.Count > 0 Then
      Call Añade("### NOTAS CANCELADAS ###", False)
      For Each Fila In NotasCanceladas.Rows
        Cadena = Space(40)
        Cadena = Inserta(Cadena, Fila("FOLIO"), 1)
        Monto = Format(Fila("TOTAL"), "#,##0.00")
        Cadena = Inserta(Cadena, Monto, 15, Alineacion.Derecha)
        Call Añade(Cadena)
      Next
      Call Añade("", False)
    End If
  End Sub
  ''' <summary>
  ''' Sums line-item TOTAL per INVENTARIO.LINEA for the filtered headers and mirrors each row into
  ''' mailLineas for the email. A null line prints blank and is stored as "". With no rows,
  ''' mailLineas keeps the single default element from the ReDim.
  ''' </summary>
  Private Sub DetalleLineas()
    Dim SQLLeer As String
    Dim Monto As String
    Dim myConn As New clsConexiones.clsConexiones
    Dim TablaTurnos As New DataTable
    Dim myConexion As SqlClient.SqlConnection
    Dim Cadena As String
    Dim Fila As Object
    Dim Indice As Integer

    myConexion = New SqlClient.SqlConnection
    myConn.Conexion(myConexion)
    Indice = 0

    ReDim mailLineas(0)
    SQLLeer = " SELECT     dbo.INVENTARIO.LINEA, SUM(dbo." & TablaPartidas & ".TOTAL) AS MONTO FROM         dbo.INVENTARIO INNER JOIN  dbo." & TablaPartidas & " ON dbo.INVENTARIO.CODIGO = dbo." & TablaPartidas & ".CODIGO INNER JOIN dbo." & TablaCabezas & " ON dbo." & TablaPartidas & ".IDVENTA = dbo." & TablaCabezas & ".ID " & Condicion(IDCorte) & " GROUP BY dbo.INVENTARIO.LINEA"
    TablaTurnos = myConn.LeerSQL(SQLLeer, myConexion)
    myConexion.Close()
    Call Añade("", False)
    Call Añade("### DETALLE DE LINEAS ###", True)
    For Each Fila In TablaTurnos.Rows
      Cadena = Space(40)
      If Fila("LINEA") IsNot DBNull.Value Then
        Cadena = Inserta(Cadena, Fila("LINEA"), 1)
      End If
      Monto = Format(Fila("MONTO"), "#,##0.00")
      Cadena = Inserta(Cadena, Monto, 30, Alineacion.Derecha)
      Call Añade(Cadena)
      ReDim Preserve mailLineas(Indice)
      If Fila("LINEA") IsNot DBNull.Value Then
        mailLineas(Indice).Linea = Fila("LINEA")
      Else
        mailLineas(Indice).Linea = ""
      End If
      mailLineas(Indice).Monto = Fila("MONTO")
      Indice += 1
    Next
    Call Añade("", False)
  End Sub
  ''' <summary>
  ''' Cancels edits in NOMINAL and MONTO. Those are two of the three grid columns, so BILLETES is
  ''' the one the cashier types into.
  ''' </summary>
  Private Sub GridMontos_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles GridMontos.CellBeginEdit
    Dim Campo As String

    Campo = GridMontos.Columns.Item(e.ColumnIndex).Name

    If Campo = "NOMINAL" Or Campo = "MONTO" Then
      e.Cancel = True
    Else
      Exit Sub
    End If

  End Sub
  ''' <summary>
  ''' Sums every non-null MONTO cell through Val, adds the loose change, and shows the result as the
  ''' withdrawal amount. For example 600 + 2,000 + 35.50 of change gives 2,635.50.
  ''' </summary>
  Private Sub Totales()
    Dim Total As Double
    Dim Celda As Integer
    For Celda = 0 To GridMontos.Rows.Count - 1
      If GridMontos.Item(GridMontos.Columns.Item("MONTO").Index, Celda).Value Is DBNull.Value Then
      Else
        Total = Total + Val(GridMontos.Item(GridMontos.Columns.Item("MONTO").Index, Celda).Value)
      End If
    Next
    Total = Total + txtMorralla.Valor
    txtRetiroFinal.Valor = Total
  End Sub
  ''' <summary>
  ''' Records the counted cash as one egress row: TIPO "E", the selected concept, status "A", and
  ''' the amount negated (2,635.50 becomes −2,635.50 in both CANTIDAD and IMPORTE). It needs a
  ''' concept selected in cboConcepto. HuboRetiroFinal is set only after the commit, and btnAplicar
  ''' checks it before going on to the cut.
  ''' </summary>
  Private Sub RetiroFinal()
    Dim TablaRet As New DataTable
    Dim Columna As DataColumn
    Dim myConexion As SqlClient.SqlConnection
    Dim myConn As clsConexiones.clsConexiones
    Dim myNotas As clsNotas
    Dim Fila As DataRow
    Dim Signo As Integer
    Dim Columna1 As DataColumn

    ' -------------------------------------
    ' Realiza la operación contable de la disposición final 
    ' -------------------------------------
    TablaRet = New DataTable("INGRESOS")
    Columna = New DataColumn("CAJA")
    Columna.DataType = System.Type.GetType("System.Int32")
    TablaRet.Columns.Add(Columna)
    TablaRet.Columns.Add("TIPO")
    TablaRet.Columns.Add("CONCEPTO")
    TablaRet.Columns.Add("REFERENCIA")
    TablaRet.Columns.Add("OBSERVACIONES")
    Columna1 = New DataColumn("CANTIDAD")
    Columna1.DataType = System.Type.GetType("System.Double")
    TablaRet.Columns.Add(Columna1)
    Columna = New DataColumn("IMPORTE")
    Columna.DataType = System.Type.GetType("System.Double")
    TablaRet.Columns.Add(Columna)
    TablaRet.Columns.Add("STATUS")

    Fila = TablaRet.NewRow
    Fila.Item("TIPO") = "E"
    Fila.Item("CONCEPTO") = Conceptos(cboConcepto.SelectedIndex).Clave
    Signo = -1
    Fila.Item("CANTIDAD") = txtRetiroFinal.Valor * Signo
    Fila.Item("IMPORTE") = txtRetiroFinal.Valor * Signo
    Fila.Item("STATUS") = "A"
    Fila.Item("CAJA") = GlobalCaja
    Fila.Item("REFERENCIA") = ""
    Fila.Item("OBSERVACIONES") = "RETIRO FINAL " & txtUsuario.Texto
    TablaRet.Rows.Add(Fila)
    myConexion = New SqlClient.SqlConnection
    myConn = New clsConexiones.clsConexiones

    If myConn.Conexion(myConexion) = False Then
      Exit Sub
    End If


    Dim myTrans As SqlClient.SqlTransaction
    ' The insert runs inside this transaction. A failure rolls it back, closes the connection and
    ' leaves HuboRetiroFinal False.
    myTrans = myConexion.BeginTransaction("COMPRA")
    myNotas = New clsNotas
    Try
      myNotas.GrabaIngresoEgresoAtomico(TablaRet, txtFecha.Fecha, myConexion, myTrans, 0, False, "")
      myTrans.Commit()
      HuboRetiroFinal = True
    Catch ex As Exception
      MsgBox(ex.Message)
      Try
        myTrans.Rollback()
      Catch
      End Try
      myConexion.Close()
      Exit Sub
    End Try

    ' ------------------------------------
    ' Cerrar conexiones
    ' ------------------------------------
    myConexion.Close()

  End Sub
  ''' <summary>
  ''' Produces the whole cut report and the mail data in one pass: header and folios, sales total,
  ''' payment forms, cash movements, the counted withdrawal, payments on account, the cash balance,
  ''' then the optional detail sections chosen by the checkboxes. CajaVentas collects the cash
  ''' figure from cash payments, cash movements and cash payments on account.
  ''' </summary>
  Private Sub CorteY()
    Dim Total As Double
    Dim ImporteTotalStr As String
    Dim myConn As New clsConexiones.clsConexiones
    Dim myConexion As New SqlClient.SqlConnection
    Dim SQLLeer As String
    Dim Refe As String
    Dim Cadena As String
    Dim TotalVales As Double
    Dim CajaVentas As Double
    Dim Tabla As DataTable
    Dim Fila As DataRow

    Dim Cliente As String
    Dim Referencia As String
    Dim NuevaTabla As DataTable
    Dim TablaClientes As DataTable

    Dim Celda As Integer
    Me.Cursor = Cursors.WaitCursor

    mailUsuario = txtUsuario.Texto
    myConn.Conexion(myConexion)

    ' -----------------------------------
    ' EL VALOR DE SOLO VER SE IGUALA IDCorte, para evitar que REALICE el corte Y
    ' -----------------------------------
    If IDCorte > 0 Then
      SoloVer = True
    End If

    Dim SQLLeer1 As String
    ' Start and end hours stored for the cut. A new cut (id 0) normally finds no row, which leaves
    ' both blank.
    SQLLeer1 = "SELECT INICIO, FIN FROM CORTEZ WHERE ID=" & IDCorte
    Tabla = New DataTable
    Tabla = myConn.LeerSQL(SQLLeer1, myConexion)
    HInicio = ""
    HFinal = ""
    If Tabla.Rows.Count > 0 Then
      If Tabla.Rows(0).Item(0) IsNot DBNull.Value Then
        HInicio = Tabla.Rows(0).Item(0)
        HFinal = Tabla.Rows(0).Item(1)
      Else
        HInicio = ""
        HFinal = ""
      End If
    End If

    ' -----------------------------------
    ' Totalizar
    ' -----------------------------------
    SQLLeer = "SELECT MIN(FOLIO), MAX(FOLIO) FROM " & TablaCabezas & " " & Condicion(IDCorte) & " AND TIPO <>'DEVPOS'"
    Tabla = New DataTable
    Tabla = myConn.LeerSQL(SQLLeer, myConexion)
    If Tabla.Rows(0).Item(0) Is DBNull.Value Then
      Me.Cursor = Cursors.Default
      TotalVentas = 0
      myConexion.Close()
      btnImprimir.Enabled = False
      Mensaje.Mensaje("No existen ventas por totalizar", "", True, False, True)
      Exit Sub
    Else
      btnImprimir.Enabled = True
    End If
    lstImprimir.Items.Clear()

    TotalVentas = 0
    Cadena = Space(40)
    Call Rayitas("#")
    Call Titulo(" CORTE Y ", "#")
    If IDCorte > 0 Then
      Call Titulo(" REIMPRESION ", "#")
    End If
    Call Rayitas("#")
    Call Añade("")
    Cadena = gloEMPRESA
    Call Añade(Cadena)
    Cadena = gloCALLE & " " & gloNO_EXT & " " & gloNO_INT
    Call Añade(Cadena) 'Domicilio
    Cadena = "COL: " & gloCOLONIA & ", CP: " & gloCP
    Call Añade(Cadena)
    Cadena = gloLOCALIDAD & ", " & gloESTADO
    Call Añade(Cadena)
    Cadena = "FECHA CORTE: " & txtFecha.Fecha
    Call Añade(Cadena)
    Cadena = "FECHA IMPRESION: " & Date.Now.ToString("dd/MMM/yy  hh:mm tt")
    Call Añade(Cadena)
    Cadena = "CAJA NUM: " & txtCaja.Text
    If txtUsuario.Visible Then
      Cadena = Cadena & " - " & "USUARIO: " & txtUsuario.Texto
    End If
    Call Añade(Cadena)
    Call Añade("")
    DineroCredito = 0
    DineroVentas = 0
    CajaVentas = 0
    ' Kept as text for the email summary row.
    mailFolios = Tabla.Rows(0).Item(0) & " AL " & Tabla.Rows(0).Item(1)
    Call Añade("FOLIOS: " & Tabla.Rows(0).Item(0) & " AL " & Tabla.Rows(0).Item(1))

    FolioIni = Tabla.Rows(0).Item(0)
    FolioFin = Tabla.Rows(0).Item(1)
    ' Unlike the folio range, this sum has no TIPO filter, so DEVPOS rows are included.
    SQLLeer = "SELECT SUM(TOTAL) FROM " & TablaCabezas & " " & Condicion(IDCorte)
    Tabla = New DataTable
    Tabla = myConn.LeerSQL(SQLLeer, myConexion)

    If Tabla.Rows(0).Item(0) Is DBNull.Value Then
      Call Añade("*** NO EXISTEN VENTAS ***", True)
      TotalVentas = 0
    Else
      mailTotalVentas = Tabla.Rows(0).Item(0)
      Call Añade("TOTAL DE VENTAS: " & Format(Tabla.Rows(0).Item(0), "#,##0.00"))
      TotalVentas = Tabla.Rows(0).Item(0)
    End If
    Call Añade("")

    ' -------------------------------------
    ' Totalizar las formas de pago
    ' -------------------------------------
    Dim Indice3 As Integer
    ' Indice3 restarts at 0, and ReDim Preserve cuts mailMovsCajas back to this first title entry
    ' before the sections are appended again.
    Call Añade("### FORMAS DE PAGO ###", True)
    Indice3 = 0
    ReDim Preserve mailMovsCajas(Indice3)
    mailMovsCajas(Indice3).Titulo = True
    mailMovsCajas(Indice3).Observaciones = "FORMAS DE PAGO"
    Indice3 = Indice3 + 1

    ' Income payment forms tied to a sale (IDVENTA > 0), excluding payments on account, summed per
    ' concept. CREDITO goes to DineroCredito and EFECT into the cash figure.
    SQLLeer = "SELECT        dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO, dbo.FORMAS_PAGO.DESCRIPCION " &
              "FROM dbo.INGRESOS_EGRESOS " &
              " INNER JOIN   dbo.FORMAS_PAGO ON dbo.INGRESOS_EGRESOS.CONCEPTO = dbo.FORMAS_PAGO.CLAVE " &
              CondicionIngreso(IDCorte) & " AND FORMAS_PAGO.TIPO='I' " &
              " AND INGRESOS_EGRESOS.REFERENCIA<>'ABONO'" &
              " AND INGRESOS_EGRESOS.IDVENTA>0 " &
              " GROUP BY dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.FORMAS_PAGO.DESCRIPCION"
    Tabla = New DataTable
    Tabla = myConn.LeerSQL(SQLLeer, myConexion)

    DineroVentas = 0
    For Each Fila In Tabla.Rows
      ReDim Preserve mailMovsCajas(Indice3)
      mailMovsCajas(Indice3).Observaciones = Fila.Item("CONCEPTO")
      mailMovsCajas(Indice3).Monto = Fila.Item("MONTO")
      Indice3 += 1
      Cadena = Space(40)
      Cadena = Inserta(Cadena, Fila.Item("CONCEPTO"), 1)
      ImporteTotalStr = Format(Fila.Item("MONTO"), "#,##0.00")
      Cadena = Inserta(Cadena, ImporteTotalStr, 19, Alineacion.Derecha)
      Cadena = Inserta(Cadena, Fila(2), 20)
      Call Añade(Cadena)
      Total = Total + Fila.Item("MONTO")
      If Fila(0) = "CREDITO" Then
        DineroCredito = DineroCredito + Fila.Item("MONTO")
      ElseIf Fila(0) = "EFECT" Then
        CajaVentas = CajaVentas + Fila.Item("MONTO")
      End If
    Next

    ' -------------------------------------
    ' Totalizar los movimientos de caja
    ' -------------------------------------
    Dim Row As DataRow
    ' Manual cash movements: no reference and not EFECT. They are ordered by CONCEPTO because the
    ' loop below prints a subtotal each time the concept changes.
    SQLLeer = "SELECT     dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.INGRESOS_EGRESOS.IMPORTE AS MONTO, dbo.INGRESOS_EGRESOS.OBSERVACIONES  " &
              "FROM dbo.INGRESOS_EGRESOS " & CondicionIngreso(IDCorte) & " AND CONCEPTO<>'EFECT' AND REFERENCIA='' ORDER BY CONCEPTO, ID"
    Tabla = New DataTable
    Tabla = myConn.LeerSQL(SQLLeer, myConexion)

    If Tabla.Rows.Count > 0 Then
      Call Añade("", False)
      Call Añade("### MOVIMIENTOS DE CAJA ###", True)

      ReDim Preserve mailMovsCajas(Indice3)
      mailMovsCajas(Indice3).Titulo = True
      mailMovsCajas(Indice3).Observaciones = "MOVIMIENTOS DE CAJA"
      Indice3 += 1
    End If
    Total = 0
    Refe = ""
    ' Control break: Refe = "" means no group has started yet. For rows A 100, A 50, B −30, the A
    ' lines print, then the 150 subtotal when B arrives, then B, and −30 after the loop.
    For Each Row In Tabla.Rows
      If Refe = "" Then
        Refe = Row("CONCEPTO")
        Total = Row("MONTO")
      Else
        If Refe = Row("CONCEPTO") Then
          Total = Total + Row("MONTO")
        Else
          Cadena = Space(40)
          Cadena = Inserta(Cadena, "#######", 1)
          Cadena = Inserta(Cadena, "#######", 26)
          ImporteTotalStr = Format(Total, "#,##0.00")
          Cadena = Inserta(Cadena, ImporteTotalStr, 19, Alineacion.Derecha)
          Call Añade(Cadena)
          ReDim Preserve mailMovsCajas(Indice3)
          mailMovsCajas(Indice3).Total = True
          mailMovsCajas(Indice3).Observaciones = "TOTAL " & Refe
          mailMovsCajas(Indice3).Monto = Total
          Indice3 += 1
          Refe = Row("CONCEPTO")
          Total = Row("MONTO")
          Call Añade("", False)
        End If
      End If
      Cadena = Space(40)
      Cadena = Inserta(Cadena, Row("CONCEPTO"), 1)
      ImporteTotalStr = Format(Row("MONTO"), "#,##0.00")
      Cadena = Inserta(Cadena, ImporteTotalStr, 19, Alineacion.Derecha)
      If Row(2) IsNot DBNull.Value Then
        Cadena = Inserta(Cadena, Row(2), 20)
      End If
      Call Añade(Cadena)
      ' Every movement amount changes the cash figure, so negative egresses such as the final
      ' withdrawal lower it.
      CajaVentas = CajaVentas + Row(1)
      ReDim Preserve mailMovsCajas(Indice3)
      mailMovsCajas(Indice3).Observaciones = Row("CONCEPTO") & "  " & Row(2)
      mailMovsCajas(Indice3).Monto = Row("MONTO")
      Indice3 += 1
    Next
    ' Closes the last group, adds its subtotal entry and a zero-amount entry that EnviarGMail
    ' renders as spacing. A last group that nets to 0 gets no subtotal.
    If Total <> 0 Then
      Cadena = Space(40)
      Cadena = Inserta(Cadena, "#######", 1)
      Cadena = Inserta(Cadena, "#######", 26)
      ImporteTotalStr = Format(Total, "#,##0.00")
      Cadena = Inserta(Cadena, ImporteTotalStr, 19, Alineacion.Derecha)
      Call Añade(Cadena)
      Call Añade("")
      ReDim Preserve mailMovsCajas(Indice3)
      mailMovsCajas(Indice3).Total = True
      mailMovsCajas(Indice3).Observaciones = "TOTAL " & Refe
      mailMovsCajas(Indice3).Monto = Total
      Indice3 += 1

      ReDim Preserve mailMovsCajas(Indice3)
      mailMovsCajas(Indice3).Observaciones = ""
      mailMovsCajas(Indice3).Monto = 0
      Indice3 += 1
    End If
    ' Prints the counted denominations (rows with MONTO > 0) and the loose change after the final
    ' withdrawal has been recorded.
    If HuboRetiroFinal Then
      Call Añade("", False)
      Call Añade("### RETIRO FINAL ###", True)
      Cadena = Space(40)
      Mid(Cadena, 12) = "NOM"
      Mid(Cadena, 18) = "BILL"
      Mid(Cadena, 24) = "MONTO"
      Call Añade(Cadena)
      Call Añade("---------------------", True)
      For Celda = 0 To GridMontos.Rows.Count - 1
        If Val(GridMontos.Item(2, Celda).Value) > 0 Then
          Cadena = Space(40)
          ImporteTotalStr = GridMontos.Item(0, Celda).Value
          Cadena = Inserta(Cadena, ImporteTotalStr, 12, Alineacion.Derecha)
          ImporteTotalStr = GridMontos.Item(1, Celda).Value
          Cadena = Inserta(Cadena, ImporteTotalStr, 17, Alineacion.Derecha)
          ImporteTotalStr = Format(GridMontos.Item(2, Celda).Value, "#,##0.00")
          Cadena = Inserta(Cadena, ImporteTotalStr, 30, Alineacion.Derecha)
          Call Añade(Cadena)
        End If
      Next
      Call Añade("---------------------", True)
      Cadena = Space(40)
      Mid(Cadena, 12) = "MORRALLA"
      ImporteTotalStr = Format(txtMorralla.Valor, "#,##0.00")
      Cadena = Inserta(Cadena, ImporteTotalStr, 30, Alineacion.Derecha)
      Call Añade(Cadena)
    End If
    ' ------------------------------------
    ' Totalizar Abonos
    ' ------------------------------------
    SQLLeer = "SELECT     dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO  " &
              "FROM dbo.INGRESOS_EGRESOS " & CondicionIngreso(IDCorte, "ABONO") & " GROUP BY INGRESOS_EGRESOS.CONCEPTO"
    Tabla = New DataTable
    Tabla = myConn.LeerSQL(SQLLeer, myConexion)
    If Tabla.Rows.Count > 0 Then
      Call Añade("", False)
      Call Añade("### ABONOS ###", True)
      HayAbonos = True
      ReDim Preserve mailMovsCajas(Indice3)
      mailMovsCajas(Indice3).Titulo = True
      mailMovsCajas(Indice3).Observaciones = "ABONOS"
      Indice3 += 1
      For Each Fila In Tabla.Rows
        Cadena = Space(40)
        Cadena = Inserta(Cadena, Fila.Item("CONCEPTO"), 1)
        ImporteTotalStr = Format(Fila.Item("MONTO"), "#,##0.00")
        Cadena = Inserta(Cadena, ImporteTotalStr, 19, Alineacion.Derecha)
        Call Añade(Cadena)
        If Fila(0) = "EFECT" Then
          CajaVentas = CajaVentas + Fila.Item("MONTO")
        End If
        TotalVales = TotalVales + Fila.Item("MONTO")
        ReDim Preserve mailMovsCajas(Indice3)
        mailMovsCajas(Indice3).Observaciones = Fila.Item("CONCEPTO")
        mailMovsCajas(Indice3).Monto = Fila.Item("MONTO")
        Indice3 += 1
      Next
    End If
    ' For each payment on account, the code looks up the sale's other movement to get its
    ' reference and looks up the client name. It reads the first row of each lookup, so both must
    ' exist.
    If HayAbonos Then
      ' ------------------------------------
      '   Incluir el detalle de los abonos
      ' ------------------------------------
      SQLLeer = "SELECT INGRESOS_EGRESOS.IMPORTE, INGRESOS_EGRESOS.IDVENTA, " & TablaCabezas & ".CLIENTE  FROM dbo.INGRESOS_EGRESOS INNER JOIN  dbo." & TablaCabezas & " ON dbo.INGRESOS_EGRESOS.IDVENTA = dbo." & TablaCabezas & ".ID " & Condicion(IDCorte) & " AND INGRESOS_EGRESOS.REFERENCIA='ABONO'"
      Tabla = New DataTable
      Tabla = myConn.LeerSQL(SQLLeer, myConexion)
      myConexion.Close()
      Call Añade("", False)
      Call Añade("### DETALLE DE ABONOS ###", True)
      ReDim Preserve mailMovsCajas(Indice3)
      mailMovsCajas(Indice3).Titulo = True
      mailMovsCajas(Indice3).Observaciones = "DETALLE DE ABONOS"
      Indice3 += 1

      For Each Fila In Tabla.Rows
        NuevaTabla = New DataTable
        NuevaTabla = myConn.LeerSQL("SELECT REFERENCIA FROM INGRESOS_EGRESOS WHERE IDVENTA=" & Fila("IDVENTA") & " AND CONCEPTO<>'ABONO'", myConexion)
        TablaClientes = New DataTable
        TablaClientes = myConn.LeerSQL("SELECT NOMBRE FROM CLIENTES WHERE CLAVE='" & Replace(Convert.ToString(Fila("CLIENTE")), "'", "''") & "'", myConexion)
        Referencia = NuevaTabla.Rows(0).Item("REFERENCIA")
        ' Keeps the text after the first "-"; without a dash InStr gives 0 and the whole reference
        ' is kept.
        Referencia = Mid(Referencia, InStr(Referencia, "-") + 1)
        Cliente = TablaClientes.Rows(0).Item("NOMBRE")
        Cliente = Mid(Cliente, 1, 20)

        Cadena = Space(40)
        Cadena = Inserta(Cadena, Cliente, 1)
        Cadena = Inserta(Cadena, Referencia, 30, Alineacion.Derecha)

        ImporteTotalStr = Format(Fila("IMPORTE"), "#,##0.00")
        Cadena = Inserta(Cadena, ImporteTotalStr, 39, Alineacion.Derecha)
        Call Añade(Cadena)
        ReDim Preserve mailMovsCajas(Indice3)
        mailMovsCajas(Indice3).Titulo = False
        mailMovsCajas(Indice3).Observaciones = TablaClientes.Rows(0).Item("NOMBRE") & ", REF: " & Referencia
        mailMovsCajas(Indice3).Monto = Fila("IMPORTE")
        Indice3 += 1
      Next

    End If
    ' In blind mode the cash figure already includes the negative withdrawal, so what remains is
    ' the difference. 1,000 expected minus 950 counted leaves 50, printed as FALTANTE; minus 1,020
    ' leaves −20, printed as SOBRANTE 20.00. This branch adds no grand-total mail entry.
    If CorteCiego Then
      Call Añade("", False)
      Call Rayitas("=", 40)
      Cadena = Space(40)
      If CajaVentas >= 0 Then
        Cadena = Inserta(Cadena, "FALTANTE", 1)
        ImporteTotalStr = Format(CajaVentas, "#,##0.00")
      Else
        CajaVentas = Math.Abs(CajaVentas)
        Cadena = Inserta(Cadena, "SOBRANTE", 1)
        ImporteTotalStr = Format(CajaVentas, "#,##0.00")
      End If
      Cadena = Inserta(Cadena, ImporteTotalStr, 30, Alineacion.Derecha)
      Call Añade(Cadena)
      Call Rayitas("=", 40)
    Else
      Call Añade("", False)
      Call Rayitas("=", 40)
      Cadena = Space(40)
      Cadena = Inserta(Cadena, "TOTAL EN CAJA", 1)
      ImporteTotalStr = Format(CajaVentas, "#,##0.00")
      Cadena = Inserta(Cadena, ImporteTotalStr, 30, Alineacion.Derecha)
      Call Añade(Cadena)
      Call Rayitas("=", 40)
      ReDim Preserve mailMovsCajas(Indice3)
      mailMovsCajas(Indice3).GranTotal = True
      mailMovsCajas(Indice3).Monto = CajaVentas
      mailMovsCajas(Indice3).Observaciones = "TOTAL EN CAJA"
      Indice3 += 1
    End If

    ' Credit sales are printed apart because they bring in no cash.
    If DineroCredito > 0 Then
      Cadena = Space(40)
      Cadena = Inserta(Cadena, "VENTA A CREDITO", 1)
      ImporteTotalStr = Format(DineroCredito, "#,##0.00")
      Cadena = Inserta(Cadena, ImporteTotalStr, 30, Alineacion.Derecha)
      Call Añade(Cadena)
      Call Rayitas("=", 40)
    End If
    If chkAgrupar.Checked Then
      Call DetalleAgrupar()
    End If

    If chkTotalesLinea.Checked Then
      Call DetalleLineas()
    End If

    If chkFacturas.Checked Then
      Call DetalleFacturadas()
    End If

    If chkCanceladas.Checked Then
      Call DetalleCanceladas()
    End If
    myConexion.Close()
    ' A blind cut is performed here rather than at printing. RelizarCorteY sets IDCorte first, so
    ' the count is saved under RET<new id>.ini, which Load reads back on reprint. Loose change is
    ' written only when positive; Load falls back to 0.
    If CorteCiego = True And SoloVer = False Then
      ' ------------------------------------------------
      '   Realiza el corte de ventas y lo prepara para posteriores reimpresiones
      ' ------------------------------------------------
      Call RelizarCorteY()

      btnAplicar.Enabled = False
      txtFecha.Enabled = False
      cboConcepto.Enabled = False
      txtRetiroFinal.Enabled = False
      txtMorralla.Enabled = False
      txtObservaciones.Enabled = False
      GridMontos.Enabled = False
      For Celda = 0 To GridMontos.Rows.Count - 1
        EscribirDatosIni(AppPath() & "\RET" & IDCorte & ".ini", GridMontos.Item(0, Celda).Value, "BILLETES", GridMontos.Item(1, Celda).Value)
      Next
      If txtMorralla.Valor > 0 Then
        EscribirDatosIni(AppPath() & "\RET" & IDCorte & ".ini", "MORRALLA", "MORRALLA", txtMorralla.Valor)
      End If
      EscribirDatosIni(AppPath() & "\RET" & IDCorte & ".ini", "OBSERVACIONES", "OBSERVACIONES", txtObservaciones.Texto)
    End If

    Me.Cursor = Cursors.Default

  End Sub
  ''' <summary>
  ''' Builds the WHERE clause for the header table: date as yyyyMMdd, the till if one is given,
  ''' IDCORTEZ equal to the argument, and the user with single quotes doubled. Status depends on the
  ''' checkboxes: both give A, P, F; only Activos gives A, F; only Pagados gives P, F; neither adds
  ''' no status filter. Canceladas uses STATUS='C' instead. It also sets strFecha, which other
  ''' methods read.
  ''' </summary>
  Private Function Condicion(ByVal CondicionIDCorte As Long, Optional ByVal Canceladas As Boolean = False) As String
    Dim Cad As String
    Dim Activos As Boolean
    Dim Pagados As Boolean

    strFecha = Format(txtFecha.Fecha, "yyyyMMdd")
    Activos = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACTIVOS", CStr(True)))
    Pagados = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGADOS", CStr(False)))
    Cad = " WHERE " & TablaCabezas & ".FECHA='" & strFecha & "'"
    If Len(txtCaja.Text) > 0 Then
      Cad = Cad & " AND " & TablaCabezas & ".CAJA = " & txtCaja.Text
    End If
    Cad = Cad & " AND " & TablaCabezas & ".IDCORTEZ = " & CondicionIDCorte
    If Len(txtUsuario.Texto) > 0 Then
      Cad = Cad & " AND " & TablaCabezas & ".USUARIO= '" & Replace(txtUsuario.Texto, "'", "''") & "' "
    End If
    If Canceladas Then
      Cad = Cad & " AND " & TablaCabezas & ".STATUS ='C' "
    Else
      If chkActivos.Checked And chkPagados.Checked Then
        Cad = (Cad & " AND " & TablaCabezas & ".STATUS IN('A','P','F') ")
      ElseIf chkActivos.Checked = True And chkPagados.Checked = False Then
        Cad = (Cad & " AND " & TablaCabezas & ".STATUS IN('A','F') ")
      ElseIf chkActivos.Checked = False And chkPagados.Checked = True Then
        Cad = (Cad & " AND " & TablaCabezas & ".STATUS IN('P','F') ")
      End If
    End If
    Condicion = Cad
  End Function
  ''' <summary>
  ''' Same filter for INGRESOS_EGRESOS, with unqualified columns and no status test. Referencia "*"
  ''' means no reference filter; any other value adds an equality test.
  ''' </summary>
  Private Function CondicionIngreso(ByVal CondicionIDCorte As Long, Optional ByVal Referencia As String = "*") As String
    Dim Cad As String
    Dim Pagados As Boolean
    Dim Activos As Boolean

    strFecha = Format(txtFecha.Fecha, "yyyyMMdd")
    Activos = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACTIVOS", CStr(True)))
    Pagados = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGADOS", CStr(False)))
    Cad = " WHERE FECHA='" & strFecha & "'"
    If Len(txtCaja.Text) > 0 Then
      Cad = Cad & " AND CAJA = " & txtCaja.Text
    End If
    Cad = Cad & " AND IDCORTEZ = " & CondicionIDCorte
    If Len(txtUsuario.Texto) > 0 Then
      Cad = Cad & " AND USUARIO= '" & Replace(txtUsuario.Texto, "'", "''") & "' "
    End If
    If Referencia <> "*" Then
      Cad = Cad & " AND REFERENCIA= '" & Referencia & "' "
    End If
    CondicionIngreso = Cad
  End Function
  Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
    Me.Close()
  End Sub
  ''' <summary>
  ''' A stored cut, or one already printed, is simply reprinted. Outside blind mode the first print
  ''' asks for confirmation, performs the cut (which appends the new cut id to the report) and sends
  ''' the email. In blind mode CorteY has already performed the cut, so printing goes straight
  ''' ahead.
  ''' </summary>
  Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
    Dim myPrint As clsImpimir
    Dim Respuesta As Boolean
    Dim Indice As Integer
    Dim Linea As String

    If IDCorte > 0 Or SehizoCorte = True Then
      ' ----------------------------
      '   Permite una reimpresión del corte
      ' ----------------------------
    ElseIf CorteCiego = False Then
      Respuesta = Mensaje.Mensaje("Al imprimir el corte se realizará el corte Y", "¿Deseas continuar?", True, True, True)
      If Respuesta = True Then
        Call RelizarCorteY()
        btnAplicar.Enabled = False
        txtFecha.Enabled = False
        cboConcepto.Enabled = False
        txtRetiroFinal.Enabled = False
        txtMorralla.Enabled = False
        txtObservaciones.Enabled = False
        btnMostrar.Enabled = False
        GridMontos.Enabled = False
        If btnMail.Visible Then
          btnMail.Enabled = True
          Call EnviarGMail()
        End If
      Else
        Exit Sub
      End If
    End If
    myPrint = New clsImpimir
    For Indice = 0 To lstImprimir.Items.Count - 1
      Linea = lstImprimir.Items(Indice).ToString
      myPrint.TextoIzquierda(Linea)
    Next
    myPrint.Separador()
    myPrint.Imprimir()
    ' ------------------------------
    '   Permite una reimpresión del corte
    ' ------------------------------
    SehizoCorte = True
    btnAplicar.Enabled = False
    txtFecha.Enabled = False
  End Sub
  ''' <summary>
  ''' Stores the cut and stamps it on the rows. HInicio and HFinal keep the text from the 12th
  ''' character on; for a date-time string with a ten-character date and a space, that is the time.
  ''' GrabarCorteZ returns the new id, which replaces IDCorte and is printed at the foot of the
  ''' report.
  ''' </summary>
  Private Function RelizarCorteY() As Long
    HInicio = ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "FECHA", "***********")
    HInicio = Mid(HInicio, 12)
    HFinal = CStr(Date.Now)
    HFinal = Mid(HFinal, 12)
    Dim myNotas As clsNotas
    Dim myTabla As DataTable
    Dim Fila As DataRow
    Dim myCrea As New clsCrearTablas.clsCrearTablas
    Dim SQLGrabar As String
    Dim FechaPOS As String
    ' This local string hides the Condicion function inside this method.
    Dim Condicion As String

    myTabla = New DataTable
    myTabla = myCrea.TablaCorteZ
    Fila = myTabla.NewRow
    Fila.Item("FECHA") = txtFecha.Fecha
    Fila.Item("HORA") = Date.Now
    Fila.Item("USUARIO") = txtUsuario.Texto
    Fila.Item("CAJA") = txtCaja.Text
    Fila.Item("FOLIOINI") = FolioIni
    Fila.Item("FOLIOFIN") = FolioFin
    Fila.Item("TIPO") = "Y"
    Fila.Item("MONTO") = TotalVentas
    Fila.Item("INICIO") = HInicio
    Fila.Item("FIN") = HFinal
    myTabla.Rows.Add(Fila)
    myNotas = New clsNotas
    IDCorte = myNotas.GrabarCorteZ(myTabla)
    Call Añade("")
    Call Añade("************************************")
    Call Añade("ID CORTE: " & IDCorte, True)
    Call Añade("************************************")

    ' Realizar la actualización de la cabeza y el corte
    Condicion = ""
    ' Mirrors the status rules of Condicion, but "1=1" keeps the WHERE valid when neither box is
    ' checked.
    If chkActivos.Checked And chkPagados.Checked Then
      Condicion = " STATUS IN('A','P','F') "
    ElseIf chkActivos.Checked = True And chkPagados.Checked = False Then
      Condicion = " STATUS IN('A','F') "
    ElseIf chkActivos.Checked = False And chkPagados.Checked = True Then
      Condicion = " STATUS IN('P','F') "
    Else
      Condicion = " 1=1 "
    End If

    If txtCaja.Text <> "" Then
      Condicion = Condicion & " AND CAJA=" & txtCaja.Text
    End If
    If txtUsuario.Texto <> "" Then
      Condicion = Condicion & " AND USUARIO='" & Replace(txtUsuario.Texto, "'", "''") & "' "
    End If

    FechaPOS = Format(txtFecha.Fecha, "yyyyMMdd")
    Condicion = Condicion & " AND FECHA='" & FechaPOS & "'"
    ' Only rows not yet assigned to a cut are stamped, so running it again cannot move rows from
    ' an earlier cut. The same filter text is then applied to INGRESOS_EGRESOS.
    Condicion = Condicion & " AND IDCORTEZ = 0"
    SQLGrabar = "UPDATE " & TablaCabezas & " SET CORTEZ=1, IDCORTEZ=" & IDCorte & " WHERE " & Condicion
    myNotas.EjecutaSQL(SQLGrabar)
    ' Preparar el IdCorteZ en la tabla de ingresos egresos
    SQLGrabar = "UPDATE INGRESOS_EGRESOS SET IDCORTEZ=" & IDCorte & " WHERE " & Condicion
    myNotas.EjecutaSQL(SQLGrabar)
    myNotas = Nothing
    Ok = True
    Call Mensaje.Mensaje("Corte realizado con éxito.", "", True, False, True)
    Return IDCorte
  End Function
  Private Sub txtMorralla_Avanza() Handles txtMorralla.Avanza
    Call txtObservaciones.Enfoca()
  End Sub
  ''' <summary>
  ''' Leaving the change field recomputes the withdrawal total so that the change is included.
  ''' </summary>
  Private Sub txtMorralla_txtLostFocus() Handles txtMorralla.txtLostFocus
    Call Totales()
  End Sub
  ''' <summary>
  ''' Recomputes MONTO when BILLETES changes, for example 4 × 500 = 2,000, then refreshes the total.
  ''' A non-numeric entry makes CDbl throw; the empty Catch leaves the previous MONTO.
  ''' </summary>
  Private Sub GridMontos_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridMontos.CellEndEdit
    Dim Campo As String

    Try
      Campo = GridMontos.Columns.Item(e.ColumnIndex).Name
      If Campo = "BILLETES" Then
        If CDbl(GridMontos.Item(e.ColumnIndex, e.RowIndex).Value) = 0 Then
          GridMontos.Item(GridMontos.Columns.Item("MONTO").Index, e.RowIndex).Value = 0
          Call Totales()
        Else
          GridMontos.Item(GridMontos.Columns.Item("MONTO").Index, e.RowIndex).Value = GridMontos.Item(GridMontos.Columns.Item("BILLETES").Index, e.RowIndex).Value * GridMontos.Item(GridMontos.Columns.Item("NOMINAL").Index, e.RowIndex).Value
          Call Totales()
        End If
      End If
    Catch ex As Exception

    End Try
  End Sub
  Private Sub txtObservaciones_Avanza() Handles txtObservaciones.Avanza
    btnAplicar.Focus()
  End Sub
  ''' <summary>
  ''' Preview outside blind mode. CorteCiego is False here, so CorteY does not perform a cut.
  ''' </summary>
  Private Sub btnMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrar.Click
    Call CorteY()
  End Sub
  ''' <summary>
  ''' For a stored cut it just shows the report. For a new blind cut it checks that sales exist,
  ''' asks for confirmation, records the withdrawal, and only if that committed runs CorteY (which
  ''' performs the cut) and sends the email.
  ''' </summary>
  Private Sub btnAplicar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAplicar.Click
    Dim Respuesta As Boolean

    If IDCorte > 0 Then
      tabControl.HideTabPage(tabRetiroFinal)
      tabControl.ShowTabPage(tabImpresión)
      cboConcepto.Visible = False
      txtRetiroFinal.Visible = False
      btnAplicar.Visible = False
      txtUsuario.Texto = UsuarioCorte
      Me.Cursor = Cursors.WaitCursor
      Call CorteY()
      Me.Cursor = Cursors.Default
      btnMostrar.Enabled = False
      btnAplicar.Enabled = False
      txtFecha.Enabled = False
    Else
      ' ------------------------------
      ' Realizar primero el retiro final, después el corte Y
      ' ------------------------------
      Dim myConn As New clsConexiones.clsConexiones
      Dim myConexion As New SqlClient.SqlConnection

      myConn.Conexion(myConexion)

      ' -----------------------------------
      ' Totalizar
      ' -----------------------------------
      Dim SQLLeer1 As String
      Dim Tabla As DataTable
      SQLLeer1 = "SELECT MIN(FOLIO), MAX(FOLIO) FROM " & TablaCabezas & " " & Condicion(IDCorte) & " AND TIPO <>'DEVPOS'"
      Tabla = New DataTable
      Tabla = myConn.LeerSQL(SQLLeer1, myConexion)
      myConexion.Close()
      If Tabla.Rows(0).Item(0) Is DBNull.Value Then
        Me.Cursor = Cursors.Default
        TotalVentas = 0
        btnImprimir.Enabled = False
        Mensaje.Mensaje("No existen ventas por totalizar", "No es posible continuar", True, False, True)
        Exit Sub
      End If

      Respuesta = Mensaje.Mensaje("Se realizará el retiro final por el monto especificado", "¿Deseas continuar?", False, True, True)
      If Respuesta = False Then
        Exit Sub
      End If
      Call RetiroFinal()
      If Not HuboRetiroFinal Then Exit Sub
      Call CorteY()
      btnAplicar.Enabled = False
      tabControl.ShowTabPage(tabImpresión)
      tabControl.SelectTab(1)
      Ok = True
      If btnMail.Visible Then
        btnMail.Enabled = True
        Call EnviarGMail()
      End If
    End If

  End Sub
  Private Sub btnMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMail.Click
    Call EnviarGMail()
  End Sub
  ''' <summary>
  ''' Joins the non-empty lines of a template with no separators. The reader is opened before the
  ''' Try, so an error opening the file reaches the caller; a read error shows a message and returns
  ''' what was read so far.
  ''' </summary>
  Private Function LeerArchivo(ByVal Archivo As String)
    Dim Contenido As String = ""
    Dim Lector As New StreamReader(Archivo)
    Dim Linea As String

    Try
      Do While Lector.Peek() <> -1
        Linea = Lector.ReadLine()
        If String.IsNullOrEmpty(Linea) Then
        Else
          Contenido += Linea
        End If
      Loop
      Lector.Close()
    Catch ex As Exception
      MsgBox("Se presento un problema al leer el archivo: " & ex.Message, MsgBoxStyle.Critical, ":::Aprendamos de Programación:::")
    End Try
    Return Contenido
  End Function
  ''' <summary>
  ''' Sums COSTO × CANTIDAD and PRECIO_POLITICA × CANTIDAD for A/F headers of the current cut. It
  ''' uses strFecha as last set by Condicion or CondicionIngreso, so it must run after CorteY.
  ''' </summary>
  Private Sub DameCosto()
    Dim myConn As clsConexiones.clsConexiones
    Dim myConexion As SqlClient.SqlConnection
    Dim Tabla As DataTable
    Dim SQLLeer As String
    Dim Cabezas As String
    Dim Partidas As String

    If TIPOCAJA = "COBROS" Then
      Cabezas = "CABEZAS_PAGOS"
      Partidas = "PARTIDAS_PAGOS"
    Else
      Cabezas = "CABEZAS"
      Partidas = "PARTIDAS"
    End If
    SQLLeer = "SELECT        TOP (100) PERCENT SUM(dbo." & Partidas & ".COSTO * dbo." & Partidas & ".CANTIDAD) AS COSTO, SUM(dbo." & Partidas & ".PRECIO_POLITICA * dbo." & Partidas & ".CANTIDAD) AS PRECIO  FROM            dbo." & Cabezas & " INNER JOIN  dbo." & Partidas & " ON dbo." & Cabezas & ".ID = dbo." & Partidas & ".IDVENTA  WHERE (dbo." & Cabezas & ".FECHA = '" & strFecha & "')  AND (dbo." & Cabezas & ".STATUS IN ('A', 'F')) AND (dbo." & Cabezas & ".IDCORTEZ = " & IDCorte & ")"
    myConn = New clsConexiones.clsConexiones
    myConexion = New SqlClient.SqlConnection
    myConn.Conexion(myConexion)
    Tabla = New DataTable
    Tabla = myConn.LeerSQL(SQLLeer, myConexion)
    myConexion.Close()
    GranCosto = Tabla.Rows(0).Item(0)
    GranPrecio = Tabla.Rows(0).Item(1)
  End Sub
  ''' <summary>
  ''' Builds the HTML body by replacing placeholder words in template files from the program folder:
  ''' a summary table with folios, sales, cost and profit, then one table per section of
  ''' mailMovsCajas, optional totals by line, and the footer. It then sends the message with SMTP
  ''' settings from Conf.ini.
  ''' </summary>
  Private Sub EnviarGMail()
    Me.Cursor = Cursors.WaitCursor
    Dim Asunto As String = "REPORTE DE CORTE"
    Dim Eto As String = ""
    Dim Mensaje As String
    Dim Cabezote As String
    Dim Tabla As String
    Dim Fila As String
    Dim Row As String
    Dim Fila1 As String

    Cabezote = LeerArchivo(AppPath() & "\CabezaMail.html")  'Cuerpo del mensaje
    Cabezote = Replace(Cabezote, "EMPRESA", gloEMPRESA)
    Cabezote = Replace(Cabezote, "CORTETIPO", "CORTE Y, " & HInicio & " a " & HFinal)
    Cabezote = Replace(Cabezote, "CAJERO", "Cajero: " & GlobalNombre)
    Cabezote = Replace(Cabezote, "FECHA", Format(txtFecha.Fecha, "dd/MMM/yy"))
    Tabla = LeerArchivo(AppPath() & "\Resumen.html")  'Plantilla para el mail
    Mensaje = Cabezote & Tabla
    Fila = LeerArchivo(AppPath() & "\RenglonResumen.html")  'Plantilla para el mail
    Row = Fila  'Renglon
    Row = Replace(Row, "CONCEPTO", "FOLIOS DEL")
    Row = Replace(Row, "MONTO", mailFolios)
    Mensaje = Mensaje & Row
    Row = Fila
    Row = Replace(Row, "CONCEPTO", "TOTAL DE VENTAS")
    Row = Replace(Row, "MONTO", Format(mailTotalVentas, "#,##0.00"))
    Mensaje = Mensaje & Row
    DameCosto()
    Row = Fila
    Row = Replace(Row, "CONCEPTO", "TOTAL COSTO")
    Row = Replace(Row, "MONTO", Format(GranCosto, "#,##0.00"))
    Mensaje = Mensaje & Row
    Row = Fila
    Row = Replace(Row, "CONCEPTO", "UTILIDAD")
    ' For example, 10,000.00 in sales with 7,500.00 cost gives 2,500.00 profit and 25.00 %. With
    ' zero sales the percentage shows 0.00.
    Row = Replace(Row, "MONTO", Format(mailTotalVentas - GranCosto, "#,##0.00"))
    Mensaje = Mensaje & Row
    Row = Fila
    Row = Replace(Row, "CONCEPTO", "% UTILIDAD")
    Row = Replace(Row, "MONTO", Format(If(mailTotalVentas = 0, 0, (mailTotalVentas - GranCosto) / mailTotalVentas * 100), "#,##0.00"))
    Mensaje = Mensaje & Row & "<br><br>"
    Mensaje = Mensaje & "</tbody></table><br>"
    Fila = LeerArchivo(AppPath() & "\Renglon.html")  'Plantilla para el mail

    ' ----------------------------------------------
    '     FORMAS DE PAGO Y MOVIMIENTOS DE CAJA
    ' ----------------------------------------------

    Dim Seccion As Boolean = False
    Dim Indice As Integer
    Dim Cabeza As String
    Dim mailFila As String
    ' Title entries close the previous table and open a new section. Total entries get a
    ' highlighted subtotal row, GranTotal gets a different color, and a zero amount with no flag
    ' becomes spacing. Everything else is a detail row.
    For Indice = 0 To UBound(mailMovsCajas)
      If mailMovsCajas(Indice).Titulo Then
        If Seccion Then
          Mensaje = Mensaje & "</table>"
        End If
        Seccion = True
        Cabeza = LeerArchivo(AppPath() & "\NuevaSeccion.html")
        Cabeza = Replace(Cabeza, "SECCION", mailMovsCajas(Indice).Observaciones)
        Mensaje = Mensaje & Cabeza
        GoTo SaltaCiclo
      ElseIf mailMovsCajas(Indice).Total Then
        mailFila = Fila
        mailFila = Replace(mailFila, "COLOR1", "f2d080")
        mailFila = Replace(mailFila, "COLOR2", "f2d080")
        mailFila = Replace(mailFila, "TEXTO", "&nbsp;" & mailMovsCajas(Indice).Observaciones)
        mailFila = Replace(mailFila, "CONTENIDO", Format(mailMovsCajas(Indice).Monto, "#,##0.00") & "&nbsp;")
        Mensaje = Mensaje & mailFila & "<br/><br/>"
        GoTo SaltaCiclo
      ElseIf mailMovsCajas(Indice).GranTotal Then
        mailFila = Fila
        mailFila = Replace(mailFila, "COLOR1", "ffcccc")
        mailFila = Replace(mailFila, "COLOR2", "ffcccc")
        mailFila = Replace(mailFila, "TEXTO", "&nbsp;" & mailMovsCajas(Indice).Observaciones)
        mailFila = Replace(mailFila, "CONTENIDO", Format(mailMovsCajas(Indice).Monto, "#,##0.00") & "&nbsp;")
        Mensaje = Mensaje & "<br/><br/>"
        Mensaje = Mensaje & mailFila & "<br/><br/>"
        GoTo SaltaCiclo
      ElseIf mailMovsCajas(Indice).Monto = 0 Then
        Mensaje = Mensaje & "<br/><br/>"
        GoTo SaltaCiclo
      End If

      mailFila = Fila
      ' Colors alternate by array position, so title and total entries also shift the stripe
      ' pattern.
      If Indice Mod 2 = 0 Then
        mailFila = Replace(mailFila, "COLOR1", "e6f3ff")
        mailFila = Replace(mailFila, "COLOR2", "e6f3ff")
      Else
        mailFila = Replace(mailFila, "COLOR1", "ffffff")
        mailFila = Replace(mailFila, "COLOR2", "ffffff")
      End If
      mailFila = Replace(mailFila, "TEXTO", "&nbsp;" & mailMovsCajas(Indice).Observaciones)
      mailFila = Replace(mailFila, "CONTENIDO", Format(mailMovsCajas(Indice).Monto, "#,##0.00") & "&nbsp;")
      Mensaje = Mensaje & mailFila

SaltaCiclo:
    Next
    Mensaje = Mensaje & "</table><br><br>"
    ' --------------------------------------------
    ' TOTAL POR LINEAS
    ' --------------------------------------------
    If chkTotalesLinea.Checked Then
      Cabeza = LeerArchivo(AppPath() & "\NuevaSeccion.html")
      Cabeza = Replace(Cabeza, "SECCION", "VENTAS POR LINEA")
      Mensaje = Mensaje & Cabeza
      For Indice = 0 To UBound(mailLineas)
        mailFila = Fila
        If Indice Mod 2 = 0 Then
          mailFila = Replace(mailFila, "COLOR1", "e6f3ff")
          mailFila = Replace(mailFila, "COLOR2", "e6f3ff")
        Else
          mailFila = Replace(mailFila, "COLOR1", "ffffff")
          mailFila = Replace(mailFila, "COLOR2", "ffffff")
        End If
        mailFila = Replace(mailFila, "TEXTO", "&nbsp;" & mailLineas(Indice).Linea)
        mailFila = Replace(mailFila, "CONTENIDO", Format(mailLineas(Indice).Monto, "#,##0.00") & "&nbsp;")
        Mensaje = Mensaje & mailFila
      Next
    End If
    ' ----------------------------------------------
    '     PIE DEL REPORTE, CAJERO ETC
    ' ----------------------------------------------
    Mensaje = Mensaje & "</table><br><br>" 'Cierre de tablas
    Fila1 = LeerArchivo(AppPath() & "\PieMail.html")  'Plantilla para el mail
    Mensaje = Mensaje & Fila1 & "<br><br>"
    Try
      Dim ServidorSMTP As New SmtpClient
      Dim Correo As New MailMessage

      Dim CuentaCorreo As String
      Dim UsuarioCorreo As String
      Dim PasswordCorreo As String
      Dim RemitenteCorreo As String

      CuentaCorreo = ObtenerDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "CUENTA", "gmail.com")
      UsuarioCorreo = ObtenerDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "USUARIO", "")
      ' CUENTA picks the mail domain appended to USUARIO and the default server; any value other
      ' than "gmail.com" takes the second pair.
      If CuentaCorreo = "gmail.com" Then
        UsuarioCorreo += "@gmail.com"
        ServidorSMTP.Host = ObtenerDatosIni(AppPath() & "\Conf.ini", "MAIL", "SERVIDOR", "smtp.gmail.com")
      Else
        UsuarioCorreo += "@hotmail.com"
        ServidorSMTP.Host = ObtenerDatosIni(AppPath() & "\Conf.ini", "MAIL", "SERVIDOR", "smtp.live.com")
      End If
      PasswordCorreo = ObtenerDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "CONTRASEÑA", "")
      RemitenteCorreo = ObtenerDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "REMITENTE", "RenreRo, ¡Tu administración simple!")
      Eto = ObtenerDatosIni(AppPath() & "\Conf.ini", "CORREOCORTE", "ENVIARA", "")

      ' Port 587 with EnableSsl uses STARTTLS; Conf.ini [MAIL] SERVIDOR/PUERTO/SSL point it elsewhere.
      ServidorSMTP.Port = ObtenerDatosIni(AppPath() & "\Conf.ini", "MAIL", "PUERTO", "587")
      ' The string setting is converted implicitly to Boolean; "True" by default.
      ServidorSMTP.EnableSsl = ObtenerDatosIni(AppPath() & "\Conf.ini", "MAIL", "SSL", "True")
      ServidorSMTP.Credentials = New System.Net.NetworkCredential(UsuarioCorreo, PasswordCorreo)
      Correo = New MailMessage()
      Correo.From = New MailAddress(UsuarioCorreo, RemitenteCorreo)
      Correo.IsBodyHtml = True

      ' ----------------------------------------
      ' Buscar si hay separadores coma (,) punto y coma (;)
      ' ----------------------------------------
      Eto = Replace(Eto, ",", ";")
      If InStr(Eto, ";") = 0 Then
        Correo.To.Add(Eto)
      Else
        Dim Index2 As Integer
        Dim Recorre As String = Eto & ";"
        Dim Campo As String
        Index2 = 1
        Eto = ""

        Do While InStr(Recorre, ";") <> 0
          Campo = Mid(Recorre, Index2, 1)
          If Campo <> ";" Then
            Eto = Eto & Campo
          ElseIf Campo = ";" Then
            Eto = Trim(Eto)
            Correo.To.Add(Eto)
            Eto = ""
            Recorre = Mid(Recorre, Index2 + 1)
            Recorre = Trim(Recorre)
            ' Index2 restarts so the next pass reads the first character of the remaining text;
            ' the loop ends once no ";" is left.
            Index2 = 0
          End If
          Index2 += 1
        Loop
      End If

      Correo.Subject = Asunto
      Correo.Body = Mensaje
      Correo.IsBodyHtml = True
      ServidorSMTP.Send(Correo)
      Me.Cursor = Cursors.Default
      ' Qualified with modPOS because the local string named Mensaje hides the module's Mensaje
      ' here.
      Call modPOS.Mensaje.Mensaje("Correo enviado con éxito", "", True, False, True)
    Catch ex As Exception
      Me.Cursor = Cursors.Default
      MsgBox(ex.ToString)
    End Try
  End Sub

  Private Sub cboConcepto_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboConcepto.SelectedIndexChanged

  End Sub

  ' -----------------------------------------------------------------
  ' Estructura para manejar los conceptos aplicables al retiro final
  ' -----------------------------------------------------------------  
  Structure SConceptos
    Dim Clave As String
    Dim Descripcion As String
    Dim Tipo As String
  End Structure
  ''' <summary>
  ''' Read from Conf.ini at load; it decides whether CorteY prints the shortage/surplus or the cash
  ''' total, and whether it performs the cut itself.
  ''' </summary>
  Private CorteCiego As Boolean
  Private MetePend As Boolean = False
  Private mailFechaCorte As String
  Private mailUsuario As String
  Private mailTotalVentas As Double
  Private mailFolios As String
  ''' <summary>
  ''' Flat list rendered by EnviarGMail: Titulo starts a section, Total is a subtotal, GranTotal is
  ''' the cash total, and an unflagged zero amount is a spacer.
  ''' </summary>
  Private mailMovsCajas() As mailMovsCaja
  Private mailLineas() As mailLinea
  ''' <summary>
  ''' Set by CorteY when payments on account exist; it enables the detail query for them.
  ''' </summary>
  Private HayAbonos As Boolean = False
  ''' <summary>
  ''' Date as yyyyMMdd, written by each Condicion or CondicionIngreso call and read by
  ''' DetalleAgrupar and DameCosto.
  ''' </summary>
  Private strFecha As String
  Private YaRealizado As Boolean = False
  ''' <summary>
  ''' Start and end times of the cut, read from CORTEZ or set by RelizarCorteY; the email header
  ''' shows them.
  ''' </summary>
  Private HInicio As String
  Private HFinal As String
  ''' <summary>
  ''' Set only after the withdrawal transaction commits; it gates the count section of the report
  ''' and the cut in btnAplicar.
  ''' </summary>
  Private HuboRetiroFinal As Boolean = False
  Structure mailLinea
    Dim Linea As String
    Dim Monto As Double
  End Structure
  ''' <summary>
  ''' One entry of mailMovsCajas; the flags pick how EnviarGMail renders Observaciones and Monto.
  ''' </summary>
  Structure mailMovsCaja
    Dim Titulo As Boolean
    Dim Total As Boolean
    Dim GranTotal As Boolean
    Dim Monto As Double
    Dim Concepto As String
    Dim Observaciones As String
  End Structure

End Class
