' Runs a cash register Y cut on this form. It builds SQL WHERE fragments from the date, cash
' register, user and status checkboxes. It stamps matching sales headers and INGRESOS_EGRESOS rows
' with a new cut id, then prints or mails the result. The Condicion functions read the form
' controls on each call and set the shared strFecha, so their output follows whatever is entered
' at that moment. btnAplicar runs the final withdrawal, then CorteY and RelizarCorteY in that
' order. btnImprimir only performs the cut when IDCorte is not positive and SehizoCorte is false.
Imports clsPOS.modPOS
Imports System.Data.SqlClient
Imports System.Math
Imports clsClientes
Imports ClassLibrary1
Partial Public Class frmCorteY2020
    Inherits System.Windows.Forms.Form

    Private Structure FormasPago
        Public Descripcion As String
        Public Concepto As String
        Public Monto As Double
    End Structure

    Public Structure SConceptos
        Public Clave As String
        Public Descripcion As String
        Public Tipo As String
    End Structure

    Public Structure mailLinea
        Public Linea As String
        Public Monto As Double
    End Structure
    ''' <summary>
    ''' One report row: Titulo, Total and GranTotal flag the kind of row, and it carries up to three
    ''' concept/amount pairs plus Devolucion and Observaciones.
    ''' </summary>
    Public Structure mailMovsCaja
        Public Titulo As Boolean
        Public Total As Boolean
        Public GranTotal As Boolean
        Public Monto As Double
        Public Concepto As String
        Public Observaciones As String
        Public Devolucion As Boolean
        Public Concepto1 As String
        Public Monto1 As Double
        Public Concepto2 As String
        Public Monto2 As Double
    End Structure

    ''' <summary>
    ''' Values start at 1, so a zeroed Alineacion matches neither member.
    ''' </summary>
    Private Enum Alineacion
        Izquierda = 1
        Derecha = 2
    End Enum
    ''' <summary>
    ''' Returns a full WHERE clause for the header table in TablaCabezas. It filters on the date as
    ''' yyyyMMdd text, the optional cash register and user, and the given cut id; passing 0 selects
    ''' rows no cut has claimed yet. With Canceladas only status C matches. Otherwise both
    ''' checkboxes give A, P and F, one checkbox gives its letter plus F, and neither adds no status
    ''' filter. Example: 5 Mar 2020, caja 2, id 0, only Activos checked gives FECHA='20200305' AND
    ''' CAJA = 2 AND IDCORTEZ = 0 AND STATUS IN('A','F').
    ''' </summary>
    Private Function Condicion(ByVal CondicionIDCorte As Long, Optional ByVal Canceladas As Boolean = False) As String

        strFecha = Format(txtFecha.Fecha, "yyyyMMdd")
        Dim Activos As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACTIVOS", True)
        Dim Pagados As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGADOS", False)

        Dim Concadoras As String = " WHERE " & TablaCabezas & ".FECHA='" & strFecha & "'"

        ' Val turns the cash register text into a number, so non-numeric text becomes 0 rather
        ' than broken SQL.
        If Len(txtCaja.Text) > 0 Then Concadoras += " AND " & TablaCabezas & ".CAJA = " & Val(txtCaja.Text)

        Concadoras += " AND " & TablaCabezas & ".IDCORTEZ = " & CondicionIDCorte

        ' Single quotes in the user name are doubled so the value stays inside its SQL string
        ' literal.
        If Len(txtUsuario.Texto) > 0 Then _
            Concadoras += " AND " & TablaCabezas & ".USUARIO= '" & Replace(txtUsuario.Texto, "'", "''") & "' "

        If Canceladas Then
            Concadoras += " AND " & TablaCabezas & ".STATUS ='C' "
        Else

            If chkActivos.Checked And chkPagados.Checked Then

                Concadoras += " AND " & TablaCabezas & ".STATUS IN('A','P','F') "

            ElseIf chkActivos.Checked And Not chkPagados.Checked Then

                Concadoras += " AND " & TablaCabezas & ".STATUS IN('A','F') "

            ElseIf Not chkActivos.Checked And chkPagados.Checked Then

                Concadoras += " AND " & TablaCabezas & ".STATUS IN('P','F') "
            End If
        End If

        Return Concadoras

    End Function

    ''' <summary>
    ''' Same filter as Condicion but it starts with AND instead of WHERE, so the caller must place
    ''' it after a WHERE clause of its own.
    ''' </summary>
    Private Function CondicionDevoluciones(ByVal CondicionIDCorte As Long, Optional ByVal Canceladas As Boolean = False) As String

        strFecha = Format(txtFecha.Fecha, "yyyyMMdd")
        Dim Activos As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACTIVOS", True)
        Dim Pagados As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGADOS", False)

        Dim Concadoras As String = " AND " & TablaCabezas & ".FECHA='" & strFecha & "'"

        If Len(txtCaja.Text) > 0 Then Concadoras += " AND " & TablaCabezas & ".CAJA = " & Val(txtCaja.Text)

        Concadoras += " AND " & TablaCabezas & ".IDCORTEZ = " & CondicionIDCorte

        If Len(txtUsuario.Texto) > 0 Then _
            Concadoras += " AND " & TablaCabezas & ".USUARIO= '" & Replace(txtUsuario.Texto, "'", "''") & "' "

        If Canceladas Then
            Concadoras += " AND " & TablaCabezas & ".STATUS ='C' "
        Else

            If chkActivos.Checked And chkPagados.Checked Then

                Concadoras += " AND " & TablaCabezas & ".STATUS IN('A','P','F') "

            ElseIf chkActivos.Checked And Not chkPagados.Checked Then

                Concadoras += " AND " & TablaCabezas & ".STATUS IN('A','F') "

            ElseIf Not chkActivos.Checked And chkPagados.Checked Then

                Concadoras += " AND " & TablaCabezas & ".STATUS IN('P','F') "
            End If
        End If

        Return Concadoras

    End Function
    ''' <summary>
    ''' Filter for INGRESOS_EGRESOS using the same date, cash register, user and cut id rules as
    ''' Condicion, with no status filter. The default Referencia of * matches any reference; any
    ''' other value adds an exact REFERENCIA match.
    ''' </summary>
    Private Function CondicionIngreso(ByVal CondicionIDCorte As Long, Optional ByVal Referencia As String = "*") As String

        strFecha = Format(txtFecha.Fecha, "yyyyMMdd")
        Dim Activos As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACTIVOS", True)
        Dim Pagados As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGADOS", False)
        Dim Cad As String = "INGRESOS_EGRESOS."

        Dim Concadoras As String = " WHERE " & Cad & "FECHA='" & strFecha & "'"

        If Len(txtCaja.Text) > 0 Then Concadoras += " AND " & Cad & "CAJA = " & Val(txtCaja.Text)

        Concadoras += " AND " & Cad & "IDCORTEZ = " & CondicionIDCorte

        If Len(txtUsuario.Texto) > 0 Then _
            Concadoras += " AND " & Cad & "USUARIO= '" & Replace(txtUsuario.Texto, "'", "''") & "' "

        If Referencia <> "*" Then
            Concadoras += " AND " & Cad & "REFERENCIA= '" & Replace(Referencia, "'", "''") & "' "
        End If

        Return Concadoras

    End Function
    ''' <summary>
    ''' The table prefix comes from TIPOCAJA: CABEZAS for VENTAS or VENTASCOBRO, and CABEZAS_PAGOS
    ''' for COBROS. Any other value leaves the prefix empty, so the columns go unqualified and
    ''' resolve against whatever table the caller's query names.
    ''' </summary>
    Private Function CondicionPagoPedidos(ByVal CondicionIDCorte As Long, Optional ByVal Referencia As String = "*") As String

        strFecha = Format(txtFecha.Fecha, "yyyyMMdd")

        Dim Cad As String = ""
        If TIPOCAJA = "VENTAS" Or TIPOCAJA = "VENTASCOBRO" Then
            Cad = "CABEZAS."
        ElseIf TIPOCAJA = "COBROS" Then
            Cad = "CABEZAS_PAGOS."
        End If

        Dim Activos As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACTIVOS", True)
        Dim Pagados As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGADOS", False)

        Dim Concadoras As String = " WHERE " & Cad & "FECHA='" & strFecha & "'"

        If Len(txtCaja.Text) > 0 Then Concadoras += " AND " & Cad & "CAJA = " & Val(txtCaja.Text)

        Concadoras += " AND " & Cad & "IDCORTEZ = " & CondicionIDCorte

        If Len(txtUsuario.Texto) > 0 Then _
            Concadoras += " AND " & Cad & "USUARIO= '" & Replace(txtUsuario.Texto, "'", "''") & "' "

        If Referencia <> "*" Then
            Concadoras += " AND " & Cad & "REFERENCIA= '" & Replace(Referencia, "'", "''") & "' "
        End If

        Return Concadoras

    End Function
    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' IDCorte above 0 or SehizoCorte means a cut is already recorded, so printing goes ahead
    ''' without cutting again. With CorteCiego set, no cut is made here and the report is only
    ''' printed. Otherwise the user must confirm; cancelling prints nothing and changes nothing.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImprimir.Click

        If IDCorte > 0 Or SehizoCorte = True Then
        Else
            If Not CorteCiego Then
                If Mensaje.Mensaje("Al imprimir el corte se realizará el corte Y", "¿Deseas continuar?", True, True, True) Then

                    RelizarCorteY()

                    ' Once the cut is stored, the inputs that shape it are locked so the printout
                    ' matches what was recorded.
                    btnAplicar.Enabled = False
                    txtFecha.Enabled = False
                    cboConcepto.Enabled = False
                    txtRetiroFinal.Enabled = False
                    txtMorralla.Enabled = False
                    txtObservaciones.Enabled = False
                    btnMostrar.Enabled = False
                    GridMontos.Enabled = False
                    txtMorralla.Enabled = False

                Else
                    Exit Sub

                End If
            End If
        End If

        ' PRIMO in Conf.ini picks the print path. True prints each lstImprimir line left-aligned,
        ' followed by a separator. False hands off to clsTermica40 with the IMPRESORAPOS setting
        ' and also enables btnMail.
        Dim Primo As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PRIMO", False)
        If Primo Then
            Dim PrintPrimo As New clsImpimir
            For a As Integer = 0 To lstImprimir.Items.Count - 1
                Dim strNenglon As String = lstImprimir.Items(a).ToString
                PrintPrimo.TextoIzquierda(strNenglon)
            Next
            PrintPrimo.Separador()
            PrintPrimo.Imprimir()


            ' Both paths send through EnviarRenreRo2 and set SehizoCorte, which makes later
            ' presses skip the cut step above.
            EnviarRenreRo2()
            SehizoCorte = True
            btnAplicar.Enabled = False
            txtFecha.Enabled = False
            Exit Sub
        Else
            Dim iPais As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
            Dim CorteY As New clsTermica40

            CorteY.ImprimeTicket(iPais)

            btnMail.Enabled = True
            EnviarRenreRo2()
            SehizoCorte = True
            btnAplicar.Enabled = False
            txtFecha.Enabled = False

        End If


    End Sub

    ''' <summary>
    ''' Records the Y cut and returns its id. The session start and the current time are cut down to
    ''' their text from character 12 onward. They are saved with the date, user, cash register,
    ''' folio range and mailTotalVentas as one TablaCorteZ row with TIPO Y. FolioIni, FolioFin and
    ''' mailTotalVentas come from form state, so they must be current before this runs. The id from
    ''' GrabarCorteZ then tags matching header and INGRESOS_EGRESOS rows.
    ''' </summary>
    Private Function RelizarCorteY() As Long
        HInicio = ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "FECHA", "***********")

        HInicio = Mid(HInicio, 12)

        ' Mid works on the text form of this date, so the slice depends on the current culture's
        ' date format.
        HFinal = Date.Now

        HFinal = Mid(HFinal, 12)

        Dim Tabla As DataTable = New DataTable
        Dim TCorte As New clsCrearTablas.clsCrearTablas
        Tabla = TCorte.TablaCorteZ

        Dim ROW As DataRow = Tabla.NewRow

        ROW.Item("FECHA") = txtFecha.Fecha

        ROW.Item("HORA") = Date.Now
        ROW.Item("USUARIO") = txtUsuario.Texto
        ROW.Item("CAJA") = txtCaja.Text
        ROW.Item("FOLIOINI") = FolioIni
        ROW.Item("FOLIOFIN") = FolioFin
        ROW.Item("TIPO") = "Y"
        ROW.Item("MONTO") = mailTotalVentas
        ROW.Item("INICIO") = HInicio
        ROW.Item("FIN") = HFinal
        Tabla.Rows.Add(ROW)

        Dim n As New clsNotas

        IDCorte = n.GrabarCorteZ(Tabla)

        Dim Concadoras As String

        ' Unlike Condicion, status C is always included here, so cancelled sales join the cut as
        ' well. With neither box checked, 1=1 keeps the clause valid while matching every status.
        If chkActivos.Checked And chkPagados.Checked Then

            Concadoras = " STATUS IN('A','P','F','C') "

        ElseIf chkActivos.Checked And Not chkPagados.Checked Then

            Concadoras = " STATUS IN('A','F','C') "

        ElseIf Not chkActivos.Checked And chkPagados.Checked Then

            Concadoras = " STATUS IN('P','F','C') "
        Else

            Concadoras = " 1=1 "
        End If

        If txtCaja.Text <> "" Then Concadoras += " AND CAJA=" & Val(txtCaja.Text)
        If txtUsuario.Texto <> "" Then Concadoras += " AND USUARIO='" & Replace(txtUsuario.Texto, "'", "''") & "' "

        Dim Fecha As String = Format(txtFecha.Fecha, "yyyyMMdd")

        Concadoras += " AND FECHA='" & Fecha & "'"

        ' Only rows not yet in any cut are stamped, so a rerun cannot move rows that an earlier
        ' cut already owns.
        Concadoras += " AND IDCORTEZ = 0"

        Dim Act As String = "UPDATE " & TablaCabezas & " SET CORTEZ=1, IDCORTEZ=" & IDCorte & " WHERE " & Concadoras
        n.EjecutaSQL(Act)

        ' The same unqualified filter text is applied here, so INGRESOS_EGRESOS is filtered by the
        ' same STATUS, CAJA, USUARIO and FECHA columns.
        Act = "UPDATE INGRESOS_EGRESOS SET IDCORTEZ=" & IDCorte & " WHERE " & Concadoras
        n.EjecutaSQL(Act)

        n = Nothing

        Ok = True
        ' The chosen withdrawal concept index is kept in Conf.ini under DATOSPOS, key INDICERET.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "INDICERET", cboConcepto.SelectedIndex)
        Mensaje.Mensaje("Corte realizado con éxito.", "", True, False, True)

        Return IDCorte

    End Function
    ''' <summary>
    ''' Advancing moves from txtMorralla to txtObservaciones, and from there to btnAplicar.
    ''' </summary>
    Private Sub txtMorralla_Avanza() Handles txtMorralla.Avanza
        txtObservaciones.Enfoca()
    End Sub

    ''' <summary>
    ''' Totals are recomputed when txtMorralla loses focus, so a typed amount counts even without
    ''' advancing.
    ''' </summary>
    Private Sub txtMorralla_txtLostFocus() Handles txtMorralla.txtLostFocus
        Totales()
    End Sub

    ''' <summary>
    ''' Editing a BILLETES cell sets MONTO to the count times NOMINAL, so 3 at 200 gives 600; a zero
    ''' count sets MONTO to 0. Totales then refreshes the sums. A non-numeric entry makes CDbl
    ''' throw, and the empty Catch drops the error, leaving MONTO unchanged.
    ''' </summary>
    Private Sub GridMontos_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridMontos.CellEndEdit
        Try

            If GridMontos.Columns(e.ColumnIndex).Name = "BILLETES" Then
                If CDbl(GridMontos(e.ColumnIndex, e.RowIndex).Value) = 0 Then
                    GridMontos(GridMontos.Columns("MONTO").Index, e.RowIndex).Value = 0
                    Totales()
                Else
                    GridMontos(GridMontos.Columns("MONTO").Index, e.RowIndex).Value = GridMontos(GridMontos.Columns("BILLETES").Index, e.RowIndex).Value * GridMontos(GridMontos.Columns("NOMINAL").Index, e.RowIndex).Value
                    Totales()
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtObservaciones_Avanza() Handles txtObservaciones.Avanza
        btnAplicar.Focus()
    End Sub

    Private Sub btnMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrar.Click
        CorteY()
    End Sub
    ''' <summary>
    ''' Requires a withdrawal concept, then checks that the filter with the current IDCorte matches
    ''' at least one non-DEVPOS sale. On confirmation the final withdrawal runs first and halts
    ''' everything if HuboRetiroFinal is false. CorteY and RelizarCorteY then run in that order, the
    ''' inputs are locked and the print tab is shown.
    ''' </summary>
    Private Sub btnAplicar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAplicar.Click

        If cboConcepto.SelectedIndex = -1 Then

            Mensaje.Mensaje("Debes especificar el concepto del retiro final.", "", True, False, True)
            Exit Sub

        End If

        Dim cnn As clsConexiones.clsConexiones = New clsConexiones.clsConexiones
        Dim ConecMain As New SqlConnection
        cnn.Conexion(ConecMain)
        Dim Tabla As DataTable = New DataTable
        Dim Consulta As String = "SELECT MIN(FOLIO), MAX(FOLIO) FROM " & TablaCabezas & " " & Condicion(IDCorte) & " AND TIPO <>'DEVPOS'"
        Tabla = cnn.LeerSQL(Consulta, ConecMain)

        ConecMain.Close()
        ' A null minimum folio means no sale matched, so printing is disabled and no cut is made.
        If Tabla.Rows(0)(0) Is DBNull.Value Then
            Cursor = Cursors.Default
            TotalVentas = 0
            btnImprimir.Enabled = False
            Mensaje.Mensaje("No existen ventas por totalizar", "No es posible continuar", True, False, True)

        Else

            Dim MensajeAceptar As Boolean

            MensajeAceptar = Mensaje.Mensaje("Se realizará el retiro final por el monto especificado", "¿Deseas continuar?", False, True, True)

            If MensajeAceptar Then
                RetiroFinal()
                If Not HuboRetiroFinal Then Exit Sub

                CorteY()
                RelizarCorteY()
                btnAplicar.Enabled = False
                txtFecha.Enabled = False
                tabControl.ShowTabPage(tabImpresión)
                tabControl.SelectTab(1)
                Ok = True
                ' Mail is only sent automatically when the mail button is visible.
                If btnMail.Visible Then
                    btnMail.Enabled = True
                    EnviarRenreRo2()
                End If

            Else
                Exit Sub
            End If

        End If

    End Sub

    Private Sub btnMail_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMail.Click
        EnviarRenreRo2()
    End Sub

    Private Sub cboConcepto_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboConcepto.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Clicking the label unlocks the cash register field so the filter can be changed; lblUsuario
    ''' does the same for the user field.
    ''' </summary>
    Private Sub lblCaja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCaja.Click
        txtCaja.Enabled = True
    End Sub

    Private Sub lblUsuario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUsuario.Click
        txtUsuario.Enabled = True
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub
End Class
