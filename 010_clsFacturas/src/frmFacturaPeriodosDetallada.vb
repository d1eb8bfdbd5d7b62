' Turns the sale notes of a date range into one counter invoice and prepares it for stamping. On
' load, CargaComportamiento reads the FACT document definition to fill the serie and a proposed
' folio. btnDia_Click then sums the note lines of the chosen statuses by product and tax rate,
' binds them to the grid, and writes the per-rate totals into the total text boxes.
' btnAceptar_Click reads those text boxes and grid rows. In one transaction it takes the next
' folio, saves the invoice header and lines, and marks the source notes as invoiced. After a
' successful save, btnCFDI_Click copies the grid into a line table and sets up a late-bound
' stamping object, so the buttons must be used in that order.
Imports System.Data.SqlClient

Public Class frmFacturaPeriodosDetallada

    ''' <summary>
    ''' Form-level helper and connection, used by btnDia_Click and DTK. btnAceptar_Click,
    ''' CargaNotasXDia and CargaComportamiento declare locals with the same names, which hide these.
    ''' </summary>
    Private cls As New clsConexiones.clsConexiones
    Private cnx As New SqlClient.SqlConnection
    ''' <summary>
    ''' Holds, for one header ID, the subtotals and discounts split into 0% and 16% IVA lines, plus
    ''' tax totals; DTK fills it.
    ''' </summary>
    Private Structure TicK
        Dim SubTotalT0 As Double
        Dim SubTotalT16 As Double
        Dim DesctoT0 As Double
        Dim DesctoT16 As Double
        Dim IVA As Double
        Dim IEPS As Double
    End Structure
    ''' <summary>
    ''' Saves the loaded period as one invoice. The folio increment, the header and line save, and
    ''' the note status update all share one transaction, and any exception rolls all three back.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click

        Dim qry As String
        Dim transaccion As SqlClient.SqlTransaction
        ' txtTotal is only filled by btnDia_Click, so zero here means no period with sales has
        ' been loaded.
        If txtTotal.Valor = 0 Then
            Mensaje.Mensaje("No existen notas de ventas por facturar", "", True, False, True)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        ' Keeps the folio shown before saving so it can be compared after commit; the atomic
        ' increment may hand out a different number.
        Dim FolioInicialDoctos As Long = Val(txtFolio.Texto)
        Dim cls As New clsConexiones.clsConexiones
        Dim cnx As New SqlClient.SqlConnection
        ' Conexion opens cnx by reference; on failure the method leaves before a transaction
        ' exists, so the rollback in Catch is never reached from here.
        If Not cls.Conexion(cnx) Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' Every write below is passed this transaction, so a failure at any step leaves the folio
        ' counter, documents and notes untouched after Rollback.
        transaccion = cnx.BeginTransaction("COMPRA")
        Dim m As String = ""
        Dim NewFolio As Long

        Try
            ' The folio actually assigned inside the transaction replaces the displayed one, so
            ' the header, the reference and the later stamping all use it.
            NewFolio = cls.IncrementaFolioAtomicoFacturas("FACTURAS", txtSerie.Texto, _
                                                  CInt(txtFolio.Texto), cnx, transaccion)
            txtFolio.Texto = NewFolio
            Dim CrearTablas As New clsCrearTablas.clsCrearTablas
            ' FacturasCabeza(False) supplies the header table schema; exactly one row is added to
            ' it.
            Dim Dt As DataTable = CrearTablas.FacturasCabeza(False)
            Dim Doc As DataRow = Dt.NewRow
            Doc("TIPO") = "D"
            Doc("FECHA") = txtFechaFactFin.Fecha
            Doc("FECHAV") = txtFechaFactFin.Fecha
            Doc("DOCUMENTO") = "FACT"
            Doc("SERIE") = txtSerie.Texto
            Doc("FOLIO") = txtFolio.Texto
            Doc("USUARIO") = txtUsuario.Texto
            Doc("STATUS") = "A"
            ' With serie "A" and folio 15 the reference is "A-15"; the same serie-folio string is
            ' written into FACTURA on each marked note.
            Doc("REFERENCIA") = txtSerie.Texto & "-" & txtFolio.Texto
            ' The header is written as a settled cash sale to counter client MOSTR: AFECTA_CXC
            ' False, SALDADO True, FORMA_PAGO CONTADO, with SALDO equal to the total.
            Doc("AFECTA_CXC") = False
            Doc("CARGOS") = txtTotal.Valor
            Doc("ABONOS") = 0
            Doc("SALDO") = txtTotal.Valor   ' Saldo
            Doc("SALDADO") = True
            Doc("CLIENTE") = "MOSTR"
            ' Header amounts come from the text boxes btnDia_Click filled, not from re-summing the
            ' grid. Example: T0 subtotal 100, T16 subtotal 200 and discounts 10 and 20 give 300
            ' before discount, a 30 discount and 270 after it.
            Doc("SUBTOTAL_ANTES_DESC") = txtSubTotalT0.Valor + txtSubTotalT16.Valor
            Doc("DESCUENTO_PORC") = 0
            Doc("DESCUENTO_MONTO") = txtDesctoT0.Valor + txtDesctoT16.Valor
            Doc("SUBTOTAL_DESP_DESC") = txtSubTotalT0.Valor + txtSubTotalT16.Valor - txtDesctoT0.Valor - txtDesctoT16.Valor
            Doc("IVA") = txtIVA.Valor
            Doc("IEPS") = txtIEPS.Valor
            Doc("TOTAL") = txtTotal.Valor
            Doc("VENDEDOR") = ""
            Doc("OBSERVACIONES") = txtObservaciones.Text
            Doc("FORMA_PAGO") = "CONTADO"
            Doc("SALDADO") = True
            Doc("LISTA_PRECIOS") = 1
            Dt.Rows.Add(Doc)

            Dim dt1 As New DataTable
            dt1 = CrearTablas.FacturasPart(False)
            Dim Row As DataRow
            ' One invoice line per grid row. Each row is one group from btnDia_Click's query, so a
            ' code sold at two IVA rates produces two lines numbered consecutively from 1.
            For R As Integer = 0 To Me.Grid.Rows.Count - 1
                Row = dt1.NewRow
                Row("IDDOCTO") = 0
                Row("NUM_PARTIDA") = R + 1
                Row("CODIGO") = Grid.Item(Grid.Columns("CODIGO").Index, R).Value()
                Row("TIPO_PROCTO") = "I"
                Row("UMEDIDA") = "NA"
                Row("CANTIDAD") = Grid.Item(Grid.Columns("CANTIDAD").Index, R).Value()
                Row("IVA_PORC") = Val(Grid.Item(Grid.Columns("IVA_PORC").Index, R).Value)
                Row("IEPS_PORC") = Val(Grid.Item(Grid.Columns("IEPS_PORC").Index, R).Value)
                ' Unit prices are grouped sums divided by the summed quantity: a TOTAL of 116 over
                ' a CANTIDAD of 2 gives PRECIO_LISTA 58. This relies on every grouped quantity
                ' being nonzero.
                Row("PRECIO_LISTA") = Grid.Item(Grid.Columns("TOTAL").Index, R).Value / Grid.Item(Grid.Columns("CANTIDAD").Index, R).Value
                Row("PRECIO_SIVA") = Grid.Item(Grid.Columns("SUBTOTAL_ANTES").Index, R).Value / Grid.Item(Grid.Columns("CANTIDAD").Index, R).Value
                Row("DESCUENTO_PORC") = 0
                Row("IVA") = Grid.Item(Grid.Columns("IVA").Index, R).Value
                Row("IEPS") = Grid.Item(Grid.Columns("IEPS").Index, R).Value
                Row("DESCUENTO") = Grid.Item(Grid.Columns("DESCUENTO").Index, R).Value
                ' PRECIO_CON_DESC uses the after-discount sum, so a line with SUBTOTAL 90 and
                ' CANTIDAD 3 gets 30.
                Row("PRECIO_CON_DESC") = Grid.Item(Grid.Columns("SUBTOTAL").Index, R).Value / Grid.Item(Grid.Columns("CANTIDAD").Index, R).Value
                Row("SUBTOTAL_ANTES_DESC") = Grid.Item(Grid.Columns("SUBTOTAL_ANTES").Index, R).Value
                Row("SUBTOTAL_DESP_DESC") = Grid.Item(Grid.Columns("SUBTOTAL").Index, R).Value
                Row("TOTAL") = Grid.Item(Grid.Columns("TOTAL").Index, R).Value
                Row("DEVOLUCIONES") = 0
                Row("APLICO_POLITICA") = False
                Row("PRECIO_POLITICA") = 0
                Row("OBSERVACIONES") = ""
                dt1.Rows.Add(Row)
            Next
            Dim Docto As New clsDocto.clsDocto
            ' Writes header and lines in the same transaction. A returned folio of 0 or less is
            ' treated as failure below and thrown, so Catch also undoes the folio increment.
            Dim folio As Integer = Docto.GrabaDoctoAtomico(Dt, dt1, "FACTURAS", cnx, transaccion)

            Dim SaldosaFavor As Boolean = False

            Dim cm As New SqlClient.SqlCommand

            If folio > 0 Then
                ' The status update reuses the current date pickers and check boxes. The notes
                ' marked are those matching the controls at save time.
                Dim FIni As Date = txtFechaFactIni.Fecha
                Dim FFin As Date = txtFechaFactFin.Fecha
                Dim F1 As String = Format(FIni, "yyyyMMdd")
                Dim F2 As String = Format(FFin, "yyyyMMdd")
                Dim claveStatus As String = FiltroStatus()
                'Actualiza Status de Notas a F de Facturado en periodo de tiempo
                qry = "UPDATE   CABEZAS SET STATUS='F', FACTURADO=1, FACTURA='" & Replace(txtSerie.Texto, "'", "''") & "-" & Replace(txtFolio.Texto, "'", "''") & "' WHERE STATUS IN (" & claveStatus & ") " & _
                "and FECHA  BETWEEN '" & F1 & "' AND '" & F2 & "' "
                ' Sets every matching note header to status F with FACTURADO 1 and the invoice
                ' reference. Because F is neither A nor P, a later load with these filters no
                ' longer finds them.
                cls.EjecutaSQLAtomico(qry, cnx, transaccion)
            Else
                ' Throwing routes a failed save into Catch, where the whole transaction is rolled
                ' back.
                Throw New Exception("No se pudo grabar el documento.")
            End If
            ' Commit comes only after both the document save and the note update have succeeded.
            transaccion.Commit()
        Catch ex As Exception
            ' Rollback can itself throw, for example on a broken connection. The inner Try still
            ' closes the connection, restores the cursor and shows the original error text.
            Try
                transaccion.Rollback()
                cnx.Close()
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            Catch ex2 As Exception
                Console.WriteLine("Rollback Exception Type: {0}", ex2.GetType())
                Console.WriteLine("  Message: {0}", ex2.Message)
                cnx.Close()
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            End Try
        End Try
        cnx.Close()
        Me.Cursor = Cursors.Default
        Dim ca As String = ""
        ' The user is told when the committed folio differs from the proposed one, such as 15
        ' shown but 16 assigned.
        If FolioInicialDoctos <> Val(txtFolio.Texto) Then
            ca = "Por actualización el Folio a cambiado a " & txtFolio.Texto & "."
        End If
        Mensaje.Mensaje("Factura registrada con éxito, ahora se deberá timbrar.", ca, True, False, True)
        ' The grid is made read-only after saving so the lines passed to stamping match what was
        ' stored.
        With Me.Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With
        ' These states enforce the order of use: stamping becomes available only after a save,
        ' while saving again and reloading a period are switched off.
        btnCFDI.Enabled = True
        btnAceptar.Enabled = False
        btnDia.Enabled = False
        txtFechaFactFin.Enabled = False
        txtFechaFactIni.Enabled = False
    End Sub
    Private Sub Timbrado()
    End Sub
    ''' <summary>
    ''' Builds the list for an SQL IN clause from the check boxes. Both checked gives "'A','P'",
    ''' only paid gives "'P'", and neither gives an empty string, which btnDia_Click rejects before
    ''' querying.
    ''' </summary>
    Private Function FiltroStatus() As String
        Dim s As String = ""
        If chkActivas.Checked Then s = "'A'"
        If chkPagadas.Checked Then
            If s <> "" Then s &= ","
            s &= "'P'"
        End If
        Return s
    End Function
    ''' <summary>
    ''' Groups one header's lines by IVA rate. Rows at 0% set the T0 subtotal and discount; rows at
    ''' 16% set the T16 fields and an IVA of 16% of the before-discount subtotal, e.g. 250 gives 40.
    ''' Other rates are ignored, and results are rounded to 6 decimals.
    ''' </summary>
    Private Function DTK(ByVal ID As Long) As TicK
        ' creamos un Dataset para obtenr las partidas por iva
        Dim dta As New DataTable
        Dim rowDta As DataRow
        Dim TickTek As New TicK
        Dim qry As String
        qry = "SELECT        TOP (100) PERCENT dbo.CABEZAS.ID, dbo.PARTIDAS.IVA_PORC, SUM(dbo.PARTIDAS.SUBTOTAL_ANTES_DESC) AS SUBTOTAL, " & _
            "SUM(dbo.PARTIDAS.DESCUENTO) AS DESCUENTO, SUM(dbo.PARTIDAS.SUBTOTAL_DESP_DESC) AS SUB_DESCTO, " & _
            "SUM(dbo.PARTIDAS.IEPS) AS IEPS, SUM(dbo.PARTIDAS.IVA) AS IVA, SUM(dbo.PARTIDAS.TOTAL) AS TOTAL " & _
            " FROM  dbo.CABEZAS INNER JOIN dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA " & _
            " WHERE dbo.CABEZAS.ID = " & ID & " GROUP BY dbo.PARTIDAS.IVA_PORC, dbo.CABEZAS.ID ORDER BY dbo.CABEZAS.ID"
        ' Reads through the form-level cnx, which must already be open when DTK is called.
        dta = cls.LeerSQL(qry, cnx)

        ' GROUP BY gives at most one row per rate for a single ID, so plain assignment rather than
        ' accumulation is enough.
        For Each rowDta In dta.Rows
            If rowDta.Item("IVA_PORC") = 0 Then ' Total de partidas con IVA 0 %
                TickTek.SubTotalT0 = rowDta.Item("SUBTOTAL")
                TickTek.DesctoT0 = rowDta.Item("DESCUENTO")
            ElseIf rowDta.Item("IVA_PORC") = 16 Then
                TickTek.SubTotalT16 = rowDta.Item("SUBTOTAL")
                TickTek.DesctoT16 = rowDta.Item("DESCUENTO")
                TickTek.IVA = rowDta.Item("SUBTOTAL") * 0.16
            End If
        Next

        TickTek.SubTotalT0 = Math.Round(TickTek.SubTotalT0, 6)
        TickTek.SubTotalT16 = Math.Round(TickTek.SubTotalT16, 6)
        TickTek.DesctoT0 = Math.Round(TickTek.DesctoT0, 6)
        TickTek.DesctoT16 = Math.Round(TickTek.DesctoT16, 6)
        TickTek.IVA = Math.Round(TickTek.IVA, 6)
        Return TickTek
    End Function

    ''' <summary>
    ''' Loads the period. It groups the matching note lines into the grid and computes the totals
    ''' that btnAceptar_Click and btnCFDI_Click later read from the text boxes.
    ''' </summary>
    Private Sub btnDia_Click(sender As System.Object, e As System.EventArgs) Handles btnDia.Click

        Dim conta As Integer = 0
        Dim fec As Date
        Dim f As String
        Dim f1 As String
        Dim qry As String
        Dim dt As New DataTable
        Dim bet As String

        fec = txtFechaFactIni.Fecha

        ' Opens the form-level connection; each exit path below closes it again.
        If Not cls.Conexion(cnx) Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        bet = FiltroStatus()
        ' An empty filter means neither status box is checked; the method stops before building an
        ' empty IN list.
        If bet = "" Then
            Mensaje.Mensaje("Seleccione el estado de las notas a facturar", "", True, False, True)
            cnx.Close()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' With both boxes checked this yields dbo.CABEZAS.STATUS  IN('A','P').
        bet = "dbo.CABEZAS.STATUS  IN(" & bet & ")"
        ' Dates are written as yyyyMMdd literals for the BETWEEN range.
        f1 = Format(txtFechaFactIni.Fecha, "yyyyMMdd")
        f = Format(txtFechaFactFin.Fecha, "yyyyMMdd")
        Dim TD0 As Double = 0
        Dim TIeps As Double = 0
        Dim TIva As Double = 0
        Dim TD16 As Double = 0
        Dim TSubTotal0 As Double = 0
        Dim TSubTotal16 As Double = 0

        ' Lines of matching notes are grouped by code, IVA rate, IEPS rate and inventory
        ' attributes. The aliases SUBTOTAL_ANTES, SUBTOTAL, DESCUENTO, IVA, IEPS and TOTAL become
        ' the grid column names that btnAceptar_Click looks up.
        qry = "SELECT        SUM(dbo.PARTIDAS.CANTIDAD) AS CANTIDAD, dbo.PARTIDAS.CODIGO, dbo.INVENTARIO.DESCRIPCION, " & _
            "dbo.INVENTARIO.UMEDIDA, dbo.PARTIDAS.IVA_PORC, dbo.PARTIDAS.IEPS_PORC, " & _
            " SUM(dbo.PARTIDAS.SUBTOTAL_ANTES_DESC) AS SUBTOTAL_ANTES, SUM(dbo.PARTIDAS.DESCUENTO) AS DESCUENTO, " & _
            "SUM(dbo.PARTIDAS.SUBTOTAL_DESP_DESC) AS SUBTOTAL, SUM(dbo.PARTIDAS.IVA) AS IVA,  SUM(dbo.PARTIDAS.IEPS) AS IEPS, " & _
            " SUM(dbo.PARTIDAS.TOTAL) AS TOTAL, dbo.INVENTARIO.CLAVEUNIDAD, dbo.INVENTARIO.CLAVEPRODSERV " & _
            " FROM  dbo.CABEZAS INNER JOIN  dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA INNER JOIN  dbo.INVENTARIO ON dbo.PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO " & _
        "WHERE   CABEZAS.FECHA BETWEEN '" & f1 & "' AND '" & f & "'  AND " & bet & _
        " GROUP BY dbo.PARTIDAS.CODIGO, dbo.PARTIDAS.IVA_PORC, dbo.INVENTARIO.DESCRIPCION, dbo.PARTIDAS.IEPS_PORC, dbo.INVENTARIO.UMEDIDA," & _
        " dbo.INVENTARIO.CLAVEUNIDAD, dbo.INVENTARIO.CLAVEPRODSERV"

        dt = cls.LeerSQL(qry, cnx)

        ' No matching rows: report it, release the connection and cursor, and leave the grid as it
        ' was.
        If dt.Rows.Count = 0 Then
            Mensaje.Mensaje("No se encontraron ventas en rango de fechas especificado", "", True, False, True)
            cnx.Close()
            Me.Cursor = Cursors.Default
            Exit Sub

        End If
        ' The grid is bound straight to the query result, so its columns are the query aliases.
        Me.Grid.DataSource = dt
        Me.Grid.Refresh()
        cnx.Close()

        ' Rows at 0% add to the T0 subtotal and discount and rows at 16% add to the T16 ones. Rows
        ' at any other rate contribute only their IEPS and IVA, which are summed over every row.
        For Y As Integer = 0 To Grid.Rows.Count - 1
            If Grid.Item("IVA_PORC", Y).Value = 0 Then
                TSubTotal0 = TSubTotal0 + Grid.Item("SUBTOTAL_ANTES", Y).Value
                TD0 = TD0 + Grid.Item("DESCUENTO", Y).Value
            ElseIf Grid.Item("IVA_PORC", Y).Value = 16 Then
                TSubTotal16 = TSubTotal16 + Grid.Item("SUBTOTAL_ANTES", Y).Value
                TD16 = TD16 + Grid.Item("DESCUENTO", Y).Value
            End If
            TIeps = TIeps + Grid.Item("IEPS", Y).Value
            TIva = TIva + Grid.Item("IVA", Y).Value
        Next
        txtSubTotalT0.Valor = TSubTotal0
        txtSubTotalT16.Valor = TSubTotal16
        txtDesctoT0.Valor = TD0
        txtDesctoT16.Valor = TD16
        txtIEPS.Valor = TIeps
        txtIVA.Valor = TIva
        ' Example: subtotals 100 and 200, discounts 10 and 20, IEPS 5 and IVA 28.8 give 300 - 30 +
        ' 5 + 28.8 = 303.8.
        txtTotal.Valor = TSubTotal0 + TSubTotal16 - TD0 - TD16 + TIeps + TIva
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Replaces the grid columns with an unbound FOLIO column and numeric columns named for the
    ''' per-rate and tax amounts. NullValue shows empty cells as 0 or 0.00, and amount columns use
    ''' N2 formatting.
    ''' </summary>
    Private Sub ColumnasGrid()

        With Me.Grid
            .Columns.Clear()
            .Columns.Add("FOLIO", "FOLIO")

            Dim Col6 As New DataGridViewTextBoxColumn
            Col6.DefaultCellStyle.NullValue = "0.00"
            Col6.HeaderText = "T0"
            Col6.Name() = "T0"
            Col6.ValueType = GetType([Double])
            .Columns.Add(Col6)

            Dim Col7 As New DataGridViewTextBoxColumn
            Col7.DefaultCellStyle.NullValue = "0"
            Col7.HeaderText = "T16"
            Col7.Name() = "T16"
            Col7.ValueType = GetType([Double])
            .Columns.Add(Col7)

            Dim Col13 As New DataGridViewTextBoxColumn
            Col13.DefaultCellStyle.NullValue = "0.00"
            Col13.HeaderText = "DESCTOT0"
            Col13.Name() = "DESCTOT0"
            Col13.ValueType = GetType([Double])
            .Columns.Add(Col13)

            Dim Col12 As New DataGridViewTextBoxColumn
            Col12.DefaultCellStyle.NullValue = "0"
            Col12.HeaderText = "DESCTOT16"
            Col12.Name() = "DESCTOT16"
            Col12.ValueType = GetType([Double])
            .Columns.Add(Col12)

            Dim Col16 As New DataGridViewTextBoxColumn
            Col16.DefaultCellStyle.NullValue = "0"
            Col16.HeaderText = "%IVA"
            Col16.Name() = "%IVA"
            Col16.ValueType = GetType([Double])
            .Columns.Add(Col16)

            Dim Col15 As New DataGridViewTextBoxColumn
            Col15.DefaultCellStyle.NullValue = "0"
            Col15.HeaderText = "%IEPS"
            Col15.Name() = "%IEPS"
            Col15.ValueType = GetType([Double])
            .Columns.Add(Col15)

            Dim Col11 As New DataGridViewTextBoxColumn
            Col11.DefaultCellStyle.Format = "N2"
            Col11.DefaultCellStyle.NullValue = "0.00"
            Col11.HeaderText = "SUBTOTAL"
            Col11.Name() = "SUBTOTAL"
            Col11.ValueType = GetType([Double])
            .Columns.Add(Col11)

            Dim Col5 As New DataGridViewTextBoxColumn
            Col5.DefaultCellStyle.Format = "N2"
            Col5.DefaultCellStyle.NullValue = "0.00"
            Col5.HeaderText = "DESCUENTO"
            Col5.Name() = "DESCUENTO"
            Col5.ValueType = GetType([Double])
            .Columns.Add(Col5)

            Dim Col4 As New DataGridViewTextBoxColumn
            Col4.DefaultCellStyle.Format = "N2"
            Col4.DefaultCellStyle.NullValue = "0.00"
            Col4.HeaderText = "SUB_DESC"
            Col4.Name() = "SUB_DESC"
            Col4.ValueType = GetType([Double])
            .Columns.Add(Col4)

            Dim Col8 As New DataGridViewTextBoxColumn
            Col8.DefaultCellStyle.Format = "N2"
            Col8.DefaultCellStyle.NullValue = "0.00"
            Col8.HeaderText = "IEPS"
            Col8.Name() = "IEPS"
            Col8.ValueType = GetType([Double])
            .Columns.Add(Col8)

            Dim Col18 As New DataGridViewTextBoxColumn
            Col18.DefaultCellStyle.Format = "N2"
            Col18.DefaultCellStyle.NullValue = "0.00"
            Col18.HeaderText = "IVA"
            Col18.Name() = "IVA"
            Col18.ValueType = GetType([Double])
            .Columns.Add(Col18)

            Dim Col19 As New DataGridViewTextBoxColumn
            Col19.DefaultCellStyle.Format = "N2"
            Col19.DefaultCellStyle.NullValue = "0.00"
            Col19.HeaderText = "TOTAL"
            Col19.Name() = "TOTAL"
            Col19.ValueType = GetType([Double])
            .Columns.Add(Col19)

            Dim a As DataGridViewColumn
            ' Programmatic sort mode keeps a header click from reordering rows.
            For Each a In .Columns
                a.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With
    End Sub
    ''' <summary>
    ''' Fills the grid with one row per note in the date range, using the sums of its lines grouped
    ''' by date, status and folio.
    ''' </summary>
    Private Sub CargaNotasXDia()
        Dim conta As Integer = 0
        Dim fec As Date
        Dim f As String
        Dim f1 As String
        Dim qry As String
        Dim dt As New DataTable
        Dim bet As String
        Dim Folios As Integer

        Dim row As Integer
        fec = txtFechaFactIni.Fecha

        Grid.Rows.Clear()
        Dim cls As New clsConexiones.clsConexiones
        Dim cnx As New SqlClient.SqlConnection

        If Not cls.Conexion(cnx) Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        ' With both boxes checked, both statuses are used. Otherwise the global flags decide, and
        ' with neither set "1=0" makes the query return no rows.
        If chkActivas.Checked And Me.chkPagadas.Checked Then
            bet = "dbo.CABEZAS.STATUS  IN('A','P')"
        Else
            If GloActivos Then
                bet = "dbo.CABEZAS.STATUS ='A'"
            ElseIf GloPagados Then
                bet = "dbo.CABEZAS.STATUS ='P'"
            Else
                bet = "1=0"
            End If
        End If
        ' Date range in yyyyMMdd; the date pickers are then locked so the loaded range stays
        ' fixed.
        f1 = Format(txtFechaFactIni.Fecha, "yyyyMMdd")
        f = Format(txtFechaFactFin.Fecha, "yyyyMMdd")

        txtFechaFactIni.Enabled = False
        txtFechaFactFin.Enabled = False

        ' Sums line amounts per note header (FECHA, STATUS, FOLIO), ordered by folio.
        qry = "SELECT TOP (100) PERCENT dbo.CABEZAS.FECHA, dbo.CABEZAS.STATUS, dbo.CABEZAS.FOLIO, " & _
"SUM(dbo.PARTIDAS.SUBTOTAL_ANTES_DESC) AS SUBTOTAL, SUM(dbo.PARTIDAS.DESCUENTO) AS DESCTO,  SUM(dbo.PARTIDAS.SUBTOTAL_DESP_DESC) AS SUB_DESP_DESC, SUM(dbo.PARTIDAS.IVA) AS IVA, SUM(dbo.PARTIDAS.IEPS) AS IEPS," & _
" SUM(dbo.PARTIDAS.TOTAL) AS TOTAL" & _
 " FROM dbo.CABEZAS INNER JOIN  dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA" & _
 " WHERE   CABEZAS.FECHA BETWEEN '" & f1 & "' AND '" & f & "'  AND " & bet & " GROUP BY dbo.CABEZAS.FECHA, dbo.CABEZAS.STATUS, dbo.CABEZAS.FOLIO ORDER BY dbo.CABEZAS.FOLIO"
        dt = cls.LeerSQL(qry, cnx)

        If dt.Rows.Count > 0 Then

            ' Adds as many grid rows as result rows, then fills them by index conta in the same
            ' order.
            Me.Grid.Rows.Add(dt.Rows.Count)

            For Each fila In dt.Rows
                Grid.Item("UMED", conta).Value = "NA"
                Grid.Item("RENGLON", conta).Value = conta + 1
                Grid.Item("CANTIDAD", conta).Value = 1
                Grid.Item("CODIGO", conta).Value = "ACT"
                row = Folios.ToString
                If Len(row) = 1 Then
                    row = "0" & row
                End If
                fec = fila("FECHA")
                Grid.Item("DESCRIPCION", conta).Value = "VENTAS FOLIO [" & fila("FOLIO") & "]"
                Dim Neto As Double = fila("NETO")
                Grid.Item("PRECIO", conta).Value = Neto
                Grid.Item("SUBTOTAL", conta).Value = fila("SUB_ANTES")
                Grid.Item("%DESCTO", conta).Value = 0
                Grid.Item("DESCUENTO", conta).Value = fila("DESCUENTO_MONTO")
                Grid.Item("PREC_DESC", conta).Value = fila("SUB_DESP")
                Grid.Item("SUB_DESC", conta).Value = fila("SUB_DESP")
                Grid.Item("%IVA", conta).Value = 16
                Grid.Item("IVA", conta).Value = fila("IVA")
                Grid.Item("TOTAL", conta).Value = fila("TOTAL")


                Grid.Item("IEPS", conta).Value = 0

                conta = conta + 1
            Next
        End If

        Me.Grid.Refresh()
        cnx.Close()
        Me.Cursor = Cursors.Default

        ' The grid is locked for editing, then one blank row is appended after the note rows.
        With Me.Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            'Vamos a añadir una fila en blanco.
            .Rows.Add()
        End With
    End Sub
    ''' <summary>
    ''' Defaults both dates to DameFecha, copies the global status flags into the check boxes and
    ''' loads the FACT document definition.
    ''' </summary>
    Private Sub frmFacturaPeriodosDetallada_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        txtFechaFactIni.Fecha = DameFecha()
        txtFechaFactFin.Fecha = DameFecha()
        chkActivas.Checked = GloActivos
        chkPagadas.Checked = GloPagados
        CargaComportamiento("FACT")
    End Sub
    ''' <summary>
    ''' Looks up the document definition by key. With no definition, or no row for its serie,
    ''' Aceptar is disabled. Otherwise it sets the title and serie and shows the series' ACTUAL
    ''' value as a proposed folio, which btnAceptar_Click replaces with the one it obtains
    ''' atomically.
    ''' </summary>
    Private Sub CargaComportamiento(ByVal Concepto As String)
        If Concepto = "" Then Exit Sub
        Dim cls As New clsConexiones.clsConexiones
        Dim cnx As New SqlClient.SqlConnection
        If Not cls.Conexion(cnx) Then Exit Sub
        Dim qry As String = "SELECT  CONCEPTO, FOLIO, SERIE, CAPTURA_DESC_CAB, CAPTURA_DESC_PART, AFECTA_CXC, COSTO_PROMEDIO, " & _
        "ULTIMO_COSTO, CONCEPTOCXCP,  CAPTURA_VENDEDOR, PRECIO_CABEZA,MODIFICAR_PRECIOS, LISTA_PRECIOS, CANCELABLE  FROM DEF_DOCTOS" & _
        " WHERE CLAVE='" & Replace(Concepto, "'", "''") & "'"
        Dim Dt As DataTable = cls.LeerSQL(qry, cnx)
        If Dt.Rows.Count() = 0 Then
            Mensaje.Mensaje("No se ha especificado el documento por Default para esta familia.", "", True, False, True)
            btnAceptar.Enabled = False
        Else
            btnAceptar.Enabled = True
        End If
        ' The user is filled in before the early exit, so it is set even when no definition
        ' exists.
        txtUsuario.Texto = GlobalUsuario
        If Dt.Rows.Count() = 0 Then
            cnx.Close()
            Exit Sub
        End If
        Dim row As DataRow = Dt.Rows(0)
        Me.Text = "[" & Concepto & "] " & row("CONCEPTO")
        txtSerie.Texto = row("SERIE")
        ' Second read on the same connection, which is closed right after it whatever the result.
        Dt = cls.LeerSQL("SELECT ACTUAL FROM SERIES WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "'", cnx)
        cnx.Close()
        If Dt.Rows.Count = 0 Then
            Mensaje.Mensaje("No se ha especificado la serie para el documento.", "", True, False, True)
            btnAceptar.Enabled = False
        Else
            txtFolio.Texto = Dt(0).Item(0)
        End If
    End Sub

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Builds the stamping input. Grid rows are copied into an untyped line table, and a late-bound
    ''' clsCFDI.clsTimbrado object receives header data plus totals recomputed from the text boxes.
    ''' </summary>
    Private Sub btnCFDI_Click(sender As System.Object, e As System.EventArgs) Handles btnCFDI.Click

        Dim NV As DataTable = New System.Data.DataTable()
        NV.Columns.Add("CODIGO")
        NV.Columns.Add("CANTIDAD")
        NV.Columns.Add("UMEDIDA")
        NV.Columns.Add("DESCRIPCION")
        NV.Columns.Add("T0")
        NV.Columns.Add("T16")
        NV.Columns.Add("DESCTOT0")
        NV.Columns.Add("DESCTOT16")
        NV.Columns.Add("IEPS")
        NV.Columns.Add("IVA")
        NV.Columns.Add("TOTAL")
        NV.Columns.Add("%IEPS")
        NV.Columns.Add("%IVA")
        NV.Columns.Add("CLAVEPRODSERV")
        NV.Columns.Add("CLAVEUNIDAD")
        Dim rowVenta As DataRow
        ' One NV row per grid row, read by column name, so the grid must have columns with each of
        ' these names.
        For cont = 0 To Grid.Rows.Count - 1
            rowVenta = NV.NewRow()
            rowVenta("CODIGO") = Grid.Item(Grid.Columns("CODIGO").Index, cont).Value
            rowVenta("CANTIDAD") = Grid.Item(Grid.Columns("CANTIDAD").Index, cont).Value
            rowVenta("UMEDIDA") = "NA"
            rowVenta("DESCRIPCION") = Grid.Item(Grid.Columns("DESCRIPCION").Index, cont).Value
            rowVenta("T0") = Grid.Item(Grid.Columns("T0").Index, cont).Value
            rowVenta("T16") = Grid.Item(Grid.Columns("T16").Index, cont).Value
            rowVenta("DESCTOT0") = Grid.Item(Grid.Columns("DESCTOT0").Index, cont).Value
            rowVenta("DESCTOT16") = Grid.Item(Grid.Columns("DESCTOT16").Index, cont).Value
            rowVenta("IEPS") = Grid.Item(Grid.Columns("IEPS").Index, cont).Value
            rowVenta("IVA") = Grid.Item(Grid.Columns("IVA").Index, cont).Value
            rowVenta("%IVA") = Grid.Item(Grid.Columns("%IVA").Index, cont).Value
            rowVenta("%IEPS") = Grid.Item(Grid.Columns("%IEPS").Index, cont).Value
            rowVenta("TOTAL") = Grid.Item(Grid.Columns("TOTAL").Index, cont).Value
            ' Every line gets the same fixed product/service key and unit key, whatever the grid
            ' holds.
            rowVenta("CLAVEPRODSERV") = "01010101"
            rowVenta("CLAVEUNIDAD") = "ACT"
            NV.Rows.Add(rowVenta)
        Next

        ' Tardio creates the object from its type name; as an Object, its members are resolved
        ' only at run time, so a misspelled member fails only when reached.
        Dim Timbre As Object = Tardio("clsCFDI.clsTimbrado")
        If Len(txtObservaciones.Text) > 0 Then
            ' Observaciones is only assigned when text was entered, leaving the object's own value
            ' otherwise.
            Timbre.Observaciones = txtObservaciones.Text
        End If
        With Timbre
            .FacturaPeriodo = True
            ' Resolves the Factura member of the nested tipoTimbrado enum by name.
            .TipoComprobante = TardioEnum("clsCFDI.clsTimbrado+tipoTimbrado", "Factura")
            .Cliente = "MOSTR"
            .Serie = txtSerie.Texto
            .Folio = txtFolio.Texto
            .Vendedor = ""
            .FechaVenc = txtFechaFactFin.Fecha
            .ListaPrecio = 1
            Dim desc As Double
            Dim IVA As Double
            Dim IEPS As Double
            Dim Subt As Double
            Dim Tot As Double

            ' Same formula as txtTotal in btnDia_Click, so Tot matches the saved invoice total
            ' when the text boxes are unchanged.
            Subt = txtSubTotalT0.Valor + txtSubTotalT16.Valor
            desc = txtDesctoT0.Valor + txtDesctoT16.Valor
            IVA = txtIVA.Valor
            IEPS = txtIEPS.Valor
            Tot = Subt - desc + IVA + IEPS

            ' Amounts are passed as strings; Double.ToString uses the current culture's number
            ' format.
            .Subtotal = Subt.ToString
            .Descuento = desc.ToString
            .IVA = IVA.ToString
            .IEPS = IEPS.ToString
            .Total = Tot.ToString
            .dtPartidas = NV
            .PDescto1 = 0
            .PDescto2 = 0
            .PDescto3 = 0
        End With

    End Sub
End Class
