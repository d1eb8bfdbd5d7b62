' Builds one invoice that totals a day's REMISIONES_CAB rows. Load fills the document combo and
' the parallel Doctos array and takes a default key into Concepto; picking a combo item loads that
' document's series and next folio. Refresh sums SUBTOTAL, IVA and TOTAL for the chosen date into
' the grid. Accept reruns that sum and checks its inputs, then FacturaDia takes a new folio,
' builds header and line-item tables, saves them, locks the form and opens the stamping form.
' Concepto is the state shared between selection and saving.
Imports System.Data.SqlClient
Public Class frmFacturaDia

    ''' <summary>
    ''' Holds one document type's key and display text, filled per DEF_DOCTOS row in Load.
    ''' </summary>
    Structure Documentos

        Dim Clave As String
        Dim Descripcion As String
    End Structure

    ''' <summary>
    ''' Document key written to DOCUMENTO and REFERENCIA on save. Load sets it from BuscaDefault,
    ''' and a combo selection replaces it with the chosen key.
    ''' </summary>
    Private Concepto As String
    ''' <summary>
    ''' Starts with indexes 0 to 10 and grows when more document types load. Entry i pairs with combo item i.
    ''' </summary>
    Private Doctos(10) As Documentos

    ''' <summary>
    ''' Reads the DEF_DOCTOS row for the key to set the title and series, then reads the current
    ''' folio for that series. btnAceptar stays disabled when either lookup finds no row, so the
    ''' save path is unreachable until a configured document is picked.
    ''' </summary>
    Private Sub CargaComportamiento(ByVal Concepto As String)


        ' busca si el documento tiene modificar 
        ' si el documento genera comprobante fiscal
        ' si precarga precios o permite capturlos
        ' en el documento
        '--------------------------------------------------
        If Concepto = "" Then Exit Sub
        '    

        Dim Sqls As String

        Dim Conn As New clsConexiones.clsConexiones
        Dim ConnFormas As New SqlConnection

        If Conn.Conexion(ConnFormas) = False Then
            Exit Sub
        End If

        ' Doubling each apostrophe keeps a key that contains a quote inside the SQL string
        ' literal.
        Sqls = "SELECT  CONCEPTO, FOLIO, SERIE, CAPTURA_DESC_CAB, " & _
               "CAPTURA_DESC_PART, AFECTA_CXC, COSTO_PROMEDIO, " & _
               "ULTIMO_COSTO, CONCEPTOCXCP, " & _
               " CAPTURA_VENDEDOR, PRECIO_CABEZA," & _
               "MODIFICAR_PRECIOS, LISTA_PRECIOS, CANCELABLE  FROM DEF_DOCTOS WHERE CLAVE='" & _
                Replace(Concepto, "'", "''") & "'"
        '

        Dim Dt As DataTable
        Dt = Conn.LeerSQL(Sqls, ConnFormas)
        If Dt.Rows.Count = 0 Then
            MsgBox("No se ha especificado el documento por Default para esta familia.",
                   MsgBoxStyle.Information)
            btnAceptar.Enabled = False
            ConnFormas.Close()
            Exit Sub
        Else
            btnAceptar.Enabled = True
        End If

        txtUsuario.Texto = GlobalUsuario

        Dim Row As DataRow
        Row = Dt.Rows(0)

        Me.Text = "[" & Concepto & "] " & Row("CONCEPTO")

        ' The series must be set before the next query, which looks up the folio by
        ' txtSerie.Texto.
        txtSerie.Texto = Row("SERIE")

        ' proximo folio
        '-----------------

        Dt = Conn.LeerSQL("SELECT ACTUAL FROM SERIES WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "'", ConnFormas)
        '
        If Dt.Rows.Count = 0 Then
            Mensaje.Mensaje("No se ha especificado la serie para el documento.", 64, True, False, True)
            btnAceptar.Enabled = False
        Else
            txtFolio.Texto = Dt(0).Item(0)
        End If
        '

        ConnFormas.Close()


    End Sub

    Private Sub frmFacturaDia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '

        txtFecha.Fecha = DameFecha()
        '
        Dim Familia As String = "VENTAS"
        Dim Tipo As String = "FACTURAS"
        '

        Dim Conn As New clsConexiones.clsConexiones
        Dim ConnFormas As New SqlConnection
        Dim Dt As DataTable

        If Conn.Conexion(ConnFormas) = False Then
            Exit Sub
        End If

        '

        Dt = New DataTable

        ' Only the key and description are read here. The series and folio are loaded later, when
        ' an item is selected.
        Dt = Conn.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='VENTAS' AND FAMILIA='FACTURAS' ORDER BY CONCEPTO", ConnFormas)

        cboDocumento.Items.Clear()
        '
        Dim Row As DataRow
        For Each Row In Dt.Rows
            cboDocumento.Items.Add(Row(1))
            ' Grows the array only past its starting 11 slots. For example, adding the 12th item
            ' makes the count 12, which exceeds the length of 11, so the array is redimensioned to
            ' index 11 and the slot exists before it is written.
            If cboDocumento.Items.Count > Doctos.Length Then ReDim Preserve Doctos(cboDocumento.Items.Count - 1)
            Doctos(cboDocumento.Items.Count - 1).Clave = Row(0)
            Doctos(cboDocumento.Items.Count - 1).Descripcion = Row(1)
            '
        Next Row

        Concepto = ""

        ' Load never calls CargaComportamiento, so txtFolio stays empty until a combo item is
        ' chosen. btnAceptar_Click rejects the save in that state.
        Concepto = Conn.BuscaDefault(Familia, Tipo, ConnFormas)

        ConnFormas.Close()

    End Sub

    ''' <summary>
    ''' The date is formatted as yyyyMMdd to compare against FECHA. Because both grouping columns
    ''' are fixed by HAVING, the query yields at most one row of day totals, or none.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        '
        ' hace el calculo y los muestra en el grid
        ' los conceptos de reparto son subtotal, iva
        ' total, por lo pronto
        '
        Dim fecha As String = txtFecha.Fecha.ToString("yyyyMMdd")
        '
        Dim Sqls As String = "SELECT     SUM(SUBTOTAL_DESP_DESC) AS SUBTOTAL, " & _
                             "SUM(IVA) AS IVA, SUM(TOTAL) AS TOTAL " & _
                             "  FROM REMISIONES_CAB GROUP BY FECHA, STATUS " & _
                             " HAVING (FECHA = '" & fecha & "') AND (STATUS = 'A')"

        Dim Conn As New clsConexiones.clsConexiones
        Dim ConnCalculo As New SqlConnection

        If Conn.Conexion(ConnCalculo) = False Then
            Exit Sub
        End If

        '

        Dim Dt As DataTable
        '

        Dt = New DataTable


        Dt = Conn.LeerSQL(Sqls, ConnCalculo)

        ' despliega el resultado en el grid
        '-----------------------------------

        ConnCalculo.Close()

        ' The DataTable is already filled, so the connection can be closed before binding.
        Grid.DataSource = Dt

        Grid.Refresh()

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub


    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        ' Recomputes the totals for the date now on screen, so the invoice never uses figures from
        ' an earlier refresh.
        Button1_Click(sender, e)

        ' The grid is empty when the date has no active notes.
        If Grid.Rows.Count = 0 Then
            Mensaje.Mensaje("No existente Ventas por facturar", "", True, False, True)
            Exit Sub
        End If

        If Len(txtFolio.Texto) = 0 Then
            Mensaje.Mensaje("Debes seleccionar el documento.", "", True, False, True)
            Exit Sub
        End If

        If Len(txtObservaciones.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar las observaciones de la factura.", "", True, False, True)
            Exit Sub
        End If

        FacturaDia()


    End Sub

    ''' <summary>
    ''' Expects the grid to hold the SUBTOTAL, IVA and TOTAL columns from the refresh and at least
    ''' one row. btnAceptar_Click ensures both before calling.
    ''' </summary>
    Private Sub FacturaDia()


        Dim Subtotal As Double = Val(Grid.Rows(0).Cells(Grid.Columns("SUBTOTAL").Index).Value)
        Dim iva As Double = Val(Grid.Rows(0).Cells(Grid.Columns("IVA").Index).Value)
        Dim total As Double = Val(Grid.Rows(0).Cells(Grid.Columns("TOTAL").Index).Value)

        Dim Conn As New clsConexiones.clsConexiones
        Dim ConnCalculo As New SqlConnection

        If Conn.Conexion(ConnCalculo) = False Then
            Exit Sub
        End If

        ' incrementa el folio
        '--------------------

        Dim Folio As Long = Conn.IncrementaFolioDocumentoVentas("FACTURAS", txtSerie.Texto, _
                                                                CInt(txtFolio.Texto), ConnCalculo)

        txtFolio.Texto = Folio

        Dim Calcula As New clsCrearTablas.clsCrearTablas
        Dim Cab As DataTable = Calcula.FacturasCabeza(False)
        Dim Par As DataTable

        Dim RowM As DataRow
        RowM = Cab.NewRow

        RowM("TIPO") = "D"
        RowM("FECHA") = txtFecha.Fecha
        RowM("FECHAV") = txtFecha.Fecha
        RowM("DOCUMENTO") = Concepto
        RowM("SERIE") = txtSerie.Texto
        RowM("FOLIO") = txtFolio.Texto
        RowM("USUARIO") = txtUsuario.Texto
        RowM("STATUS") = "A"
        RowM("REFERENCIA") = Concepto & "-" & txtFolio.Texto
        RowM("AFECTA_CXC") = False
        ' Header for a cash, counter-customer sale that is already settled. It has no receivable,
        ' balance or discount, and the subtotal is the same before and after discount.
        RowM("CLIENTE") = "MOSTR"
        RowM("SUBTOTAL_ANTES_DESC") = Subtotal
        RowM("DESCUENTO_PORC") = 0
        RowM("DESCUENTO_MONTO") = 0
        RowM("SUBTOTAL_DESP_DESC") = Subtotal
        RowM("IVA") = iva
        RowM("IEPS") = 0
        RowM("TOTAL") = total
        RowM("CARGOS") = 0
        RowM("ABONOS") = 0
        RowM("SALDO") = 0
        RowM("VENDEDOR") = ""
        RowM("OBSERVACIONES") = txtObservaciones.Texto
        RowM("FORMA_PAGO") = "CONTADO"
        RowM("SALDADO") = True
        RowM("LISTA_PRECIOS") = 1

        '
        Cab.Rows.Add(RowM)

        Par = New DataTable
        Par = Calcula.FacturasPart(False)

        Dim Ln As Integer
        ' Writes one line item per grid row, numbered from 1. Each item is a single unit of code
        ' VENTAS priced at the row-0 subtotal, at 16 percent IVA.
        For Ln = 0 To Grid.Rows.Count - 1

            Dim Row As DataRow

            Row = Par.NewRow

            '
            Row("IDDOCTO") = 0 ' se le asigna dentro del procedimiento
            Row("NUM_PARTIDA") = Ln + 1
            Row("CODIGO") = "VENTAS"
            Row("UMEDIDA") = "NA"
            Row("CANTIDAD") = 1
            Row("PRECIO_SIVA") = Subtotal
            Row("IVA_PORC") = 16
            Row("IEPS_PORC") = 0
            Row("IVA") = iva
            Row("IEPS") = 0
            Row("DESCUENTO_PORC") = 0
            Row("DESCUENTO") = 0
            Row("PRECIO_CON_DESC") = Subtotal
            Row("SUBTOTAL_ANTES_DESC") = Subtotal
            Row("SUBTOTAL_DESP_DESC") = Subtotal
            Row("TOTAL") = total
            Row("DEVOLUCIONES") = 0
            Row("REFERENCIA") = 0

            '
            Par.Rows.Add(Row)

        Next Ln

        Dim Graba As New clsDocto.clsDocto

        Dim Res As Integer
        ' Passes both tables and the open connection. Only a result of 1 is treated as success;
        ' any other value skips the lock, the status update and the stamping form.
        Res = Graba.GrabaDocto(Cab, Par, "FACTURAS", ConnCalculo)

        If Res = 1 Then
            ' deshabilita todo para que no se pueda insertar mas consecutivos
            '----------------------------------------------------------------
            txtObservaciones.Enabled = False
            cboDocumento.Enabled = False
            txtFecha.Enabled = False
            btnRefresh.Enabled = False
            btnAceptar.Enabled = False
            '
            ' actualiza el status
            '-------------------------
            '
            Dim Fec As String = txtFecha.Fecha.ToString("yyyyMMdd")
            ' This touches only the invoice header just saved, found by date, series and folio.
            Conn.EjecutaSQL("UPDATE FACTURAS_CAB SET STATUS='A' WHERE FECHA='" & Fec & "' AND SERIE='" & _
                            Replace(txtSerie.Texto, "'", "''") & "' AND FOLIO='" & Replace(txtFolio.Texto, "'", "''") & "'", ConnCalculo)
            '
            Mensaje.Mensaje("Factura creada con éxito, ahora se deberá Timbrar.", "", True, False, True)
            '
            ' puede cambiar en un futuro para timbrar en linea, pero por el momento
            ' se va a timbrar 
            '--------------------------------
            Dim FacturasTimbrar As Object = Tardio("clsFacturas.frmFacturasVidrios")
            FacturasTimbrar.Editar = True
            '
            FacturasTimbrar.Serie = txtSerie.Texto
            FacturasTimbrar.Folio = txtFolio.Texto
            '
            FacturasTimbrar.ShowDialog()

            FacturasTimbrar = Nothing

        End If

        ConnCalculo.Close()

    End Sub

    Private Sub cboDocumento_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDocumento.SelectedIndexChanged
        '
        ' verifica el comportamiento de la serie y el consecutivo
        '--------------------------------
        Concepto = Doctos(cboDocumento.SelectedIndex).Clave
        CargaComportamiento(Concepto)
    End Sub
End Class
