''' <summary>
''' Builds one invoice that covers every sales note in a chosen date range. On load the form reads
''' the document defaults and the current folio, then builds the grid columns. btnDia_Click lists
''' the notes that match the date range and status boxes, using DTK for each note's totals split by
''' tax rate, and adds them into the total boxes. btnAceptar_Click then writes the invoice header
''' and one line per grid row in a single transaction, marks the source notes as invoiced, and
''' unlocks btnCFDI. btnCFDI_Click passes the same grid rows and totals to a late-bound stamping
''' object; the fields cls and cnx are shared only by btnDia_Click and DTK.
''' </summary>
Public Class frmFacturaPeriodos
    ''' <summary>
    ''' Connection helper shared by btnDia_Click and DTK; the other methods create their own helper
    ''' and connection.
    ''' </summary>
    Dim cls As New clsConexiones.clsConexiones
    ''' <summary>
    ''' Opened by btnDia_Click and kept open while DTK runs its query once per note, then closed by
    ''' btnDia_Click; DTK never opens it, so DTK only works while btnDia_Click holds it open.
    ''' </summary>
    Dim cnx As New SqlClient.SqlConnection

    ''' <summary>
    ''' Totals for one sales note, split between lines taxed at 0% (T0 fields) and at 16% (T16
    ''' fields); IVA and IEPS are single amounts for the whole note.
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
    ''' Saves the period invoice. The folio increment, the invoice document and the status update of
    ''' the source notes all share one transaction, so either all of them are stored or, on any
    ''' exception, all are rolled back.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Cursor = Cursors.WaitCursor
        ' Keeps the folio shown before the increment, so the closing message can report when the
        ' stored folio differs from it.
        Dim FolioTmp As Long = CLng(Val(txtFolio.Texto))
        Dim clsCnx As New clsConexiones.clsConexiones
        Dim CnxDoc As New SqlClient.SqlConnection
        If Not clsCnx.Conexion(CnxDoc) Then
            Cursor = Cursors.Default
            Exit Sub
        End If
        ' Every later write receives this transaction; an exception before Commit lands in the
        ' Catch below and undoes the folio increment as well.
        Dim Trans As SqlClient.SqlTransaction = CnxDoc.BeginTransaction("COMPRA")
        Dim StrError As String = ""
        Try

            ' The folio returned here replaces the one on screen and is then used in the header,
            ' the REFERENCIA and the UPDATE of the notes.
            Dim Folio As Long = clsCnx.IncrementaFolioAtomicoFacturas("FACTURAS", txtSerie.Texto, CInt(txtFolio.Texto), CnxDoc, Trans)
            txtFolio.Texto = Folio
            Dim clsCrear As New clsCrearTablas.clsCrearTablas
            Dim dt As DataTable = clsCrear.FacturasCabeza(False)
            Dim drow As DataRow = dt.NewRow
            drow("TIPO") = "D"
            drow("FECHA") = txtFechaFactFin.Fecha
            drow("FECHAV") = txtFechaFactFin.Fecha
            drow("DOCUMENTO") = "FACT"
            drow("SERIE") = txtSerie.Texto
            drow("FOLIO") = txtFolio.Texto
            drow("USUARIO") = txtUsuario.Texto
            drow("STATUS") = "A"
            drow("REFERENCIA") = txtSerie.Texto & "-" & txtFolio.Texto
            drow("AFECTA_CXC") = False
            ' CARGOS and SALDO both take the total, with SALDADO true and AFECTA_CXC false, so the
            ' header is written as paid in cash for the counter customer.
            drow("CARGOS") = txtTotal.Valor
            drow("ABONOS") = 0
            drow("SALDO") = txtTotal.Valor
            drow("SALDADO") = True
            drow("CLIENTE") = "MOSTR"
            ' Header amounts come from the total boxes that btnDia_Click filled. For example,
            ' subtotals 100 (0%) and 200 (16%) with discounts 10 and 20 give 300 before discount,
            ' 30 of discount and 270 after discount.
            drow("SUBTOTAL_ANTES_DESC") = txtSubTotalT0.Valor + txtSubTotalT16.Valor
            drow("DESCUENTO_PORC") = 0
            drow("DESCUENTO_MONTO") = txtDesctoT0.Valor + txtDesctoT16.Valor
            drow("SUBTOTAL_DESP_DESC") = txtSubTotalT0.Valor + txtSubTotalT16.Valor - txtDesctoT0.Valor - txtDesctoT16.Valor
            drow("IVA") = txtIVA.Valor
            drow("IEPS") = txtIEPS.Valor
            drow("TOTAL") = txtTotal.Valor
            drow("VENDEDOR") = ""

            drow("OBSERVACIONES") = txtObservaciones.Text
            drow("FORMA_PAGO") = "CONTADO"
            drow("SALDADO") = True

            drow("LISTA_PRECIOS") = 1
            dt.Rows.Add(drow)
            'Aquí creamos la tabla de partidas
            Dim dtPart As New DataTable
            dtPart = clsCrear.FacturasPart(False)
            Dim drowPart As DataRow
            ' One invoice line per grid row, in grid order, so NUM_PARTIDA runs 1, 2, 3 and so on,
            ' and each line stands for one whole sales note.
            For i As Integer = 0 To Grid.Rows.Count - 1
                Dim PTemp As Double = 1
                Dim Descripcion As String = "VENTAS FOLIO " & Grid.Rows(i).Cells(Grid.Columns("FOLIO").Index).Value
                If PTemp = 0 Or Descripcion = "" Then Exit For

                drowPart = dtPart.NewRow
                drowPart("IDDOCTO") = 0
                drowPart("NUM_PARTIDA") = i + 1
                drowPart("CODIGO") = "ACT"
                drowPart("TIPO_PROCTO") = "I"
                drowPart("UMEDIDA") = "NA"
                drowPart("CANTIDAD") = 1
                drowPart("IVA_PORC") = Val(Grid.Rows(i).Cells(Grid.Columns("%IVA").Index).Value)
                drowPart("IEPS_PORC") = Val(Grid.Rows(i).Cells(Grid.Columns("%IEPS").Index).Value)
                drowPart("PRECIO_LISTA") = Grid.Rows(i).Cells(Grid.Columns("TOTAL").Index).Value
                ' The price without tax is the note's 16% subtotal plus its 0% subtotal;
                ' PRECIO_LISTA and TOTAL take the note total including taxes.
                drowPart("PRECIO_SIVA") = Grid.Rows(i).Cells(Grid.Columns("T16").Index).Value + Grid.Rows(i).Cells(Grid.Columns("T0").Index).Value
                drowPart("DESCUENTO_PORC") = 0
                drowPart("IVA") = Grid.Rows(i).Cells(Grid.Columns("IVA").Index).Value

                drowPart("IEPS") = Grid.Rows(i).Cells(Grid.Columns("IEPS").Index).Value
                drowPart("DESCUENTO") = Grid.Rows(i).Cells(Grid.Columns("DESCTOT0").Index).Value + Grid.Rows(i).Cells(Grid.Columns("DESCTOT16").Index).Value

                ' With T16 200, T0 100, DESCTOT0 10 and DESCTOT16 20, both PRECIO_CON_DESC and
                ' SUBTOTAL_DESP_DESC become 270, because the quantity is always 1.
                drowPart("PRECIO_CON_DESC") = Grid.Rows(i).Cells(Grid.Columns("T16").Index).Value + Grid.Rows(i).Cells(Grid.Columns("T0").Index).Value - Grid.Rows(i).Cells(Grid.Columns("DESCTOT0").Index).Value - Grid.Rows(i).Cells(Grid.Columns("DESCTOT16").Index).Value
                drowPart("SUBTOTAL_ANTES_DESC") = Grid.Rows(i).Cells(Grid.Columns("T16").Index).Value + Grid.Rows(i).Cells(Grid.Columns("T0").Index).Value
                drowPart("SUBTOTAL_DESP_DESC") = Grid.Rows(i).Cells(Grid.Columns("T16").Index).Value + Grid.Rows(i).Cells(Grid.Columns("T0").Index).Value - Grid.Rows(i).Cells(Grid.Columns("DESCTOT0").Index).Value - Grid.Rows(i).Cells(Grid.Columns("DESCTOT16").Index).Value

                drowPart("TOTAL") = Grid.Rows(i).Cells(Grid.Columns("TOTAL").Index).Value
                drowPart("DEVOLUCIONES") = 0
                drowPart("APLICO_POLITICA") = False
                drowPart("PRECIO_POLITICA") = 0
                drowPart("OBSERVACIONES") = Descripcion
                dtPart.Rows.Add(drowPart)
            Next
            Dim Docto As New clsDocto.clsDocto
            ' A returned id greater than zero is the only sign of success that is checked; any
            ' other value throws, so the Catch rolls back.
            Dim id As Integer = Docto.GrabaDoctoAtomico(dt, dtPart, "FACTURAS", CnxDoc, Trans)
            If id > 0 Then

                Dim fecha, fechaIni As Date
                Dim FechaF As String

                Dim FechaI As String
                ' The date boxes were disabled by btnDia_Click, so this range is the same range
                ' that was used to list the notes in the grid.
                fechaIni = txtFechaFactIni.Fecha
                fecha = txtFechaFactFin.Fecha
                FechaF = Format(fechaIni, "yyyyMMdd")
                FechaI = Format(fecha, "yyyyMMdd")
                Dim Estado As String
                ' Same status rule as the filter in btnDia_Click, so the UPDATE marks notes with
                ' the same status selection that was listed.
                If chkActivas.Checked = True And chkPagadas.Checked = True Then
                    Estado = "'A','P'"
                ElseIf chkActivas.Checked Then
                    Estado = "'A'"
                ElseIf chkPagadas.Checked Then
                    Estado = "'P'"
                End If
                ' Every note in the range with a selected status gets status F, FACTURADO 1 and
                ' the invoice reference "SERIE-FOLIO"; single quotes in series and folio are
                ' doubled so they stay inside the SQL string literal.
                Dim Sql As String = "UPDATE   CABEZAS SET STATUS='F', FACTURADO=1, FACTURA='" & Replace(txtSerie.Texto, "'", "''") & "-" & _
                Replace(txtFolio.Texto, "'", "''") & "'" & _
                " WHERE STATUS IN(" & Estado & ") and FECHA  BETWEEN '" & FechaF & "' AND '" & FechaI & "' "
                clsCnx.EjecutaSQLAtomico(Sql, CnxDoc, Trans)
            Else
                Throw New Exception("No se pudo grabar el documento.")
            End If
            ' The commit happens only after the notes are marked, which ties each invoice to
            ' exactly the notes it was built from.
            Trans.Commit()
        Catch ex As Exception
            Try
                ' If Rollback itself throws, the inner Catch logs it to the console and still
                ' closes the connection and shows the original error.
                Trans.Rollback()
                CnxDoc.Close()
                Cursor = Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, "", True, False, True)
                Exit Sub
            Catch exRollback As Exception
                Console.WriteLine("Rollback Exception Type: {0}", _
                exRollback.GetType())
                Console.WriteLine("  Message: {0}", exRollback.Message)
                CnxDoc.Close()
                Cursor = Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, "", True, False, True)
                Exit Sub
            End Try
        End Try
        ' Reached only after a successful commit, since both error paths leave the method.
        CnxDoc.Close()
        Cursor = Cursors.Default
        Dim StrMensj As String = ""
        If Not FolioTmp = Val(txtFolio.Texto) Then
            StrMensj = "Por actualización el Folio a cambiado a " & txtFolio.Texto & "."
        End If
        If Not StrError = "" Then
            If Not StrError = "Movimiento creado con éxito" Then
                Mensaje.Mensaje("Factura registrada con éxito, pero error al crear el cargo: ", StrError, True, False, True)
            Else
                Mensaje.Mensaje("Factura registrada con éxito.", StrMensj, True, False, True)
            End If
        Else
            Mensaje.Mensaje("Factura registrada con éxito.", StrMensj, True, False, True)
        End If
        ' After saving, the grid becomes read-only and the listing controls are disabled, so this
        ' form instance cannot list or save the same period again; only stamping stays available.
        With Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

        End With
        btnCFDI.Enabled = True
        btnAceptar.Enabled = False
        btnDia.Enabled = False
        txtFechaFactFin.Enabled = False
        txtFechaFactIni.Enabled = False
    End Sub
    Private Sub Timbrado()

    End Sub
    ''' <summary>
    ''' Reads one note's lines grouped by IVA_PORC. The 0% group fills the T0 fields and the 16%
    ''' group fills the T16 fields and IVA; groups at any other rate are ignored. IEPS is added from
    ''' both groups.
    ''' </summary>
    Private Function DTK(ByVal ID As Long) As TicK
        Dim T As TicK
        Dim DT As New DataTable
        Dim sql As String = "SELECT        TOP (100) PERCENT dbo.CABEZAS.ID, dbo.PARTIDAS.IVA_PORC, SUM(dbo.PARTIDAS.SUBTOTAL_ANTES_DESC) AS SUBTOTAL, " & _
        "SUM(dbo.PARTIDAS.DESCUENTO) AS DESCUENTO, SUM(dbo.PARTIDAS.SUBTOTAL_DESP_DESC) AS SUB_DESCTO, SUM(dbo.PARTIDAS.IEPS) AS IEPS, SUM(dbo.PARTIDAS.IVA) AS IVA, " & _
        "SUM(dbo.PARTIDAS.TOTAL) AS TOTAL " & _
        " FROM  dbo.CABEZAS INNER JOIN dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA " & _
        " WHERE dbo.CABEZAS.ID = " & ID & _
        " GROUP BY dbo.PARTIDAS.IVA_PORC, dbo.CABEZAS.ID" & _
         " ORDER BY dbo.CABEZAS.ID"
        ' Uses the shared cnx field, so the caller must already have opened it.
        DT = cls.LeerSQL(sql, cnx)
        For Each R As DataRow In DT.Rows
            ' Example: lines at 0% totalling 100 with 10 of discount, and lines at 16% totalling
            ' 200 with 20 of discount, 28.8 of IVA and 5 of IEPS, give SubTotalT0 100, DesctoT0
            ' 10, SubTotalT16 200, DesctoT16 20, IVA 28.8 and IEPS 5.
            If R("IVA_PORC") = 0 Then
                T.SubTotalT0 = R("SUBTOTAL")
                T.DesctoT0 = R("DESCUENTO")
                T.IEPS += R("IEPS")
            ElseIf R("IVA_PORC") = 16 Then
                T.SubTotalT16 = R("SUBTOTAL")
                T.DesctoT16 = R("DESCUENTO")
                T.IEPS += R("IEPS")
                ' VAT is taken as the summed line VAT of the 16% group, so any discount in that
                ' group is already reflected in it.
                T.IVA = R("IVA")
            End If

        Next
        ' Rounds to six decimals to drop floating-point residue from the SQL sums before the
        ' values reach the grid.
        T.SubTotalT0 = Math.Round(T.SubTotalT0, 6)
        T.SubTotalT16 = Math.Round(T.SubTotalT16, 6)
        T.DesctoT0 = Math.Round(T.DesctoT0, 6)
        T.DesctoT16 = Math.Round(T.DesctoT16, 6)
        T.IVA = Math.Round(T.IVA, 6)
        Return T
    End Function
    ''' <summary>
    ''' Lists the notes in the date range, one grid row each, and fills the total boxes. It must run
    ''' before btnAceptar_Click, which reads both the grid and these boxes.
    ''' </summary>
    Private Sub btnDia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDia.Click

        Dim T0, T16, DescuentoT0, DescuentoT16, IVA, IEPS As Double
        Dim Filtro As String
        Dim Ticket As TicK
        Dim iRow As Integer = 0
        Grid.Rows.Clear()
        ' Opens the shared connection that DTK will use for every note in the loop below.
        If Not cls.Conexion(cnx) Then
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        ' With both boxes checked, active and paid notes are listed. Otherwise the checked box
        ' picks one status.
        If chkActivas.Checked = True And chkPagadas.Checked = True Then
            Filtro = "dbo.CABEZAS.STATUS  IN('A','P')"
        ElseIf chkActivas.Checked Then
            Filtro = "dbo.CABEZAS.STATUS ='A'"
        ElseIf chkPagadas.Checked Then
            Filtro = "dbo.CABEZAS.STATUS ='P'"
        Else
            cnx.Close()
            Cursor = Cursors.Default
            Mensaje.Mensaje("Seleccione notas activas o pagadas.", "", True, False, True)
            Exit Sub
        End If
        Dim FechaF As String
        Dim FechaI As String
        ' The yyyyMMdd form has no separators, which SQL Server reads the same way under any
        ' language or date-format setting; BETWEEN includes both end dates.
        FechaI = Format(txtFechaFactIni.Fecha, "yyyyMMdd")
        FechaF = Format(txtFechaFactFin.Fecha, "yyyyMMdd")
        ' Locking the dates here keeps the listed range equal to the range that btnAceptar_Click
        ' later marks as invoiced.
        txtFechaFactIni.Enabled = False
        txtFechaFactFin.Enabled = False
        Dim dtVentas As New DataTable
        Dim Sql As String

        Sql = "SELECT CABEZAS.FOLIO, CABEZAS.ID FROM CABEZAS" & _
        " WHERE   CABEZAS.FECHA BETWEEN '" & FechaI & "' AND '" & FechaF & "' " & _
        " AND " & Filtro & " ORDER BY dbo.CABEZAS.FOLIO"

        dtVentas = cls.LeerSQL(Sql, cnx)
        If dtVentas.Rows.Count = 0 Then
            Mensaje.Mensaje("No se encontraron ventas en rango de fechas especificado", "", True, False, True)
            cnx.Close()
            Cursor = Cursors.Default
            Exit Sub
        End If
        ' Adds all the rows at once so each note can be written by its row index; iRow follows the
        ' order of dtVentas, which is folio order.
        Grid.Rows.Add(dtVentas.Rows.Count)
        For Each row As DataRow In dtVentas.Rows
            If row("FOLIO") = 4064 Then
                Beep()
            End If
            Ticket = DTK(row("ID"))
            Grid.Item("FOLIO", iRow).Value = row("FOLIO")
            Grid.Item("T0", iRow).Value = Ticket.SubTotalT0
            Grid.Item("T16", iRow).Value = Ticket.SubTotalT16
            Grid.Item("DESCTOT0", iRow).Value = Ticket.DesctoT0
            Grid.Item("DESCTOT16", iRow).Value = Ticket.DesctoT16
            ' Derived columns for the example in DTK: SUBTOTAL 300, DESCUENTO 30, SUB_DESC 270,
            ' then TOTAL 270 + 5 + 28.8 = 303.8.
            Grid.Item("SUBTOTAL", iRow).Value = Ticket.SubTotalT0 + Ticket.SubTotalT16
            Grid.Item("DESCUENTO", iRow).Value = Ticket.DesctoT0 + Ticket.DesctoT16
            Grid.Item("SUB_DESC", iRow).Value = Grid.Item("SUBTOTAL", iRow).Value - Grid.Item("DESCUENTO", iRow).Value
            Grid.Item("IEPS", iRow).Value = Ticket.IEPS
            Grid.Item("IVA", iRow).Value = Ticket.IVA
            Grid.Item("TOTAL", iRow).Value = Grid.Item("SUB_DESC", iRow).Value + Grid.Item("IEPS", iRow).Value + Grid.Item("IVA", iRow).Value

            iRow += 1
        Next

        ' Closed only after the loop, because every DTK call needs it open.
        cnx.Close()
        ' Sums the grid again instead of reusing the loop's values, so the boxes match exactly
        ' what is shown in the grid.
        For ir As Integer = 0 To Grid.Rows.Count - 1
            T0 += Grid.Item("T0", ir).Value
            T16 += Grid.Item("T16", ir).Value
            DescuentoT0 += Grid.Item("DESCTOT0", ir).Value
            DescuentoT16 += Grid.Item("DESCTOT16", ir).Value
            IEPS += Grid.Item("IEPS", ir).Value
            IVA += Grid.Item("IVA", ir).Value
        Next
        txtSubTotalT0.Valor = T0
        txtSubTotalT16.Valor = T16
        txtDesctoT0.Valor = DescuentoT0
        txtDesctoT16.Valor = DescuentoT16
        txtIEPS.Valor = IEPS
        txtIVA.Valor = IVA
        ' Same formula as TOTAL in each row: subtotals minus discounts plus IEPS and IVA, so
        ' across all notes it equals the sum of the row totals.
        txtTotal.Valor = T0 + T16 - DescuentoT0 - DescuentoT16 + IEPS + IVA
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Builds the grid columns. The column names are the keys used by Grid.Item and
    ''' Grid.Columns(...) in every other method, so renaming one breaks those lookups at run time.
    ''' </summary>
    Private Sub ColumnasGrid()
        With Grid
            .Columns.Clear()
            .Columns.Add("FOLIO", "FOLIO")

            Dim Col5 As New DataGridViewTextBoxColumn
            ' NullValue is only the text shown in an empty cell; the cell's Value stays empty.
            Col5.DefaultCellStyle.NullValue = "0.00"
            Col5.HeaderText = "T0"
            Col5.Name = "T0"
            Col5.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(Col5)

            Dim Col7 As New DataGridViewTextBoxColumn
            Col7.DefaultCellStyle.NullValue = "0"
            Col7.HeaderText = "T16"
            Col7.Name = "T16"
            Col7.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(Col7)


            Dim Col3 As New DataGridViewTextBoxColumn
            Col3.DefaultCellStyle.NullValue = "0.00"
            Col3.HeaderText = "DESCTOT0"
            Col3.Name = "DESCTOT0"
            Col3.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(Col3)

            Dim Col4 As New DataGridViewTextBoxColumn
            Col4.DefaultCellStyle.NullValue = "0"
            Col4.HeaderText = "DESCTOT16"
            Col4.Name = "DESCTOT16"
            Col4.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(Col4)


            Dim Col8 As New DataGridViewTextBoxColumn
            Col8.DefaultCellStyle.NullValue = "0"
            Col8.HeaderText = "%IVA"
            Col8.Name = "%IVA"
            Col8.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(Col8)

            Dim Col6 As New DataGridViewTextBoxColumn
            Col6.DefaultCellStyle.NullValue = "0"
            Col6.HeaderText = "%IEPS"
            Col6.Name = "%IEPS"
            Col6.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(Col6)

            Dim Col9 As New DataGridViewTextBoxColumn
            ' N2 shows two decimals in the summary columns; the stored values keep full precision.
            Col9.DefaultCellStyle.Format = "N2"
            Col9.DefaultCellStyle.NullValue = "0.00"
            Col9.HeaderText = "SUBTOTAL"
            Col9.Name = "SUBTOTAL"
            Col9.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(Col9)

            Dim Col2 As New DataGridViewTextBoxColumn
            Col2.DefaultCellStyle.Format = "N2"
            Col2.DefaultCellStyle.NullValue = "0.00"
            Col2.HeaderText = "DESCUENTO"
            Col2.Name = "DESCUENTO"
            Col2.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(Col2)

            Dim Col10 As New DataGridViewTextBoxColumn
            Col10.DefaultCellStyle.Format = "N2"
            Col10.DefaultCellStyle.NullValue = "0.00"
            Col10.HeaderText = "SUB_DESC"
            Col10.Name = "SUB_DESC"
            Col10.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(Col10)


            Dim Col16 As New DataGridViewTextBoxColumn
            Col16.DefaultCellStyle.Format = "N2"
            Col16.DefaultCellStyle.NullValue = "0.00"
            Col16.HeaderText = "IEPS"
            Col16.Name = "IEPS"
            Col16.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(Col16)

            Dim Col17 As New DataGridViewTextBoxColumn
            Col17.DefaultCellStyle.Format = "N2"
            Col17.DefaultCellStyle.NullValue = "0.00"
            Col17.HeaderText = "IVA"
            Col17.Name = "IVA"
            Col17.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(Col17)


            Dim Col18 As New DataGridViewTextBoxColumn
            Col18.DefaultCellStyle.Format = "N2"
            Col18.DefaultCellStyle.NullValue = "0.00"
            Col18.HeaderText = "TOTAL"
            Col18.Name = "TOTAL"
            Col18.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(Col18)

            ' Programmatic sort mode means clicking a header does not reorder the rows, so row
            ' order stays by folio and the line numbers in btnAceptar_Click keep following that
            ' order.
            For Each Col As DataGridViewColumn In .Columns
                Col.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With
    End Sub

    ''' <summary>
    ''' Reads totals per note from the date range, grouped by date, status and folio, and writes
    ''' them into the grid with fixed unit, quantity, code and 16% IVA.
    ''' </summary>
    Private Sub CargaNotasXDia()

        Dim Dia As Integer
        Dim Filtro As String
        Dim iRow As Integer = 0
        Dim clsConx As New clsConexiones.clsConexiones
        Dim cnx As New SqlClient.SqlConnection
        Dim fecha As Date = txtFechaFactIni.Fecha
        Grid.Rows.Clear()
        If Not clsConx.Conexion(cnx) Then
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        ' Both boxes checked give both statuses; otherwise the global flags GloActivos and
        ' GloPagados choose. With none of them set, "1=0" makes the query return no rows instead
        ' of failing.
        If chkActivas.Checked = True And chkPagadas.Checked = True Then
            Filtro = "dbo.CABEZAS.STATUS  IN('A','P')"
        ElseIf GloActivos Then
            Filtro = "dbo.CABEZAS.STATUS ='A'"
        ElseIf GloPagados Then
            Filtro = "dbo.CABEZAS.STATUS ='P'"
        Else
            Filtro = "1=0"
        End If
        Dim FechaF As String
        Dim FechaI As String
        ' Same yyyyMMdd, both-ends-inclusive date range as btnDia_Click.
        FechaI = Format(txtFechaFactIni.Fecha, "yyyyMMdd")
        FechaF = Format(txtFechaFactFin.Fecha, "yyyyMMdd")
        txtFechaFactIni.Enabled = False
        txtFechaFactFin.Enabled = False
        Dim dtVentas As New DataTable
        Dim Sql As String = "SELECT TOP (100) PERCENT dbo.CABEZAS.FECHA, dbo.CABEZAS.STATUS, dbo.CABEZAS.FOLIO, SUM(dbo.PARTIDAS.SUBTOTAL_ANTES_DESC) AS SUBTOTAL, " & _
            "SUM(dbo.PARTIDAS.DESCUENTO) AS DESCTO,  SUM(dbo.PARTIDAS.SUBTOTAL_DESP_DESC) AS SUB_DESP_DESC, SUM(dbo.PARTIDAS.IVA) AS IVA, " & _
            "SUM(dbo.PARTIDAS.IEPS) AS IEPS, SUM(dbo.PARTIDAS.TOTAL) AS TOTAL" & _
            " FROM dbo.CABEZAS INNER JOIN  dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA" & _
            " WHERE   CABEZAS.FECHA BETWEEN '" & FechaI & "' AND '" & FechaF & "' " & _
            " AND " & Filtro & " GROUP BY dbo.CABEZAS.FECHA, dbo.CABEZAS.STATUS, dbo.CABEZAS.FOLIO" & _
            " ORDER BY dbo.CABEZAS.FOLIO"
        dtVentas = clsConx.LeerSQL(Sql, cnx)
        If dtVentas.Rows.Count = 0 Then
        Else
            ' Rows are added in bulk and filled by index, the same way as in btnDia_Click.
            Grid.Rows.Add(dtVentas.Rows.Count)
            For Each dr In dtVentas.Rows()
                Grid.Item("UMED", iRow).Value = "NA"
                Grid.Item("RENGLON", iRow).Value = iRow + 1
                Grid.Item("CANTIDAD", iRow).Value = 1
                Grid.Item("CODIGO", iRow).Value = "ACT"
                Dim iDia As Integer = Dia.ToString
                If Len(iDia) = 1 Then
                    iDia = "0" & iDia
                End If

                fecha = dr("FECHA")

                Grid.Item("DESCRIPCION", iRow).Value = "VENTAS FOLIO [" & dr("FOLIO") & "]"
                Dim pTemp As Double = dr("NETO")
                Grid.Item("PRECIO", iRow).Value = pTemp
                Grid.Item("SUBTOTAL", iRow).Value = dr("SUB_ANTES")
                Grid.Item("%DESCTO", iRow).Value = 0
                Grid.Item("DESCUENTO", iRow).Value = dr("DESCUENTO_MONTO")
                Grid.Item("PREC_DESC", iRow).Value = dr("SUB_DESP")
                Grid.Item("SUB_DESC", iRow).Value = dr("SUB_DESP")
                Grid.Item("%IVA", iRow).Value = 16
                Grid.Item("IVA", iRow).Value = dr("IVA")
                Grid.Item("TOTAL", iRow).Value = dr("TOTAL")
                Grid.Item("IEPS", iRow).Value = 0
                iRow += 1
            Next

        End If
        Grid.Refresh()
        cnx.Close()
        Cursor = Cursors.Default
        ' The grid is made read-only, and then one more empty row is added after the filled rows.
        With Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .Rows.Add()
        End With
    End Sub
    ''' <summary>
    ''' Both dates start at DameFecha(), the status boxes start from the global flags, and the
    ''' document defaults load before the grid columns are built.
    ''' </summary>
    Private Sub frmFacturaPeriodos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFechaFactIni.Fecha = DameFecha()
        txtFechaFactFin.Fecha = DameFecha()
        chkActivas.Checked = GloActivos
        chkPagadas.Checked = GloPagados
        CargaComportamiento("FACT")
        ColumnasGrid()
    End Sub
    ''' <summary>
    ''' Loads the document definition stored under the given key, sets the caption and series, and
    ''' shows the series' current folio. btnAceptar stays enabled only when both lookups find a row.
    ''' </summary>
    Private Sub CargaComportamiento(ByVal Concepto As String)
        ' An empty key returns without opening a connection and leaves btnAceptar as it was.
        If Concepto = "" Then Exit Sub
        Dim DR As DataRow
        Dim dt As DataTable
        Dim clsConx As New clsConexiones.clsConexiones
        Dim cnx As New SqlClient.SqlConnection
        If Not clsConx.Conexion(cnx) Then Exit Sub
        Dim sql As String = "SELECT  CONCEPTO, FOLIO, SERIE, CAPTURA_DESC_CAB, CAPTURA_DESC_PART, AFECTA_CXC, COSTO_PROMEDIO, ULTIMO_COSTO, CONCEPTOCXCP, " & _
        " CAPTURA_VENDEDOR, PRECIO_CABEZA,MODIFICAR_PRECIOS, LISTA_PRECIOS, CANCELABLE " & _
            " FROM DEF_DOCTOS WHERE CLAVE='" & Replace(Concepto, "'", "''") & "'"
        dt = clsConx.LeerSQL(sql, cnx)
        If dt.Rows.Count = 0 Then
            Mensaje.Mensaje("No se ha especificado el documento por Default para esta familia.", "", True, False, True)
            btnAceptar.Enabled = False
            cnx.Close()
            Exit Sub
        Else
            btnAceptar.Enabled = True
        End If

        txtUsuario.Texto = GlobalUsuario
        ' Only the first matching definition row is used.
        DR = dt.Rows(0)
        Me.Text = "[" & Concepto & "] " & DR("CONCEPTO")
        txtSerie.Texto = DR("SERIE")
        ' Reads the series' current counter; this value is only shown, because btnAceptar_Click
        ' gets the folio it stores from IncrementaFolioAtomicoFacturas.
        sql = "SELECT ACTUAL FROM SERIES WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "'"
        dt = clsConx.LeerSQL(sql, cnx)
        cnx.Close()
        If dt.Rows.Count = 0 Then
            Mensaje.Mensaje("No se ha especificado la serie para el documento.", "", True, False, True)
            btnAceptar.Enabled = False
        Else
            txtFolio.Texto = dt(0).Item(0)
        End If

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies every grid row into a table of invoice lines and loads the totals into the stamping
    ''' object. Each line describes one note with code ACT, quantity 1 and unit NA.
    ''' </summary>
    Private Sub btnCFDI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCFDI.Click
        Dim Timbrar As Object
        Dim TotalF As Double
        Dim dtPartidas As New DataTable
        dtPartidas.Columns.Add("CODIGO")
        dtPartidas.Columns.Add("CANTIDAD")
        dtPartidas.Columns.Add("UMEDIDA")
        dtPartidas.Columns.Add("DESCRIPCION")
        dtPartidas.Columns.Add("T0")
        dtPartidas.Columns.Add("T16")
        dtPartidas.Columns.Add("DESCTOT0")
        dtPartidas.Columns.Add("DESCTOT16")
        dtPartidas.Columns.Add("IEPS")
        dtPartidas.Columns.Add("IVA")
        dtPartidas.Columns.Add("TOTAL")
        dtPartidas.Columns.Add("%IEPS")
        dtPartidas.Columns.Add("%IVA")
        dtPartidas.Columns.Add("CLAVEPRODSERV")
        dtPartidas.Columns.Add("CLAVEUNIDAD")
        For i As Integer = 0 To Grid.Rows.Count - 1
            Dim drPartidas As DataRow = dtPartidas.NewRow
            drPartidas("CODIGO") = "ACT"
            drPartidas("CANTIDAD") = 1
            drPartidas("UMEDIDA") = "NA"
            ' The description uses the same "VENTAS FOLIO [folio]" text on every line, so each
            ' stamped line can be traced back to its sales note.
            drPartidas("DESCRIPCION") = "VENTAS FOLIO [" & Grid.Rows.Item(i).Cells(Grid.Columns("FOLIO").Index).Value & "]"
            drPartidas("T0") = Grid.Rows.Item(i).Cells(Grid.Columns("T0").Index).Value
            drPartidas("T16") = Grid.Rows.Item(i).Cells(Grid.Columns("T16").Index).Value
            drPartidas("DESCTOT0") = Grid.Rows.Item(i).Cells(Grid.Columns("DESCTOT0").Index).Value
            drPartidas("DESCTOT16") = Grid.Rows.Item(i).Cells(Grid.Columns("DESCTOT16").Index).Value
            drPartidas("IEPS") = Grid.Rows.Item(i).Cells(Grid.Columns("IEPS").Index).Value
            drPartidas("IVA") = Grid.Rows.Item(i).Cells(Grid.Columns("IVA").Index).Value
            drPartidas("%IVA") = Grid.Rows.Item(i).Cells(Grid.Columns("%IVA").Index).Value
            drPartidas("%IEPS") = Grid.Rows.Item(i).Cells(Grid.Columns("%IEPS").Index).Value
            drPartidas("TOTAL") = Grid.Rows.Item(i).Cells(Grid.Columns("TOTAL").Index).Value
            drPartidas("CLAVEPRODSERV") = "01010101"
            drPartidas("CLAVEUNIDAD") = "ACT"
            dtPartidas.Rows.Add(drPartidas)
        Next
        ' Timbrar is typed Object, so each property set below is late bound and resolved only at
        ' run time; a member the created object lacks raises an error only when that line runs.
        Timbrar = Tardio("clsCFDI.clsTimbrado")
        ' Observations are set only when text was typed, so an empty box leaves the object's own
        ' value in place.
        If Len(txtObservaciones.Text) > 0 Then Timbrar.Observaciones = txtObservaciones.Text
        With Timbrar

            .FacturaPeriodo = True
            .TipoComprobante = 1
            .Cliente = "MOSTR"
            .Serie = txtSerie.Texto
            .Folio = txtFolio.Texto
            .Vendedor = ""
            .FechaVenc = txtFechaFactFin.Fecha
            .ListaPrecio = 1
            ' Recomputed from the total boxes with the same formula as btnDia_Click: for the
            ' example, 300 - 30 + 28.8 + 5 = 303.8.
            TotalF = txtSubTotalT0.Valor + txtSubTotalT16.Valor
            Dim Descuento As Double = txtDesctoT0.Valor + txtDesctoT16.Valor
            Dim IVA As Double = txtIVA.Valor
            Dim IEPS As Double = txtIEPS.Valor
            Dim Total As Double = TotalF - Descuento + IVA + IEPS
            ' Amounts are passed as text made by Double.ToString, which formats with the current
            ' culture.
            .Subtotal = TotalF.ToString
            .Descuento = Descuento.ToString
            .IVA = IVA.ToString
            .IEPS = IEPS.ToString
            .Total = Total.ToString
            .dtPartidas = dtPartidas
            .PDescto1 = 0
            .PDescto2 = 0
            .PDescto3 = 0
        End With
    End Sub
End Class
