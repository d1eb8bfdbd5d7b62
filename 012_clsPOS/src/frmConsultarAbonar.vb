' Lets a user pick a sales zone, lists its unpaid receivable charges with their earlier payments,
' takes new payments per charge, posts them in one SQL transaction and prints one of two reports.
' btnMostrar_Click fills the grid, btnAbonar adds the editable ABONO and FORMA columns, the edit
' handlers check and total the entries, and btnAceptar_Click writes everything. btnImprimir_Click
' then copies the grid into Imp and starts one of the two print documents. Zona, Imp, strID,
' strFecha, OpcionImpresion and the page counters are shared across these steps, so a printout
' made after posting shows the new payment ID and date.
Imports clsConexiones
Imports System.Drawing.Printing

Public Class frmConsultarAbonar

    ''' <summary>
    ''' Selects the PrintPage handler: 0 uses PrintNordavio for the letter report of charges and
    ''' payments, 1 uses prinJalviro for the list of payments just posted. It becomes 1 only after a
    ''' successful commit in btnAceptar_Click.
    ''' </summary>
    Dim OpcionImpresion As Integer = 0 '0=Reporte a carta; 1=Reporte en matriz
    ''' <summary>
    ''' Running sum of CARGO minus earlier payments over every listed charge. It is shown in
    ''' txtSaldo and later saved as the SALDO of the ABONOS header.
    ''' </summary>
    Dim TCargo As Double
    Dim TAbono As Double
    ''' <summary>
    ''' Zone IDs kept in step with the cboRuta items. Slot 0 is never filled, matching the blank
    ''' first combo entry, so Zona(cboRuta.SelectedIndex) gives the selected zone's ID for any index
    ''' above 0.
    ''' </summary>
    Dim Zona() As String
    ''' <summary>
    ''' Copy of the grid rows made by btnImprimir_Click; the PrintPage handlers read this copy
    ''' rather than the grid.
    ''' </summary>
    Dim Imp() As Renglon
    ''' <summary>
    ''' Set in Grid_CellBeginEdit. It is False while the FORMA combo is being edited, so that
    ''' Grid_EditingControlShowing skips its TextBox-only setup.
    ''' </summary>
    Dim Entrar As Boolean
    ''' <summary>
    ''' Posting timestamp set in btnAceptar_Click and printed in both report headers. Each PrintPage
    ''' handler puts today's date in it if it is still empty.
    ''' </summary>
    Dim strFecha As String
    ''' <summary>
    ''' ABONOS header ID returned when the payments are posted, printed in the report headers; it
    ''' stays empty before posting.
    ''' </summary>
    Dim strID As String
    ''' <summary>
    ''' Both pattern strings are assigned in GeneraVentaCredito just before EncriptarCadena is
    ''' called.
    ''' </summary>
    Dim patron_busqueda As String
    Dim Patron_encripta As String

    Private Sub btnMostrar_Click(sender As System.Object, e As System.EventArgs) Handles btnMostrar.Click

        ' Index 0 is the blank entry added in the Load handler, and it has no Zona slot.
        If cboRuta.SelectedIndex = 0 Then
            Mensaje.Mensaje("Debes seleccionar un vendedor", "", True, False, True)
            cboRuta.Focus()
            Return
        End If

        Dim sSQL As String

        ' Unpaid charges (TCARGO=1, SALDADO=0) of the selected zone, sorted by client name so that
        ' each client's rows arrive together. Single quotes in the zone ID are doubled before it
        ' is embedded in the SQL text.
        sSQL = "SELECT        TOP (100) PERCENT dbo.CXC.FECHA, dbo.CXC.CARGO, dbo.CXC.ABONO, dbo.CLIENTES.CLAVE,  dbo.CLIENTES.NOMBRE, " & _
                         "dbo.CXC.REFERENCIA, CXC.ID, CXC.CONCEPTO  FROM dbo.CXC INNER JOIN     dbo.CLIENTES ON dbo.CXC.CLIENTE = dbo.CLIENTES.CLAVE  " & _
                         "WHERE  dbo.CXC.VENDEDOR = '" & Replace(Zona(cboRuta.SelectedIndex), "'", "''") & "' AND TCARGO=1 AND SALDADO=0 ORDER BY dbo.CLIENTES.NOMBRE"

        Dim cls As New clsConexiones.clsConexiones
        Dim cnx As New SqlClient.SqlConnection

        ' The connection stays open for the whole loop because DameAbono reuses it for each
        ' charge; it is closed after the loop.
        cls.Conexion(cnx)

        Dim dt As New DataTable, dtAbonos As DataTable
        dt = cls.LeerSQL(sSQL, cnx)


        Dim Fila As Integer
        Dim NVendedor As String = ""
        Dim dr As DataRow, drAbonos As DataRow

        Grid.Rows.Clear()
        TCargo = 0

        ' Each charge gets one grid row. Its payments fill ABONO1 to ABONO3 of that row and spill
        ' into extra rows with ID 0 when there are more than three.
        For Each dr In dt.Rows
            Grid.Rows.Add()

            Fila = Grid.Rows.Count - 1

            ' The client name is written only on the first row of each client's run. Later rows
            ' leave CLIENTE as Nothing, and btnImprimir_Click relies on that to carry the name
            ' forward.
            If NVendedor = "" Then
                NVendedor = dr!NOMBRE
                Grid.Item("CLAVE", Fila).Value = dr!CLAVE
                Grid.Item("CLIENTE", Fila).Value = dr!NOMBRE
            Else
                If NVendedor <> dr!NOMBRE Then
                    NVendedor = dr!NOMBRE
                    Grid.Item("CLAVE", Fila).Value = dr!CLAVE
                    Grid.Item("CLIENTE", Fila).Value = dr!NOMBRE
                End If
            End If
            Grid.Item("CLAVE", Fila).Value = dr!CLAVE

            Grid.Item("ID", Fila).Value = dr!ID
            Grid.Item("FECHA", Fila).Value = dr!FECHA
            Grid.Item("CARGO", Fila).Value = dr!CARGO

            Grid.Item("REF", Fila).Value = dr!REFERENCIA

            ' Payments share the charge's REFERENCIA. The slot each one lands in follows the order
            ' in which the query returns them.
            dtAbonos = DameAbono(dr!REFERENCIA, cnx, cls)

            ' Slot counter from 1 to 3, restarted for every charge.
            Dim Abono As Integer = 1

            Dim Abonos As Double = 0

            Dim FilaCargo As Integer = Fila

            For Each drAbonos In dtAbonos.Rows
                ' Payment amounts are added as absolute values, so negative MOVIMIENTO entries
                ' still reduce the balance. The sum is taken before the Evaluar label, so jumping
                ' back from a spill row does not count the same payment twice.
                Abonos = Abonos + Math.Abs(drAbonos!MOVIMIENTO)
Evaluar:
                Select Case Abono
                    Case 1
                        ' Payments whose CONCEPTO is MERMA get a red cell background.
                        If drAbonos!CONCEPTO = "MERMA" Then
                            Grid.Item("ABONO1", Fila).Style.BackColor = Color.Red
                        End If
                        Grid.Item("ABONO1", Fila).Value = Math.Abs(drAbonos!MOVIMIENTO)
                        ' Slots 2 and 3 are zeroed on every row whose first slot is filled, so
                        ' they never show leftovers. A charge with no payments keeps Nothing in
                        ' its slots, which the column NullValue displays as 0.
                        Grid.Item("ABONO2", Fila).Value = 0
                        Grid.Item("ABONO3", Fila).Value = 0
                        Exit Select
                    Case 2
                        If drAbonos!CONCEPTO = "MERMA" Then
                            Grid.Item("ABONO2", Fila).Style.BackColor = Color.Red
                        End If
                        Grid.Item("ABONO2", Fila).Value = Math.Abs(drAbonos!MOVIMIENTO)
                        Exit Select
                    Case 3
                        If drAbonos!CONCEPTO = "MERMA" Then
                            Grid.Item("ABONO3", Fila).Style.BackColor = Color.Red
                        End If
                        Grid.Item("ABONO3", Fila).Value = Math.Abs(drAbonos!MOVIMIENTO)
                        Exit Select
                    ' A fourth payment adds a continuation row with ID 0, which keeps that row
                    ' read-only and out of the posting. The slot counter then restarts at 1 and
                    ' the same payment is evaluated again. Example: five payments put payments 1
                    ' to 3 on the charge row and payments 4 and 5 in ABONO1 and ABONO2 of one
                    ' continuation row.
                    Case Is > 3
                        Grid.Rows.Add()
                        Fila = Grid.Rows.Count - 1

                        Grid.Item("ID", Fila).Value = 0
                        Grid.Item("CLAVE", Fila).Value = ""
                        Grid.Item("CLIENTE", Fila).Value = ""
                        Grid.Item("REF", Fila).Value = ""
                        Grid.Item("ABONO1", Fila).Value = 0
                        Grid.Item("ABONO2", Fila).Value = 0
                        Grid.Item("ABONO3", Fila).Value = 0

                        Abono = 1
                        GoTo Evaluar
                End Select

                Abono = Abono + 1
            Next
            ' SALDO goes on FilaCargo, the charge's own row, because Fila may now point at a
            ' continuation row. Example: CARGO 1000 with payments of -200 and -150 gives Abonos
            ' 350 and SALDO 650.
            Grid.Item("SALDO", FilaCargo).Value = Math.Round(dr!CARGO - Abonos, 2)
            TCargo = TCargo + dr!CARGO - Abonos
        Next
        cnx.Close()
        txtSaldo.Valor = TCargo
        btnAbonar.Enabled = True

    End Sub

    Private Function DameAbono(Ref As String, cnx As SqlClient.SqlConnection, cls As clsConexiones.clsConexiones) As DataTable
        ' Payment rows (TABONO=1) for one reference, read on the caller's open connection; single
        ' quotes in the reference are doubled.
        Return cls.LeerSQL("SELECT * FROM CXC WHERE REFERENCIA='" & Replace(Ref, "'", "''") & "' AND TABONO=1", cnx)

    End Function

    Private Sub frmReporteVendedor_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The column names set here are the keys every other handler uses. ID and CLAVE are hidden
        ' at the end, but they still carry the CXC ID, which decides whether a row is editable and
        ' is posted, and the client key.
        Grid.Columns.Add("ID", "ID")
        Grid.Columns.Add("CLIENTE", "CLIENTE")
        Grid.Columns.Add("CLAVE", "CLAVE")

        Dim colFecha As New DataGridViewTextBoxColumn
        ' A Date value type lets the dd/MMM/yy format set below apply to FECHA.
        colFecha.ValueType = GetType(Date)
        colFecha.HeaderText = "FECHA"
        colFecha.Name = "FECHA"
        Grid.Columns.Add(colFecha)

        Grid.Columns.Add("REF", "REF")

        Dim col As New DataGridViewTextBoxColumn
        col.HeaderText = "CARGO"
        col.Name = "CARGO"
        Grid.Columns.Add(col)


        col = New DataGridViewTextBoxColumn
        ' NullValue makes an empty payment slot show 0 instead of a blank.
        col.DefaultCellStyle.NullValue = "0"
        col.HeaderText = "ABONO"
        col.Name = "ABONO1"
        Grid.Columns.Add(col)

        col = New DataGridViewTextBoxColumn
        col.DefaultCellStyle.NullValue = "0"
        col.HeaderText = "ABONO"
        col.Name = "ABONO2"
        Grid.Columns.Add(col)

        col = New DataGridViewTextBoxColumn
        col.DefaultCellStyle.NullValue = "0"
        col.HeaderText = "ABONO"
        col.Name = "ABONO3"
        Grid.Columns.Add(col)

        col = New DataGridViewTextBoxColumn
        col.HeaderText = "SALDO"
        col.Name = "SALDO"
        Grid.Columns.Add(col)

        Grid.Columns("ABONO1").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("ABONO1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Grid.Columns("ABONO2").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("ABONO2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Grid.Columns("ABONO3").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("ABONO3").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Grid.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Grid.Columns("CARGO").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("CARGO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


        Grid.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        Grid.Columns("FECHA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


        ''Inicilizar el clsCatalogo solo para crear el combo de vendedores que en este caso es ZONAS
        Dim clsCatalogo As New clsConexiones.clsConexiones
        Dim cnx As New SqlClient.SqlConnection
        clsCatalogo.Conexion(cnx)
        Dim dtZonas As New DataTable

        dtZonas = clsCatalogo.LeerSQL("SELECT ID, ZONA FROM ZONA ORDER BY ZONA", cnx)
        cnx.Close()

        Dim x As Integer = 0
        Dim drZONAS As DataRow

        ' The blank first entry forces the user to make a choice. x starts at 1, so each zone ID
        ' lands at the same index as its combo item.
        cboRuta.Items.Add("")
        For Each drZONAS In dtZonas.Rows
            cboRuta.Items.Add(drZONAS!ZONA)
            x = x + 1
            ReDim Preserve Zona(x)
            Zona(x) = drZONAS!ID
        Next

        cboRuta.SelectedIndex = 0

        ' Sorting is turned off because reordering rows would split continuation rows from their
        ' charge and break the name carry-forward that btnImprimir_Click reads in grid order.
        For Each column As DataGridViewColumn In Grid.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        Grid.Columns("ID").Visible = False
        Grid.Columns("CLAVE").Visible = False

        Grid.RowsDefaultCellStyle.BackColor = Color.White
        Grid.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#EBEBE0")
    End Sub

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Switches the form into payment entry. It adds the yellow editable ABONO column and the FORMA
    ''' combo and sets every row's payment form to EFE. It also disables zone changes, reloading and
    ''' printing until the payments are posted.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles btnAbonar.Click

        Dim col As New DataGridViewTextBoxColumn
        col.DefaultCellStyle.NullValue = "0"
        col.HeaderText = "ABONO"
        col.Name = "ABONO"
        Grid.Columns.Add(col)

        Grid.Columns("ABONO").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ABONO").DefaultCellStyle.BackColor = Color.Yellow


        Dim comboBoxColumn As New DataGridViewComboBoxColumn()

        'Set up the column properties.
        comboBoxColumn.HeaderText = "FORMA PAGO"
        comboBoxColumn.Name = "FORMA"
        comboBoxColumn.MaxDropDownItems = 4
        comboBoxColumn.Items.Add("EFE")
        comboBoxColumn.Items.Add("CH")
        comboBoxColumn.Items.Add("TRANS")

        Grid.Columns.Add(comboBoxColumn)


        Dim i, x As Integer

        x = Grid.Rows.Count - 1

        For i = 0 To x
            ' Every row, continuation rows included, gets EFE, so FORMA is never empty when a paid
            ' row is posted.
            Grid.Item("FORMA", i).Value = "EFE"
        Next


        lblAbonos.Enabled = True
        txtAbonos.Enabled = True
        btnAbonar.Enabled = False
        btnAceptar.Enabled = True
        cboRuta.Enabled = False
        btnMostrar.Enabled = False
        btnImprimir.Enabled = False


    End Sub

    Private Sub cellTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cellTextBox.KeyPress

        Select Case e.KeyChar
            ' A single quote typed in the cell editor becomes a hyphen, so no quote character
            ' reaches the cell text.
            Case "'"
                e.KeyChar = "-"
        End Select

        Return
    End Sub

    Private Sub Grid_CellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit

        Dim Columna As String

        Columna = Grid.Columns(e.ColumnIndex).Name

        ' Only ABONO and FORMA can be edited, and only on charge rows (ID above 0). Continuation
        ' rows with ID 0, and every other column, reject editing.
        If (Columna = "ABONO" Or Columna = "FORMA") And Val(Grid.Item("ID", e.RowIndex).Value) > 0 Then e.Cancel = False Else e.Cancel = True

        ' The FORMA editor is a combo box, not a TextBox, so the TextBox cast in
        ' Grid_EditingControlShowing must be skipped for it.
        If Columna = "FORMA" Then Entrar = False Else Entrar = True


    End Sub

    ''' <summary>
    ''' Runs after any cell edit, FORMA included, and recomputes txtAbonos from all rows.
    ''' </summary>
    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit

        Dim i, x As Integer

        Dim suma As Double = 0

        ' A payment larger than the row's SALDO is reset to 0, and the total is then recalculated.
        If Val(Grid.Item("ABONO", e.RowIndex).Value) > Val(Grid.Item("SALDO", e.RowIndex).Value) Then
            ' A Double 0: Mono parses a cell's new text to the type of the value it holds, and an Integer 0 refused 450.50.
            Grid.Item("ABONO", e.RowIndex).Value = 0.0
            Mensaje.Mensaje("El abono no puede ser mayor que el saldo", "", True, False, True)
        End If

        x = Grid.Rows.Count - 1

        For i = 0 To x
            ' Empty or zero cells are rewritten as a Double 0 so that the sum below can add every
            ' row's value. Example: rows holding 300, an empty cell and 150.5 give 450.5.
            If Val(Grid.Item("ABONO", i).Value) = 0 Then Grid.Item("ABONO", i).Value = 0.0
            suma = suma + Grid.Item("ABONO", i).Value
        Next
        txtAbonos.Valor = suma

    End Sub

    ''' <summary>
    ''' Despite its name, this does not reverse the string: it alternates characters taken from both
    ''' ends toward the middle. Example: ABCDE gives A, E, B, D, then the middle C is appended when
    ''' the indices meet, giving AEBDC. ABCD gives ADBC, leaving the loop when Letra passes
    ''' NumCaracteres. An empty or one-character input gives an empty string, because the loop
    ''' condition fails at once.
    ''' </summary>
    Private Function InvierteCadena(ByVal Cadena As String) As String
        Dim Letra As Integer
        Dim tempString As String
        Dim NumCaracteres As Integer

        Letra = 1

        NumCaracteres = Len(Cadena)

        tempString = ""

        Do While Letra <> NumCaracteres And NumCaracteres > 0
            tempString = tempString & Mid(Cadena, Letra, 1) & Mid(Cadena, NumCaracteres, 1)
            Letra = Letra + 1
            NumCaracteres = NumCaracteres - 1

            If Letra = NumCaracteres Then
                If Len(tempString) < Len(Cadena) Then
                    tempString = tempString & Mid(Cadena, NumCaracteres, 1)
                End If
            ElseIf Letra > NumCaracteres Then
                Exit Do
            End If
        Loop
        InvierteCadena = tempString
    End Function


    ''' <summary>
    ''' Assigns the two pattern fields, passes Clave through InvierteCadena, and returns what
    ''' EncriptarCadena makes of that result.
    ''' </summary>
    Private Function GeneraVentaCredito(Clave As String) As String

        Dim UnNIPEnExistencia As String = ""

        patron_busqueda = "0ABIZ2ÑEBDNOE3CWG4L56OS78ÑI9XQ"
        Patron_encripta = "VQÑO8DK1VGIPZXAR3U21459SLD6XBZ"

        Dim Busqueda As String

        Busqueda = Clave

        Busqueda = InvierteCadena(Busqueda)

        UnNIPEnExistencia = EncriptarCadena(Busqueda)

        Return UnNIPEnExistencia

    End Function

    ''' <summary>
    ''' Posts all entered payments inside one transaction: the header, then the detail rows, then
    ''' one receivable movement and one income entry per paid charge. Any exception before the
    ''' commit rolls back the transaction that these writes share.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click

        ' txtAbonos holds the total kept up to date by Grid_CellEndEdit; a zero total means there
        ' is nothing to post.
        If txtAbonos.Valor = 0 Then
            Mensaje.Mensaje("No has especificado abonos a realizar", "", True, False, True)
            Return
        End If

        Dim DiaAbonado As String
        Dim Hora As String

        DiaAbonado = DateTime.Now.ToString("ddMMyyyy")
        Hora = DateTime.Now.ToString("HHmm")

        ' One-row table for the ABONOS header: date, total paid, zone ID, and the zone's balance
        ' before these payments.
        Dim dt As New DataTable
        Dim column As New DataColumn
        column = New DataColumn("FECHA")
        column.DataType = System.Type.GetType("System.DateTime")
        dt.Columns.Add(column)

        column = New DataColumn("ABONOS")
        column.DataType = System.Type.GetType("System.Double")
        column.DefaultValue = 0
        dt.Columns.Add(column)

        dt.Columns.Add("VENDEDOR")

        column = New DataColumn("SALDO")
        column.DataType = System.Type.GetType("System.Double")
        column.DefaultValue = 0
        dt.Columns.Add(column)

        Dim dr As DataRow
        dr = dt.NewRow()

        dr("FECHA") = DateTime.Now.ToString("dd/MM/yyyy")
        dr("ABONOS") = txtAbonos.Valor
        dr("SALDO") = txtSaldo.Valor
        dr("VENDEDOR") = Zona(cboRuta.SelectedIndex)

        dt.Rows.Add(dr)


        ' Kept for the printed headers once the posting succeeds.
        strFecha = DateTime.Now.ToString("ddd dd/MMM/yyyy HH:mm")


        Dim cls As New clsConexiones.clsConexiones
        Dim cnx As New SqlClient.SqlConnection
        cls.Conexion(cnx)

        Dim cTran As SqlClient.SqlTransaction
        ' Every later write receives cnx and cTran, so it joins this transaction.
        cTran = cnx.BeginTransaction("COMPRA")
        Try

        ' Detail table that mirrors the grid, with one row per grid row, including continuation
        ' rows and rows with no payment.
        Dim dtMovimientos As New DataTable
        Dim drMovimientos As DataRow


        column = New DataColumn("IDABONO")
        column.DataType = System.Type.GetType("System.Int32")
        column.DefaultValue = 0
        dtMovimientos.Columns.Add(column)

        column = New DataColumn("IDCXC")
        column.DataType = System.Type.GetType("System.Double")
        column.DefaultValue = 0
        dtMovimientos.Columns.Add(column)

        column = New DataColumn("SALDO")
        column.DataType = System.Type.GetType("System.Double")
        column.DefaultValue = 0
        dtMovimientos.Columns.Add(column)

        column = New DataColumn("ABONO")
        column.DataType = System.Type.GetType("System.Double")
        column.DefaultValue = 0
        dtMovimientos.Columns.Add(column)

        column = New DataColumn("CARGO")
        column.DataType = System.Type.GetType("System.Double")
        column.DefaultValue = 0
        dtMovimientos.Columns.Add(column)

        dtMovimientos.Columns.Add("CLAVE")
        dtMovimientos.Columns.Add("CLIENTE")


        column = New DataColumn("FECHA")
        column.DataType = System.Type.GetType("System.DateTime")
        dtMovimientos.Columns.Add(column)
        dtMovimientos.Columns.Add("REF")

        column = New DataColumn("ABONO1")
        column.DataType = System.Type.GetType("System.Double")
        column.DefaultValue = 0
        dtMovimientos.Columns.Add(column)

        column = New DataColumn("ABONO2")
        column.DataType = System.Type.GetType("System.Double")
        column.DefaultValue = 0
        dtMovimientos.Columns.Add(column)

        column = New DataColumn("ABONO3")
        column.DataType = System.Type.GetType("System.Double")
        column.DefaultValue = 0
        dtMovimientos.Columns.Add(column)

        dtMovimientos.Columns.Add("COBRADOR")


        Dim Abono As Long

        ''Obtener el salto de ID
        Abono = cls.GrabarIDAtomico("ABONOS", dt, cnx, cTran)
        ' The returned header ID is kept in strID for the printouts and written into IDABONO of
        ' every detail row, so the header must be saved first.
        Me.strID = Abono
        ' HORA is set by a separate update in the same transaction, keyed by the new ID.
        cls.EjecutaSQLAtomico("UPDATE ABONOS SET HORA='" & DateTime.Now.ToString("HH:mm:ss") & "' WHERE ID=" & Abono, cnx, cTran)

        For i As Integer = 0 To Grid.Rows.Count - 1

            drMovimientos = dtMovimientos.NewRow()

            drMovimientos("IDABONO") = Abono
            drMovimientos("IDCXC") = Grid.Item("ID", i).Value
            drMovimientos("CLAVE") = Grid.Item("CLAVE", i).Value
            drMovimientos("CLIENTE") = Grid.Item("CLIENTE", i).Value


            ' Continuation rows (ID 0) get today's date and zero CARGO and SALDO.
            If Val(Grid.Item("ID", i).Value) > 0 Then
                drMovimientos("FECHA") = Grid.Item("FECHA", i).Value
                drMovimientos("CARGO") = Grid.Item("CARGO", i).Value
                drMovimientos("SALDO") = Grid.Item("SALDO", i).Value
            Else
                drMovimientos("FECHA") = DateTime.Now.ToString("dd/MMM/yy")
                drMovimientos("CARGO") = 0
                drMovimientos("SALDO") = 0
            End If


            drMovimientos("REF") = Grid.Item("REF", i).Value

            ' Cells that were never assigned hold Nothing and are stored as 0.
            If Grid.Item("ABONO2", i).Value Is Nothing Then
                drMovimientos("ABONO2") = 0
            Else
                drMovimientos("ABONO2") = Grid.Item("ABONO2", i).Value
            End If

            If Grid.Item("ABONO1", i).Value Is Nothing Then
                drMovimientos("ABONO1") = 0
            Else
                drMovimientos("ABONO1") = Grid.Item("ABONO1", i).Value
            End If

            If Grid.Item("ABONO3", i).Value Is Nothing Then
                drMovimientos("ABONO3") = 0
            Else
                drMovimientos("ABONO3") = Grid.Item("ABONO3", i).Value
            End If

            If Grid.Item("ABONO", i).Value Is Nothing Then
                drMovimientos("ABONO") = 0
            Else
                drMovimientos("ABONO") = Grid.Item("ABONO", i).Value
            End If

            ' COBRADOR stores the zone name shown in the combo, not its ID.
            drMovimientos("COBRADOR") = cboRuta.Text
            dtMovimientos.Rows.Add(drMovimientos)

        Next


        Dim rslt As Boolean

        ' Detail rows are saved only after the loop, in the same transaction as the header.
        rslt = cls.GrabarVariosAtomico("ABONOS_DET", dtMovimientos, cnx, cTran)


        Dim clsCxC As New clsCxC.clsCxC


        Dim CadConsulta As String = ""
        Dim FormaPago As String = ""


        Dim cls_Ingresos As New clsIngresos.clsIngresos

        For i As Integer = 0 To Grid.Rows.Count - 1

            ' Only charge rows with a positive payment produce movements; continuation rows and
            ' unpaid rows are skipped. Each movement is tied to its charge through the row's REF.
            If Val(Grid.Item("ID", i).Value) > 0 And Val(Grid.Item("ABONO", i).Value) > 0 Then
                FormaPago = Grid.Item("FORMA", i).Value

                ' Each returned string is appended on its own line and shown in frmResultados
                ' after the commit.
                CadConsulta = CadConsulta & clsCxC.CreaMovimientoCxCAtomico(cnx,
                                                                           cTran,
                                                                           FormaPago,
                                                                           GlobalUsuario,
                                                                           Grid.Item("CLAVE", i).Value,
                                                                           Zona(cboRuta.SelectedIndex),
                                                                           DateTime.Now.ToString("dd/MMM/yy"),
                                                                           DateTime.Now.ToString("dd/MMM/yy"),
                                                                           True,
                                                                           Val(Grid.Item("ABONO", i).Value),
                                                                           Grid.Item("REF", i).Value,
                                                                           "",
                                                                           "",
                                                                           0,
                                                                           False,
                                                                           False,
                                                                           "A",
                                                                           0,
                                                                           False,
                                                                           "",
                                                                           "",
                                                                           False,
                                                                           "") & vbCrLf

                cls_Ingresos.GrabaIngreso(0, FormaPago, Val(Grid.Item("ABONO", i).Value), "", DateTime.Now.ToString("dd/MMM/yy"), 0, False, cnx, cTran)

            End If

        Next

        ' The commit and the follow-up screen steps have their own handler, so a failure here
        ' still goes through DeshacerTransaccion and the message box.
        Try
            cTran.Commit()
            cnx.Close()

            Dim frm As New frmResultados
            frm.Mensaje = CadConsulta
            frm.ShowDialog()

            ' Switching to option 1 makes btnImprimir_Click copy the ABONO column and print the
            ' list of posted payments.
            OpcionImpresion = 1

            ' EditProgrammatically stops any further user edits, so the grid stays as it was
            ' posted.
            Grid.EditMode = DataGridViewEditMode.EditProgrammatically

            btnAceptar.Enabled = False
            btnImprimir.Enabled = True

        Catch ex As Exception
            DeshacerTransaccion(cTran, cnx)
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try

        Catch ex As Exception
            DeshacerTransaccion(cTran, cnx)
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub

    ''' <summary>
    ''' Rollback failures are swallowed, for example when the transaction has already been
    ''' committed. This way the caller's error message is still shown and the connection is always
    ''' closed.
    ''' </summary>
    Private Sub DeshacerTransaccion(ByVal cTran As SqlClient.SqlTransaction, ByVal cnx As SqlClient.SqlConnection)
        Try
            cTran.Rollback()
        Catch
        End Try
        cnx.Close()
    End Sub

    ''' <summary>
    ''' Holds the current text editor so that cellTextBox_KeyPress receives its key presses; it is
    ''' set only when Entrar is True.
    ''' </summary>
    Private WithEvents cellTextBox As System.Windows.Forms.DataGridViewTextBoxEditingControl
    Private Sub Grid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Grid.EditingControlShowing

        'validaciòn numerica para el grid
        If Entrar = False Then Exit Sub
        Dim validar As TextBox = e.Control
        ' The grid reuses its editing control between edits. The handler is removed before it is
        ' added so it stays attached once and does not run several times for each key.
        RemoveHandler validar.KeyPress, AddressOf validar_Keypress
        AddHandler validar.KeyPress, AddressOf validar_Keypress


        cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)


        Dim txtBox As TextBox = e.Control
        ' to change the Font
        Dim txtStyle As DataGridViewCellStyle = e.CellStyle
        With txtStyle
            ' Static: the bold 12-point font is created on the first edit and reused after that.
            Static Negrita As New Font(txtStyle.Font.FontFamily, 12, FontStyle.Bold)
            .Font = Negrita
            'Color de seleccion de renglon
            .BackColor = System.Drawing.Color.FromArgb(CLng(ObtenerDatosIni(AppPath() & "\Tema.ini", "DATOS", "COLORSELECCION", CStr(-47872))))
            .ForeColor = System.Drawing.Color.White

        End With

    End Sub

    ''' <summary>
    ''' Filters keys only while the current cell is in ABONO. Digits, Backspace and a single decimal
    ''' point pass; any other key is discarded by setting Handled.
    ''' </summary>
    Private Sub validar_Keypress(sender As Object, e As KeyPressEventArgs)


        Dim currentCell As DataGridViewCell = Grid.CurrentCell

        ' column index of current cell is stored in variable
        Dim dataGridViewCellIndex As Integer = currentCell.ColumnIndex

        Dim caracter As Char = e.KeyChar
        ' referencio a la celda
        Dim txt As TextBox = CType(sender, TextBox)
        ' comprobamos si es un número con isNumber, o si es el backspace, si el caracter
        ' es el separador decimal (ó no tiene ya un separador decimal)
        If dataGridViewCellIndex = Grid.Columns("ABONO").Index Then

            If (Char.IsNumber(caracter)) Or (caracter = ChrW(Keys.Back)) Or
                (caracter = "." And Not txt.Text.Contains(".")) Then
            Else
                e.Handled = True
            End If
            Return
        End If
    End Sub


    ''' <summary>
    ''' Copies the grid into Imp, resets the paging state, and prints with the document chosen by
    ''' OpcionImpresion.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btnImprimir.Click

        Dim i As Integer
        Dim Nombre As String = ""
        For i = 0 To Grid.Rows.Count - 1
            ReDim Preserve Imp(i)


            ' CLIENTE is Nothing on later rows of a client, so Nombre carries the previous name
            ' forward. Continuation rows hold an empty string and reset Nombre, which the print
            ' handlers treat as no client heading.
            If Not IsNothing(Grid.Item("CLIENTE", i).Value) Then
                Nombre = Grid.Item("CLIENTE", i).Value
            End If

            Imp(i).Nombre = Nombre
            ' Empty date and amount cells become the default DateTime and 0, and the letter report
            ' skips zero amounts.
            Imp(i).Fecha = Grid.Item("FECHA", i).Value
            Imp(i).Ref = Grid.Item("REF", i).Value
            Imp(i).Cargo = Grid.Item("CARGO", i).Value
            Imp(i).Abono1 = Grid.Item("ABONO1", i).Value
            Imp(i).Abono2 = Grid.Item("ABONO2", i).Value
            Imp(i).ABono3 = Grid.Item("ABONO3", i).Value
            Imp(i).Saldo = Grid.Item("SALDO", i).Value


            ' ABONO is read only after posting, when OpcionImpresion is 1.
            If OpcionImpresion <> 0 Then
                Imp(i).Abono = Grid.Item("ABONO", i).Value
            End If
        Next

        ' Both PrintPage handlers resume from these fields on every page, so the fields must be
        ' reset before each print run.
        Pagina = 1
        ContadorI = 0
        SuperTotal = 0

        If OpcionImpresion = 0 Then
            PrintNordavio.Print()
        Else
            prinJalviro.Print()
        End If
    End Sub


    ''' <summary>
    ''' Letter report: column titles and four vertical rules, then one line per Imp entry starting
    ''' at ContadorI. A client heading is printed whenever the name changes, and the grand total of
    ''' SALDO comes at the end.
    ''' </summary>
    Private Sub PrintNordavio_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintNordavio.PrintPage
        Dim x As Integer

        Dim MiFont As Font = New Font("Arial", 8)
        Dim TopDoc As Double = e.MarginBounds.Top
        Dim HeightDoc As Double = 0.00
        Dim w As Integer = 100  '// 9.3 pica = 1 inche
        Const Letra As Integer = 8


        Dim NVendedor As String

        Dim Renglones As Integer = 60

        If Len(strFecha) = 0 Then
            strFecha = DateTime.Now.ToString("ddd dd/MMM/yyyy")
        End If

        ImprimeTexto(cboRuta.Text, 500, 30, sAlineacion.Izquierda, e, 12)
        ImprimeTexto(strID & " Fecha de asignación: " & Me.strFecha, 100, 30, sAlineacion.Izquierda, e, 10)
        ImprimeTexto("Fecha", 100, Renglones, sAlineacion.Izquierda, e, Letra)
        ImprimeTexto("Referencia", 200, Renglones, sAlineacion.Izquierda, e, Letra)
        ImprimeTexto("Cargo", 300, Renglones, sAlineacion.Derecha, e, Letra)
        ImprimeTexto("Abono1", 400, Renglones, sAlineacion.Derecha, e, Letra)
        ImprimeTexto("Abono2", 500, Renglones, sAlineacion.Derecha, e, Letra)
        ImprimeTexto("Abono3", 600, Renglones, sAlineacion.Derecha, e, Letra)
        ImprimeTexto("Saldo", 700, Renglones, sAlineacion.Derecha, e, Letra)

        e.Graphics.DrawLine(System.Drawing.Pens.Black, 420, 100, 420, 1000)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, 520, 100, 520, 1000)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, 620, 100, 620, 1000)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, 720, 100, 720, 1000)


        ' Pages after the first start their rows 20 units lower.
        If Pagina > 1 Then
            Renglones = Renglones + 20
        End If


        ' Reset on every page, so the carried-forward client name is printed again as a heading at
        ' the top of a new page.
        NVendedor = ""

        For x = ContadorI To Grid.Rows.Count - 1
            Dim Abo1 As Boolean = False

            If Not Imp(x).Nombre = "" Then
                If Not NVendedor = Imp(x).Nombre Then
                    Renglones = Renglones + 20
                    ImprimeTexto(Imp(x).Nombre, 100, Renglones, sAlineacion.Izquierda, e, Letra)
                    Renglones = Renglones + 20
                    NVendedor = Imp(x).Nombre
                End If
            End If

            ImprimeTexto(Format(Imp(x).Fecha, "dd/MMM/yy"), 100, Renglones, sAlineacion.Izquierda, e, Letra)
            ImprimeTexto(Imp(x).Ref, 200, Renglones, sAlineacion.Izquierda, e, Letra)

            If Not Imp(x).Cargo = 0 Then
                ImprimeTexto(Format(Imp(x).Cargo, "#,##0.00"), 300, Renglones, sAlineacion.Derecha, e, Letra)
            End If
            If Not Imp(x).Abono1 = 0 Then
                ImprimeTexto(Format(Imp(x).Abono1, "#,##0.00"), 400, Renglones, sAlineacion.Derecha, e, Letra)
            End If
            If Not Imp(x).Abono2 = 0 Then
                ImprimeTexto(Format(Imp(x).Abono2, "#,##0.00"), 500, Renglones, sAlineacion.Derecha, e, Letra)
            End If
            ' A row with a third payment gets an extra 20 units of spacing through Abo1.
            If Not Imp(x).ABono3 = 0 Then
                ImprimeTexto(Format(Imp(x).ABono3, "#,##0.00"), 600, Renglones, sAlineacion.Derecha, e, Letra)
                Abo1 = True
            End If

            If Not Imp(x).Saldo = 0 Then
                ImprimeTexto(Format(Imp(x).Saldo, "#,##0.00"), 700, Renglones, sAlineacion.Derecha, e, Letra)
            End If

            ' SuperTotal keeps growing across pages because it is a field that only
            ' btnImprimir_Click resets.
            SuperTotal = SuperTotal + Imp(x).Saldo

            Renglones = Renglones + 20
            If Abo1 Then
                Renglones = Renglones + 20
            End If

            ' When the position reaches 1000 the page ends after the current row: the footer is
            ' printed, ContadorI points to the next row, and HasMorePages asks for another page.
            ' Example: on page 1 a client heading sits at y 80 and its first row at 100, so 45
            ' plain rows fit (y 100 to 980).
            If Renglones >= 1000 Then
                ImprimeTexto("Pagina " & Pagina, 640, 1100, sAlineacion.Derecha, e, 8)
                ContadorI = x + 1
                Pagina = Pagina + 1
                e.HasMorePages = True
                Exit Sub
            Else
                e.Graphics.DrawLine(System.Drawing.Pens.Black, 100, Renglones - 5, 800, Renglones - 5)
            End If

        Next x


        ImprimeTexto(Format(SuperTotal, "#,##0.00"), 700, Renglones, sAlineacion.Derecha, e, 10)
        ImprimeTexto("Pagina " & Pagina, 640, 1100, sAlineacion.Derecha, e, 8)


    End Sub

    ''' <summary>
    ''' Draws one text at (X, Y) in Arial of the given size. Derecha right-aligns it inside an
    ''' 80-unit box starting at X, so its right edge sits at X+80. Any other alignment, Centro
    ''' included, draws from the point. The Font and StringFormat are disposed on every call.
    ''' </summary>
    Private Sub ImprimeTexto(ByVal Texto As String, ByVal X As Integer, ByVal Y As Integer, _
                            ByVal Alineación As sAlineacion, ByVal e As PrintPageEventArgs, Optional ByVal Tamaño As Integer = 8)


        Dim MiFont As Font = New Font("Arial", Tamaño)
        Dim Centro As New StringFormat(StringFormatFlags.NoClip)
        If Alineación = sAlineacion.Derecha Then
            Centro.Alignment = StringAlignment.Far
            Centro.LineAlignment = StringAlignment.Far
            e.Graphics.DrawString(Texto, MiFont, Brushes.Black, _
                                      New Rectangle(X, Y, 80, MiFont.Height), Centro)
        Else
            e.Graphics.DrawString(Texto, MiFont, Brushes.Black, X, Y)
        End If

        MiFont.Dispose() : Centro.Dispose()
    End Sub


    ''' <summary>
    ''' Paging state shared by both PrintPage handlers: the next Imp index, the running total and
    ''' the page number.
    ''' </summary>
    Dim ContadorI As Integer
    Dim SuperTotal As Double = 0
    Dim Pagina As Integer = 1

    ''' <summary>
    ''' Payment list: prints only Imp entries with a nonzero Abono, grouped under client headings,
    ''' with their sum printed large after the last row.
    ''' </summary>
    Private Sub prinJalviro_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles prinJalviro.PrintPage
        Dim x As Integer

        Dim MiFont As Font = New Font("Arial", 8)
        Dim TopDoc As Double = e.MarginBounds.Top
        Dim HeightDoc As Double = 0.00
        Dim w As Integer = 100  '// 9.3 pica = 1 inche
        Const Letra As Integer = 8

        Dim Renglones As Integer = 60

        If Len(strFecha) = 0 Then
            strFecha = DateTime.Now.ToString("ddd dd/MMM/yyyy")
        End If


        Dim NVendedor As String


        ImprimeTexto(cboRuta.Text, 500, 30, sAlineacion.Izquierda, e, 12)
        ImprimeTexto("ID " & Me.strID & ", Fecha de asignación: " & strFecha, 100, 30, sAlineacion.Izquierda, e, 12)
        ImprimeTexto("Fecha", 100, Renglones, sAlineacion.Izquierda, e, Letra)
        ImprimeTexto("Referencia", 200, Renglones, sAlineacion.Izquierda, e, Letra)
        ImprimeTexto("Abono", 300, Renglones, sAlineacion.Derecha, e, Letra)

        Renglones = Renglones + 20

        NVendedor = ""

        For x = ContadorI To Grid.Rows.Count - 1

            ' Rows without a new payment, continuation rows included, are skipped and take no
            ' space on the page.
            If Imp(x).Abono = 0 Then Continue For

            If Not Imp(x).Nombre = "" Then
                If Not NVendedor = Imp(x).Nombre Then
                    Renglones = Renglones + 20
                    ImprimeTexto(Imp(x).Nombre, 100, Renglones, sAlineacion.Izquierda, e, Letra)
                    Renglones = Renglones + 20

                    NVendedor = Imp(x).Nombre
                End If
            End If

            ImprimeTexto(Format(Imp(x).Fecha, "dd/MMM/yy"), 100, Renglones, sAlineacion.Izquierda, e, Letra)
            ImprimeTexto(Imp(x).Ref, 200, Renglones, sAlineacion.Izquierda, e, Letra)
            ImprimeTexto(Format(Imp(x).Abono, "#,##0.00"), 300, Renglones, sAlineacion.Derecha, e, Letra)

            SuperTotal = SuperTotal + Imp(x).Abono

            Renglones = Renglones + 20
            ' Same page-break rule as the letter report: stop at 1000, remember the next row, and
            ' request another page.
            If Renglones >= 1000 Then
                ImprimeTexto("Pagina " & Pagina, 640, 1100, sAlineacion.Derecha, e, 8)
                ContadorI = x + 1
                Pagina = Pagina + 1
                e.HasMorePages = True
                Exit Sub
            Else

                e.Graphics.DrawLine(System.Drawing.Pens.Black, 100, Renglones - 5, 800, Renglones - 5)
            End If

        Next x

        Renglones = Renglones + 40
        ImprimeTexto(Format(SuperTotal, "#,##0.00"), 200, Renglones, sAlineacion.Izquierda, e, 20)
        ImprimeTexto("Pagina " & Pagina, 640, 1100, sAlineacion.Derecha, e, 8)


    End Sub

    Private Sub Grid_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    ''' <summary>
    ''' One printed grid row, as copied by btnImprimir_Click.
    ''' </summary>
    Private Structure Renglon
        Dim Nombre As String
        Dim Fecha As DateTime
        Dim Ref As String
        Dim Cargo As Double
        Dim Saldo As Double
        Dim Abono1 As Double
        Dim Abono2 As Double
        Dim ABono3 As Double
        Dim SaldoFinal As Double
        Dim Abono As Double
    End Structure

    ''' <summary>
    ''' Alignment value passed to ImprimeTexto.
    ''' </summary>
    Private Enum sAlineacion
        Izquierda = 1
        Centro = 2
        Derecha = 3
    End Enum

End Class
