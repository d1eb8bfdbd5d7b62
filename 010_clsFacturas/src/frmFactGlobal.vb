' Builds one counter invoice for the client MOSTR out of many point-of-sale tickets, shows one
' ticket per grid row, saves the invoice and hands it to CFDI stamping. When Ver is set, Load
' calls Cargar to show the tickets already billed under Factura; otherwise CargaComportamiento
' reads the document setup and btnDia_Click loads tickets by date range and status. Both loaders
' total each ticket with DTK and DameBaseIEPS2 over the class-level cnx, which they open before
' and close after those calls, link returns through Devolucion and fill the footer totals.
' btnAceptar_Click writes the invoice and marks its tickets in one transaction on a separate
' connection, and btnCFDI_Click turns the grid rows into line items for a late-bound
' clsCFDI.clsTimbrado object. ColumnasGrid must run before any row is added, since every other
' method looks cells up by column name, and the Excel export picks columns by position.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports clsFacturas.modFacturas
Imports System.Math

Public Class frmFactGlobal

    ''' <summary>
    ''' Set by the caller before the form loads: Load reads Ver to choose view or create mode, and
    ''' Cargar reads Factura, Fecha, Serie and Folio to find and label an invoice that already
    ''' exists.
    ''' </summary>
    Public Ver As Boolean
    Public Factura As String
    Public Fecha As Date
    Public Serie As String
    Public Folio As String

    ''' <summary>
    ''' Per-rate amounts; in the loaders an instance named ua is zeroed for every row, so the BONIFT
    ''' columns it fills are always 0 there.
    ''' </summary>
    Private Structure T016
        Dim Tasa0 As Double
        Dim Tasa16 As Double
        Dim IVA As Double
    End Structure
    ''' <summary>
    ''' One ticket's totals split by VAT group: the T0 fields hold the 0% VAT groups and the T16
    ''' fields hold the 16% ones, whatever their IEPS rate.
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
    ''' After-discount bases per tax combination from DameBaseIEPS2; BaseT16 also includes the 6%
    ''' IEPS base, and BaseT0 also includes the 8% IEPS base.
    ''' </summary>
    Private Structure sBaseIEPS
        Dim BaseT8 As Double
        Dim BaseT6 As Double
        Dim BaseT0 As Double
        Dim BaseT16 As Double
        Dim IEPS6 As Double
        Dim IEPS8 As Double
    End Structure

    ''' <summary>
    ''' Shared connection for Cargar, btnDia_Click, DTK and DameBaseIEPS2; DTK and DameBaseIEPS2
    ''' never open it, so they work only while a caller has it open.
    ''' </summary>
    Dim cls As New clsConexiones.clsConexiones
    Dim cnx As New SqlClient.SqlConnection

    ''' <summary>
    ''' Reads the document definition for the key given in Conf.ini, puts its name in the title and
    ''' its series in txtSerie, then shows the next folio held by SERIES for that series.
    ''' </summary>
    Private Sub CargaComportamiento(ByVal Concepto As String)
        ' An empty key leaves the form untouched, and btnAceptar stays enabled.
        If Concepto = "" Then Exit Sub
        ' These locals hide the class-level cls and cnx, so this method opens and closes its own
        ' connection.
        Dim cls As New clsConexiones.clsConexiones
        Dim cnx As New SqlClient.SqlConnection
        If Not cls.Conexion(cnx) Then Exit Sub
        ' Quotes in the key are doubled so the value stays inside the SQL string literal.
        Dim Sql As String = "SELECT  CONCEPTO, FOLIO, SERIE, CAPTURA_DESC_CAB, CAPTURA_DESC_PART, AFECTA_CXC, COSTO_PROMEDIO, ULTIMO_COSTO, CONCEPTOCXCP,  CAPTURA_VENDEDOR, PRECIO_CABEZA,MODIFICAR_PRECIOS, LISTA_PRECIOS, CANCELABLE  FROM DEF_DOCTOS WHERE CLAVE='" & Replace(Concepto, "'", "''") & "'"
        Dim dt As DataTable = cls.LeerSQL(Sql, cnx)
        ' With no definition the invoice cannot be numbered, so the Accept button is turned off
        ' and the rest of the setup is skipped.
        If dt.Rows.Count = 0 Then
            cnx.Close()
            Mensaje.Mensaje("No se ha especificado el documento por Default para esta familia.", , True, , True)
            btnAceptar.Enabled = False
            Exit Sub
        End If
        txtUsuario.Texto = GlobalUsuario
        Dim dr As DataRow = dt.Rows(0)

        Me.Text = "[" & Concepto & "] " & dr("CONCEPTO")

        'Folio
        txtSerie.Texto = dr("SERIE")

        ' The series query runs on the same connection before it is closed on the next line, so
        ' the check on its rows comes after the close.
        dt = cls.LeerSQL("SELECT ACTUAL FROM SERIES WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "'", cnx)
        cnx.Close()
        If dt.Rows.Count = 0 Then
            Mensaje.Mensaje("No se ha especificado la serie para el documento.", , True, , True)
            btnAceptar.Enabled = False
            Exit Sub
        End If
        ' The folio shown here is a proposal only: btnAceptar_Click asks for the real number
        ' inside its transaction and tells the user when the two differ.
        txtFolio.Texto = dt(0)(0)
    End Sub
    ''' <summary>
    ''' Rebuilds every grid column from scratch, so it runs before any row is loaded and clears
    ''' earlier columns on each call.
    ''' </summary>
    Private Sub ColumnasGrid()
        With Grid
            ' The order of the Add calls below fixes each column's index: CAJA is 0, TOTAL is 16,
            ' and btnExpExcel exports indexes 0, 1, 2, 13, 14, 15 and 16 by number, so adding or
            ' moving a column before TOTAL changes the export.
            .Columns.Clear()
            .Columns.Add("CAJA", "CAJA")
            .Columns.Add("FOLIO", "FOLIO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")
            ' Numeric columns are typed Double so that the cell values can be summed and
            ' subtracted directly in the loaders, Totales and btnCFDI_Click.
            Dim T0 As New System.Windows.Forms.DataGridViewTextBoxColumn
            T0.DefaultCellStyle.NullValue = "0.00"
            T0.HeaderText = "T0"
            T0.Name = "T0"
            T0.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(T0)

            Dim T16 As New System.Windows.Forms.DataGridViewTextBoxColumn
            T16.DefaultCellStyle.NullValue = "0"
            T16.HeaderText = "T16"
            T16.Name = "T16"
            T16.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(T16)

            Dim Desct0 As New System.Windows.Forms.DataGridViewTextBoxColumn
            Desct0.DefaultCellStyle.NullValue = "0.00"
            Desct0.HeaderText = "DESCTOT0"
            Desct0.Name = "DESCTOT0"
            Desct0.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(Desct0)

            Dim Desct16 As New System.Windows.Forms.DataGridViewTextBoxColumn
            Desct16.DefaultCellStyle.NullValue = "0"
            Desct16.HeaderText = "DESCTOT16"
            Desct16.Name = "DESCTOT16"
            Desct16.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(Desct16)

            Dim BonificT0 As New System.Windows.Forms.DataGridViewTextBoxColumn
            BonificT0.DefaultCellStyle.NullValue = "0.00"
            BonificT0.HeaderText = "BONIFT0"
            BonificT0.Name = "BONIFT0"
            BonificT0.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(BonificT0)

            Dim BonificT16 As New System.Windows.Forms.DataGridViewTextBoxColumn
            BonificT16.DefaultCellStyle.NullValue = "0.00"
            BonificT16.HeaderText = "BONIFT16"
            BonificT16.Name = "BONIFT16"
            BonificT16.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(BonificT16)

            Dim IVAPorc = New System.Windows.Forms.DataGridViewTextBoxColumn
            IVAPorc.DefaultCellStyle.NullValue = "0"
            IVAPorc.HeaderText = "%IVA"
            IVAPorc.Name = "%IVA"
            IVAPorc.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(IVAPorc)

            Dim IEPSPorc = New System.Windows.Forms.DataGridViewTextBoxColumn
            IEPSPorc.DefaultCellStyle.NullValue = "0"
            IEPSPorc.HeaderText = "%IEPS"
            IEPSPorc.Name = "%IEPS"
            IEPSPorc.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(IEPSPorc)

            Dim SubtotalPostDesc = New System.Windows.Forms.DataGridViewTextBoxColumn
            SubtotalPostDesc.DefaultCellStyle.Format = "N2"
            SubtotalPostDesc.DefaultCellStyle.NullValue = "0.00"
            SubtotalPostDesc.HeaderText = "SUBTOTAL"
            SubtotalPostDesc.Name = "SUBTOTAL"
            SubtotalPostDesc.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(SubtotalPostDesc)

            Dim Descuento = New System.Windows.Forms.DataGridViewTextBoxColumn
            Descuento.DefaultCellStyle.Format = "N2"
            Descuento.DefaultCellStyle.NullValue = "0.00"
            Descuento.HeaderText = "DESCUENTO"
            Descuento.Name = "DESCUENTO"
            Descuento.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(Descuento)

            Dim SubDescto = New System.Windows.Forms.DataGridViewTextBoxColumn
            SubDescto.DefaultCellStyle.Format = "N2"
            SubDescto.DefaultCellStyle.NullValue = "0.00"
            SubDescto.HeaderText = "SUB_DESC"
            SubDescto.Name = "SUB_DESC"
            SubDescto.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(SubDescto)

            Dim IEPS = New System.Windows.Forms.DataGridViewTextBoxColumn
            IEPS.DefaultCellStyle.Format = "N2"
            IEPS.DefaultCellStyle.NullValue = "0.00"
            IEPS.HeaderText = "IEPS"
            IEPS.Name = "IEPS"
            IEPS.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(IEPS)

            Dim IVA = New System.Windows.Forms.DataGridViewTextBoxColumn
            IVA.DefaultCellStyle.Format = "N2"
            IVA.DefaultCellStyle.NullValue = "0.00"
            IVA.HeaderText = "IVA"
            IVA.Name = "IVA"
            IVA.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(IVA)

            Dim Total = New System.Windows.Forms.DataGridViewTextBoxColumn
            Total.DefaultCellStyle.Format = "N2"
            Total.DefaultCellStyle.NullValue = "0.00"
            Total.HeaderText = "TOTAL"
            Total.Name = "TOTAL"
            Total.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(Total)

            ' ID holds the ticket's CABEZAS ID, and IDDEV first holds the return ticket's ID and
            ' is then replaced by that ticket's row index in the pairing loop.
            .Columns.Add("ID", "ID")
            .Columns.Add("IDDEV", "IDDEV")
            .Columns("T0").DefaultCellStyle.Format = "#,##0.00"
            .Columns("T0").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("T16").DefaultCellStyle.Format = "#,##0.00"
            .Columns("T16").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("DESCTOT0").DefaultCellStyle.Format = "#,##0.00"
            .Columns("DESCTOT0").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("DESCTOT16").DefaultCellStyle.Format = "#,##0.00"
            .Columns("DESCTOT16").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("SUBTOTAL").DefaultCellStyle.Format = "#,##0.00"
            .Columns("SUBTOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("DESCUENTO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("DESCUENTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("SUB_DESC").DefaultCellStyle.Format = "#,##0.00"
            .Columns("SUB_DESC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("IEPS").DefaultCellStyle.Format = "#,##0.00"
            .Columns("IEPS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("IVA").DefaultCellStyle.Format = "#,##0.00"
            .Columns("IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
            .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Hidden columns still carry data: btnCFDI_Click and btnAceptar_Click read the
            ' discounts, bonuses and tax rates from them.
            .Columns("BONIFT0").Visible = False
            .Columns("BONIFT16").Visible = False
            .Columns("DESCTOT0").Visible = False
            .Columns("DESCTOT16").Visible = False
            .Columns("DESCTOT0").Visible = False
            .Columns("DESCTOT16").Visible = False
            .Columns("%IVA").Visible = False
            .Columns("%IEPS").Visible = False
            .Columns("DESCUENTO").Visible = False
            .Columns("SUB_DESC").Visible = False

            ' The IEPS base and amount columns are added after the visible ones and stay visible;
            ' btnCFDI_Click copies them into each line item.
            Dim BASE8 As New System.Windows.Forms.DataGridViewTextBoxColumn
            BASE8.DefaultCellStyle.NullValue = "0"
            BASE8.HeaderText = "BASE8"
            BASE8.Name = "BASE8"
            BASE8.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(BASE8)

            Dim BASE6 As New System.Windows.Forms.DataGridViewTextBoxColumn
            BASE6.DefaultCellStyle.NullValue = "0"
            BASE6.HeaderText = "BASE6"
            BASE6.Name = "BASE6"
            BASE6.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(BASE6)

            Dim IEPS8 As New System.Windows.Forms.DataGridViewTextBoxColumn
            IEPS8.DefaultCellStyle.NullValue = "0"
            IEPS8.HeaderText = "IEPS8"
            IEPS8.Name = "IEPS8"
            IEPS8.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(IEPS8)

            Dim IEPS6 As New System.Windows.Forms.DataGridViewTextBoxColumn
            IEPS6.DefaultCellStyle.NullValue = "0"
            IEPS6.HeaderText = "IEPS6"
            IEPS6.Name = "IEPS6"
            IEPS6.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(IEPS6)

            ' Programmatic sort mode stops header clicks from reordering rows, which keeps the row
            ' indexes stored in IDDEV pointing at the right rows.
            Dim dgvc As DataGridViewColumn
            For Each dgvc In .Columns
                dgvc.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With

    End Sub

    ''' <summary>
    ''' Enter is turned into Tab so the user moves between fields with Enter, and the key is marked
    ''' handled so it is not processed again.
    ''' </summary>
    Private Sub frmFactGlobal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Sets defaults from the shared globals and Conf.ini, then either shows an existing invoice
    ''' read-only or prepares an empty grid for a new one.
    ''' </summary>
    Private Sub frmFactGlobal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFechaFactIni.Fecha = DameFecha()
        txtFechaFactFin.Fecha = DameFecha()

        ' The checkboxes start from GloActivos and GloPagados; btnDia_Click reads these globals
        ' again when only one box is checked.
        chkActivas.Checked = GloActivos
        chkPagadas.Checked = GloPagados
        ' The document key comes from Conf.ini, section DATOS, key FACTURAMOSTRADOR, and falls
        ' back to "FACT" when the key is missing.
        Dim FACTURAMOSTRADOR As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FACTURAMOSTRADOR", "FACT")

        Grid.RowsDefaultCellStyle.BackColor = Color.White
        Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray

        ' View mode loads the invoice's tickets and locks the dates, the load-by-day button and
        ' the notes; only the CFDI button stays active.
        If Ver Then
            txtFechaFactIni.Enabled = False
            txtFechaFactFin.Enabled = False
            Cursor = Cursors.WaitCursor
            Cargar()
            btnAceptar.Enabled = False
            btnCFDI.Enabled = True
            btnDia.Enabled = False
            txtObservaciones.Enabled = False
            Cursor = Cursors.Default
        Else
            ' Create mode leaves the grid empty until the user clicks btnDia.
            Call CargaComportamiento(FACTURAMOSTRADOR)
            ColumnasGrid()
        End If

    End Sub
    ''' <summary>
    ''' Fills the grid with the tickets already billed under Factura, using the same per-row
    ''' arithmetic as btnDia_Click, except that T0 and T16 keep DTK's subtotals and IEPS6/IEPS8 come
    ''' from the summed IEPS column.
    ''' </summary>
    Private Sub Cargar()
        'Cargar Cabezas de la factura
        txtUsuario.Texto = GlobalUsuario
        ' Columns are rebuilt here because Load skips ColumnasGrid in view mode.
        ColumnasGrid()
        Dim Ticket As TicK
        Dim BaseIEPS As sBaseIEPS
        Dim ua As T016
        Dim SQL As String
        Dim i As Integer = 0
        Dim Fila As DataRow
        Dim dt As DataTable
        Dim TotalT0, TotalT16, TotalDescT0, TotalDescT16, TotalIEPS, TotalIVA As Double
        ' Opens the shared connection that DTK, DameBaseIEPS2 and Devolucion use inside the loop;
        ' if it cannot be opened the form stays empty.
        If Not cls.Conexion(cnx) Then Exit Sub

        Cursor = Cursors.WaitCursor
        'Selecciona las cabezas de la factura
        Dim Statuses As String = "dbo.CABEZAS.STATUS ='F'"
        ' The dates, series and folio come from the public fields set by the caller, not from the
        ' database.
        txtFechaFactIni.Fecha = Fecha
        txtFechaFactIni.Enabled = False
        txtFechaFactFin.Fecha = Fecha
        txtFechaFactFin.Enabled = False
        txtSerie.Texto = Serie
        txtFolio.Texto = Folio

        Dim dt2 As New DataTable
        ' Only tickets already marked 'F' with this FACTURA value are read, which matches what
        ' btnAceptar_Click writes when it saves; ordering by ID puts each return ticket after its
        ' original sale.
        SQL = "SELECT CABEZAS.CAJA, CABEZAS.FOLIO, CABEZAS.ID, CABEZAS.TOTAL AS TOTALPAGO, CABEZAS.CAJA, CABEZAS.FECHA FROM CABEZAS WHERE   CABEZAS.FACTURA='" & Replace(Factura, "'", "''") & "'  AND " & Statuses & " ORDER BY dbo.CABEZAS.ID"
        dt2 = cls.LeerSQL(SQL, cnx)


        ' All rows are created first and then filled by index in conta, which counts up in step
        ' with the data rows.
        Grid.Rows.Add(dt2.Rows.Count)
        Dim HabFolio As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CFDIMOSTR", "FOLIO")

        'Cargar cada cabeza
        Dim conta As Integer = 0
        ' Each ticket is totalled twice, once by VAT group (DTK) and once by IEPS base
        ' (DameBaseIEPS2), and both results go into one grid row.
        For Each Fila In dt2.Rows
            Ticket = DTK((Fila("ID")))
            BaseIEPS = DameBaseIEPS2(Fila("ID"))

            Grid.Item("ID", conta).Value = Fila("ID")
            Grid.Item("CAJA", conta).Value = Fila("CAJA")
            Grid.Item("FOLIO", conta).Value = Fila("FOLIO")
            Grid.Item("DESCRIPCION", conta).Value = "VENTAS"
            Grid.Item("T0", conta).Value = Ticket.SubTotalT0
            Grid.Item("T16", conta).Value = Ticket.SubTotalT16
            Grid.Item("BASE6", conta).Value = BaseIEPS.BaseT6
            Grid.Item("BASE8", conta).Value = BaseIEPS.BaseT8
            Grid.Item("IEPS6", conta).Value = BaseIEPS.IEPS6
            Grid.Item("IEPS8", conta).Value = BaseIEPS.IEPS8
            ' The bonus amounts are reset for each ticket and never filled, so DESCUENTO is the
            ' ticket discount alone.
            ua.IVA = 0
            ua.Tasa0 = 0
            ua.Tasa16 = 0
            Grid.Item("DESCTOT0", conta).Value = Ticket.DesctoT0
            Grid.Item("DESCTOT16", conta).Value = Ticket.DesctoT16
            Grid.Item("BONIFT0", conta).Value = ua.Tasa0
            Grid.Item("BONIFT16", conta).Value = ua.Tasa16
            ' Example: T0 subtotal 50, T16 subtotal 100, T16 discount 10 and IVA 14.40 give
            ' SUBTOTAL 150, DESCUENTO 10, SUB_DESC 140 and TOTAL 140 + 0 + 14.40 = 154.40.
            Grid.Item("SUBTOTAL", conta).Value = Ticket.SubTotalT0 + Ticket.SubTotalT16
            Grid.Item("DESCUENTO", conta).Value = Ticket.DesctoT0 + Ticket.DesctoT16 + ua.Tasa0 + ua.Tasa16
            Grid.Item("SUB_DESC", conta).Value = Grid.Item("SUBTOTAL", conta).Value - Grid.Item("DESCUENTO", conta).Value
            Grid.Item("IEPS", conta).Value = Ticket.IEPS
            Grid.Item("IVA", conta).Value = Ticket.IVA
            Grid.Item("TOTAL", conta).Value = Grid.Item("SUB_DESC", conta).Value + Grid.Item("IEPS", conta).Value + Grid.Item("IVA", conta).Value
            ' A ticket with a recorded return gets the return ticket's ID in IDDEV and red text;
            ' Devolucion returns 0 when there is none.
            Dim Dev As Long = Devolucion(Grid.Item("ID", conta).Value, cls, cnx)
            If Dev > 0 Then
                Grid.Item("IDDEV", conta).Value = Dev
                Grid.Rows(conta).DefaultCellStyle.ForeColor = Color.Red
            End If
            conta += 1
        Next

        ' Replaces each IDDEV ticket ID with the row index of that return ticket. Example: row 2
        ' has IDDEV 512 and row 7 has ID 512, so row 2's IDDEV becomes 7 and row 7 gets a red
        ' background.
        For i = 0 To Grid.Rows.Count - 1
            If Grid.Item("IDDEV", i).Value > 0 Then
                Dim Hallado As Boolean = False
                ' Only later rows are searched, since rows are ordered by ID and the return ticket
                ' is looked for after its sale.
                For ii = i + 1 To Grid.Rows.Count - 1
                    If Grid.Item("ID", ii).Value = Grid.Item("IDDEV", i).Value Then
                        Grid.Rows(ii).DefaultCellStyle.BackColor = Color.Red
                        Grid.Item("IDDEV", i).Value = ii
                        Hallado = True
                        Exit For
                    End If
                Next
                ' When the return ticket is not in the grid, IDDEV is cleared so that
                ' btnCFDI_Click does not merge anything into this row.
                If Not Hallado Then Grid.Item("IDDEV", i).Value = Nothing
            End If
        Next
        dt = New DataTable
        ' A CFDI flag of True on the saved invoice changes the button text to "Ver CFDI", which
        ' btnCFDI_Click reads to open the stamped document instead of stamping again.
        dt = cls.LeerSQL("SELECT CFDI FROM FACTURAS_CAB WHERE FOLIO='" & Replace(Folio, "'", "''") & "'", cnx)
        If dt(0)(0) = True Then btnCFDI.Text = "Ver CFDI"

        ' The shared connection stays open until here because the totalling and return lookups
        ' above all use it.
        cnx.Close()

        'Totales
        Dim Desc16 As Double = 0
        Dim Desc0 As Double = 0
        ' Footer totals are the sums of the grid cells, so they match what the rows show after
        ' rounding.
        For i = 0 To Grid.Rows.Count - 1
            TotalT0 += Grid.Item("T0", i).Value
            TotalT16 += Grid.Item("T16", i).Value
            TotalDescT0 += Grid.Item("DESCTOT0", i).Value
            TotalDescT16 += Grid.Item("DESCTOT16", i).Value
            Desc0 += Grid.Item("BONIFT0", i).Value
            Desc16 += Grid.Item("BONIFT16", i).Value
            TotalIEPS += Grid.Item("IEPS", i).Value
            TotalIVA += Grid.Item("IVA", i).Value
        Next

        txtSubTotalT0.Valor = TotalT0
        txtSubTotalT16.Valor = TotalT16
        txtDesctoT0.Valor = TotalDescT0
        txtDesctoT16.Valor = TotalDescT16
        txtBonifT0.Valor = Desc0
        txtBonift16.Valor = Desc16
        txtIEPS.Valor = TotalIEPS
        txtIVA.Valor = TotalIVA
        ' Grand total = both subtotals minus discounts and bonuses plus IEPS and IVA; with the
        ' example row above it is 150 - 10 + 0 + 14.40 = 154.40.
        txtTotal.Valor = TotalT0 + TotalT16 - TotalDescT0 - TotalDescT16 - Desc0 - Desc16 + TotalIEPS + TotalIVA
        Cursor = Cursors.Default
        lblCuantos.Text = Grid.Rows.Count
        btnAceptar.Enabled = True
    End Sub

    Private Sub Timbrado()

    End Sub
    ''' <summary>
    ''' Sums one ticket's after-discount amounts and IEPS grouped by VAT and IEPS rate. Example: a
    ''' group at 16% VAT and 6% IEPS with 100 and IEPS 6, plus a group at 16% VAT and no IEPS with
    ''' 50, give BaseT6 100, BaseT16 150 and IEPS6 6.
    ''' </summary>
    Private Function DameBaseIEPS2(ByVal ID As Long) As sBaseIEPS
        Dim BaseIEPS As sBaseIEPS
        If ID = 206325 Then Beep()


        Dim T As DataRow
        BaseIEPS.BaseT0 = 0
        BaseIEPS.BaseT16 = 0
        BaseIEPS.BaseT6 = 0
        BaseIEPS.BaseT8 = 0
        Dim DTR As New DataTable
        ' The GROUP BY returns at most one row per rate pair, which is why BaseT6 and BaseT8 can
        ' be assigned instead of added.
        Dim SQL As String = "SELECT SUM(SUBTOTAL_DESP_DESC) AS SUBTOTAL, dbo.PARTIDAS.IEPS_PORC, dbo.PARTIDAS.IVA_PORC, SUM(IEPS) AS IEPS  FROM PARTIDAS WHERE  IDVENTA =" & ID & " GROUP BY IVA_PORC, IEPS_PORC"
        DTR = cls.LeerSQL(SQL, cnx)
        ' Only four rate pairs are recognised; a row with any other VAT or IEPS rate adds to no
        ' field.
        For Each T In DTR.Rows
            If T("IEPS_PORC") = 6 And T("IVA_PORC") = 16 Then
                BaseIEPS.BaseT6 = T("SUBTOTAL")
                BaseIEPS.BaseT16 = BaseIEPS.BaseT16 + T("SUBTOTAL")
                BaseIEPS.IEPS6 = BaseIEPS.IEPS6 + T("IEPS")
            Else
                If T("IEPS_PORC") = 8 And T("IVA_PORC") = 0 Then
                    BaseIEPS.BaseT8 = T("SUBTOTAL")
                    BaseIEPS.BaseT0 = BaseIEPS.BaseT0 + T("SUBTOTAL")
                    BaseIEPS.IEPS8 = BaseIEPS.IEPS8 + T("IEPS")
                Else
                    If T("IEPS_PORC") = 0 And T("IVA_PORC") = 16 Then
                        BaseIEPS.BaseT16 = BaseIEPS.BaseT16 + T("SUBTOTAL")
                    Else
                        If T("IEPS_PORC") = 0 And T("IVA_PORC") = 0 Then
                            BaseIEPS.BaseT0 = BaseIEPS.BaseT0 + T("SUBTOTAL")
                        End If
                    End If
                End If
            End If

        Next
        ' Rounding to 2 decimals happens once, after all groups are added, not per group.
        BaseIEPS.BaseT0 = Math.Round(BaseIEPS.BaseT0, 2)
        BaseIEPS.BaseT16 = Math.Round(BaseIEPS.BaseT16, 2)
        BaseIEPS.BaseT8 = Math.Round(BaseIEPS.BaseT8, 2)
        BaseIEPS.BaseT6 = Math.Round(BaseIEPS.BaseT6, 2)
        BaseIEPS.IEPS6 = Math.Round(BaseIEPS.IEPS6, 2)
        BaseIEPS.IEPS8 = Math.Round(BaseIEPS.IEPS8, 2)
        Return BaseIEPS

    End Function
    ''' <summary>
    ''' Totals one ticket by rate group and works out its IVA and IEPS from the rates instead of
    ''' reading the stored tax columns; a ticket with no line items returns all zeros.
    ''' </summary>
    Private Function DTK(ByVal ID As Long) As TicK
        'TOTALIZA UN TICK'
        Dim Ticket As TicK
        Dim dt As New DataTable
        Dim SQL As String
        ' SUBTOTAL here is the before-discount sum, and DESCUENTO is summed separately so the tax
        ' base below is SUBTOTAL minus DESCUENTO.
        SQL = "SELECT        TOP (100) PERCENT dbo.CABEZAS.ID, dbo.PARTIDAS.IVA_PORC, dbo.PARTIDAS.IEPS_PORC, SUM(dbo.PARTIDAS.SUBTOTAL_ANTES_DESC) AS SUBTOTAL, SUM(dbo.PARTIDAS.DESCUENTO) AS DESCUENTO, SUM(dbo.PARTIDAS.SUBTOTAL_DESP_DESC) AS SUB_DESCTO, SUM(dbo.PARTIDAS.IEPS) AS IEPS, SUM(dbo.PARTIDAS.IVA) AS IVA, SUM(dbo.PARTIDAS.TOTAL) AS TOTAL  FROM  dbo.CABEZAS INNER JOIN dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA  WHERE dbo.CABEZAS.ID = " & ID & " GROUP BY dbo.PARTIDAS.IVA_PORC, dbo.PARTIDAS.IEPS_PORC, dbo.CABEZAS.ID ORDER BY dbo.CABEZAS.ID"
        dt = cls.LeerSQL(SQL, cnx)
        For Each fila As DataRow In dt.Rows
            ' The rate values are compared exactly, so a group stored at another rate matches none
            ' of the four branches and adds nothing.
            If fila("IVA_PORC") = 0 And fila("IEPS_PORC") = 0 Then
                Ticket.SubTotalT0 += fila("SUBTOTAL")
                Ticket.DesctoT0 += fila("DESCUENTO")
            Else
                If fila("IVA_PORC") = 16 And fila("IEPS_PORC") = 0 Then
                    Ticket.SubTotalT16 += fila("SUBTOTAL")
                    Ticket.DesctoT16 += fila("DESCUENTO")
                    ' Example: subtotal 100 with discount 10 gives IVA (100 - 10) * 0.16 = 14.40.
                    Ticket.IVA += (fila("SUBTOTAL") - fila("DESCUENTO")) * 0.16
                Else
                    ' 8% IEPS goods carry no VAT here, so their IEPS is added but IVA is not:
                    ' subtotal 100 with no discount gives IEPS 8.00.
                    If fila("IVA_PORC") = 0 And fila("IEPS_PORC") = 8 Then
                        Ticket.SubTotalT0 += fila("SUBTOTAL")
                        Ticket.DesctoT0 += fila("DESCUENTO")
                        Ticket.IEPS += (fila("SUBTOTAL") - fila("DESCUENTO")) * 0.08
                    Else
                        If fila("IVA_PORC") = 16 And fila("IEPS_PORC") = 6 Then
                            Ticket.SubTotalT16 += fila("SUBTOTAL")
                            Ticket.DesctoT16 += fila("DESCUENTO")
                            Ticket.IEPS += (fila("SUBTOTAL") - fila("DESCUENTO")) * 0.06
                            ' IVA for this group is taken on the amount after discount plus
                            ' this group's own IEPS. A subtotal of 100 and no discount
                            ' gives IEPS 6.00 and IVA (100 + 6) * 0.16 = 16.96.
                            Ticket.IVA += ((fila("SUBTOTAL") - fila("DESCUENTO") + (fila("SUBTOTAL") - fila("DESCUENTO")) * 0.06) * 0.16)
                        End If
                    End If
                End If
            End If
        Next
        ' Every field is rounded to 2 decimals after all groups are added, so the grid and the
        ' saved invoice use these rounded values.
        Ticket.SubTotalT0 = Math.Round(Ticket.SubTotalT0, 2)
        Ticket.SubTotalT16 = Math.Round(Ticket.SubTotalT16, 2)
        Ticket.DesctoT0 = Math.Round(Ticket.DesctoT0, 2)
        Ticket.DesctoT16 = Math.Round(Ticket.DesctoT16, 2)
        Ticket.IVA = Math.Round(Ticket.IVA, 2)
        Ticket.IEPS = Math.Round(Ticket.IEPS, 2)
        Return Ticket
    End Function
    Private Function Bonificaciones(ByVal Fecha As Date, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlClient.SqlConnection) As T016
        'BONIFICACIONES'
        Dim BONIF As T016
        Dim IMPORTE As Double
        BONIF.Tasa0 = 0
        BONIF.Tasa16 = 0
        Dim DBONIFIC As New DataTable
        Dim FILAB As DataRow
        Dim IDVENTA As Long
        Dim TPartidas As String = "PARTIDAS"
        Dim Porc0 As Double
        Dim Porc16 As Double
        Dim SQL As String
        Dim FechaSql As String

        FechaSql = Format(Fecha, "yyyyMMdd")

        Dim CONCEPTOS As String
        CONCEPTOS = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BONIFICACIONES", "")
        SQL = "SELECT     IMPORTE, FECHA, CONCEPTO, IDVENTA  FROM dbo.INGRESOS_EGRESOS " _
        & " GROUP BY IMPORTE, FECHA, CONCEPTO, IDVENTA " & _
         "  HAVING CONCEPTO IN ('" & CONCEPTOS & "') AND FECHA = '" & FechaSql & "'"
        DBONIFIC = cls.LeerSQL(SQL, cnx)
        Dim FASKPOR As String
        Dim DPORCVENTA As New DataTable
        For Each FILAB In DBONIFIC.Rows
            Porc0 = 0
            Porc16 = 0
            IDVENTA = FILAB("IDVENTA")
            IMPORTE = FILAB("IMPORTE")
            FASKPOR = "SELECT     IVA_PORC, SUM(SUBTOTAL_DESP_DESC) AS SUBTOTAL, SUM(IVA) AS IVA, SUM(TOTAL) AS TOTAL  FROM " & TPartidas & " WHERE IDVENTA = " & IDVENTA & " GROUP BY IVA_PORC"
            DPORCVENTA = cls.LeerSQL(FASKPOR, cnx)
            For Each fila As DataRow In DPORCVENTA.Rows
                If fila("IVA_PORC") = 0 Then
                    Porc0 = (fila("TOTAL"))
                ElseIf fila("IVA_PORC") = 16 Then
                    Porc16 = (fila("TOTAL"))
                End If
            Next
            Dim SUMAGLOBAL As Double = Porc0 + Porc16
            ' A ticket with no rows at rate 0 or 16 has no share to split, so its bonus is skipped.
            If SUMAGLOBAL = 0 Then Continue For
            Dim Porc0_1 As Double = Porc0 * 100 / SUMAGLOBAL
            Dim Porc16_1 As Double = Porc16 * 100 / SUMAGLOBAL
            BONIF.Tasa0 += ((IMPORTE * Porc0_1) / 100)
            BONIF.Tasa16 += ((IMPORTE * Porc16_1) / 100)
        Next
        BONIF.Tasa0 = Math.Round(BONIF.Tasa0, 6)
        BONIF.Tasa16 = Math.Round(BONIF.Tasa16, 6)
        Return BONIF
    End Function

    Private Function TotalTicket(ByVal IDTicket As Long, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlClient.SqlConnection) As Double
        Dim Total As DataTable
        Dim TPagos As String = "CABEZAS_PAGOS"
        Total = cls.LeerSQL("Select Total from " & TPagos & " WHERE ID= " & IDTicket, cnx)
        TotalTicket = Total(0)(0)
    End Function

    ''' <summary>
    ''' Loads every ticket in the chosen date range and status into the grid, totals each one as
    ''' Cargar does, links returns and fills the footer.
    ''' </summary>
    Private Sub btnDia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDia.Click
        Dim DTickFila As DataRow
        Dim FechaInit As DateTime = txtFechaFactIni.Fecha
        Dim Dia As Integer = 0
        Dim Statuses As String

        ' Earlier rows are dropped first, so each click replaces the grid instead of adding to it.
        Grid.Rows.Clear()
        'FACTURAS
        Dim Ticket As TicK
        Dim BaseIEPS As sBaseIEPS
        Dim ua As T016
        Dim SQL As String

        Dim i As Integer
        Dim TotalT0, TotalT16, TotalDescT0, TotalDescT16, TotalIEPS, TotalIVA As Double

        If Not cls.Conexion(cnx) Then Exit Sub
        Me.Cursor = Cursors.WaitCursor

        ' With both boxes checked, statuses A and P are read; otherwise the choice follows the
        ' GloActivos and GloPagados globals rather than the boxes, and with neither set the filter
        ' "1=0" matches no ticket and the no-sales message is shown.
        If chkActivas.Checked = True And chkPagadas.Checked = True Then
            Statuses = "dbo.CABEZAS.STATUS  IN('A','P')"
        ElseIf GloActivos Then
            Statuses = "dbo.CABEZAS.STATUS ='A'"
        ElseIf GloPagados Then
            Statuses = "dbo.CABEZAS.STATUS ='P'"
        Else
            Statuses = "1=0"
        End If
        Dim Fecha1 As String = Format(txtFechaFactIni.Fecha, "yyyyMMdd")
        Dim Fecha2 As String = Format(txtFechaFactFin.Fecha, "yyyyMMdd")

        Dim dt2 As New DataTable
        ' Dates are sent as yyyyMMdd text and BETWEEN includes both the start and the end date.
        SQL = "SELECT CABEZAS.CAJA, CABEZAS.FOLIO, CABEZAS.ID, CABEZAS.TOTAL AS TOTALPAGO, CABEZAS.CAJA, CABEZAS.FECHA FROM CABEZAS WHERE   CABEZAS.FECHA BETWEEN '" & Fecha1 & "' AND '" & Fecha2 & "'  AND " & Statuses
        ' Leaving chkDevs unchecked drops tickets whose total is 0 or less.
        If chkDevs.Checked = False Then SQL &= " AND CABEZAS.TOTAL>0 "
        SQL &= " ORDER BY dbo.CABEZAS.ID"
        dt2 = cls.LeerSQL(SQL, cnx)
        ' With no tickets the connection is closed and the grid stays empty, so btnAceptar keeps
        ' its earlier state.
        If dt2.Rows.Count = 0 Then
            cnx.Close()
            Cursor = Cursors.Default
            Mensaje.Mensaje("No se encontraron ventas en rango de fechas especificado", , True, , True)
            Exit Sub
        End If
        ' Rows are created up front and filled by index, as in Cargar.
        Grid.Rows.Add(dt2.Rows.Count)
        Dim HabFolio As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CFDIMOSTR", "FOLIO")

        'Cargar cada cabeza
        Dim conta As Integer = 0
        For Each DTickFila In dt2.Rows
            If DTickFila("FOLIO") = 160069 Then Beep()
            Ticket = DTK((DTickFila("ID")))
            BaseIEPS = DameBaseIEPS2(DTickFila("ID"))

            Grid.Item("ID", conta).Value = DTickFila("ID")
            Grid.Item("CAJA", conta).Value = DTickFila("CAJA")
            Grid.Item("FOLIO", conta).Value = DTickFila("FOLIO")
            Grid.Item("DESCRIPCION", conta).Value = "VENTAS"
            Grid.Item("T0", conta).Value = Ticket.SubTotalT0
            Grid.Item("T16", conta).Value = Ticket.SubTotalT16
            ' These two lines overwrite the DTK values set just above. T0 and T16 end up holding
            ' the after-discount sums (SUBTOTAL_DESP_DESC) by VAT rate plus DTK's discounts, so
            ' they are before-discount amounts like SUBTOTAL and DESCUENTO below.
            Grid.Item("T0", conta).Value = Math.Round(BaseIEPS.BaseT0 + Ticket.DesctoT0, 2)
            Grid.Item("T16", conta).Value = Math.Round(BaseIEPS.BaseT16 + Ticket.DesctoT16, 2)
            ' BASE6 and BASE8 are after-discount bases, and BASE16/BASE0 go into T16/T0 above.
            Grid.Item("BASE6", conta).Value = BaseIEPS.BaseT6
            Grid.Item("BASE8", conta).Value = BaseIEPS.BaseT8
            ' Here IEPS6 and IEPS8 are recomputed from the base at the fixed rate and not rounded:
            ' a base of 100 gives 6 and 8; btnCFDI_Click rounds them when it builds the lines.
            Grid.Item("IEPS6", conta).Value = BaseIEPS.BaseT6 * 0.06
            Grid.Item("IEPS8", conta).Value = BaseIEPS.BaseT8 * 0.08
            ua.IVA = 0
            ua.Tasa0 = 0
            ua.Tasa16 = 0
            Grid.Item("DESCTOT0", conta).Value = Ticket.DesctoT0
            Grid.Item("DESCTOT16", conta).Value = Ticket.DesctoT16
            Grid.Item("BONIFT0", conta).Value = ua.Tasa0
            Grid.Item("BONIFT16", conta).Value = ua.Tasa16
            ' SUBTOTAL is taken from DTK's subtotals, not from the T0 and T16 cells rewritten
            ' above, while the footer totals below sum the T0 and T16 cells.
            Grid.Item("SUBTOTAL", conta).Value = Ticket.SubTotalT0 + Ticket.SubTotalT16
            Grid.Item("DESCUENTO", conta).Value = Ticket.DesctoT0 + Ticket.DesctoT16 + ua.Tasa0 + ua.Tasa16
            Grid.Item("SUB_DESC", conta).Value = Grid.Item("SUBTOTAL", conta).Value - Grid.Item("DESCUENTO", conta).Value
            Grid.Item("IEPS", conta).Value = Ticket.IEPS
            Grid.Item("IVA", conta).Value = Ticket.IVA
            Grid.Item("TOTAL", conta).Value = Grid.Item("SUB_DESC", conta).Value + Grid.Item("IEPS", conta).Value + Grid.Item("IVA", conta).Value
            ' The return lookup uses the shared connection, so it has to run before the close
            ' below.
            Dim Dev As Long = Devolucion(Grid.Item("ID", conta).Value, cls, cnx)
            If Dev > 0 Then
                Grid.Item("IDDEV", conta).Value = Dev
                Grid.Rows(conta).DefaultCellStyle.ForeColor = Color.Red
            End If
            conta += 1
        Next

        ' Same pairing as in Cargar: IDDEV becomes the row index of the return ticket, or is
        ' cleared when that ticket was not loaded.
        For i = 0 To Grid.Rows.Count - 1
            If Grid.Item("IDDEV", i).Value > 0 Then
                Dim Hallado As Boolean = False
                For ii = i + 1 To Grid.Rows.Count - 1
                    If Grid.Item("ID", ii).Value = Grid.Item("IDDEV", i).Value Then
                        Grid.Rows(ii).DefaultCellStyle.BackColor = Color.Red
                        Grid.Item("IDDEV", i).Value = ii
                        Hallado = True
                        Exit For
                    End If
                Next
                If Not Hallado Then Grid.Item("IDDEV", i).Value = Nothing
            End If
        Next

        ' All queries for this load are done here, so the shared connection can be released.
        cnx.Close()

        'Totales
        Dim Desc16 As Double = 0
        Dim Desc0 As Double = 0
        For i = 0 To Grid.Rows.Count - 1
            TotalT0 += Grid.Item("T0", i).Value
            TotalT16 += Grid.Item("T16", i).Value
            TotalDescT0 += Grid.Item("DESCTOT0", i).Value
            TotalDescT16 += Grid.Item("DESCTOT16", i).Value
            Desc0 += Grid.Item("BONIFT0", i).Value
            Desc16 += Grid.Item("BONIFT16", i).Value
            TotalIEPS += Grid.Item("IEPS", i).Value
            TotalIVA += Grid.Item("IVA", i).Value
        Next

        txtSubTotalT0.Valor = TotalT0
        txtSubTotalT16.Valor = TotalT16
        txtDesctoT0.Valor = TotalDescT0
        txtDesctoT16.Valor = TotalDescT16
        txtBonifT0.Valor = Desc0
        txtBonift16.Valor = Desc16
        txtIEPS.Valor = TotalIEPS
        txtIVA.Valor = TotalIVA
        ' Enables saving only after a successful load; an empty result leaves the button as it
        ' was.
        txtTotal.Valor = TotalT0 + TotalT16 - TotalDescT0 - TotalDescT16 - Desc0 - Desc16 + TotalIEPS + TotalIVA
        Cursor = Cursors.Default
        lblCuantos.Text = Grid.Rows.Count
        btnAceptar.Enabled = True
    End Sub

    ''' <summary>
    ''' Recomputes the footer from the current grid cells; grid edits and row removals call it so
    ''' the footer follows the rows.
    ''' </summary>
    Private Sub Totales()

        Dim T0 As Double
        Dim T16 As Double
        Dim DesT16 As Double
        Dim DesT0 As Double

        Dim BonifT0 As Double = 0
        Dim BonifT16 As Double = 0
        Dim IEPS As Double
        Dim IVA As Double

        For i = 0 To Grid.Rows.Count - 1
            T0 += Grid.Item("T0", i).Value
            T16 += Grid.Item("T16", i).Value
            DesT0 += Grid.Item("DESCTOT0", i).Value
            DesT16 += Grid.Item("DESCTOT16", i).Value
            BonifT0 += Grid.Item("BONIFT0", i).Value
            BonifT16 += Grid.Item("BONIFT16", i).Value
            IEPS += Grid.Item("IEPS", i).Value
            IVA += Grid.Item("IVA", i).Value
        Next

        txtSubTotalT0.Valor = T0
        txtSubTotalT16.Valor = T16
        txtDesctoT0.Valor = DesT0
        txtDesctoT16.Valor = DesT16
        txtBonifT0.Valor = BonifT0
        txtBonift16.Valor = BonifT16
        txtIEPS.Valor = IEPS
        txtIVA.Valor = IVA
        ' Same formula as the loaders: subtotals minus discounts and bonuses plus IEPS and IVA.
        txtTotal.Valor = T0 + T16 - DesT0 - DesT16 - BonifT0 - BonifT16 + IEPS + IVA
        Cursor = Cursors.Default
        lblCuantos.Text = Grid.Rows.Count

    End Sub
    ''' <summary>
    ''' Rounds to 2 decimals with Math.Round's default, which sends exact midpoints to the even
    ''' digit.
    ''' </summary>
    Private Function Redondo(ByVal Monto As Double) As Double
        Return Math.Round(Monto, 2)
    End Function
    ''' <summary>
    ''' Finds the ticket that returned a sale: the income/expense record marked 'DEVOLUCION' for the
    ''' sale gives a REFERENCIA, and the CABEZAS ticket with that REFERENCIA gives the ID returned;
    ''' 0 means no return.
    ''' </summary>
    Private Function Devolucion(ByVal ID As Long, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlClient.SqlConnection) As Long
        Dim Ref As DataTable
        Dim IDDev As Long = 0
        Ref = New DataTable

        ' Only the first matching record is used when a sale has several return records.
        Ref = cls.LeerSQL("SELECT REFERENCIA FROM INGRESOS_EGRESOS WHERE IDVENTA=" & ID & " AND OBSERVACIONES='DEVOLUCION'", cnx)
        If Ref.Rows.Count > 0 Then
            ' Appending "" turns a DBNull REFERENCIA into an empty string before the quotes are
            ' doubled.
            Ref = cls.LeerSQL("SELECT ID FROM CABEZAS WHERE REFERENCIA='" & Replace(Ref(0)(0) & "", "'", "''") & "'", cnx)
            IDDev = Ref(0)(0)
        End If

        Return IDDev
    End Function
    ''' <summary>
    ''' Builds one line item per grid row worth more than 0.1, folds each paired return into its
    ''' sale's line, and sends the invoice totals and lines to the stamping object for a new stamp
    ''' or for viewing.
    ''' </summary>
    Private Sub btnCFDI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCFDI.Click
        Dim fila As DataRow
        Dim dt As New DataTable
        ' The column names of this table are the names the stamping object reads from dtPartidas,
        ' so renaming one changes what it receives.
        dt.Columns.Add("CODIGO")
        dt.Columns.Add("CANTIDAD")
        dt.Columns.Add("UMEDIDA")
        dt.Columns.Add("DESCRIPCION")
        dt.Columns.Add("T0")
        dt.Columns.Add("T16")
        dt.Columns.Add("DESCTOT0")
        dt.Columns.Add("DESCTOT16")
        dt.Columns.Add("IEPS")
        dt.Columns.Add("IVA")
        dt.Columns.Add("TOTAL")
        dt.Columns.Add("%IEPS")
        dt.Columns.Add("%IVA")
        dt.Columns.Add("CLAVEPRODSERV")
        dt.Columns.Add("CLAVEUNIDAD")
        dt.Columns.Add("BASE8")
        dt.Columns.Add("BASE6")
        dt.Columns.Add("IEPS8")
        dt.Columns.Add("IEPS6")
        dt.Columns.Add("002")
        dt.Columns.Add("003")
        Dim i As Integer
        For i = 0 To Grid.Rows.Count - 1
            ' Rows of 0.1 or less, such as return tickets with negative totals, get no line of
            ' their own and only beep; a paired return reaches the CFDI through its sale's line
            ' instead.
            If Grid.Item(Grid.Columns("TOTAL").Index, i).Value > 0.1 Then
                fila = dt.NewRow
                fila("CODIGO") = Grid.Item("FOLIO", i).Value
                fila("CANTIDAD") = 1
                fila("UMEDIDA") = "NA"
                fila("DESCRIPCION") = Grid.Item("DESCRIPCION", i).Value
                ' An empty IDDEV means no paired return; otherwise it holds the row index of the
                ' return ticket set by the pairing loop or shifted by Grid_KeyDown.
                If Len(Grid.Item("IDDEV", i).Value) > 0 Then
                    Dim Dev As Integer = CInt((Grid.Item("IDDEV", i).Value))
                    ' Amounts of the return row are added to the sale row. Example: T16 100 on the
                    ' sale and -40 on its return gives a line T16 of 60.00.
                    fila("T0") = Redondo(Grid.Item(Grid.Columns("T0").Index, i).Value + Grid.Item(Grid.Columns("T0").Index, Dev).Value)
                    fila("T16") = Redondo(Grid.Item(Grid.Columns("T16").Index, i).Value + Grid.Item(Grid.Columns("T16").Index, Dev).Value)
                    ' Discount and bonus are sent together as one discount per rate; the bonus is
                    ' 0 for every row the loaders create.
                    fila("DESCTOT0") = Redondo(Grid.Item(Grid.Columns("DESCTOT0").Index, i).Value + Grid.Item("BONIFT0", i).Value + Grid.Item(Grid.Columns("DESCTOT0").Index, Dev).Value)
                    fila("DESCTOT16") = Redondo(Grid.Item(Grid.Columns("DESCTOT16").Index, i).Value + Grid.Item("BONIFT16", i).Value + Grid.Item(Grid.Columns("DESCTOT16").Index, Dev).Value)
                    fila("IEPS") = Redondo(Grid.Item(Grid.Columns("IEPS").Index, i).Value + Grid.Item(Grid.Columns("IEPS").Index, Dev).Value)
                    fila("IVA") = Redondo(Grid.Item(Grid.Columns("IVA").Index, i).Value + Grid.Item(Grid.Columns("IVA").Index, Dev).Value)
                    fila("TOTAL") = Redondo(Grid.Item(Grid.Columns("TOTAL").Index, i).Value + Grid.Item(Grid.Columns("TOTAL").Index, Dev).Value)
                    fila("BASE6") = Redondo(Grid.Item("BASE6", i).Value) + Redondo(Grid.Item("BASE6", Dev).Value)
                    fila("BASE8") = Redondo(Grid.Item("BASE8", i).Value) + Redondo(Grid.Item("BASE8", Dev).Value)
                    fila("IEPS6") = Redondo(Grid.Item("IEPS6", i).Value) + Redondo(Grid.Item("IEPS6", Dev).Value)
                    fila("IEPS8") = Redondo(Grid.Item("IEPS8", i).Value) + Redondo(Grid.Item("IEPS8", Dev).Value)
                Else
                    ' A sale without a return is copied with each amount rounded to 2 decimals.
                    fila("T0") = Redondo(Grid.Item(Grid.Columns("T0").Index, i).Value)
                    fila("T16") = Redondo(Grid.Item(Grid.Columns("T16").Index, i).Value)
                    fila("DESCTOT0") = Redondo((Grid.Item(Grid.Columns("DESCTOT0").Index, i).Value + Grid.Item("BONIFT0", i).Value))
                    fila("DESCTOT16") = Redondo((Grid.Item(Grid.Columns("DESCTOT16").Index, i).Value + Grid.Item("BONIFT16", i).Value))
                    fila("IEPS") = Redondo(Grid.Item(Grid.Columns("IEPS").Index, i).Value)
                    fila("IVA") = Redondo(Grid.Item(Grid.Columns("IVA").Index, i).Value)
                    fila("TOTAL") = Redondo(Grid.Item(Grid.Columns("TOTAL").Index, i).Value)
                    fila("BASE6") = Redondo(Grid.Item("BASE6", i).Value)
                    fila("BASE8") = Redondo(Grid.Item("BASE8", i).Value)
                    fila("IEPS6") = Redondo(Grid.Item("IEPS6", i).Value)
                    fila("IEPS8") = Redondo(Grid.Item("IEPS8", i).Value)
                End If
                ' The rate columns are sent as they are, and the loaders never fill them.
                fila("%IVA") = Grid.Item(Grid.Columns("%IVA").Index, i).Value
                fila("%IEPS") = Grid.Item(Grid.Columns("%IEPS").Index, i).Value
                fila("CLAVEPRODSERV") = "01010101"
                fila("CLAVEUNIDAD") = "ACT"
                dt.Rows.Add(fila)
            Else
                Beep()
            End If
        Next
        ' The stamping object is held as Object, so each member set below is bound at run time and
        ' a wrong name fails only when that line runs.
        Dim CFDI As Object = Tardio("clsCFDI.clsTimbrado")

        If Len(txtObservaciones.Text) > 0 Then CFDI.Observaciones = txtObservaciones.Text

        With CFDI
            .FacturaPeriodo = True
            ' The voucher type is looked up by the enum's type name and the member name "Ingreso"
            ' at run time.
            .TipoComprobante = TardioEnum("clsCFDI.clsTimbrado+tipoTimbrado", "Ingreso")
            .Cliente = "MOSTR"
            .Serie = txtSerie.Texto
            .Folio = txtFolio.Texto
            .Vendedor = ""
            .FechaVenc = txtFechaFactFin.Fecha
            .ListaPrecio = 1
            ' Header totals come from the footer boxes and leave out bonuses. Example: subtotal
            ' 150, discount 10, IVA 14.40, IEPS 0 give Total 154.40.
            Dim Subtotal, Descuento, IVA, IEPS, Total As Double
            Subtotal = txtSubTotalT0.Valor + txtSubTotalT16.Valor
            Descuento = txtDesctoT0.Valor + txtDesctoT16.Valor
            IVA = txtIVA.Valor
            IEPS = txtIEPS.Valor
            Total = Subtotal - Descuento + IVA + IEPS
            ' ToString uses the current culture, so the decimal separator sent depends on the
            ' machine's regional settings.
            .Subtotal = Subtotal.ToString
            .Descuento = Descuento.ToString
            .IVA = IVA.ToString
            .IEPS = IEPS.ToString
            .Total = Total.ToString
            .dtPartidas = dt
            .PDescto1 = 0
            .PDescto2 = 0
            .PDescto3 = 0
            ' "Ver CFDI" is set by Cargar when the invoice is already stamped, or after a
            ' successful stamp below; in that case Ver is set so MostrarPeriodos shows the
            ' document.
            If btnCFDI.Text = "Ver CFDI" Then
                .Ver = True
                .MostrarPeriodos()
            Else
                .MostrarPeriodos()
            End If
            ' After a successful run the button switches to view mode, so a second click opens the
            ' stamped CFDI instead of stamping again.
            If .Ok Then
                btnCFDI.Text = "Ver CFDI"
            End If
        End With
    End Sub
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Saves the invoice header and one line per grid row, then marks the billed tickets, all in
    ''' one transaction on its own connection.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' A zero total is refused before any connection or folio is used.
        If txtTotal.Valor = 0 Then
            Call Mensaje.Mensaje("No se puede generar una factura en 0's", , True, , True)
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        ' Remembers the folio on screen so the user can be told when the saved folio ends up
        ' different.
        Dim FolAtomico As Long = Val(txtFolio.Texto)
        Dim clsA As New clsConexiones.clsConexiones
        Dim cnxa As New SqlClient.SqlConnection
        If Not clsA.Conexion(cnxa) Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        ' Folio increment, document write and ticket marking share this transaction; the first
        ' failure rolls back all three.
        Dim ts As SqlTransaction
        ts = cnxa.BeginTransaction("COMPRA")

        Dim MSG As String = ""
        Try
            Dim NewFolio As Long
            ' The folio is taken inside the transaction and copied to txtFolio, so the header and
            ' lines below and the REFERENCIA use the number actually given.
            NewFolio = clsA.IncrementaFolioAtomicoFacturas("FACTURAS", txtSerie.Texto, CInt(txtFolio.Texto), cnxa, ts)
            txtFolio.Texto = NewFolio
            Dim clsCrearTabla As New clsCrearTablas.clsCrearTablas
            Dim dtaCab As DataTable
            ' The header and line tables come with the column layout that GrabaDoctoAtomico
            ' expects.
            dtaCab = clsCrearTabla.FacturasCabeza(False)
            Dim Fila As DataRow
            Fila = dtaCab.NewRow
            ' Both dates are the end of the range; STATUS 'A' and SALDADO True are set for a cash
            ' counter invoice that AFECTA_CXC marks as not affecting receivables.
            Fila("TIPO") = "D"
            Fila("FECHA") = txtFechaFactFin.Fecha
            Fila("FECHAV") = txtFechaFactFin.Fecha
            Fila("DOCUMENTO") = "FACT"
            Fila("SERIE") = txtSerie.Texto
            Fila("FOLIO") = txtFolio.Texto
            Fila("USUARIO") = txtUsuario.Texto
            Fila("STATUS") = "A"
            ' REFERENCIA is serie-folio, the same text written into FACTURA on every billed ticket
            ' below.
            Fila("REFERENCIA") = txtSerie.Texto & "-" & txtFolio.Texto
            Fila("AFECTA_CXC") = False
            ' Charges and balance both equal the grand total, and payments start at 0.
            Fila("CARGOS") = txtTotal.Valor
            Fila("ABONOS") = 0
            Fila("SALDO") = txtTotal.Valor
            Fila("SALDADO") = True
            Fila("CLIENTE") = "MOSTR"
            Fila("SUBTOTAL_ANTES_DESC") = txtSubTotalT0.Valor + txtSubTotalT16.Valor
            Fila("DESCUENTO_PORC") = 0
            Fila("DESCUENTO_MONTO") = txtDesctoT0.Valor + txtDesctoT16.Valor
            Fila("SUBTOTAL_DESP_DESC") = txtSubTotalT0.Valor + txtSubTotalT16.Valor - txtDesctoT0.Valor - txtDesctoT16.Valor
            Fila("IVA") = txtIVA.Valor
            Fila("IEPS") = txtIEPS.Valor
            Fila("TOTAL") = txtTotal.Valor
            Fila("VENDEDOR") = ""
            Fila("OBSERVACIONES") = txtObservaciones.Text
            Fila("FORMA_PAGO") = "CONTADO"
            Fila("SALDADO") = True
            Fila("LISTA_PRECIOS") = 1
            dtaCab.Rows.Add(Fila)

            ' Each grid row becomes one line item with quantity 1, keyed to its ticket by ID.
            Dim dtaPart As New DataTable
            dtaPart = clsCrearTabla.FacturasPart(False)
            For i = 0 To Grid.Rows.Count - 1
                Dim Cantidad As Double = 1
                Dim Codigo As String = Grid.Item(Grid.Columns("FOLIO").Index, i).Value
                Dim Descripcion As String = Grid.Item(Grid.Columns("DESCRIPCION").Index, i).Value
                ' The loop stops at the first row with an empty description, so later rows would
                ' not be saved.
                If Cantidad = 0 Or Descripcion = "" Then Exit For
                Fila = dtaPart.NewRow
                Fila("IDDOCTO") = 0
                Fila("NUM_PARTIDA") = i + 1
                Fila("CODIGO") = "ACT"
                Fila("TIPO_PROCTO") = "I"
                ' UMEDIDA and REFERENCIA both hold the ticket ID, and OBSERVACIONES holds the
                ' description.
                Fila("UMEDIDA") = Grid.Item(Grid.Columns("ID").Index, i).Value
                Fila("CANTIDAD") = 1
                Fila("IVA_PORC") = Val(Grid.Item(Grid.Columns("%IVA").Index, i).Value)
                Fila("IEPS_PORC") = Val(Grid.Item(Grid.Columns("%IEPS").Index, i).Value)
                Fila("PRECIO_LISTA") = Grid.Item(Grid.Columns("TOTAL").Index, i).Value
                ' Price without VAT is T0 + T16, before discount.
                Fila("PRECIO_SIVA") = Grid.Item(Grid.Columns("T16").Index, i).Value + Grid.Item(Grid.Columns("T0").Index, i).Value
                Fila("IVA") = Grid.Item(Grid.Columns("IVA").Index, i).Value
                Fila("IEPS") = Grid.Item(Grid.Columns("IEPS").Index, i).Value
                Fila("DESCUENTO") = Grid.Item(Grid.Columns("DESCTOT0").Index, i).Value + Grid.Item(Grid.Columns("DESCTOT16").Index, i).Value
                ' Example: T0 50, T16 100, discounts 0 and 10 give PRECIO_CON_DESC and
                ' SUBTOTAL_DESP_DESC of 140.
                Fila("PRECIO_CON_DESC") = Grid.Item(Grid.Columns("T16").Index, i).Value + Grid.Item(Grid.Columns("T0").Index, i).Value - Grid.Item(Grid.Columns("DESCTOT0").Index, i).Value - Grid.Item(Grid.Columns("DESCTOT16").Index, i).Value
                Fila("SUBTOTAL_ANTES_DESC") = Grid.Item(Grid.Columns("T16").Index, i).Value + Grid.Item(Grid.Columns("T0").Index, i).Value
                Fila("SUBTOTAL_DESP_DESC") = Grid.Item(Grid.Columns("T16").Index, i).Value + Grid.Item(Grid.Columns("T0").Index, i).Value - Grid.Item(Grid.Columns("DESCTOT0").Index, i).Value - Grid.Item(Grid.Columns("DESCTOT16").Index, i).Value
                Fila("TOTAL") = Grid.Item(Grid.Columns("TOTAL").Index, i).Value
                Fila("DESCUENTO_PORC") = 0
                Fila("DEVOLUCIONES") = 0
                Fila("REFERENCIA") = Grid.Item("ID", i).Value
                Fila("APLICO_POLITICA") = False 'Politica
                Fila("PRECIO_POLITICA") = 0   '0 = NA
                Fila("OBSERVACIONES") = Descripcion
                dtaPart.Rows.Add(Fila)
            Next
            Dim cls As New clsDocto.clsDocto
            ' Writes header and lines in the open transaction and returns the saved folio; 0 or
            ' less is treated as failure below.
            Dim Folio As Integer = cls.GrabaDoctoAtomico(dtaCab, dtaPart, "FACTURAS", cnxa, ts)

            Dim HuboError As Boolean = False
            Dim Cmd As New SqlClient.SqlCommand

            ' Tickets are only marked when GrabaDoctoAtomico returns a folio above 0. Otherwise
            ' the save is rolled back.
            If Folio > 0 Then


                Dim FechaFin, FechaIni As DateTime
                FechaIni = txtFechaFactIni.Fecha
                FechaFin = txtFechaFactFin.Fecha
                Dim F1 As String = Format(FechaIni, "yyyyMMdd")
                Dim F2 As String = Format(FechaFin, "yyyyMMdd")
                Dim Statuses As String

                If GloActivos Then
                    Statuses = "A"
                Else
                    If GloPagados Then
                        Statuses = "P"
                    End If
                End If

                ' The tickets are marked by the ID of each row in the grid. They get the same
                ' serie-folio that was written to the invoice REFERENCIA.
                Dim IDsGrid As String = ""
                For r As Integer = 0 To Grid.Rows.Count - 1
                    If IDsGrid <> "" Then IDsGrid &= ","
                    IDsGrid &= CLng(Grid.Item("ID", r).Value).ToString
                Next
                ' Every ticket in the grid, returns included, gets status 'F' and the invoice's
                ' serie-folio, which is what Cargar filters on to show this invoice again.
                Dim SQLUpdate1 As String = "UPDATE   CABEZAS SET STATUS='F', FACTURADO=1, FACTURA='" & Replace(txtSerie.Texto & "-" & txtFolio.Texto, "'", "''") & "' WHERE ID IN (" & IDsGrid & ") "
                clsA.EjecutaSQLAtomico(SQLUpdate1, cnxa, ts)
            Else
                ' Throwing sends control to the Catch below, which rolls everything back.
                Throw New Exception("No se pudo grabar el documento.")
            End If


            ' Commit happens only after the document write and the ticket update have both
            ' succeeded.
            ts.Commit()

        Catch ex As Exception
            ' On failure the transaction is rolled back, the user is told, and the sub exits. An
            ' error raised by the rollback itself is also written to the console.
            Try
                ts.Rollback()
                cnxa.Close()
                Cursor = Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, , True, , True)
                Exit Sub
            Catch ex2 As Exception
                Console.WriteLine("Rollback Exception Type: {0}", ex2.GetType())
                Console.WriteLine("  Message: {0}", ex2.Message)
            End Try
            ' Reached only when Rollback or Close threw; the connection is closed again and the
            ' same error message is shown.
            cnxa.Close()
            Cursor = Cursors.Default
            Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, , True, , True)
            Exit Sub
        End Try
        cnxa.Close()
        Cursor = Cursors.Default
        Dim MensajeFolio As String = ""
        ' The folio message is added only when the folio given inside the transaction differs from
        ' the one shown when the user pressed Accept.
        If FolAtomico <> Val(txtFolio.Texto) Then MensajeFolio = "Por actualización el Folio a cambiado a " & txtFolio.Texto & "."
        If MSG <> "" Then
            If MSG <> "Movimiento creado con éxito" Then
                Mensaje.Mensaje("Factura registrada con éxito, pero error al crear el cargo: ", MSG, True, , True)
            Else
                Mensaje.Mensaje("Factura registrada con éxito.", MensajeFolio, True, , True)
            End If
        Else
            Mensaje.Mensaje("Factura registrada con éxito.", MensajeFolio, True, , True)
        End If

        ' The grid is locked after saving, and saving and reloading are disabled so the same
        ' tickets cannot be billed twice from this form.
        With Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With
        btnAceptar.Enabled = False
        btnCFDI.Enabled = True
        btnDia.Enabled = False
        txtFechaFactFin.Enabled = False
        txtFechaFactIni.Enabled = False
        txtObservaciones.Enabled = False
    End Sub
    Private Sub txtFechaFactIni_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFechaFactIni.Load

    End Sub
    ''' <summary>
    ''' Leaving the start date copies it into the end date, so a range defaults to one day unless
    ''' the end date is changed afterwards.
    ''' </summary>
    Private Sub txtFechaFactIni_txtLostFocus() Handles txtFechaFactIni.txtLostFocus
        txtFechaFactFin.Fecha = txtFechaFactIni.Fecha
    End Sub
    ''' <summary>
    ''' Copies the visible ticket columns into a table and writes them into a new, unsaved Excel
    ''' workbook that is left open for the user.
    ''' </summary>
    Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click
        Dim BR As Integer = Grid.Rows.Count - 1
        Cursor = Cursors.WaitCursor
        Dim dt As New DataSet
        dt.Tables.Add()
        For i = 0 To Grid.ColumnCount - 1
            ' Indexes 0, 1, 2, 13, 14, 15 and 16 are CAJA, FOLIO, DESCRIPCION, SUB_DESC, IEPS, IVA
            ' and TOTAL in the order ColumnasGrid creates them.
            If i = 0 Or i = 1 Or i = 2 Or i = 13 Or i = 14 Or i = 15 Or i = 16 Then
                dt.Tables(0).Columns.Add(Grid.Columns(i).HeaderText)
            End If
        Next
        ' cont tracks the position in the export table, which has fewer columns than the grid.
        For j As Integer = 0 To Grid.RowCount - 1
            Dim cont As Integer = 0
            Dim DR As DataRow = dt.Tables(0).NewRow
            For c = 0 To Grid.Columns.Count - 1
                If c = 0 Or c = 1 Or c = 2 Or c = 13 Or c = 14 Or c = 15 Or c = 16 Then
                    DR(cont) = Grid.Rows(j).Cells(c).Value
                    cont += 1
                End If
            Next
            dt.Tables(0).Rows.Add(DR)
        Next

        Dim guidDesdeClave As New Guid("00024500-0000-0000-C000-000000000046")
        ' The instance comes from CreateObject("Excel.Application"), so it fails when Excel is not
        ' registered on the machine.
        Dim excel As Microsoft.Office.Interop.Excel.Application = CreateObject("Excel.Application")
        ' A new workbook is added and its active sheet renamed for the prefactura.
        Dim libro As Microsoft.Office.Interop.Excel.Workbook = excel.Workbooks.Add
        Dim hoja As Microsoft.Office.Interop.Excel.Worksheet = libro.ActiveSheet
        hoja.Name = "Prefactura"
        Dim i1 As Integer
        Dim nFila As Integer
        i1 = 0
        nFila = 0
        ' Row 1 holds the column names, and Excel cells are numbered from 1.
        For Each column As DataColumn In dt.Tables(0).Columns
            i1 = i1 + 1
            excel.Cells(1, i1) = column.ColumnName
        Next
        For Each row As DataRow In dt.Tables(0).Rows
            nFila = nFila + 1
            i1 = 0
            For Each column As DataColumn In dt.Tables(0).Columns
                i1 = i1 + 1
                ' Data starts on sheet row 2: the second data row, nFila 2, goes to row 3.
                excel.Cells(nFila + 1, i1) = row(column.ColumnName)
            Next
        Next
        hoja.Columns.AutoFit()
        Dim Guardado As Boolean = False
        Try
        Catch ex As Exception
            Guardado = False
        End Try
        ' The workbook is shown to the user and never saved here.
        excel.Visible = True
        Cursor = Cursors.Default
    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    ''' <summary>
    ''' Keeps a row consistent after a cell edit and then refreshes the footer, whichever column was
    ''' edited.
    ''' </summary>
    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Dim ColName As String = Grid.Columns(e.ColumnIndex).Name
        If ColName = "T0" Or ColName = "T16" Or ColName = "IEPS" Or ColName = "IVA" Then
            Grid.Item("SUBTOTAL", e.RowIndex).Value = Grid.Item("T0", e.RowIndex).Value + Grid.Item("T16", e.RowIndex).Value
            ' TOTAL here is SUBTOTAL + IEPS + IVA with no discount taken off: T0 50, T16 100, IEPS
            ' 0 and IVA 14.40 give 164.40.
            Grid.Item("TOTAL", e.RowIndex).Value = Grid.Item("SUBTOTAL", e.RowIndex).Value + Grid.Item("IEPS", e.RowIndex).Value + +Grid.Item("IVA", e.RowIndex).Value
        End If

        Totales()
    End Sub

    ''' <summary>
    ''' F8 removes the current row and retotals. The row indexes that the pairing loop stored in
    ''' IDDEV are shifted to match the removal.
    ''' </summary>
    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        If e.KeyCode = Keys.F8 Then
            If Grid.Rows.Count >= 1 Then
                ' The index is read before removal because the current row changes once the row is
                ' gone.
                Dim Quitado As Integer = Grid.CurrentRow.Index
                Grid.Rows.Remove(Grid.CurrentRow)
                ' Example: after removing row 4, an IDDEV of 4 is cleared, an IDDEV of 7 becomes
                ' 6, and an IDDEV of 2 stays 2.
                For r As Integer = 0 To Grid.Rows.Count - 1
                    If Len(Grid.Item("IDDEV", r).Value) > 0 Then
                        If CInt(Grid.Item("IDDEV", r).Value) = Quitado Then
                            Grid.Item("IDDEV", r).Value = Nothing
                        ElseIf CInt(Grid.Item("IDDEV", r).Value) > Quitado Then
                            Grid.Item("IDDEV", r).Value = CInt(Grid.Item("IDDEV", r).Value) - 1
                        End If
                    End If
                Next
                Totales()
            End If
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub
End Class
