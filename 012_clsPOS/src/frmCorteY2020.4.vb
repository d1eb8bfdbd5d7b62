' Builds a Y-type cash closing report, laid out for a 40-column thermal printer and mirrored line
' by line into the lstImprimir list box, and records the final cash withdrawal that must precede
' it. btnRefresh_Click checks the concept and amount, confirms the cut has sales, and posts the
' withdrawal through RetiroFinal. Only when HuboRetiroFinal comes back true does it clear the
' list, call CorteY and show the print tab. Añade grows the shared txt40 array, tracked by
' Contador. DetalleLineas fills both that array and mailLineas with per-line sale totals, and
' Totales feeds the withdrawal amount from the grid.
Imports EASendMail
Imports clsConexiones

Imports System.Drawing.Printing
Partial Public Class frmCorteY2020
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Contador = -1 marks an empty buffer, so the first call resets txt40 and writes index 0; each
    ''' later call grows the array by one.
    ''' </summary>
    Private Sub Añade(ByVal Texto As String, ByVal Tipo As clsTermica40.eTipo, Optional ByVal Centro As Boolean = False, Optional ByVal Leyenda As String = "", Optional ByVal Valor As Double = 0)
        Dim Cadena As String
        Dim I As Integer
        If Contador = -1 Then ReDim txt40(0)
        Contador += 1
        ReDim Preserve txt40(Contador)
        txt40(Contador).Texto = Texto
        If Centro Then
            txt40(Contador).Alineacion = clsTermica40.eAlineacion.Centro
        Else
            txt40(Contador).Alineacion = clsTermica40.eAlineacion.Izquierda
        End If
        txt40(Contador).Tipo = Tipo
        txt40(Contador).Valor = Valor
        ' Leyenda replaces only the text stored for the printer; the list box still shows Texto.
        If Len(Leyenda) > 0 Then txt40(Contador).Texto = Leyenda
        ' Empty texts and separator rows made of "==" or "--" are stored as blank Normal entries,
        ' even when a Leyenda was given.
        If Texto = "" Or InStr(Texto, "==") > 0 Or InStr(Texto, "--") > 0 Then txt40(Contador).Texto = "" : txt40(Contador).Tipo = clsTermica40.eTipo.Normal

        If Centro = False Then
            lstImprimir.Items.Add(Texto)
        Else
            If Centro Then
                I = Len(Texto)
                Cadena = Space(40)
                I = 40 - I
                ' The Double result of I / 2 is rounded back into the Integer. Length 18 gives 22
                ' / 2 = 11; length 19 gives 21 / 2 = 10.5, which rounds to even 10. Texts longer
                ' than 40 get start 1, and the Mid statement cuts them to 40 characters.
                I = I / 2
                If I <= 0 Then I = 1
                Mid(Cadena, I) = Texto
                lstImprimir.Items.Add(Cadena)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Overwrites characters inside the fixed-width Cadena without changing its length. With
    ''' Derecha the text ends just before Posicion: "1,234.50" at 30 fills columns 22 to 29. An
    ''' invalid start position raises, and the exception is swallowed so Cadena comes back
    ''' unchanged.
    ''' </summary>
    Private Function Inserta(ByVal Cadena As String, ByVal Texto As String, ByVal Posicion As Integer, Optional ByVal Alinea As Alineacion = Alineacion.Izquierda)
        Try
            Select Case Alinea
                Case Alineacion.Izquierda
                    Mid(Cadena, Posicion) = Texto
                Case Alineacion.Derecha
                    Mid(Cadena, Posicion - Len(Texto)) = Texto
            End Select
        Catch ex As Exception

        End Try
        Return Cadena
    End Function


    Private Sub DetalleLineas()
        Dim Lineas As New clsConexiones.clsConexiones
        Dim Conn As New SqlClient.SqlConnection
        Dim Tabla As New DataTable
        Dim StrSQL As String
        Dim row As Object
        Dim Linea As String
        Dim I As Integer
        Dim Monto As String
        Dim CadenaTermica As String
        Lineas.Conexion(Conn)
        I = 0
        ' Resets the array to one empty element before refilling; rows below overwrite it from
        ' index 0.
        ReDim mailLineas(0)
        ' Sums TOTAL per inventory LINEA over the sale detail rows whose headers match
        ' Condicion(IDCorte, False). Items with a null LINEA are grouped into one row.
        StrSQL = " SELECT     dbo.INVENTARIO.LINEA, SUM(dbo." & TablaPartidas & ".TOTAL) AS MONTO FROM         dbo.INVENTARIO INNER JOIN " & _
 " dbo." & TablaPartidas & " ON dbo.INVENTARIO.CODIGO = dbo." & TablaPartidas & ".CODIGO INNER JOIN " & _
 "dbo." & TablaCabezas & " ON dbo." & TablaPartidas & ".IDVENTA = dbo." & TablaCabezas & ".ID " & Condicion(IDCorte, False) & " GROUP BY dbo.INVENTARIO.LINEA"

        Tabla = Lineas.LeerSQL(StrSQL, Conn)
        Conn.Close()
        Añade("DETALLE DE LINEAS", clsTermica40.eTipo.Mediana, True)
        For Each row In Tabla.Rows
            CadenaTermica = Space(40)
            Linea = ""
            ' A null LINEA leaves the line name blank in both the printed row and the mail entry.
            If row("LINEA") IsNot DBNull.Value Then CadenaTermica = Inserta(CadenaTermica, row("LINEA"), 1) : Linea = row("LINEA")
            Monto = Format(row("MONTO"), "#,##0.00")
            ' 35 - 5 = 30, so each amount ends at column 29 of the 40-character row.
            CadenaTermica = Inserta(CadenaTermica, Monto, 35 - 5, Alineacion.Derecha)
            Añade(CadenaTermica, clsTermica40.eTipo.SubRayaNormal, False, Linea, row("MONTO"))
            ' mailLineas grows in step with I. With no rows it keeps the single empty element from
            ' the reset above.
            ReDim Preserve mailLineas(I)
            If row("LINEA") IsNot DBNull.Value Then mailLineas(I).Linea = row("LINEA") Else mailLineas(I).Linea = ""
            mailLineas(I).Monto = row("MONTO")
            I += 1
        Next

    End Sub

    ''' <summary>
    ''' Cancelling the edit keeps NOMINAL and MONTO read-only, while the other columns stay
    ''' editable.
    ''' </summary>
    Private Sub GridMontos_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles GridMontos.CellBeginEdit
        Select Case GridMontos.Columns(e.ColumnIndex).Name
            Case "NOMINAL", "MONTO"
                e.Cancel = True
        End Select

    End Sub
    Private Sub Totales()
        Dim Total As Double
        Dim I As Integer
        For I = 0 To GridMontos.Rows.Count - 1
            ' Null cells are skipped. Val parses the value's text, so non-numeric content adds 0.
            If GridMontos(GridMontos.Columns("MONTO").Index, I).Value IsNot System.DBNull.Value Then Total += Val(GridMontos(GridMontos.Columns("MONTO").Index, I).Value)
        Next
        Total += txtMorralla.Valor
        txtRetiroFinal.Valor = Total
    End Sub
    Private Sub RetiroFinal()
        Dim t As New DataTable
        Dim columnCaja, columnCantidad As DataColumn


        t = New DataTable("INGRESOS")
        columnCaja = New DataColumn("CAJA")
        columnCaja.DataType = Type.GetType("System.Int32")
        t.Columns.Add(columnCaja)
        t.Columns.Add("TIPO")
        t.Columns.Add("CONCEPTO")
        t.Columns.Add("REFERENCIA")
        t.Columns.Add("OBSERVACIONES")
        columnCantidad = New DataColumn("CANTIDAD")
        columnCantidad.DataType = Type.GetType("System.Double")
        t.Columns.Add(columnCantidad)
        t.Columns.Add(New DataColumn("IMPORTE", Type.GetType("System.Double")))
        t.Columns.Add("STATUS")

        Dim r As DataRow = t.NewRow()
        r("TIPO") = "E"
        r("CONCEPTO") = Conceptos(cboConcepto.SelectedIndex).Clave
        Dim SalidaEntrada As Integer = -1
        ' Multiplying by -1 records the withdrawal as an outflow: 1500 is stored as -1500 in both
        ' CANTIDAD and IMPORTE.
        r("CANTIDAD") = txtRetiroFinal.Valor * SalidaEntrada
        r("IMPORTE") = txtRetiroFinal.Valor * SalidaEntrada
        r("STATUS") = "A"
        r("CAJA") = GlobalCaja
        r("REFERENCIA") = ""
        r("OBSERVACIONES") = "RETIRO FINAL " & txtUsuario.Texto
        t.Rows.Add(r)

        Dim Conn As New SqlClient.SqlConnection
        Dim Conexiones As New clsConexiones.clsConexiones

        If Conexiones.Conexion(Conn) = False Then Exit Sub

        Dim TransX As SqlClient.SqlTransaction = Conn.BeginTransaction("COMPRA")
        Dim Notas As New clsNotas

        Try
            ' Commit runs only if the save did not throw. On an error the message is shown and
            ' HuboRetiroFinal is cleared, which stops btnRefresh_Click from generating the report.
            Notas.GrabaIngresoEgresoAtomico(t, txtFecha.Fecha, Conn, TransX, 0L, False, "")
            TransX.Commit()
            HuboRetiroFinal = True
        Catch ex As Exception
            MsgBox(ex.Message)
            HuboRetiroFinal = False
        End Try
        Conn.Close()
    End Sub
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Datos As New clsConexiones.clsConexiones
        Dim Conn As New SqlClient.SqlConnection
        Dim Tabla As New DataTable
        Dim StrSQL As String

        If cboConcepto.Text = "" Then
            MsgBox("Debes especificar el concepto para el retiro final.")
            cboConcepto.Focus()
            Exit Sub
        End If

        If txtRetiroFinal.Valor() = 0 Then
            MsgBox("Debes especificar el monto del retiro final")
            txtRetiroFinal.Enfoca()
            Exit Sub
        End If
        ' Saves the chosen concept index under DATOSPOS/INDICERET in Conf.ini.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOSPOS", "INDICERET", cboConcepto.SelectedIndex)

        ' vbDefaultButton2 makes No the default, so pressing Enter cancels.
        If MsgBox("Se generará de forma automática el último retiro" & vbCrLf & "¿Deseas continuar?", vbQuestion + vbYesNo + vbDefaultButton2) = vbNo Then Exit Sub


        strFecha = Format(txtFecha.Fecha, "yyyyMMdd")

        Datos.Conexion(Conn)
        StrSQL = "SELECT MIN(FOLIO), MAX(FOLIO) FROM " & TablaCabezas & " " & Condicion(IDCorte, False)
        Tabla = Datos.LeerSQL(StrSQL, Conn)
        ' A null MIN(FOLIO) means the cut has no sales. Printing is disabled and no withdrawal is
        ' recorded.
        If Tabla.Rows(0)(0) Is DBNull.Value Then
            Cursor = Cursors.Default
            TotalVentas = 0
            Conn.Close()
            btnImprimir.Enabled = False
            Mensaje.Mensaje("No existen ventas por totalizar", "", True, False, True)
            Exit Sub
        End If
        Conn.Close()

        RetiroFinal()
        If Not HuboRetiroFinal Then Exit Sub

        MetePend = False

        lstImprimir.Items.Clear()
        CorteY()
        SehizoCorte = True
        tabControl.ShowTabPage(tabImpresión)
        Me.tabControl.SelectTab(1)

    End Sub
    ''' <summary>
    ''' Adds Monto to every FPago entry whose Concepto equals Forma. An unknown payment form only
    ''' beeps, and its amount is dropped.
    ''' </summary>
    Private Sub Mete(ByVal Forma As String, ByVal Monto As Double)
        Dim I As Integer
        Dim Existe As Boolean = False
        For I = 0 To UBound(FPago)
            If Forma = FPago(I).Concepto Then
                FPago(I).Monto += Monto
                Existe = True
            End If
        Next
        If Existe = False Then Beep()
    End Sub

    ''' <summary>
    ''' Uses the same "#,##0.00" pattern as the amounts in DetalleLineas.
    ''' </summary>
    Private Function Formato(ByVal Valor As Double) As String
        Return Format(Valor, "#,##0.00")
    End Function

End Class
