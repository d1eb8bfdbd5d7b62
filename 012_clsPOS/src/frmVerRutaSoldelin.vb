''' <summary>
''' Shows one delivery route (RUTAS row chosen by ID) with its invoices, lets the user capture
''' payments and payment form per invoice, then posts them and prints route reports. Load reads the
''' route header and detail rows, overrides returns from CXC, binds the grid and fills the summary
''' boxes. While editing, CellBeginEdit, EditingControlShowing and the key handlers restrict input,
''' and CellEndEdit recomputes each balance and hands cursor movement to tmrPosicionar through
''' Renglon and Columna. Abono2 writes payments, detail rows and the route status in one
''' transaction. Route status moves between 'T' and 'P' via Abono2, btnLiberar and btnImprimirCorte,
''' and Load uses it to lock the form.
''' </summary>
Public Class frmVerRutaSoldelin
    ''' <summary>
    ''' Route key, concatenated directly into every SQL statement; it must be set before the form
    ''' loads, because Load reads Tabla(0) and fails if no RUTAS row matches.
    ''' </summary>
    Public ID As String
    ''' <summary>
    ''' Target row and column for the next tmrPosicionar tick, written by Grid_CellEndEdit.
    ''' </summary>
    Private Renglon As Integer
    Private Columna As Integer

    ''' <summary>
    ''' Points at the grid's current text editing control so its KeyPress is handled below;
    ''' reassigned on each EditingControlShowing.
    ''' </summary>
    Private WithEvents cellTextBox As DataGridViewTextBoxEditingControl

    ''' <summary>
    ''' Turns every typed apostrophe into a hyphen in the cell editor.
    ''' </summary>
    Private Sub cellTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cellTextBox.KeyPress
        Dim caracter As Char = e.KeyChar
        If caracter = "'" Then
            e.KeyChar = "-"
        End If
    End Sub

    ''' <summary>
    ''' True only while a non-FORMA cell is being edited; set in Grid_CellBeginEdit before the
    ''' editing control is shown.
    ''' </summary>
    Dim Entrar As Boolean
    Private Sub Grid_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles Grid.EditingControlShowing

        ' The FORMA column uses a combo box editor, which is not a TextBox, so skipping here keeps
        ' the casts below from failing.
        If Entrar = False Then
            Return
        End If

        Dim _TextBox As TextBox = e.Control
        ' The grid reuses one editing control across cells, so removing before adding keeps
        ' validar_Keypress attached exactly once.
        RemoveHandler _TextBox.KeyPress, AddressOf validar_Keypress
        AddHandler _TextBox.KeyPress, AddressOf validar_Keypress

        'Hago que la propiedad cellTextBox haga referencia al control de edición
        cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)

        'Accedemos a las propiedades del control a través de la variable text.
        Dim text As TextBox = DirectCast(e.Control, TextBox)

        'Accedemos al objeto DataGridViewCellStyle que nos permite modificar el estilo de la celda
        Dim style As DataGridViewCellStyle = e.CellStyle
        With style
            'Modificamos el estilo de la fuente
            Static Negrita As New Font(e.CellStyle.Font.FontFamily, 10, FontStyle.Bold)
            ' The highlight colour is read from Tema.ini (DATOS/COLORSELECCION) on every edit and
            ' treated as a packed ARGB value via CLng and Color.FromArgb.
            .Font = Negrita
            'Modificamos el estilo del color de fondo
            .BackColor = Color.FromArgb(CLng(modPOS.ObtenerDatosIni(AppPath() + "\Tema.ini", "DATOS", "COLORSELECCION", &HFFFF4500)))
            'Modificamos el estilo del color de la fuente
            .ForeColor = Color.White
        End With
    End Sub

    ''' <summary>
    ''' Accepts digits, backspace and a single decimal point; typing "." into "12.5" is rejected
    ''' because the text already has one. Any other key is swallowed via e.Handled.
    ''' </summary>
    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Col As Integer = Grid.CurrentCell.ColumnIndex
        Dim caracter As Char = e.KeyChar
        Dim _textBox As TextBox = CType(sender, TextBox)

        ' Comprobamos si es un separador decimal y que no hay otro
        If (Char.IsNumber(caracter)) Or (caracter = ChrW(CInt(Keys.Back))) _
 Or (caracter = "." And Not _textBox.Text.Contains(".")) Then
            Return
        End If

        ' Si no es ninguna de las anteriores, se rechaza
        e.Handled = True
    End Sub


    ''' <summary>
    ''' Sums DEVOLUCIONES, ABONOS and SALDO over all grid rows into the summary boxes, and counts
    ''' rows whose SALDO is exactly 0 as cash and the rest as credit; with SALDO values 0 and 150.5
    ''' that gives one of each.
    ''' </summary>
    Private Sub Sumarizar()
        Dim devoluciones As Double = 0
        Dim abonos As Double = 0
        Dim saldo As Double = 0
        Dim Contado As Integer = 0
        Dim credito As Integer = 0

        For i = 0 To Grid.Rows.Count - 1
            devoluciones += Grid.Item("DEVOLUCIONES", i).Value
            abonos += Grid.Item("ABONOS", i).Value
            saldo += Grid.Item("SALDO", i).Value

            If Grid.Item("SALDO", i).Value = 0 Then
                Contado = Contado + 1
            Else
                credito = credito + 1
            End If
        Next

        txtDevoluciones.Valor = devoluciones
        txtAbonos.Valor = abonos
        txtSaldo.Valor = saldo
        lblTotal.Text = Format(abonos, "#,##0.00")
    End Sub

    ''' <summary>
    ''' Builds the whole screen from the database: the route header first, then the detail rows,
    ''' then the grid layout and totals.
    ''' </summary>
    Private Sub frmVerRuta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Tabla As DataTable
        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        Con.Conexion(Cnn)
        Tabla = New DataTable
        ' Route header; every read below uses the first row only.
        Tabla = Con.LeerSQL("SELECT * FROM RUTAS WHERE ID=" & ID, Cnn)

        txtChofer.Texto = Tabla(0)("CHOFER")
        txtVehiculo.Texto = Tabla(0)("VEHICULO")
        cboRuta.Items.Add(Tabla(0)("RUTA"))
        cboRuta.SelectedIndex = 0
        txtFecha.Fecha = Tabla(0)("FECHA")
        txtHora.Texto = Tabla(0)("HORA_SALIDA").ToString
        cboRuta.Enabled = False
        'Checamos el status
        If Tabla(0)("STATUS") = "P" Then
            btnAceptar.Enabled = False
            btnImprimirCorte.Enabled = True
            Me.Grid.EditMode = DataGridViewEditMode.EditProgrammatically
            lblRegistrado.Visible = True
        ElseIf Tabla(0)("STATUS") = "T" Then
            btnAceptar.Enabled = False
            btnImprimirCorte.Enabled = True
            Me.Grid.EditMode = DataGridViewEditMode.EditProgrammatically
            lblRegistrado.Text = "FINALIZADA"
            lblRegistrado.Visible = True
            btnLiberar.Enabled = True
            btnImprimirCorte.Enabled = False
        End If

        ' Detail rows of the route ordered by CABEZAS_PAGOS.ID; btnImprimirCorte relies on the
        ' same order to match rows by position.
        Tabla = Con.LeerSQL("SELECT        dbo.CABEZAS_PAGOS.FOLIO AS REFERENCIA, dbo.CLIENTES.CLAVE, dbo.CLIENTES.NOMBRE, dbo.CABEZAS_PAGOS.TOTAL, dbo.DET_RUTAS.DEVOLUCIONES, dbo.DET_RUTAS.ABONOS, dbo.DET_RUTAS.SALDO, dbo.DET_RUTAS.ID, CABEZAS_PAGOS.ID  AS IDCABEZA FROM dbo.CABEZAS_PAGOS INNER JOIN dbo.DET_RUTAS ON dbo.CABEZAS_PAGOS.ID = dbo.DET_RUTAS.ID_VENTA INNER JOIN dbo.CLIENTES ON dbo.CABEZAS_PAGOS.CLIENTE = dbo.CLIENTES.CLAVE  WHERE  dbo.DET_RUTAS.ID_RUTA = " & ID & " ORDER BY CABEZAS_PAGOS.ID", Cnn)
        Dim Dev As DataTable
        Dim i As Integer = 0
        ' i runs in step with the For Each so Tabla(i) is the current row.
        For Each row As DataRow In Tabla.Rows
            ' Quotes are doubled so client keys or folios containing apostrophes stay inside the
            ' SQL literals.
            Dev = Con.LeerSQL("SELECT * FROM CXC WHERE CLIENTE='" & Replace(row("CLAVE").ToString, "'", "''") & "' AND REFERENCIA='" & Replace(row("REFERENCIA").ToString, "'", "''") & "' AND CONCEPTO='DEV'", Cnn)

            If Dev.Rows.Count > 0 Then
                ' A CXC return record replaces the stored DEVOLUCIONES and the balance is
                ' recomputed: TOTAL 1000, ABONOS 300, return 200 gives SALDO 500. Only the first
                ' matching record is used.
                Tabla(i)("DEVOLUCIONES") = Dev(0)("ABONO")
                Tabla(i)("SALDO") = Tabla(i)("TOTAL") - Tabla(i)("ABONOS") - Tabla(i)("DEVOLUCIONES")
            End If
            i = i + 1
        Next
        Cnn.Close()

        Grid.DataSource = Tabla
        Grid.Refresh()

        With Me.Grid
            .Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
            .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("DEVOLUCIONES").DefaultCellStyle.Format = "#,##0.00"
            .Columns("DEVOLUCIONES").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("ABONOS").DefaultCellStyle.Format = "#,##0.00"
            .Columns("ABONOS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' ID and IDCABEZA are hidden but still read later: ID keys the DET_RUTAS update in
            ' Abono2 and IDCABEZA matches rows when printing the cut.
            .Columns("ID").Visible = False
            .Columns("IDCABEZA").Visible = False
        End With

        ' Unbound combo column for payment form; it is added after binding, so its values live
        ' only in the grid.
        Dim TipoPago As New DataGridViewComboBoxColumn
        With TipoPago
            .HeaderText = "FORMA PAGO"
            .Name = "FORMA"
            .MaxDropDownItems = 4
            .Items.Add("EFE")
            .Items.Add("CH")
            .Items.Add("TRANS")
        End With
        Me.Grid.Columns.Add(TipoPago)

        Dim NumerDeRenglones As Integer = Grid.Rows.Count - 1

        Dim devoluciones As Double = 0
        Dim abonos As Double = 0
        Dim saldo As Double = 0
        Dim Total As Double = 0
        ' Fills the totals, including txtTotal, which is set only here and compared with txtSaldo
        ' in Abono2, and defaults every row's payment form to EFE.
        For i = 0 To NumerDeRenglones
            devoluciones += Grid.Item("DEVOLUCIONES", i).Value
            abonos += Grid.Item("ABONOS", i).Value
            saldo += Grid.Item("SALDO", i).Value
            Total += Grid.Item("TOTAL", i).Value
            Grid.Item("FORMA", i).Value = "EFE"
        Next
        txtDevoluciones.Valor = devoluciones
        txtAbonos.Valor = abonos
        txtSaldo.Valor = saldo
        txtTotal.Valor = Total
    End Sub

    ''' <summary>
    ''' Decides which cells the user may edit and sets Entrar for EditingControlShowing.
    ''' </summary>
    Private Sub Grid_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit

        ' A locked route skips the rules below; in EditProgrammatically mode the user cannot start
        ' an edit anyway.
        If btnAceptar.Enabled = False And Me.Grid.EditMode = DataGridViewEditMode.EditProgrammatically Then
            e.Cancel = False
            Exit Sub
        End If


        Dim NombreColumna As String = Me.Grid.Columns(e.ColumnIndex).Name

        ' Only ABONOS and FORMA are editable; every other column's edit is cancelled.
        If NombreColumna <> "ABONOS" And NombreColumna <> "FORMA" Then
            e.Cancel = True
        End If
        If NombreColumna = "FORMA" Then
            Entrar = False
        Else
            Entrar = True
        End If
    End Sub

    ''' <summary>
    ''' Any finished edit enables posting, then the edited row's balance and all summary figures are
    ''' recalculated.
    ''' </summary>
    Private Sub Grid_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        btnAceptar.Enabled = True

        Dim devoluciones As Double = 0
        Dim abonos As Double = 0
        Dim saldo As Double = 0
        ' Each term is rounded to two decimals before subtracting: TOTAL 1000, DEVOLUCIONES 0,
        ' ABONOS 250.456 gives 1000 - 0 - 250.46 = 749.54.
        Grid.Item("SALDO", e.RowIndex).Value = Math.Round(Grid.Item("TOTAL", e.RowIndex).Value, 2) - Math.Round(Grid.Item("DEVOLUCIONES", e.RowIndex).Value, 2) - Math.Round(Grid.Item("ABONOS", e.RowIndex).Value, 2)


        ' A payment larger than the remaining amount produces a negative balance, which blocks
        ' posting until the value is corrected.
        If Grid.Item("SALDO", e.RowIndex).Value < 0 Then
            Mensaje.Mensaje("El saldo no puede ser negativo", , True)
            btnAceptar.Enabled = False
        End If

        Dim Contado As Integer = 0
        Dim credito As Integer = 0

        ' Rows with a zero balance count as cash (contado) and the rest as credit; both counts are
        ' shown on screen.
        For i = 0 To Grid.Rows.Count - 1
            devoluciones += Grid.Item("DEVOLUCIONES", i).Value
            abonos += Grid.Item("ABONOS", i).Value
            saldo += Grid.Item("SALDO", i).Value

            If Grid.Item("SALDO", i).Value = 0 Then
                Contado = Contado + 1
            Else
                credito = credito + 1
            End If
        Next
        txtDevoluciones.Valor = devoluciones
        txtAbonos.Valor = abonos
        txtSaldo.Valor = saldo

        lblTotal.Text = Format(abonos, "#,##0.00")
        txtContado.Texto = Contado
        txtCredito.Texto = credito
        Try
            If Grid.Columns(e.ColumnIndex).Name = "DEVOLUCIONES" Then
                'Cambiamos la variable tramite para que la rutina del timer
                'mueva el cursor a la derecha, al campo que capturara el abono.
                Renglon = e.RowIndex
                ' Moving the current cell is left to tmrPosicionar so the end-edit event finishes
                ' before CurrentCell changes.
                Columna = e.ColumnIndex + 1
                tmrPosicionar.Enabled = True


            ElseIf Grid.Columns(e.ColumnIndex).Name = "ABONOS" Then
                'Cambiamos la variable tramite para que la rutina del timer
                'mueva el cursor abajo, al nuevo campo de devolucion del siguiente render
                Renglon = e.RowIndex + 1
                ' After the last row Renglon points past the grid; the timer's Try absorbs the
                ' resulting error.
                Columna = e.ColumnIndex
                tmrPosicionar.Enabled = True
            End If
        Catch ex As Exception
            'posiblemente no tenga mas renglones
        End Try

    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Close()
    End Sub
    ''' <summary>
    ''' Posts the captured payments; called from btnAceptar.
    ''' </summary>
    Private Sub Abono2()
        Dim Con As New clsConexiones.clsConexiones
        Dim CxC As clsCxC.clsCxC
        Dim cnn As New SqlClient.SqlConnection
        Dim Forma As String
        Dim Fecha, FechaTimbre As Date
        Dim Cliente, Sql As String
        Dim TablaCliente As DataTable
        Dim Abono As Double
        Dim NumerDeRenglones As Integer
        ' Equal totals mean no payments or returns were captured; after confirmation only the
        ' route header is marked 'T', and DET_RUTAS and CXC are left untouched.
        If txtSaldo.Valor = txtTotal.Valor Then
            If Mensaje.Mensaje("No has especificado los abonos.", "¿Deseas continuar?", False, True, True) = False Then
                Exit Sub
            End If

            If Con.Conexion(cnn) = False Then
                Exit Sub
            End If
            Sql = "UPDATE RUTAS SET STATUS= 'T', SALDO=" & txtSaldo.Valor & " WHERE ID=" & ID
            Con.EjecutaSQL(Sql, cnn)
            cnn.Close()
            GoTo SiguienteRuta
        End If
        CxC = New clsCxC.clsCxC
        If Con.Conexion(cnn) = False Then
            Exit Sub
        End If

        Dim Transaccion As SqlClient.SqlTransaction
        Dim ListaFacturas As String

        ' Everything from here to Commit shares this transaction, so the payment movements, detail
        ' updates and route status are committed together.
        Transaccion = cnn.BeginTransaction("COMPRA")

        ListaFacturas = ""
        Dim IngEgr As New clsIngresos.clsIngresos

        NumerDeRenglones = Grid.Rows.Count - 1
        For i = 0 To NumerDeRenglones
            If Grid.Item("ABONOS", i).Value > 0 Then
                Forma = "EFE"
                ' The default EFE is immediately replaced by the row's FORMA value, which Load
                ' preset to EFE.
                Forma = Grid.Item("FORMA", i).Value
                Fecha = DameFechaPOS()
                FechaTimbre = DameFechaPOS()
                Dim Referencia As String = Grid.Item("REFERENCIA", i).Value
                Dim Descripcion2 As String = "EFECTIVO"
                Abono = CDbl(Grid.Item("ABONOS", i).Value)
                Dim Comentario As String = ""
                Cliente = Trim(Grid.Item("CLAVE", i).Value)
                ' Each row with a positive payment gets a CxC movement and an income record in the
                ' same transaction; the text each call returns is collected, one line per row, for
                ' the final message.
                ListaFacturas = ListaFacturas & CxC.CreaMovimientoCxCAtomico(cnn, Transaccion, Forma, GlobalUsuario, Cliente, "", Fecha, FechaTimbre, False, Abono, Referencia,
                                   Descripcion2, Comentario, 0, False, False, "A", 0, False, "", "", False, "") & vbCrLf

                IngEgr.GrabaIngreso(0, Forma, Abono, Comentario, Fecha, clsIngresos.clsIngresos.rIngEg.esIngreso, False, cnn, Transaccion)

            End If

            ' Runs for every row, paid or not, saving the grid's DEVOLUCIONES, ABONOS and SALDO
            ' and marking the detail 'P'.
            Sql = "UPDATE DET_RUTAS SET DEVOLUCIONES= " & Grid.Item("DEVOLUCIONES", i).Value & ", ABONOS= " & Grid.Item("ABONOS", i).Value & ", SALDO=" & Grid.Item("SALDO", i).Value & ", STATUS='P' " & " WHERE ID=" & Grid.Item("ID", i).Value
            Con.EjecutaSQLAtomico(Sql, cnn, Transaccion)
        Next

        Sql = "UPDATE RUTAS SET STATUS= 'T', SALDO=" & txtSaldo.Valor & " WHERE ID=" & ID

        Con.EjecutaSQLAtomico(Sql, cnn, Transaccion)

        ' Reached only after every row and the route header were written; an exception before this
        ' leaves the transaction uncommitted.
        Transaccion.Commit()
        cnn.Close()

        Mensaje.Mensaje(ListaFacturas, , True)
' Both paths end here: the screen is locked read-only and the cut can be printed.
SiguienteRuta:
        btnAceptar.Enabled = False
        btnImprimirCorte.Enabled = True

        Me.Grid.EditMode = DataGridViewEditMode.EditProgrammatically
    End Sub
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Abono2()
    End Sub

    ''' <summary>
    ''' Prints the route list straight to the printer from database data only; no grid values are
    ''' used.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click

        Cursor = Cursors.WaitCursor
        Dim Sql As String
        Sql = "SELECT     dbo.RUTAS.SUPERVISOR, dbo.RUTAS.TOTAL AS TOTALRUTA, " & _
                "  dbo.RUTAS.CHOFER, dbo.RUTAS.VEHICULO, dbo.RUTAS.FECHA, dbo.RUTAS.RUTA, dbo.DET_RUTAS.TOTAL AS GRANTOTAL, dbo.CABEZAS_PAGOS.FOLIO, dbo.CABEZAS_PAGOS.TOTAL, dbo.CABEZAS_PAGOS.ID, dbo.RUTAS.ID AS IDRUTA, " & _
                " dbo.CLIENTES.NOMBRE FROM dbo.CLIENTES INNER JOIN " & _
                " dbo.CABEZAS_PAGOS ON dbo.CLIENTES.CLAVE = dbo.CABEZAS_PAGOS.CLIENTE INNER JOIN " & _
                " dbo.DET_RUTAS ON dbo.CABEZAS_PAGOS.ID = dbo.DET_RUTAS.ID_VENTA INNER JOIN " & _
                " dbo.RUTAS ON dbo.DET_RUTAS.ID_RUTA = dbo.RUTAS.ID " & _
                " WHERE dbo.RUTAS.ID = " & ID


        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        If Con.Conexion(Cnn) = False Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        Dim MyDataSet As New DataSet

        ' The adapter opens the closed connection during Fill and closes it again, so closing here
        ' first does not stop the read.
        Dim MyDataAdapterEntidad As New SqlClient.SqlDataAdapter(Sql, Cnn)
        Cnn.Close()

        MyDataAdapterEntidad.Fill(MyDataSet)
        MyDataSet.Tables(0).TableName = "RUTAS"

        Dim Archivo As String
        Archivo = AppPath()
        ' The XML goes under the root of the application's drive, e.g. an app in C:\App writes
        ' C:\XML\Rutas.xml, and the report reads it from there.
        Archivo = System.IO.Path.GetPathRoot(AppPath()) & "XML\Rutas.xml"
        MyDataSet.WriteXml(Archivo, XmlWriteMode.WriteSchema)
        Cursor = Cursors.Default
        Dim Reporte As New ReportesImpresiones.clsReportesImpresiones
        Reporte.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.DirectoAImpresora
        Reporte.Titulo = "Impresión de rutas"
        Reporte.Periodo = ""
        Reporte.SeleccionFormato(AppPath() & "\Rutas.rpt", Archivo)
        Reporte = Nothing
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Marks the route 'P' first, then prints the cut using the grid's current figures rather than
    ''' the stored ones.
    ''' </summary>
    Private Sub btnImprimirCorte_Click(sender As Object, e As EventArgs) Handles btnImprimirCorte.Click
        'Grabamos que imprimimos el corte
        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        Con.Conexion(Cnn)
        Dim Sql As String


        Sql = "UPDATE RUTAS SET STATUS= 'P' WHERE ID=" & ID
        Con.EjecutaSQL(Sql, Cnn)
        lblRegistrado.Text = "FINALIZADO"

        Cursor = Cursors.WaitCursor

        'Primero creamos una tabla que nunca mostramos para hacer la impresion

        Dim DataColumn As DataColumn
        ' Same ordering as the grid query in Load, so row i normally matches grid row i.
        Sql = "SELECT     dbo.RUTAS.SUPERVISOR, dbo.RUTAS.HORA_SALIDA, " & _
                      "dbo.RUTAS.CHOFER, dbo.RUTAS.VEHICULO, dbo.RUTAS.FECHA, dbo.RUTAS.RUTA, dbo.DET_RUTAS.TOTAL AS GRANTOTAL, dbo.CABEZAS_PAGOS.FOLIO, dbo.CABEZAS_PAGOS.TOTAL, dbo.CABEZAS_PAGOS.ID, dbo.RUTAS.ID AS IDRUTA, " & _
                      " dbo.CLIENTES.NOMBRE, dbo.CABEZAS_PAGOS.ID AS IDCABEZA FROM dbo.CLIENTES INNER JOIN " & _
                      " dbo.CABEZAS_PAGOS ON dbo.CLIENTES.CLAVE = dbo.CABEZAS_PAGOS.CLIENTE INNER JOIN " & _
                      " dbo.DET_RUTAS ON dbo.CABEZAS_PAGOS.ID = dbo.DET_RUTAS.ID_VENTA INNER JOIN " & _
                      " dbo.RUTAS ON dbo.DET_RUTAS.ID_RUTA = dbo.RUTAS.ID " & _
                      " WHERE dbo.RUTAS.ID = " & ID & " ORDER BY CABEZAS_PAGOS.ID"

        Dim Tabla As New DataTable
        Tabla = Con.LeerSQL(Sql, Cnn)
        Cnn.Close()

        ' These three columns are added to the table and filled from the grid below.
        DataColumn = New DataColumn("DEVOLUCIONES")
        DataColumn.DataType = Type.GetType("System.Double")
        DataColumn.DefaultValue = 0
        Tabla.Columns.Add(DataColumn)

        DataColumn = New DataColumn("ABONOS")
        DataColumn.DataType = Type.GetType("System.Double")
        DataColumn.DefaultValue = 0
        Tabla.Columns.Add(DataColumn)

        DataColumn = New DataColumn("SALDO")
        DataColumn.DataType = Type.GetType("System.Double")
        DataColumn.DefaultValue = 0
        Tabla.Columns.Add(DataColumn)
        For i = 0 To Grid.Rows.Count - 1
            ' Fast path when both sides are in the same order; otherwise the grid is scanned for
            ' the row with the same IDCABEZA. The table needs at least as many rows as the grid.
            If Tabla(i)("IDCABEZA") = Grid.Item("IDCABEZA", i).Value Then
                Tabla(i)("DEVOLUCIONES") = Grid.Item("DEVOLUCIONES", i).Value
                Tabla(i)("ABONOS") = Grid.Item("ABONOS", i).Value
                Tabla(i)("SALDO") = Grid.Item("SALDO", i).Value
            Else
                For c = 0 To Grid.Rows.Count - 1
                    If Tabla(i)("IDCABEZA") = Grid.Item("IDCABEZA", c).Value Then
                        Tabla(i)("DEVOLUCIONES") = Grid.Item("DEVOLUCIONES", c).Value
                        Tabla(i)("ABONOS") = Grid.Item("ABONOS", c).Value
                        Tabla(i)("SALDO") = Grid.Item("SALDO", c).Value
                    End If
                Next
            End If
        Next


        Dim MyDataSet As New DataSet
        MyDataSet.Tables.Add(Tabla)

        MyDataSet.Tables(0).TableName = "RUTAS"

        Dim Archivo As String
        Archivo = AppPath()
        Archivo = System.IO.Path.GetPathRoot(AppPath()) & "XML\Rutas.xml"
        MyDataSet.WriteXml(Archivo, XmlWriteMode.WriteSchema)

        Cursor = Cursors.Default
        Dim Reporte As New ReportesImpresiones.clsReportesImpresiones
        Reporte.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.DirectoAImpresora
        Reporte.Titulo = "Finalización de rutas"
        Reporte.Periodo = ""
        Reporte.SeleccionFormato(AppPath() & "\RutasFin.rpt", Archivo)
        Reporte = Nothing

        Cursor = Cursors.Default

    End Sub

    Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    ''' <summary>
    ''' Disables itself first so each request set by CellEndEdit moves the cursor once.
    ''' </summary>
    Private Sub tmrPosicionar_Tick(sender As Object, e As EventArgs) Handles tmrPosicionar.Tick
        tmrPosicionar.Enabled = False
        Try
            ' The grid indexer takes column then row; an index past the last row throws and is
            ' ignored.
            Grid.CurrentCell = Grid(Columna, Renglon)
        Catch ex As Exception
            'Si hubiera error es porque no hay mas renglones procesables
        End Try
        Grid.Focus()
    End Sub
    Private Sub Grid_KeyDown(sender As Object, e As KeyEventArgs) Handles Grid.KeyDown
        ' F8 marks the current invoice as not delivered, only while the route can still be posted.
        If e.KeyCode = Keys.F8 Then
            If btnAceptar.Enabled = False Then
                Exit Sub
            End If
            If Mensaje.Mensaje("Marcar el folio " & Grid.Item("FOLIO", Grid.CurrentCell.RowIndex).Value & " como no entregado?", , True, True, True) = True Then
                Dim Con As New clsConexiones.clsConexiones
                Dim Cnn As New SqlClient.SqlConnection
                Con.Conexion(Cnn)

                Dim Sql As String
                ' Written immediately with its own connection, outside the Abono2 transaction.
                Sql = "UPDATE CABEZAS_PAGOS SET CFDI=0 WHERE FOLIO = " & Grid.Item("FOLIO", Grid.CurrentCell.RowIndex).Value
                Con.EjecutaSQL(Sql, Cnn)
                Cnn.Close()

                ' The row is reset in the grid only; DET_RUTAS receives these values when Abono2
                ' runs.
                Grid.Item("ABONOS", Grid.CurrentCell.RowIndex).Value = 0
                Grid.Item("DEVOLUCIONES", Grid.CurrentCell.RowIndex).Value = 0
                Grid.Item("SALDO", Grid.CurrentCell.RowIndex).Value = Grid.Item("TOTAL", Grid.CurrentCell.RowIndex).Value
                Mensaje.Mensaje("Nota marcada como no entregara, la deberás enlazar nuevamente a ruta", , True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, moves a 'T' route to 'P', which enables printing the cut.
    ''' </summary>
    Private Sub btnLiberar_Click(sender As Object, e As EventArgs) Handles btnLiberar.Click
        If Mensaje.Mensaje("¿Deseas finalizar la ruta?", , True, True, True) = False Then
            Exit Sub
        End If

        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        Con.Conexion(Cnn)
        Dim Sql As String


        Sql = "UPDATE RUTAS SET STATUS= 'P' WHERE ID=" & ID
        Con.EjecutaSQL(Sql, Cnn)
        Cnn.Close()
        btnLiberar.Enabled = False
        btnImprimirCorte.Enabled = True
        lblRegistrado.Text = "FINALIZADO"
        Mensaje.Mensaje("Ruta finalizada", , True)

    End Sub

End Class
