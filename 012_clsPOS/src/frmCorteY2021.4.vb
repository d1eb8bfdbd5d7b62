' Builds the end-of-shift cash withdrawal for a point-of-sale register on a Windows form. The
' Condicion functions turn the date, register, user and status check boxes into SQL filter text.
' btnAplicar checks that sales exist for those filters, calls RetiroFinal and prints the ticket.
' RelizarCorteY saves a Y-type cut and stamps its ID on the matching sale headers and cash
' movements. ImpresionFinal sets FolioIni and FolioFin, which RelizarCorteY copies into the cut
' row, and IDCorte is shared state that both selects rows by cut and marks the ticket as a reprint
' when above zero.
Imports clsConexiones.clsConexiones
Imports clsPOS.modPOS

Partial Public Class frmCorteY2021
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns a WHERE clause on TablaCabezas for the form's date as yyyyMMdd text, the register
    ''' when txtCaja has text, the given cut ID, and the user when one is entered. With Canceladas
    ''' it keeps only status C. Otherwise the check boxes pick A/P/F, A/F or P/F, and with neither
    ''' checked no status filter is added. For example, register "3", cut 0 and only Activos checked
    ''' give ... AND CAJA = 3 AND IDCORTEZ = 0 AND STATUS IN('A','F').
    ''' </summary>
    Private Function Condicion(CondicionIDCorte As Long, Optional Canceladas As Boolean = False) As String
        Dim Archivo As String = AppPath() + "\Conf.ini"
        Dim Clave As String = "DATOS"
        Dim Activos As Boolean = ObtenerDatosIni(Archivo, Clave, "ACTIVOS", True)
        Dim Pagado As Boolean = ObtenerDatosIni(Archivo, Clave, "PAGADOS", False)
        Dim strSQL As String
        ' strFecha is not declared in this method, so the formatted date is stored outside it and
        ' stays set after the call.
        strFecha = Format(txtFecha.Fecha, "yyyyMMdd")

        strSQL = " WHERE " + TablaCabezas + ".FECHA='" + strFecha + "'"
        If Len(txtCaja.Text) > 0 Then
            ' Val turns the register text into its leading number, or 0 when it starts with no
            ' digits.
            strSQL += " AND " + TablaCabezas + ".CAJA = " & Val(txtCaja.Text)
        End If
        strSQL += " AND " + TablaCabezas + ".IDCORTEZ = " & CondicionIDCorte
        If Len(txtUsuario.Texto) > 0 Then
            ' Single quotes in the user name are doubled so the name stays one SQL string literal.
            strSQL += " AND " + TablaCabezas + ".USUARIO= '" & Replace(txtUsuario.Texto, "'", "''") & "' "
        End If
        If Canceladas Then
            strSQL += " AND " + TablaCabezas + ".STATUS ='C' "
        Else
            If chkActivos.Checked And chkPagados.Checked Then
                strSQL += " AND " + TablaCabezas + ".STATUS IN('A','P','F') "
            ElseIf chkActivos.Checked And chkPagados.Checked = False Then
                strSQL += " AND " + TablaCabezas + ".STATUS IN('A','F') "
            ElseIf chkActivos.Checked = False And chkPagados.Checked Then
                strSQL += " AND " + TablaCabezas + ".STATUS IN('P','F') "
            End If
        End If
        Return strSQL
    End Function
    ''' <summary>
    ''' Same filters as Condicion, but the text starts with AND instead of WHERE so it can be
    ''' appended to a query that already has its own WHERE clause.
    ''' </summary>
    Private Function CondicionDevoluciones(CondicionIDCorte As Long, Optional Canceladas As Boolean = False) As String
        Dim Archivo As String = AppPath() + "\Conf.ini"
        Dim Clave As String = "DATOS"
        Dim Activos As Boolean = ObtenerDatosIni(Archivo, Clave, "ACTIVOS", True)
        Dim Pagado As Boolean = ObtenerDatosIni(Archivo, Clave, "PAGADOS", False)
        Dim strSQL As String
        strFecha = Format(txtFecha.Fecha, "yyyyMMdd")

        strSQL = " AND " + TablaCabezas + ".FECHA='" + strFecha + "'"
        If Len(txtCaja.Text) > 0 Then
            strSQL += " AND " + TablaCabezas + ".CAJA = " & Val(txtCaja.Text)
        End If
        strSQL += " AND " + TablaCabezas + ".IDCORTEZ = " & CondicionIDCorte
        If Len(txtUsuario.Texto) > 0 Then
            strSQL += " AND " + TablaCabezas + ".USUARIO= '" & Replace(txtUsuario.Texto, "'", "''") & "' "
        End If
        If Canceladas Then
            strSQL += " AND " + TablaCabezas + ".STATUS ='C' "
        Else
            If chkActivos.Checked And chkPagados.Checked Then
                strSQL += " AND " + TablaCabezas + ".STATUS IN('A','P','F') "
            ElseIf chkActivos.Checked And chkPagados.Checked = False Then
                strSQL += " AND " + TablaCabezas + ".STATUS IN('A','F') "
            ElseIf chkActivos.Checked = False And chkPagados.Checked Then
                strSQL += " AND " + TablaCabezas + ".STATUS IN('P','F') "
            End If
        End If
        Return strSQL
    End Function
    ''' <summary>
    ''' Filters INGRESOS_EGRESOS by the same date, register, cut and user rules, with no status
    ''' filter. A Referencia other than the default "*" adds an exact REFERENCIA match, so "*" means
    ''' any reference.
    ''' </summary>
    Private Function CondicionIngreso(CondicionIDCorte As Long, Optional Referencia As String = "*") As String
        Dim Archivo As String = AppPath() + "\Conf.ini"
        Dim Clave As String = "DATOS"
        Dim Activos As Boolean = ObtenerDatosIni(Archivo, Clave, "ACTIVOS", True)
        Dim Pagado As Boolean = ObtenerDatosIni(Archivo, Clave, "PAGADOS", False)
        Dim strSQL As String
        Dim Letra As String
        Letra = "INGRESOS_EGRESOS."
        strFecha = Format(txtFecha.Fecha, "yyyyMMdd")

        strSQL = " WHERE " + Letra + "FECHA='" + strFecha + "'"
        If Len(txtCaja.Text) > 0 Then
            strSQL += " AND " + Letra + "CAJA = " & Val(txtCaja.Text)
        End If
        strSQL += " AND " + Letra + "IDCORTEZ = " & CondicionIDCorte
        If Len(txtUsuario.Texto) > 0 Then
            strSQL += " AND " + Letra + "USUARIO= '" & Replace(txtUsuario.Texto, "'", "''") & "' "
        End If
        If Referencia <> "*" Then
            strSQL += " AND " + Letra + "REFERENCIA= '" & Replace(Referencia, "'", "''") & "' "
        End If
        Return strSQL
    End Function
    Private Function CondicionPagoPedidos(CondicionIDCorte As Long, Optional Referencia As String = "*") As String
        Dim Archivo As String = AppPath() + "\Conf.ini"
        Dim Clave As String = "DATOS"
        Dim Activos As Boolean = ObtenerDatosIni(Archivo, Clave, "ACTIVOS", True)
        Dim Pagado As Boolean = ObtenerDatosIni(Archivo, Clave, "PAGADOS", False)
        Dim strSQL As String
        Dim Letra As String = ""
        ' The column prefix depends on TIPOCAJA: VENTAS and VENTASCOBRO use CABEZAS, and COBROS
        ' uses CABEZAS_PAGOS. Any other value leaves the prefix empty, so the columns are
        ' unqualified.
        If TIPOCAJA = "VENTAS" Or TIPOCAJA = "VENTASCOBRO" Then
            Letra = "CABEZAS."
        ElseIf TIPOCAJA = "COBROS" Then
            Letra = "CABEZAS_PAGOS."
        End If
        strFecha = Format(txtFecha.Fecha, "yyyyMMdd")

        strSQL = " WHERE " + Letra + "FECHA='" + strFecha + "'"
        If Len(txtCaja.Text) > 0 Then
            strSQL += " AND " + Letra + "CAJA = " & Val(txtCaja.Text)
        End If
        strSQL += " AND " + Letra + "IDCORTEZ = " & CondicionIDCorte
        If Len(txtUsuario.Texto) > 0 Then
            strSQL += " AND " + Letra + "USUARIO= '" & Replace(txtUsuario.Texto, "'", "''") & "' "
        End If
        If Referencia <> "*" Then
            strSQL += " AND " + Letra + "REFERENCIA= '" & Replace(Referencia, "'", "''") & "' "
        End If
        Return strSQL
    End Function
    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        ' Contador is reset to -1 before the ticket is built again.
        Contador = -1
        ImpresionFinal()
    End Sub
    Private Function RelizarCorteY() As Long
        ' Both the session start and the current time keep only the text from the 12th character
        ' on, which drops the leading date part of each date-time string.
        HInicio = ObtenerDatosIni(AppPath() + "\Sesion.ini", "SESION", "FECHA", "***********")
        HInicio = Mid(HInicio, 12)
        HFinal = CStr(Date.Now)
        HFinal = Mid(HFinal, 12)

        Dim oNotas As clsNotas
        Dim oTabla As clsCrearTablas.clsCrearTablas
        Dim oDt As New DataTable
        oTabla = New clsCrearTablas.clsCrearTablas
        ' The cut row takes the table shape returned by TablaCorteZ, and TIPO "Y" marks it as a Y
        ' cut. GrabarCorteZ returns the new cut ID, which the updates below stamp on the selected
        ' rows.
        oDt = oTabla.TablaCorteZ

        Dim oRow As DataRow = oDt.NewRow
        oRow.Item("FECHA") = txtFecha.Fecha
        oRow.Item("HORA") = Date.Now
        oRow.Item("USUARIO") = txtUsuario.Texto
        oRow.Item("CAJA") = txtCaja.Text
        oRow.Item("FOLIOINI") = FolioIni
        oRow.Item("FOLIOFIN") = FolioFin
        oRow.Item("TIPO") = "Y"
        oRow.Item("MONTO") = mailTotalVentas
        oRow.Item("INICIO") = HInicio
        oRow.Item("FIN") = HFinal
        oDt.Rows.Add(oRow)
        oNotas = New clsNotas
        IDCorte = oNotas.GrabarCorteZ(oDt)
        Dim strFecha As String
        Dim strSQL As String
        Dim Where As String
        ' Unlike Condicion, these status lists include C, so cancelled sales also join the cut.
        ' With neither box checked, the 1=1 placeholder keeps the AND clauses appended below
        ' valid.
        If chkActivos.Checked And chkPagados.Checked Then
            Where = " STATUS IN('A','P','F','C') "
        ElseIf chkActivos.Checked And chkPagados.Checked = False Then
            Where = " STATUS IN('A','F','C') "
        ElseIf chkActivos.Checked = False And chkPagados.Checked Then
            Where = " STATUS IN('P','F','C') "
        Else
            Where = " 1=1 "
        End If
        If txtCaja.Text <> "" Then
            Where += " AND CAJA=" & Val(txtCaja.Text)
        End If
        If txtUsuario.Texto <> "" Then
            Where += " AND USUARIO='" & Replace(txtUsuario.Texto, "'", "''") & "' "
        End If
        strFecha = Format(txtFecha.Fecha, "yyyyMMdd")
        Where = Where & " AND FECHA='" & strFecha & "'"
        ' Only rows not yet in a cut (IDCORTEZ = 0) are updated, so rows already in an earlier cut
        ' are not reassigned.
        Where = Where & " AND IDCORTEZ = 0"
        strSQL = "UPDATE " & TablaCabezas & " SET CORTEZ=1, IDCORTEZ=" & IDCorte & " WHERE " + Where
        oNotas.EjecutaSQL(strSQL)
        ' The same unqualified Where is reused on INGRESOS_EGRESOS, so cash movements get the same
        ' cut ID by the same status, register, user and date columns.
        strSQL = "UPDATE INGRESOS_EGRESOS SET IDCORTEZ=" & IDCorte & " WHERE " + Where
        oNotas.EjecutaSQL(strSQL)
        oNotas = Nothing

        Ok = True
        ' The selected concept's index is saved to Conf.ini under DATOSPOS/INDICERET.
        EscribirDatosIni(AppPath() + "\Conf.ini", "DATOSPOS", "INDICERET", CStr(cboConcepto.SelectedIndex))
        Mensaje.Mensaje("Corte realizado con éxito.", "", True, False, True)
        Return IDCorte
    End Function
    ''' <summary>
    ''' Finishing the change amount moves focus to the observations box.
    ''' </summary>
    Private Sub txtMorralla_Avanza() Handles txtMorralla.Avanza
        txtObservaciones.Enfoca()
    End Sub
    ''' <summary>
    ''' Leaving the change amount recomputes the totals.
    ''' </summary>
    Private Sub txtMorralla_txtLostFocus() Handles txtMorralla.txtLostFocus
        Totales()
    End Sub
    Private Sub GridMontos_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles GridMontos.CellEndEdit
        ' Editing BILLETES recomputes MONTO as BILLETES times NOMINAL, so 4 bills with NOMINAL 200
        ' give 800, and then Totales refreshes the sums. A zero count sets MONTO to 0 directly. A
        ' conversion error, such as text CDbl cannot read, is caught and ignored, and MONTO keeps
        ' its previous value.
        Try
            If GridMontos.Columns(e.ColumnIndex).Name = "BILLETES" Then
                If CDbl(GridMontos.Item(e.ColumnIndex, e.RowIndex).Value) = 0 Then
                    GridMontos.Item(GridMontos.Columns.Item("MONTO").Index, e.RowIndex).Value = 0
                    Totales()
                Else
                    GridMontos.Item(GridMontos.Columns.Item("MONTO").Index, e.RowIndex).Value = GridMontos.Item(GridMontos.Columns.Item("BILLETES").Index, e.RowIndex).Value * GridMontos.Item(GridMontos.Columns.Item("NOMINAL").Index, e.RowIndex).Value
                    Totales()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Alignment passed to Inserta when it places a value in a fixed-width ticket line.
    ''' </summary>
    Private Enum Alineacion
        Izquierda = 1
        Derecha = 2
    End Enum
'    Private Structure FormasPago
'        Dim Descripcion As String
'        Dim Concepto As String
'        Dim Monto As Double
'    End Structure
    Private Sub txtObservaciones_Avanza() Handles txtObservaciones.Avanza
        ' Finishing the observations moves focus to the Aplicar button.
        btnAplicar.Focus()
    End Sub

    Private Sub btnMostrar_Click(sender As Object, e As EventArgs) Handles btnMostrar.Click
        CorteY()
    End Sub
'    Public Structure SConceptos
'        Dim Clave As String
'        Dim Descripcion As String
'        Dim Tipo As String
'    End Structure
    Private Sub btnAplicar_Click(sender As Object, e As EventArgs) Handles btnAplicar.Click
        ' A withdrawal concept must be selected before anything is queried.
        If cboConcepto.SelectedIndex = -1 Then
            Mensaje.Mensaje("Debes especificar el concepto del retiro final", "", True, False, True)
            cboConcepto.Focus()
            Exit Sub
        End If
        Dim oData As clsConexiones.clsConexiones
        Dim oCon As SqlClient.SqlConnection

        oData = New clsConexiones.clsConexiones
        oCon = New SqlClient.SqlConnection
        oData.Conexion(oCon)

        'revisar si hay ventas que totalizar
        Dim dt As DataTable
        Dim strSQL As String
        Dim strCondicion As String = Condicion(IDCorte)
        dt = New DataTable
        ' MIN(FOLIO) is NULL only when no header matches the filters, and that serves as the
        ' no-sales test. DEVPOS rows are excluded so returns alone do not count as sales.
        strSQL = "SELECT MIN(FOLIO), MAX(FOLIO) FROM " & TablaCabezas & " " & strCondicion & " AND TIPO <>'DEVPOS'"
        dt = oData.LeerSQL(strSQL, oCon)
        oCon.Close()
        If dt(0)(0) Is DBNull.Value Then
            Me.Cursor = Cursors.Default
            TotalVentas = 0
            btnImprimir.Enabled = False
            Mensaje.Mensaje("No existen ventas por totalizar", "No es posible continuar", True, False, True)
            Exit Sub
        End If

        If Mensaje.Mensaje("Se realizará el retiro final por el monto especificado", "¿Deseas continuar?", False, True, True) = False Then Exit Sub

        RetiroFinal()
        ' The process continues only when HuboRetiroFinal is true after RetiroFinal. Aplicar is
        ' then disabled so the withdrawal cannot be applied twice from this form, and Imprimir is
        ' enabled for reprints.
        If Not HuboRetiroFinal Then Exit Sub
        btnAplicar.Enabled = False
        ImpresionFinal()
        btnImprimir.Enabled = True
        Mensaje.Mensaje("Retiro final realizado con éxito", "", True, False, True)
        Ok = True

    End Sub
    Private Sub ImpresionFinal()
        Añade("RETIRO FINAL", clsTermica40.eTipo.Extra, True, "", 0)
        Dim strLinea As String
        Dim d As Double
        ' An IDCorte above zero marks the ticket as a reprint.
        If IDCorte > 0 Then Añade("REIMPRESION", clsTermica40.eTipo.Grande, True, "", 0)
        strLinea = gloEMPRESA
        Añade(strLinea, clsTermica40.eTipo.Extra, True, "", 0)
        strLinea = gloCALLE & " " & gloNO_EXT & " " & gloNO_INT
        Añade(strLinea, clsTermica40.eTipo.Normal, True, "", 0)
        strLinea = "COL: " + gloCOLONIA + ", CP: " + gloCP
        Añade(strLinea, clsTermica40.eTipo.Normal, True, "", 0)
        strLinea = gloLOCALIDAD & ", " & gloESTADO
        Añade(strLinea, clsTermica40.eTipo.Normal, True, "", 0)
        strLinea = "FECHA CORTE: " & Format(txtFecha.Fecha, "dd/MMM/yy")
        Añade(strLinea, clsTermica40.eTipo.Normal, True, "", 0)
        strLinea = ("FECHA IMPRESION: " & Date.Now.ToString("dd/MMM/yy  HH:mm"))
        Añade(strLinea, clsTermica40.eTipo.Normal, True, "", 0)
        strLinea = "CAJA NUM: " & txtCaja.Text
        If txtUsuario.Visible Then
            strLinea = strLinea & " - " & "USUARIO: " & txtUsuario.Texto
        End If
        Añade(strLinea, clsTermica40.eTipo.Normal, True, "", 0)
        Dim TotalVS As Double = 0
        Dim TotalNP As Double = 0
        Dim TotalTiempoAire As Double

        d = 0
        Añade("======================================", clsTermica40.eTipo.Normal, True, "", 0)
        ' FOLIOS
        Dim oData2 As clsConexiones.clsConexiones
        Dim oCon2 As SqlClient.SqlConnection

        oData2 = New clsConexiones.clsConexiones
        oCon2 = New SqlClient.SqlConnection
        Dim oDt2 As New DataTable
        Dim strFolios As String
        oData2.Conexion(oCon2)
        ' Same folio-range query as in btnAplicar. When rows match, the range is printed and kept
        ' in mailFolios, FolioIni and FolioFin. Otherwise those keep their earlier values.
        strFolios = "SELECT MIN(FOLIO), MAX(FOLIO) FROM " & TablaCabezas & " " & Condicion(IDCorte) & " AND TIPO <>'DEVPOS'"
        oDt2 = oData2.LeerSQL(strFolios, oCon2)
        If oDt2(0)(0) IsNot DBNull.Value Then
            mailFolios = oDt2(0)(0) & " AL " & oDt2(0)(1)
            Añade("FOLIOS: " & oDt2(0)(0) & " AL " & oDt2(0)(1), clsTermica40.eTipo.Mediana, True, "", 0)
            Me.FolioIni = oDt2(0)(0)
            Me.FolioFin = oDt2(0)(1)
        End If
        ' FIN FOLIOS
        Añade("", clsTermica40.eTipo.Extra, True, "", 0)
        Añade("### RETIRO FINAL ###", clsTermica40.eTipo.NormalNegrita, True, "", 0)
        Añade("", clsTermica40.eTipo.Extra, True, "", 0)
        Añade(txtObservaciones.Texto, clsTermica40.eTipo.NormalNegrita, True, "", 0)
        ' Mid used as a statement overwrites characters in place without changing the length, so
        ' the 40-space line keeps its width. NOM starts at column 12, BILL at 18 and MONTO at 24.
        Dim strEncabezado As String = Space(40)
        Mid(strEncabezado, 12) = "NOM"
        Mid(strEncabezado, 18) = "BILL"
        Mid(strEncabezado, 24) = "MONTO"
        Añade(strEncabezado, clsTermica40.eTipo.NormalNegrita, True, strEncabezado, 0)
        Añade("---------------------", -1, False, "", 0)
        Dim strNombre As String
        Dim strAux1 As String
        For I = 0 To GridMontos.Rows.Count - 1
            ' Only rows whose third grid column is above zero are printed. Name, count and
            ' formatted amount are placed by Inserta with right alignment at positions 12, 17 and
            ' 30.
            If Val(GridMontos.Item(2, I).Value) > 0 Then
                strLinea = Space(40)
                strNombre = GridMontos.Item(0, I).Value
                strLinea = Inserta(strLinea, strNombre, 12, Alineacion.Derecha)
                strAux1 = GridMontos.Item(1, I).Value
                strLinea = Inserta(strLinea, strAux1, 17, Alineacion.Derecha)
                strAux1 = Format(GridMontos.Item(2, I).Value, "#,##0.00")
                strLinea = Inserta(strLinea, strAux1, 30, Alineacion.Derecha)
                Añade(strLinea, clsTermica40.eTipo.Normal, True, strLinea, 0)
            End If
        Next
        Añade("---------------------", clsTermica40.eTipo.Normal, True, "", 0)
        strLinea = Space(40)
        Mid(strLinea, 12) = "MORRALLA"
        strAux1 = Format(txtMorralla.Valor, "#,##0.00")
        strLinea = Inserta(strLinea, strAux1, 30, Alineacion.Derecha)
        Añade(strLinea, clsTermica40.eTipo.Normal, True, strLinea, 0)
        Añade("---------------------", clsTermica40.eTipo.Normal, True, "", 0)
        strLinea = Space(40)
        ' The printed total is txtRetiroFinal's value, not a sum of the lines above it.
        Mid(strLinea, 12) = "TOTAL: " & Format(txtRetiroFinal.Valor, "#,##0.00")
        Añade(strLinea, clsTermica40.eTipo.Grande, True, "", 0)
        Añade("---------------------", clsTermica40.eTipo.Normal, True, "", 0)
        Añade("---------------------", clsTermica40.eTipo.Normal, True, "", 0)
        Dim strPrinter As String
        ' The printer name comes from Conf.ini DATOS/IMPRESORAPOS and is empty when unset.
        ' Printing starts only after every ticket line has been added.
        strPrinter = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        Dim oTicket As clsTermica40
        oTicket = New clsTermica40
        oTicket.ImprimeTicket(strPrinter)
    End Sub

    Private Sub btnMail_Click(sender As Object, e As EventArgs) Handles btnMail.Click
        EnviarRenreRo()
    End Sub

'    Public Structure mailLinea
'        Dim Linea As String
'        Dim Monto As Double
'    End Structure
'    Public Structure mailMovsCaja
'        Dim Titulo As Boolean 'grupo de movs ej. PEDIDOS POR SURTIR
'        Dim Total As Boolean 'mostrar o no el monto al final de un grupo
'        Dim GranTotal As Boolean 'mostrar el gran total del corteY
'        Dim Monto As Double 'monto del grupo
'        Dim Concepto As String
'        Dim Observaciones As String
'        Dim Devolucion As Boolean
'        Dim Concepto1 As String
'        Dim Monto1 As Double
'        Dim Concepto2 As String
'        Dim Monto2 As Double
'    End Structure
    Private Sub cboConcepto_SelectedIndexChanged(sender As Object, e As EventArgs)
    End Sub
End Class
