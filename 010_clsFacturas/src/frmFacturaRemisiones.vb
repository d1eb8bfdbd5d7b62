' Turns a customer's active delivery notes (remisiones) in a date range into one invoice, then
' hands that invoice to the CFDI stamping object. On load, the form reads the "FACT" document
' setup, fills the serie and next folio, and lists the bill-to names. btnDia fills the grid and
' the totals boxes from the delivery-note lines. btnAceptar then saves the invoice header and
' lines, advances the folio and marks CABEZAS rows as invoiced inside one transaction. btnCFDI,
' enabled only after that save, passes the grid lines and totals on for stamping. ClaveCliente,
' set by btnDia, carries the customer key into both later steps.
Imports clsConexiones.clsConexiones

Public Class frmFacturaRemisiones
    ''' <summary>
    ''' Form-level connection helper and connection used by btnDia; the other methods create and
    ''' close their own local connection.
    ''' </summary>
    Private cls As New clsConexiones.clsConexiones
    Private cnx As New SqlClient.SqlConnection
    ''' <summary>
    ''' Customer key found by btnDia from the selected name; btnAceptar writes it to the invoice
    ''' header and btnCFDI validates and stamps with it.
    ''' </summary>
    Public ClaveCliente As String

    Private Sub frmFacturaRemisiones_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Both range ends start at the same date returned by modFacturas.DameFecha.
        txtFechaFactIni.Fecha = modFacturas.DameFecha
        txtFechaFactFin.Fecha = modFacturas.DameFecha

        ' Must run before any save, because it decides whether btnAceptar is enabled and fills
        ' serie and folio.
        CargaComportamiento("FACT")
        ColumnasGrid()

        Dim c As New clsConexiones.clsConexiones
        Dim cnx As New SqlClient.SqlConnection
        c.Conexion(cnx)
        Dim DT As New DataTable
        DT = c.LeerSQL("SELECT DISTINCT(FACTURARA) FROM CLIENTES", cnx)
        cnx.Close()
        ' The leading blank entry lets the combo show no customer; btnDia exits when the text is
        ' empty.
        cboCliente.Items.Add("")
        For Each r As DataRow In DT.Rows
            ' Null FACTURARA values are skipped so every listed entry is a real name.
            If Not r("FACTURARA") Is DBNull.Value Then
                cboCliente.Items.Add(r("FACTURARA"))
            End If
        Next
    End Sub

    Friend Shared Function LeerSQLParametros(ByVal SQL As String, ByVal Conexion As SqlClient.SqlConnection, ByVal ParamArray Valores() As Object) As DataTable
        Dim dt As New DataTable
        Using cmd As New SqlClient.SqlCommand(SQL, Conexion)
            For I As Integer = 0 To Valores.Length - 1
                cmd.Parameters.AddWithValue("@P" & I, If(Valores(I), DBNull.Value))
            Next
            Using da As New SqlClient.SqlDataAdapter(cmd)
                da.Fill(dt)
            End Using
        End Using
        Return dt
    End Function

    Private Sub CargaComportamiento(ByVal Concepto As String)
        Dim c As New clsConexiones.clsConexiones
        Dim cnx As New SqlClient.SqlConnection
        Dim dt As DataTable
        Dim r As DataRow

        ' An empty concept loads nothing and leaves the form's state as it was.
        If Concepto = "" Then
            Exit Sub
        End If

        ' If the connection fails, the method returns without changing btnAceptar.
        If Not c.Conexion(cnx) Then
            Exit Sub
        End If

        dt = LeerSQLParametros("SELECT  CONCEPTO, FOLIO, SERIE, CAPTURA_DESC_CAB, CAPTURA_DESC_PART, AFECTA_CXC, COSTO_PROMEDIO, ULTIMO_COSTO, CONCEPTOCXCP, " & _
        " CAPTURA_VENDEDOR, PRECIO_CABEZA,MODIFICAR_PRECIOS, LISTA_PRECIOS, CANCELABLE " & _
        " FROM DEF_DOCTOS WHERE CLAVE=@P0", cnx, Concepto)
        ' With no DEF_DOCTOS row for the concept, the invoice cannot be saved, so Aceptar stays
        ' disabled.
        If dt.Rows.Count = 0 Then
            Mensaje.Mensaje("No se ha especificado el documento por Default para esta familia.", "", True, False, True)
            btnAceptar.Enabled = False
            cnx.Close()
            Exit Sub
        Else
            btnAceptar.Enabled = True
        End If

        txtUsuario.Texto = modFacturas.GlobalUsuario

        r = dt.Rows(0)

        ' Caption shows the key and its description, e.g. "[FACT] " followed by the CONCEPTO text.
        Me.Text = "[" & Concepto & "] " & r("CONCEPTO")

        txtSerie.Texto = r("SERIE")

        Dim DT3 As DataTable = LeerSQLParametros("SELECT ACTUAL FROM SERIES WHERE SERIE=@P0", cnx, txtSerie.Texto)
        cnx.Close()
        ' If the serie is missing, saving is blocked and txtFolio keeps its previous text.
        If DT3.Rows.Count = 0 Then
            Mensaje.Mensaje("No se ha especificado la serie para el documento.", "", True, False, True)
            btnAceptar.Enabled = False
        Else
            txtFolio.Texto = DT3.Rows(0)(0)
        End If
    End Sub
    ''' <summary>
    ''' Builds the grid columns by name. btnDia, btnAceptar and btnCFDI all address cells by these
    ''' exact names (including "%IVA" and "%IEPS"), so renaming a column here breaks them.
    ''' </summary>
    Private Sub ColumnasGrid()
        With Grid
            .Columns.Clear()

            .Columns.Add("CODIGO", "CODIGO")

            Dim CANTIDAD As New DataGridViewTextBoxColumn
            ' The NullValue strings are what empty cells display.
            CANTIDAD.DefaultCellStyle.NullValue = "0.00"
            CANTIDAD.HeaderText = "CANTIDAD"
            CANTIDAD.Name = "CANTIDAD"
            CANTIDAD.ValueType = Type.GetType("System.Double")
            .Columns.Add(CANTIDAD)

            .Columns.Add("DESCRIPCION", "DESCRIPCION")

            ' Column is named "PRECIO"; btnDia fills it from PRECIO_LISTA.
            Dim PREIO As New DataGridViewTextBoxColumn
            PREIO.DefaultCellStyle.NullValue = "0"
            PREIO.HeaderText = "PRECIO"
            PREIO.Name = "PRECIO"
            PREIO.ValueType = Type.GetType("System.Double")
            .Columns.Add(PREIO)

            Dim PRECIO_SIVA As New DataGridViewTextBoxColumn
            PRECIO_SIVA.DefaultCellStyle.NullValue = "0"
            PRECIO_SIVA.HeaderText = "PRECIO_SIVA"
            PRECIO_SIVA.Name = "PRECIO_SIVA"
            PRECIO_SIVA.ValueType = Type.GetType("System.Double")
            .Columns.Add(PRECIO_SIVA)

            Dim PorcIVA As New DataGridViewTextBoxColumn
            PorcIVA.DefaultCellStyle.NullValue = "0"
            PorcIVA.HeaderText = "%IVA"
            PorcIVA.Name = "%IVA"
            PorcIVA.ValueType = Type.GetType("System.Double")
            .Columns.Add(PorcIVA)

            Dim PorcIEPS As New DataGridViewTextBoxColumn
            PorcIEPS.DefaultCellStyle.NullValue = "0"
            PorcIEPS.HeaderText = "%IEPS"
            PorcIEPS.Name = "%IEPS"
            PorcIEPS.ValueType = Type.GetType("System.Double")
            .Columns.Add(PorcIEPS)


            Dim SUBTOTAL As New DataGridViewTextBoxColumn
            SUBTOTAL.DefaultCellStyle.Format = "N2"
            SUBTOTAL.DefaultCellStyle.NullValue = "0.00"
            SUBTOTAL.HeaderText = "SUBTOTAL"
            SUBTOTAL.Name = "SUBTOTAL"
            SUBTOTAL.ValueType = Type.GetType("System.Double")
            .Columns.Add(SUBTOTAL)

            Dim IEPS As New DataGridViewTextBoxColumn
            IEPS.DefaultCellStyle.Format = "N2"
            IEPS.DefaultCellStyle.NullValue = "0.00"
            IEPS.HeaderText = "IEPS"
            IEPS.Name = "IEPS"
            IEPS.ValueType = Type.GetType("System.Double")
            .Columns.Add(IEPS)

            Dim IVA As New DataGridViewTextBoxColumn
            IVA.DefaultCellStyle.Format = "N2"
            IVA.DefaultCellStyle.NullValue = "0.00"
            IVA.HeaderText = "IVA"
            IVA.Name = "IVA"
            IVA.ValueType = Type.GetType("System.Double")
            .Columns.Add(IVA)

            Dim TOTAL As New DataGridViewTextBoxColumn
            TOTAL.DefaultCellStyle.Format = "N2"
            TOTAL.DefaultCellStyle.NullValue = "0.00"
            TOTAL.HeaderText = "TOTAL"
            TOTAL.Name = "TOTAL"
            TOTAL.ValueType = Type.GetType("System.Double")
            .Columns.Add(TOTAL)


            .Columns.Add("CLAVEPRODSERV", "CLAVEPRODSERV")
            .Columns.Add("CLAVEUNIDAD", "CLAVEUNIDAD")
            .Columns.Add("ID", "ID")

            Dim dgvc As DataGridViewColumn

            ' Programmatic sort mode means clicking a header does not reorder rows by itself.
            For Each dgvc In .Columns
                dgvc.SortMode = DataGridViewColumnSortMode.Programmatic
            Next

        End With

    End Sub

    Private Structure TicK
        Dim SubTotalT0 As Double
        Dim SubTotalT16 As Double
        Dim DesctoT0 As Double
        Dim DesctoT16 As Double
        Dim IVA As Double
        Dim IEPS As Double
    End Structure

    Private Sub btnDia_Click(sender As Object, e As EventArgs) Handles btnDia.Click
        ' Nothing happens until a bill-to name is chosen.
        If cboCliente.Text = "" Then Exit Sub

        Dim r As DataRow
        Dim Fila As Integer = 0
        Dim FechaFin As String
        Dim FechaIni As String

        Dim FechaIni_N As Date

        FechaIni_N = txtFechaFactIni.Fecha
        Dim SQLCondiciones As String = ""

        ' Previous results are cleared before the new query, so each click replaces the grid
        ' rather than appending to it.
        Grid.Rows.Clear()
        If Not cls.Conexion(cnx) Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        SQLCondiciones = "dbo.REMISIONES_CAB.STATUS ='A'"
        ' yyyyMMdd gives an eight-digit year-month-day string that is placed inside quotes in the
        ' BETWEEN clause below.
        FechaIni = Format(txtFechaFactIni.Fecha, "yyyyMMdd")
        FechaFin = Format(txtFechaFactFin.Fecha, "yyyyMMdd")

        ' The date boxes are locked so the range used later by btnAceptar's CABEZAS update matches
        ' the range that filled the grid.
        txtFechaFactIni.Enabled = False
        txtFechaFactFin.Enabled = False

        Dim DT As New DataTable
        Dim Cadena As String
        ' The chosen combo text is looked up as a client NOMBRE to find the key that goes on the
        ' invoice.
        Cadena = "SELECT CLAVE FROM CLIENTES WHERE NOMBRE=@P0"
        DT = LeerSQLParametros(Cadena, cnx, cboCliente.Text)

        If DT.Rows.Count = 0 Then
            cnx.Close()
            Me.Cursor = Cursors.Default
            Mensaje.Mensaje("No has creado el cliente principal al que se le facturará", "", True, False, True)
            Exit Sub
        End If

        ' Takes the first matching client if more than one row comes back.
        ClaveCliente = DT.Rows(0)(0)
        ' Selects every line of status 'A' delivery notes whose client bills to the chosen name
        ' within the date range. CANTIDAD is reported net of returns, e.g. 10 sold minus 2
        ' returned gives 8.
        Cadena = "SELECT        dbo.REMISIONES_CAB.FECHA, dbo.REMISIONES_CAB.CLIENTE, dbo.CLIENTES.FACTURARA, dbo.REMISIONES_PART.CODIGO, dbo.REMISIONES_PART.CANTIDAD - dbo.REMISIONES_PART.DEVOLUCIONES AS CANTIDAD, dbo.INVENTARIO.DESCRIPCION, " & _
                " dbo.REMISIONES_PART.IEPS_PORC, dbo.REMISIONES_PART.IVA_PORC, dbo.REMISIONES_PART.SUBTOTAL_DESP_DESC, dbo.REMISIONES_PART.IEPS, dbo.REMISIONES_PART.IVA, dbo.REMISIONES_PART.TOTAL, " & _
                " dbo.INVENTARIO.CLAVEPRODSERV, dbo.INVENTARIO.CLAVEUNIDAD, dbo.REMISIONES_CAB.ID, dbo.REMISIONES_PART.PRECIO_LISTA, dbo.REMISIONES_PART.PRECIO_SIVA" & _
                " FROM            dbo.INVENTARIO INNER JOIN " & _
                " dbo.REMISIONES_PART ON dbo.INVENTARIO.CODIGO = dbo.REMISIONES_PART.CODIGO INNER JOIN" & _
                " dbo.REMISIONES_CAB ON dbo.REMISIONES_PART.IDDOCTO = dbo.REMISIONES_CAB.ID INNER JOIN " & _
                " dbo.CLIENTES ON dbo.REMISIONES_CAB.CLIENTE = dbo.CLIENTES.CLAVE" & _
                " WHERE   dbo.CLIENTES.FACTURARA = @P0 AND REMISIONES_CAB.STATUS='A' AND FECHA BETWEEN '" & FechaIni & "' AND '" & FechaFin & "'"
        Dim dtTabla As DataTable = LeerSQLParametros(Cadena, cnx, cboCliente.Text)
        If dtTabla.Rows.Count = 0 Then
            cnx.Close()
            Mensaje.Mensaje("No se encontraron ventas en rango de fechas especificado", "", True, False, True)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' All rows are added first and then filled by index, so Fila must advance once per data
        ' row.
        Grid.Rows.Add(dtTabla.Rows.Count)
        For Each r In dtTabla.Rows
            Grid("ID", Fila).Value = r("ID")
            Grid("CODIGO", Fila).Value = r("CODIGO")
            Grid("CANTIDAD", Fila).Value = r("CANTIDAD")
            Grid("DESCRIPCION", Fila).Value = r("DESCRIPCION")
            Grid("PRECIO", Fila).Value = r("PRECIO_LISTA")
            Grid("PRECIO_SIVA", Fila).Value = r("PRECIO_SIVA")
            Grid("%IEPS", Fila).Value = r("IEPS_PORC")
            Grid("%IVA", Fila).Value = r("IVA_PORC")
            Grid("SUBTOTAL", Fila).Value = r("SUBTOTAL_DESP_DESC")
            Grid("IEPS", Fila).Value = r("IEPS")
            Grid("IVA", Fila).Value = r("IVA")
            Grid("TOTAL", Fila).Value = r("TOTAL")

            Fila += 1
        Next

        cnx.Close()

        ' The totals are summed from the grid's SUBTOTAL, IEPS and IVA cells, and the total is
        ' their sum. For example, rows with subtotal 100 and 50, IEPS 0 and 8, and IVA 16 and 8
        ' give subtotal 150, IEPS 8, IVA 24 and total 182.
        Dim Subtotal = 0.0
        Dim IEPS = 0.0
        Dim IVA = 0.0


        For I As Integer = 0 To Grid.Rows.Count - 1
            Subtotal += Grid("SUBTOTAL", I).Value
            IEPS += Grid("IEPS", I).Value
            IVA += Grid("IVA", I).Value
        Next

        txtSubTotal.Valor = Subtotal
        txtIEPS.Valor = IEPS
        txtIVA.Valor = IVA
        txtTotal.Valor = Subtotal + IEPS + IVA

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' An invoice with a zero total is refused before any connection or transaction is opened.
        If txtTotal.Valor = 0 Then
            Mensaje.Mensaje("No se puede generar una factura en 0's", "", True, False, True)
            Exit Sub
        End If
        Dim Conexion As New clsConexiones.clsConexiones
        Dim cnx As New SqlClient.SqlConnection
        Dim folioSAENEW As Long
        Dim Tabla As DataTable
        Dim Mensajes As String
        Dim Folio_Viejo As Long
        Me.Cursor = Cursors.WaitCursor
        ' The displayed folio is kept so the user can be told if the saved folio differs.
        Folio_Viejo = Val(txtFolio.Texto)

        If Not Conexion.Conexion(cnx) Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim tran As SqlClient.SqlTransaction
        ' The folio increment, the document save and the CABEZAS update all run on this
        ' transaction and are committed together.
        tran = cnx.BeginTransaction("COMPRA")

        Mensajes = ""
        ' The folio is advanced in the database from the displayed one; the returned value
        ' replaces the box and is used for FOLIO and REFERENCIA below.
        folioSAENEW = Conexion.IncrementaFolioAtomicoFacturas("FACTURAS", txtSerie.Texto, CInt(txtFolio.Texto), cnx, tran)
        txtFolio.Texto = folioSAENEW

        Dim ClsCreaTablas As New clsCrearTablas.clsCrearTablas
        Tabla = ClsCreaTablas.FacturasCabeza(False)

        Dim r As DataRow = Tabla.NewRow
        r("TIPO") = "D"
        r("FECHA") = txtFechaFactFin.Fecha
        r("FECHAV") = txtFechaFactFin.Fecha
        r("DOCUMENTO") = "FACT"
        r("SERIE") = txtSerie.Texto
        r("FOLIO") = txtFolio.Texto
        r("USUARIO") = txtUsuario.Texto
        r("STATUS") = "A"
        ' REFERENCIA has the form serie-folio, e.g. "A-125".
        r("REFERENCIA") = txtSerie.Texto & "-" & txtFolio.Texto
        r("AFECTA_CXC") = False
        r("CARGOS") = txtTotal.Valor
        r("ABONOS") = 0
        r("SALDO") = txtTotal.Valor
        r("SALDADO") = True

        r("CLIENTE") = ClaveCliente
        r("SUBTOTAL_ANTES_DESC") = txtSubTotal.Valor
        r("DESCUENTO_PORC") = 0
        ' The discount is the sum of the two discount boxes; this file never sets them.
        r("DESCUENTO_MONTO") = txtDesctoT0.Valor + txtDesctoT16.Valor
        r("SUBTOTAL_DESP_DESC") = txtSubTotal.Valor
        r("IVA") = txtIVA.Valor
        r("IEPS") = txtIEPS.Valor
        r("TOTAL") = txtTotal.Valor
        r("VENDEDOR") = ""
        r("OBSERVACIONES") = txtObservaciones.Text
        r("FORMA_PAGO") = "CONTADO"
        r("SALDADO") = True
        r("LISTA_PRECIOS") = 1
        Tabla.Rows.Add(r)

        Dim dtPartidas As New DataTable
        dtPartidas = ClsCreaTablas.FacturasPart(False)

        Dim CODIGO As String
        Dim Nombre As String
        Dim Cantidad As Double

        ' Each grid row becomes one invoice line numbered from 1. The loop stops at the first row
        ' with an empty description, so later rows are not saved.
        For K As Integer = 0 To Grid.Rows.Count - 1
            Cantidad = 1
            CODIGO = Grid("CODIGO", K).Value
            Nombre = Grid("DESCRIPCION", K).Value
            If Cantidad = 0 Or Nombre = "" Then Exit For
            Dim Rw As DataRow = dtPartidas.NewRow
            Rw("IDDOCTO") = 0
            Rw("NUM_PARTIDA") = K + 1
            ' Every line is saved with code "ACT" and unit "PZA", whatever code the grid row
            ' holds.
            Rw("CODIGO") = "ACT"
            Rw("TIPO_PROCTO") = "I"
            Rw("UMEDIDA") = "PZA"
            Rw("CANTIDAD") = Grid("CANTIDAD", K).Value
            Rw("IVA_PORC") = Grid("%IVA", K).Value
            Rw("IEPS_PORC") = Grid("%IEPS", K).Value
            Rw("PRECIO_LISTA") = Grid("PRECIO", K).Value
            Rw("PRECIO_SIVA") = Grid("PRECIO_SIVA", K).Value
            Rw("IVA") = Grid("IVA", K).Value
            Rw("IEPS") = Grid("IEPS", K).Value
            Rw("DESCUENTO") = 0
            ' With no discount, the discounted price equals PRECIO_SIVA and both subtotals equal
            ' the grid SUBTOTAL.
            Rw("PRECIO_CON_DESC") = Grid("PRECIO_SIVA", K).Value
            Rw("SUBTOTAL_ANTES_DESC") = Grid("SUBTOTAL", K).Value
            Rw("SUBTOTAL_DESP_DESC") = Grid("SUBTOTAL", K).Value
            Rw("TOTAL") = Grid(Grid.Columns("TOTAL").Index, K).Value
            Rw("DESCUENTO_PORC") = 0
            Rw("DEVOLUCIONES") = 0
            Rw("REFERENCIA") = 0
            Rw("APLICO_POLITICA") = False
            Rw("PRECIO_POLITICA") = 0
            Rw("OBSERVACIONES") = ""

            dtPartidas.Rows.Add(Rw)

        Next

        Dim Doc As New clsDocto.clsDocto
        Dim doctoID As Integer
        ' Saves header and lines together on the shared transaction; the returned ID must be
        ' positive for the rest of the work and the commit to happen.
        doctoID = Doc.GrabaDoctoAtomico(Tabla, dtPartidas, "FACTURAS", cnx, tran)

        Dim CreeCargo As Boolean = False
        Dim cmd As New SqlClient.SqlCommand

        If doctoID > 0 Then
            Dim FechaI, FechaF As Date
            Dim FechaI_N, FechaF_N As String
            Dim SQLCondiciones As String
            FechaI = txtFechaFactIni.Fecha
            FechaF = txtFechaFactFin.Fecha

            FechaI_N = Format(FechaI, "yyyyMMdd")
            FechaF_N = Format(FechaF, "yyyyMMdd")


            If modFacturas.GloActivos Then
                SQLCondiciones = "A"
            ElseIf modFacturas.GloPagados Then
                SQLCondiciones = "P"
            End If
            ' Marks as invoiced the CABEZAS rows with status 'A' whose FECHA falls in the same
            ' range, writing the serie-folio reference. The filter uses status and date only.
            Dim SQL As String = "UPDATE   CABEZAS SET STATUS='F', FACTURADO=1, FACTURA='" & txtSerie.Texto & "-" & txtFolio.Texto & "'" & _
                " WHERE STATUS ='A'  and FECHA  BETWEEN '" & FechaI_N & "' AND '" & FechaF_N & "' "

            Conexion.EjecutaSQLAtomico(SQL, cnx, tran)
            ' Commit is reached only when the document was saved with a positive ID.
            tran.Commit()

        End If

        cnx.Close()
        Me.Cursor = Cursors.Default

        Dim Mensaje2 As String
        Mensaje2 = ""

        ' Example: if the box showed 120 before saving and the increment returned 125, the user is
        ' told the folio is now 125.
        If Folio_Viejo <> Val(txtFolio.Texto) Then
            Mensaje2 = "Por actualización el Folio a cambiado a " & txtFolio.Texto & "."
        End If

        If Mensajes <> "" Then
            If Mensajes <> "Movimiento creado con éxito" Then
                Mensaje.Mensaje("Factura registrada con éxito, pero error al crear el cargo: ", Mensajes, True, False, True)
            Else
                Mensaje.Mensaje("Factura registrada con éxito.", Mensaje2, True, False, True)
            End If
        Else
            Mensaje.Mensaje("Factura registrada con éxito.", Mensaje2, True, False, True)
        End If

        ' After saving, the grid becomes read-only and the date and observation inputs are locked,
        ' so the stamped data matches what was saved.
        With Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With

        btnAceptar.Enabled = False
        ' Stamping becomes available only at this point, after a save attempt.
        btnCFDI.Enabled = True
        btnDia.Enabled = False
        txtFechaFactFin.Enabled = False
        txtFechaFactIni.Enabled = False
        txtObservaciones.Enabled = False

    End Sub

    Private Sub btnCFDI_Click(sender As Object, e As EventArgs) Handles btnCFDI.Click
        Dim clsMS As New clsProcedures.clsProcedures
        ' A return value of 0 from ValidaCliente100 stops stamping for this customer.
        If clsMS.ValidaCliente100(ClaveCliente) = 0 Then Exit Sub

        ' The line table is built with untyped columns whose names the stamping object reads.
        Dim dtPartidas As New DataTable
        dtPartidas.Columns.Add("CODIGO")
        dtPartidas.Columns.Add("CANTIDAD")
        dtPartidas.Columns.Add("UMEDIDA")
        dtPartidas.Columns.Add("DESCRIPCION")
        dtPartidas.Columns.Add("PRECIONETO")
        dtPartidas.Columns.Add("PRECIOSINIMP")
        dtPartidas.Columns.Add("SUBTOTAL")
        dtPartidas.Columns.Add("DESCTO")
        dtPartidas.Columns.Add("%DESCTO")
        dtPartidas.Columns.Add("IEPS")
        dtPartidas.Columns.Add("IVA")
        dtPartidas.Columns.Add("TOTAL")
        dtPartidas.Columns.Add("%IEPS")
        dtPartidas.Columns.Add("%IVA")
        dtPartidas.Columns.Add("PRECIOCONDESC")
        Dim SubtotalG As Double = 0.0

        ' Lines are copied only when modFacturas.CFDI33 is set; otherwise the object receives the
        ' empty table.
        If modFacturas.CFDI33 Then
            Dim I As Integer
            For I = 0 To Grid.Rows.Count - 1
                ' Copying stops at the first row with a null or empty quantity.
                If Grid(Grid.Columns("CANTIDAD").Index, I).Value Is DBNull.Value Then Exit For
                If Len(Grid(Grid.Columns("CANTIDAD").Index, I).Value) = 0 Then Exit For
                ' Rows with a negative price are skipped with a beep instead of being sent.
                If Grid(Grid.Columns("PRECIO").Index, I).Value < 0 Then
                    Beep()
                    Continue For
                End If
                Dim dtRow As DataRow = dtPartidas.NewRow
                dtRow("CODIGO") = Grid(Grid.Columns("CODIGO").Index, I).Value
                dtRow("CANTIDAD") = Grid(Grid.Columns("CANTIDAD").Index, I).Value
                dtRow("UMEDIDA") = "PZA"
                dtRow("DESCRIPCION") = Grid(Grid.Columns("DESCRIPCION").Index, I).Value
                dtRow("PRECIONETO") = Grid(Grid.Columns("PRECIO").Index, I).Value
                dtRow("%DESCTO") = 0
                dtRow("PRECIOSINIMP") = 0
                dtRow("SUBTOTAL") = 0
                dtRow("DESCTO") = 0
                dtRow("IVA") = Grid(Grid.Columns("IVA").Index, I).Value
                dtRow("IEPS") = Grid(Grid.Columns("IEPS").Index, I).Value
                dtRow("TOTAL") = Grid(Grid.Columns("TOTAL").Index, I).Value
                dtRow("%IVA") = Grid(Grid.Columns("%IVA").Index, I).Value
                dtRow("%IEPS") = Grid(Grid.Columns("%IEPS").Index, I).Value
                dtPartidas.Rows.Add(dtRow)
            Next
        End If

        ' Fact is declared As Object, so each member set below is resolved at run time by late
        ' binding.
        Dim Fact As Object = Tardio("clsCFDI.clsTimbrado")
        ' Observations are passed only when some text was typed.
        If Len(txtObservaciones.Text) > 0 Then Fact.Observaciones = txtObservaciones.Text
        With Fact
            .FacturaPeriodo = False
            .TipoComprobante = TardioEnum("clsCFDI.clsTimbrado+tipoTimbrado", "tFactura")
            .Cliente = ClaveCliente
            .Serie = txtSerie.Texto
            .Folio = txtFolio.Texto
            .Vendedor = ""
            .FechaVenc = ""
            .ListaPrecio = 1
            Dim Descuento As Double = 0.0
            Dim IVA As Double = txtIVA.Valor
            Dim IEPS As Double = txtIEPS.Valor
            ' Total is built from SubtotalG, the discount and the IVA and IEPS boxes, and every
            ' amount is passed to the object as a string.
            Dim Total As Double = SubtotalG - Descuento + IVA + IEPS
            .Subtotal = SubtotalG.ToString
            .Descuento = Descuento.ToString
            .IVA = IVA.ToString
            .IEPS = IEPS.ToString
            .Total = Total.ToString
            .dtPartidas = dtPartidas
            .RetencionIVA = ""
            .RetencionISR = ""
            .PRetencionIVA = ""
            .PRetencionISR = ""
            .Mostrar()
            ' The button caption changes to "Ver CFDI" only when the object reports Ok after
            ' Mostrar.
            If .Ok Then
                If .Ok Then btnCFDI.Text = "Ver CFDI"
            End If
        End With
    End Sub
End Class
