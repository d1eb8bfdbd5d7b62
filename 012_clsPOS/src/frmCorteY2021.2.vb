' Builds the "corte Y" cash-cut report and posts the final cash withdrawal from this form. The
' retiro-final button checks the concept and amount, confirms that the cut has sales, and saves
' the withdrawal as a negative egreso inside a transaction. Only when that save succeeds does it
' clear the preview list and call CorteY. Report lines go through Añade, which fills two outputs
' side by side: the txt40 array for the thermal printer and the lstImprimir preview list. Inserta
' and Formato build fixed-width columns, and DetalleLineas fills mailLineas alongside its printed
' lines.
Imports System.Data.SqlClient
Imports clsMensaje
Imports clsAccesos.clsUsuarios
Imports clsConexiones
Imports clsNotas
Imports clsClientes
Imports clsCorte

Partial Public Class frmCorteY2021
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one report line. Contador = -1 marks an empty report, so txt40 is restarted, and
    ''' each call grows the array by one. The printer entry and the preview line can differ: Leyenda
    ''' replaces only the printer text, and blank lines or "=="/"--" separator lines reach the
    ''' printer as empty Normal text.
    ''' </summary>
    Private Sub Añade(Texto As String, Tipo As clsTermica40.eTipo, Optional Centro As Boolean = False, Optional Leyenda As String = "", Optional Valor As Double = 0)
        Dim Pos, Largo As Integer
        Dim Espacio As String
        Dim IsLong As Boolean

        If Contador = -1 Then ReDim txt40(0)

        Contador = Contador + 1
        ReDim Preserve txt40(Contador)
        txt40(Contador).Texto = Texto
        If Centro Then
            txt40(Contador).Alineacion = clsTermica40.eAlineacion.Centro
        Else
            txt40(Contador).Alineacion = clsTermica40.eAlineacion.Izquierda
        End If
        txt40(Contador).Tipo = Tipo
        txt40(Contador).Valor = Valor

        If Len(Leyenda) > 0 Then
            txt40(Contador).Texto = Leyenda
        End If

        If Texto = "" Or InStr(Texto, "==") > 0 Or InStr(Texto, "--") > 0 Then
            txt40(Contador).Texto = ""
            txt40(Contador).Tipo = clsTermica40.eTipo.Normal
        End If

        If Not Centro Then
            lstImprimir.Items.Add(Texto)
        Else
            If Centro Then
                Largo = Len(Texto)
                Espacio = Space(40)
                ' PRINTER58 narrows the centering width to 32, but the padded preview string stays
                ' 40 characters long.
                IsLong = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PRINTER58", False)
                Dim Axo As Integer = 40
                If IsLong Then
                    Axo = 32
                End If
                ' Example: a 17-character title gives (40-17)/2 = 11.5, which the Integer Pos
                ' stores as 12, so the text starts at column 12. Text as wide as the field or
                ' wider is clamped to start at column 1.
                Pos = Axo - Largo
                Pos = Pos / 2
                If Pos <= 0 Then Pos = 1
                Mid(Espacio, Pos) = Texto
                lstImprimir.Items.Add(Espacio)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Overwrites part of a fixed-width string with the Mid statement, so the result keeps Cadena's
    ''' length and any overflow is cut off. Izquierda starts Texto at Posicion; Derecha ends it just
    ''' before Posicion, so "1,234.50" with Posicion 30 fills columns 22 to 29.
    ''' </summary>
    Private Function Inserta(Cadena As String, Texto As String, Posicion As Integer, Optional Alinea As Alineacion = Alineacion.Izquierda)
        Select Case Alinea
            Case Alineacion.Izquierda
                Mid(Cadena, Posicion) = Texto
            Case Alineacion.Derecha
                Mid(Cadena, Posicion - Len(Texto)) = Texto
        End Select

        Return Cadena
    End Function

    ''' <summary>
    ''' Prints sales totals per product line for the current cut. It sums TOTAL from TablaPartidas
    ''' joined to INVENTARIO and TablaCabezas, grouped by LINEA and filtered by Condicion(IDCorte,
    ''' False). The result is read fully into a DataTable, so the connection closes before the loop.
    ''' </summary>
    Private Sub DetalleLineas()
        Dim StrSQL, strLinea, strEspacio2 As String
        Dim Conexion As New clsConexiones.clsConexiones
        Dim dtConceptos As New DataTable
        Dim Cnx As New SqlConnection
        Dim intI As Integer
        Conexion.Conexion(Cnx)

        intI = 0
        ' With no rows, mailLineas still holds a single empty element.
        ReDim mailLineas(0)
        StrSQL = " SELECT     INVENTARIO.LINEA, SUM(" & TablaPartidas & ".TOTAL) AS MONTO FROM         INVENTARIO INNER JOIN  " & TablaPartidas & " ON INVENTARIO.CODIGO = " & TablaPartidas & ".CODIGO INNER JOIN " _
         & TablaCabezas & " ON " & TablaPartidas & ".IDVENTA = " & TablaCabezas & ".ID " & Condicion(IDCorte, False) & " GROUP BY INVENTARIO.LINEA"

        dtConceptos = Conexion.LeerSQL(StrSQL, Cnx)

        Cnx.Close()

        Dim strCliente As String

        Añade("DETALLE DE LINEAS", clsTermica40.eTipo.Mediana, True)

        For Each dr As DataRow In dtConceptos.Rows

            strLinea = Space(40)
            strCliente = ""
            If Not dr("LINEA") Is DBNull.Value Then
                strLinea = Inserta(strLinea, dr("LINEA"), 1)
                strCliente = dr("LINEA")
            End If
            strEspacio2 = Format(dr("MONTO"), "#,##0.00")
            strLinea = Inserta(strLinea, strEspacio2, 30, Alineacion.Derecha)
            ' The preview gets the padded line, but the printer gets only the line name (as
            ' Leyenda) with the amount in Valor. A null LINEA leaves Leyenda empty, so the printer
            ' falls back to the padded text.
            Añade(strLinea, clsTermica40.eTipo.doble, False, strCliente, dr("MONTO"))

            ReDim Preserve mailLineas(intI)
            If Not dr("LINEA") Is DBNull.Value Then mailLineas(intI).Linea = dr("LINEA") Else mailLineas(intI).Linea = ""
            mailLineas(intI).Monto = dr("MONTO")

            intI = intI + 1
        Next

    End Sub

    ''' <summary>
    ''' Cancelling edits in NOMINAL and MONTO keeps those columns read-only while other columns stay
    ''' editable.
    ''' </summary>
    Private Sub GridMontos_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles GridMontos.CellBeginEdit
        Select Case GridMontos.Columns(e.ColumnIndex).Name
            Case "NOMINAL", "MONTO"
                e.Cancel = True
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Sets the final withdrawal to the sum of the MONTO column plus txtMorralla, skipping DBNull
    ''' cells. Val returns 0 for text it cannot parse instead of raising an error.
    ''' </summary>
    Private Sub Totales()
        Dim intI As Integer
        Dim Total As Double

        intI = 0
        For intI = 0 To GridMontos.Rows.Count - 1
            If GridMontos(GridMontos.Columns.Item("MONTO").Index, intI).Value IsNot DBNull.Value Then
                Total += Val(GridMontos(GridMontos.Columns.Item("MONTO").Index, intI).Value)
            End If
        Next

        Total += txtMorralla.Valor

        txtRetiroFinal.Valor = Total

    End Sub

    ''' <summary>
    ''' Saves a one-row INGRESOS table through GrabaIngresoEgresoAtomico in one transaction. The
    ''' amount is negated, so a withdrawal of 500 is stored as -500 in both CANTIDAD and IMPORTE.
    ''' </summary>
    Private Sub RetiroFinal()
        Dim Tabla As New DataTable
        Tabla = New DataTable("INGRESOS")
        Dim mCol As DataColumn = New DataColumn("CAJA")
        With mCol
            .DataType = System.Type.GetType("System.Int32")
        End With
        Tabla.Columns.Add(mCol)
        Tabla.Columns.Add("TIPO")
        Tabla.Columns.Add("CONCEPTO")
        Tabla.Columns.Add("REFERENCIA")
        Tabla.Columns.Add("OBSERVACIONES")
        mCol = New DataColumn("CANTIDAD")
        mCol.DataType = System.Type.GetType("System.Double")
        Tabla.Columns.Add(mCol)
        mCol = New DataColumn("IMPORTE")
        mCol.DataType = System.Type.GetType("System.Double")
        Tabla.Columns.Add(mCol)
        Tabla.Columns.Add("STATUS")
        Dim Dr As DataRow
        Dr = Tabla.NewRow
        Dr("TIPO") = "E"
        Dr("CONCEPTO") = Conceptos(cboConcepto.SelectedIndex).Clave
        Dim Signo As Integer = -1
        Dr("CANTIDAD") = txtRetiroFinal.Valor * Signo
        Dr("IMPORTE") = txtRetiroFinal.Valor * Signo
        Dr("STATUS") = "A"
        Dr("CAJA") = modPOS.GlobalCaja
        Dr("REFERENCIA") = ""
        Dr("OBSERVACIONES") = "RETIRO FINAL " & txtUsuario.Texto
        Tabla.Rows.Add(Dr)

        Dim Cnx As New SqlConnection
        Dim Conexion As New clsConexiones.clsConexiones
        ' Without a connection it returns before HuboRetiroFinal is set.
        If Not Conexion.Conexion(Cnx) Then Exit Sub

        Dim Trx As SqlTransaction
        Trx = Cnx.BeginTransaction("COMPRA")

        Dim Egreso As New clsNotas
        Try
            Egreso.GrabaIngresoEgresoAtomico(Tabla, txtFecha.Fecha, Cnx, Trx, 0, False, "")
            Trx.Commit()
        Catch ex As Exception
            MsgBox(ex.Message)
            ' Rollback errors are swallowed so the connection still closes.
            Try
                Trx.Rollback()
            Catch
            End Try
            Cnx.Close()
            Exit Sub
        End Try

        ' Reached only after a successful commit; the caller reads this flag to decide whether to
        ' build the report.
        HuboRetiroFinal = True

        Cnx.Close()

    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRetFinal.Click

        If cboConcepto.Text = "" Then
            MsgBox("Debes especificar el concepto para el retiro final.")
            cboConcepto.Focus()
            Exit Sub
        End If
        ' Only zero is rejected, so negative amounts pass.
        If txtRetiroFinal.Valor = 0 Then
            MsgBox("Debes especificar el monto del retiro final")
            txtRetiroFinal.Enfoca()
            Exit Sub
        End If

        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "INDICERET", cboConcepto.SelectedIndex)

        ' vbDefaultButton2 makes No the default answer.
        If MsgBox("Se generará de forma automática el último retiro" & vbNewLine & "¿Deseas continuar?", MsgBoxStyle.Question + vbDefaultButton2 + vbYesNo) = vbNo Then Exit Sub

        strFecha = Format(txtFecha.Fecha, "yyyyMMdd")

        Dim StrSQL As String
        Dim Datos As DataTable
        Dim CnxC As New clsConexiones.clsConexiones
        Dim CnxE As New SqlConnection
        Datos = New DataTable

        CnxC.Conexion(CnxE)

        ' A NULL minimum folio means no sale matches the cut, and the method stops before any
        ' withdrawal is written.
        StrSQL = "SELECT MIN(FOLIO), MAX(FOLIO) FROM " & TablaCabezas & " " & Condicion(IDCorte, False)

        Datos = CnxC.LeerSQL(StrSQL, CnxE)

        If Datos.Rows(0).Item(0) Is DBNull.Value Then
            Cursor = Cursors.Default
            TotalVentas = 0
            CnxE.Close()
            btnImprimir.Enabled = False
            modPOS.Mensaje.Mensaje("No existen ventas por totalizar", "", True, False, True)
            Exit Sub
        End If

        CnxE.Close()

        RetiroFinal()
        If Not HuboRetiroFinal Then Exit Sub

        MetePend = False
        ' The preview list is cleared so CorteY starts from empty output.
        lstImprimir.Items.Clear()

        CorteY()

        SehizoCorte = True

        tabControl.ShowTabPage(tabImpresión)
        tabControl.SelectTab(1)

    End Sub

    ''' <summary>
    ''' Adds Monto to every FPago entry whose Concepto equals Forma. A form that matches no entry is
    ''' ignored, and duplicated concepts each receive the amount.
    ''' </summary>
    Private Sub Mete(Forma As String, Monto As Double)
        Dim intI As Integer = 0
        For intI = 0 To UBound(FPago)
            If Forma = FPago(intI).Concepto Then FPago(intI).Monto = FPago(intI).Monto + Monto
        Next
    End Sub

    ''' <summary>
    ''' Uses the same pattern as DetalleLineas: 1234.5 becomes "1,234.50", with the separators of
    ''' the current culture.
    ''' </summary>
    Private Function Formato(Valor As Double) As String
        Return Format(Valor, "#,##0.00")
    End Function

End Class
