' Builds one invoice for the counter customer MOSTR out of many sale tickets, saves it, and passes
' it to a CFDI component to issue or view. For a new invoice, Load reads the document setup and
' proposed folio. btnDia then fills one grid row per ticket in the date range, using DTK,
' DameBaseIEPS2 and Devolucion. btnAceptar saves the header, the lines and the ticket status
' change in one transaction. With Ver set, Load calls Cargar instead, which rebuilds the same grid
' from the tickets already marked with this invoice. btnCFDI turns the grid into lines for the
' late-bound clsCFDI.clsTimbrado object, and btnExpExcel copies some columns to a new Excel sheet.
Imports System.Data.SqlClient
Imports System.Windows.Forms.MouseButtons
Imports clsFacturas.modFacturas
Imports clsConexiones.clsConexiones
Imports Microsoft.Office.Interop

Public Class frmFactGlobalBridaza
    ''' <summary>
    ''' Read once in Load: True reopens a saved invoice through Cargar using Factura, Fecha, Serie
    ''' and Folio, and False starts a new one. None of these five fields is assigned in this class,
    ''' so the caller sets them before the form is first shown.
    ''' </summary>
    Public Ver As Boolean
    ''' <summary>
    ''' Matched against CABEZAS.FACTURA in Cargar, which is the text btnAceptar writes there: serie,
    ''' a hyphen, then folio.
    ''' </summary>
    Public Factura As String
    ''' <summary>
    ''' Cargar shows this single date as both the start and the end of the range.
    ''' </summary>
    Public Fecha As Date
    ''' <summary>
    ''' Together with Folio, it is shown by Cargar and used to find the FACTURAS_CAB row whose CFDI
    ''' flag sets the btnCFDI caption.
    ''' </summary>
    Public Serie As String
    Public Folio As String
    ''' <summary>
    ''' Shared by Cargar, btnDia, DTK and DameBaseIEPS2. DTK and DameBaseIEPS2 query through cnx
    ''' without opening it, so they only work between a caller's cls.Conexion and cnx.Close.
    ''' </summary>
    Private cls As New clsConexiones.clsConexiones
    Private cnx As New SqlClient.SqlConnection
    ''' <summary>
    ''' Prepares a new invoice from the DEF_DOCTOS row whose CLAVE is Concepto. It sets the title to
    ''' the key in brackets plus the concept name, the serie, and a proposed folio from
    ''' SERIES.ACTUAL. It uses its own local connection, which it closes on each path after opening
    ''' it. A missing row shows a message and disables btnAceptar, so no invoice can be saved
    ''' without a serie and folio. An empty Concepto returns at once and leaves the button
    ''' unchanged.
    ''' </summary>
    Private Sub CargaComportamiento(ByVal Concepto As String)
        If Concepto = "" Then Return
        Dim cls As New clsConexiones.clsConexiones
        Dim cnx As New SqlClient.SqlConnection
        If cls.Conexion(cnx) = False Then Return
        ' Single quotes in the key are doubled so they stay inside the SQL literal. Of the
        ' selected columns, only CONCEPTO and SERIE are read below.
        Dim TABLAx1 As DataTable = cls.LeerSQL("SELECT  CONCEPTO, FOLIO, SERIE, CAPTURA_DESC_CAB, CAPTURA_DESC_PART, AFECTA_CXC, COSTO_PROMEDIO, ULTIMO_COSTO, CONCEPTOCXCP,  CAPTURA_VENDEDOR, PRECIO_CABEZA,MODIFICAR_PRECIOS, LISTA_PRECIOS, CANCELABLE  FROM DEF_DOCTOS WHERE CLAVE='" & Replace(Concepto, "'", "''") & "'", cnx)
        If TABLAx1.Rows.Count = 0 Then
            Mensaje.Mensaje("No se ha especificado el documento por Default para esta familia.", "", True, False, True)
            btnAceptar.Enabled = False
            cnx.Close()
            Exit Sub
        End If
        ' btnAceptar writes this user into the header's USUARIO column.
        txtUsuario.Texto = modFacturas.GlobalUsuario
        Dim row1 As DataRow
        row1 = TABLAx1.Rows(0)
        Me.Text = "[" & Concepto & "] " & row1("CONCEPTO")
        txtSerie.Texto = row1("SERIE")
        ' The connection closes right after this query, before the result is checked, so both
        ' exits below leave it closed.
        TABLAx1 = cls.LeerSQL("SELECT ACTUAL FROM SERIES WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "'", cnx)
        cnx.Close()
        If TABLAx1.Rows.Count = 0 Then
            Mensaje.Mensaje("No se ha especificado la serie para el documento.", "", True, False, True)
            btnAceptar.Enabled = False
            Exit Sub
        End If

        ' The folio shown is only a proposal. btnAceptar asks IncrementaFolioAtomicoFacturas for
        ' the real one inside its transaction and tells the user if it changed.
        txtFolio.Texto = TABLAx1(0).Item(0)
    End Sub
    ''' <summary>
    ''' Rebuilds every grid column from scratch. Cargar calls it first, and the new-invoice path of
    ''' Load calls it once; btnDia only clears rows. The column order fixes the indices btnExpExcel
    ''' exports: 0 to 2 and 13 to 16, which are CAJA, FOLIO, DESCRIPCION, SUB_DESC, IEPS, IVA and
    ''' TOTAL. Adding or moving a column ahead of TOTAL therefore changes what gets exported.
    ''' </summary>
    Private Sub ColumnasGrid()
        With Me.Grid
            .Columns.Clear()
            .Columns.Add("CAJA", "CAJA")
            .Columns.Add("FOLIO", "FOLIO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")
            Dim T0 As New DataGridViewTextBoxColumn
            ' NullValue is only the text shown for an empty cell; it is not stored in the cell's
            ' Value.
            T0.DefaultCellStyle.NullValue = "0.00"
            T0.HeaderText = "T0"
            T0.Name = "T0"
            ' ValueType Double makes text typed into the cell parse as a number.
            T0.ValueType = Type.GetType("System.Double")
            .Columns.Add(T0)
            Dim T16 As New DataGridViewTextBoxColumn
            T16.DefaultCellStyle.NullValue = "0"
            T16.HeaderText = "T16"
            T16.Name = "T16"
            T16.ValueType = Type.GetType("System.Double")
            .Columns.Add(T16)
            Dim DESCTOT0 As New DataGridViewTextBoxColumn
            DESCTOT0.DefaultCellStyle.NullValue = "0.00"
            DESCTOT0.HeaderText = "DESCTOT0"
            DESCTOT0.Name = "DESCTOT0"
            DESCTOT0.ValueType = Type.GetType("System.Double")
            .Columns.Add(DESCTOT0)
            Dim DESCTOT16 As New DataGridViewTextBoxColumn
            DESCTOT16.DefaultCellStyle.NullValue = "0"
            DESCTOT16.HeaderText = "DESCTOT16"
            DESCTOT16.Name = "DESCTOT16"
            DESCTOT16.ValueType = Type.GetType("System.Double")
            .Columns.Add(DESCTOT16)
            Dim BONIFT0 As New DataGridViewTextBoxColumn
            BONIFT0.DefaultCellStyle.NullValue = "0.00"
            BONIFT0.HeaderText = "BONIFT0"
            BONIFT0.Name = "BONIFT0"
            BONIFT0.ValueType = Type.GetType("System.Double")
            .Columns.Add(BONIFT0)
            Dim BONIFT16 As New DataGridViewTextBoxColumn
            BONIFT16.DefaultCellStyle.NullValue = "0.00"
            BONIFT16.HeaderText = "BONIFT16"
            BONIFT16.Name = "BONIFT16"
            BONIFT16.ValueType = Type.GetType("System.Double")
            .Columns.Add(BONIFT16)
            Dim IVA As New DataGridViewTextBoxColumn
            IVA.DefaultCellStyle.NullValue = "0"
            IVA.HeaderText = "%IVA"
            IVA.Name = "%IVA"
            IVA.ValueType = Type.GetType("System.Double")
            .Columns.Add(IVA)
            Dim IEPS As New DataGridViewTextBoxColumn
            IEPS.DefaultCellStyle.NullValue = "0"
            IEPS.HeaderText = "%IEPS"
            IEPS.Name = "%IEPS"
            IEPS.ValueType = Type.GetType("System.Double")
            .Columns.Add(IEPS)
            Dim SubTotal As New DataGridViewTextBoxColumn
            SubTotal.DefaultCellStyle.Format = "N2"
            SubTotal.DefaultCellStyle.NullValue = "0.00"
            SubTotal.HeaderText = "SUBTOTAL"
            SubTotal.Name = "SUBTOTAL"
            SubTotal.ValueType = Type.GetType("System.Double")
            .Columns.Add(SubTotal)
            Dim Descuento As New DataGridViewTextBoxColumn
            Descuento.DefaultCellStyle.Format = "N2"
            Descuento.DefaultCellStyle.NullValue = "0.00"
            Descuento.HeaderText = "DESCUENTO"
            Descuento.Name = "DESCUENTO"
            Descuento.ValueType = Type.GetType("System.Double")
            .Columns.Add(Descuento)
            Dim SubDescto As New DataGridViewTextBoxColumn
            SubDescto.DefaultCellStyle.Format = "N2"
            SubDescto.DefaultCellStyle.NullValue = "0.00"
            SubDescto.HeaderText = "SUB_DESC"
            SubDescto.Name = "SUB_DESC"
            SubDescto.ValueType = Type.GetType("System.Double")
            .Columns.Add(SubDescto)
            Dim IEPSc As New DataGridViewTextBoxColumn
            IEPSc.DefaultCellStyle.Format = "N2"
            IEPSc.DefaultCellStyle.NullValue = "0.00"
            IEPSc.HeaderText = "IEPS"
            IEPSc.Name = "IEPS"
            IEPSc.ValueType = Type.GetType("System.Double")
            .Columns.Add(IEPSc)
            Dim IVAc As New DataGridViewTextBoxColumn
            IVAc.DefaultCellStyle.Format = "N2"
            IVAc.DefaultCellStyle.NullValue = "0.00"
            IVAc.HeaderText = "IVA"
            IVAc.Name = "IVA"
            IVAc.ValueType = Type.GetType("System.Double")
            .Columns.Add(IVAc)
            Dim Total As New DataGridViewTextBoxColumn
            Total.DefaultCellStyle.Format = "N2"
            Total.DefaultCellStyle.NullValue = "0.00"
            Total.HeaderText = "TOTAL"
            Total.Name = "TOTAL"
            Total.ValueType = Type.GetType("System.Double")
            .Columns.Add(Total)
            ' ID holds the CABEZAS ticket ID. IDDEV first holds a return ticket's ID, and the
            ' pairing loops in Cargar and btnDia then replace it with that ticket's grid row
            ' index, which btnCFDI reads.
            .Columns.Add("ID", "ID")
            .Columns.Add("IDDEV", "IDDEV")
            ' These patterns override the N2 set when SUBTOTAL through TOTAL were created. T0, T16
            ' and the discount columns get their only format here.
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
            ' Hidden columns still carry values: the total loops sum DESCTOT and BONIF, btnCFDI
            ' reads DESCTOT, BONIF, %IVA and %IEPS, and btnAceptar reads DESCTOT, %IVA and %IEPS.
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
            'BASEX	IEPS6	IEPS8
            Dim BASE8 As New DataGridViewTextBoxColumn
            ' The four base and rate-IEPS columns come after IDDEV and stay visible. They are
            ' filled from DameBaseIEPS2 and passed through to the CFDI lines.
            BASE8.DefaultCellStyle.NullValue = "0"
            BASE8.HeaderText = "BASE8"
            BASE8.Name = "BASE8"
            BASE8.ValueType = Type.GetType("System.Double")
            .Columns.Add(BASE8)

            Dim BASE6 As New DataGridViewTextBoxColumn
            BASE6.DefaultCellStyle.NullValue = "0"
            BASE6.HeaderText = "BASE6"
            BASE6.Name = "BASE6"
            BASE6.ValueType = Type.GetType("System.Double")
            .Columns.Add(BASE6)

            Dim IEPS8 As New DataGridViewTextBoxColumn
            IEPS8.DefaultCellStyle.NullValue = "0"
            IEPS8.HeaderText = "IEPS8"
            IEPS8.Name = "IEPS8"
            IEPS8.ValueType = Type.GetType("System.Double")
            .Columns.Add(IEPS8)

            Dim IEPS6 As New DataGridViewTextBoxColumn
            IEPS6.DefaultCellStyle.NullValue = "0"
            IEPS6.HeaderText = "IEPS6"
            IEPS6.Name = "IEPS6"
            IEPS6.ValueType = Type.GetType("System.Double")
            .Columns.Add(IEPS6)

            ' Programmatic sort mode stops a header click from reordering rows, which would break
            ' the row indices held in IDDEV.
            For Each col As DataGridViewColumn In .Columns
                col.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With
    End Sub

    ''' <summary>
    ''' Per-ticket bases and IEPS from DameBaseIEPS2, using amounts after discount. BaseT6 is also
    ''' counted inside BaseT16, and BaseT8 inside BaseT0.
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
    ''' A bonus split by IVA rate, as returned by Bonificaciones. Cargar and btnDia reset it to zero
    ''' per row, then reuse Tasa0 and Tasa16 as running sums of the BONIF columns.
    ''' </summary>
    Private Structure T016
        Dim Tasa0 As Double
        Dim Tasa16 As Double
        Dim IVA As Double
    End Structure
    ''' <summary>
    ''' Per-ticket amounts from DTK: subtotals before discount and discounts, each split into the
    ''' IVA 0% and 16% sides, plus the IVA and IEPS computed from them.
    ''' </summary>
    Private Structure TicK
        Dim SubTotalT0 As Double
        Dim SubTotalT16 As Double
        Dim DesctoT0 As Double
        Dim DesctoT16 As Double
        Dim IVA As Double
        Dim IEPS As Double
    End Structure
    Private Sub frmFactGlobal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress 'capturamos evento keypress
        If e.KeyChar = Chr(13) Then ' evaluamos si presionó enter(13) en ascii
            Windows.Forms.SendKeys.Send("{TAB}") ' mandamos un tab
            e.Handled = True ' "deshechamos" el evento keypress que provoco el sonido de windows (beep)
        End If
    End Sub

    ''' <summary>
    ''' Sets default dates and row colours, then branches on Ver. In view mode the buttons are set
    ''' after Cargar, because Cargar ends by enabling btnAceptar; this order leaves btnCFDI as the
    ''' only action. For a new invoice, the concept key comes from the FACTURAMOSTRADOR entry of the
    ''' DATOS section in Conf.ini.
    ''' </summary>
    Private Sub frmFactGlobal_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        txtFechaFactIni.Fecha = DameFecha()
        txtFechaFactFin.Fecha = DameFecha()
        ' The check boxes mirror the module flags GloActivos and GloPagados, which btnDia and
        ' btnAceptar also read directly.
        chkActivas.Checked = GloActivos
        chkPagadas.Checked = GloPagados
        Dim ConceptoFact As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FACTURAMOSTRADOR", "FACT")
        Me.Grid.RowsDefaultCellStyle.BackColor = Color.White
        Me.Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray
        If Ver Then
            txtFechaFactIni.Enabled = False
            txtFechaFactFin.Enabled = False

            Me.Cursor = Cursors.WaitCursor
            Cargar()
            btnAceptar.Enabled = False
            btnCFDI.Enabled = True
            btnDia.Enabled = False
            txtObservaciones.Enabled = False
            Me.Cursor = Cursors.Default
        Else
            CargaComportamiento(ConceptoFact)
            ' CargaComportamiento may have disabled btnAceptar, but the columns are built either
            ' way, so btnDia can still load tickets.
            ColumnasGrid()
        End If
    End Sub

    ''' <summary>
    ''' Reopens a saved invoice. The grid gets one row per CABEZAS ticket whose FACTURA is
    ''' Me.Factura and STATUS is 'F', ordered by ID, and the totals boxes are refilled from the
    ''' grid. It opens the shared cnx, which DTK, DameBaseIEPS2 and Devolucion use for every row,
    ''' and closes it after the FACTURAS_CAB lookup. Row filling, return pairing and totals follow
    ''' the same steps as btnDia.
    ''' </summary>
    Private Sub Cargar()
        Dim Ticket As TicK
        Dim BaseIEPS As sBaseIEPS
        Dim T016 As T016

        txtUsuario.Texto = GlobalUsuario

        ' Columns are rebuilt here because the view path of Load does not call ColumnasGrid.
        ColumnasGrid()
        If cls.Conexion(cnx) = False Then Exit Sub
        Dim SQL As String = ""
        Dim SQLEstatus As String
        Dim Sql1 As String

        Me.Cursor = Cursors.WaitCursor

        SQLEstatus = "dbo.CABEZAS.STATUS ='F'"
        ' Both dates show the one invoice date, because a saved invoice is found again by FACTURA
        ' rather than by date range.
        txtFechaFactIni.Fecha = Me.Fecha
        txtFechaFactIni.Enabled = False
        txtFechaFactFin.Fecha = Me.Fecha
        txtFechaFactFin.Enabled = False
        txtSerie.Texto = Me.Serie
        txtFolio.Texto = Me.Folio

        Dim TicketsF As New DataTable
        ' Only tickets marked by btnAceptar match this query, since it set their STATUS to 'F' and
        ' FACTURA to 'SERIE-FOLIO'.
        SQL = "SELECT CABEZAS.CAJA, CABEZAS.FOLIO, CABEZAS.ID, CABEZAS.TOTAL AS TOTALPAGO, CABEZAS.CAJA, CABEZAS.FECHA FROM CABEZAS WHERE   CABEZAS.FACTURA='" & Replace(Me.Factura, "'", "''") & "'  AND " & SQLEstatus & " ORDER BY dbo.CABEZAS.ID"
        TicketsF = cls.LeerSQL(SQL, cnx)
        'FIN TIKETS

        'VENTAS
        Grid.Rows.Add(TicketsF.Rows.Count)
        Dim ConceptoF As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CFDIMOSTR", "FOLIO")
        Dim Linea As Integer = 0

        ' Rows were added up front in the same order as TicketsF, so Linea walks them by index as
        ' the tickets arrive.
        For Each row As DataRow In TicketsF.Rows
            Ticket = DTK(CType(row("ID"), Long))
            BaseIEPS = DameBaseIEPS2(CType(row("ID"), Long))
            Grid.Item("ID", Linea).Value = row("ID")
            Grid.Item("CAJA", Linea).Value = row("CAJA")
            Grid.Item("FOLIO", Linea).Value = row("FOLIO")
            Grid.Item("DESCRIPCION", Linea).Value = "VENTAS"
            Grid.Item("T0", Linea).Value = Ticket.SubTotalT0
            Grid.Item("T16", Linea).Value = Ticket.SubTotalT16
            Grid.Item("BASE6", Linea).Value = BaseIEPS.BaseT6
            Grid.Item("BASE8", Linea).Value = BaseIEPS.BaseT8
            Grid.Item("IEPS6", Linea).Value = BaseIEPS.IEPS6
            Grid.Item("IEPS8", Linea).Value = BaseIEPS.IEPS8

            ' Bonuses are set to zero for each row, so BONIFT0 and BONIFT16 add nothing to
            ' DESCUENTO or the totals.
            T016.IVA = 0
            T016.Tasa0 = 0
            T016.Tasa16 = 0
            Grid.Item("DESCTOT0", Linea).Value = Ticket.DesctoT0
            Grid.Item("DESCTOT16", Linea).Value = Ticket.DesctoT16
            Grid.Item("BONIFT0", Linea).Value = T016.Tasa0
            Grid.Item("BONIFT16", Linea).Value = T016.Tasa16
            ' Example: T0 100, T16 200, DesctoT0 10, DesctoT16 0, IEPS 0 and IVA 32 give SUBTOTAL
            ' 300, DESCUENTO 10, SUB_DESC 290 and TOTAL 322.
            Grid.Item("SUBTOTAL", Linea).Value = Ticket.SubTotalT0 + Ticket.SubTotalT16
            Grid.Item("DESCUENTO", Linea).Value = Ticket.DesctoT0 + Ticket.DesctoT16 + T016.Tasa0 + T016.Tasa16
            Grid.Item("SUB_DESC", Linea).Value = Grid.Item("SUBTOTAL", Linea).Value - Grid.Item("DESCUENTO", Linea).Value
            Grid.Item("IEPS", Linea).Value = Ticket.IEPS
            Grid.Item("IVA", Linea).Value = Ticket.IVA
            Grid.Item("TOTAL", Linea).Value = Grid.Item("SUB_DESC", Linea).Value + Grid.Item("IEPS", Linea).Value + Grid.Item("IVA", Linea).Value
            ' Devolucion returns the ID of a return ticket linked to this sale, or 0. A linked row
            ' is written in red, and its IDDEV keeps that ID until the pairing loop below.
            Dim IDDev As Long = Devolucion(Grid.Item("ID", Linea).Value, cls, cnx)
            If IDDev > 0 Then
                Grid.Item("IDDEV", Linea).Value = IDDev
                Grid.Rows(Linea).DefaultCellStyle.ForeColor = Color.Red
            End If
            Linea = Linea + 1
        Next
        'FIN VENTAS

        For j As Integer = 0 To Grid.Rows.Count - 1
            ' An empty IDDEV compares as 0, so rows without a return are skipped. Every other row
            ' is searched for the return's ticket; if none matches, IDDEV is left empty.
            If Grid("IDDEV", j).Value > 0 Then
                Dim IDDevJ As Long = Grid("IDDEV", j).Value
                ' On a match, IDDEV is set to the partner's row index K rather than its ticket ID,
                ' and the partner row gets a red background. Only the first match is used.
                Grid("IDDEV", j).Value = Nothing
                For K As Integer = 0 To Grid.Rows.Count - 1
                    If K <> j AndAlso Grid("ID", K).Value = IDDevJ Then
                        Grid.Rows(K).DefaultCellStyle.BackColor = Color.Red
                        Grid("IDDEV", j).Value = K
                        Exit For
                    End If
                Next
            End If
        Next

        Dim Facturas As New DataTable
        Facturas = cls.LeerSQL("SELECT CFDI FROM FACTURAS_CAB WHERE FOLIO=" & Val(Folio) & " AND SERIE='" & Replace(Serie, "'", "''") & "'", cnx)
        ' Looks up the FACTURAS_CAB row for this series and folio, if any. The button caption is
        ' then used as the "already issued" flag.
        If Facturas.Rows.Count > 0 AndAlso Facturas(0)(0) = True Then btnCFDI.Text = "Ver CFDI"


        ' The connection closes only after every per-row query, because DTK, DameBaseIEPS2 and
        ' Devolucion all read through it.
        cnx.Close()

        Dim Timbrado As Integer
        Dim descto1 As Double = 0
        Dim descto2 As Double = 0
        Dim subtotal As Double
        Dim SubTotalT0 As Double
        Dim SubTotalT16 As Double
        Dim IEPS As Double
        Dim IVA As Double
        ' Sums each grid column into the totals boxes. Example: two rows with T16 200 and 100 and
        ' IVA 32 and 16 give txtSubTotalT16 300 and txtIVA 48. Since each row's TOTAL was built
        ' the same way, txtTotal equals the sum of the rows' TOTAL values.
        For j As Integer = 0 To Grid.Rows.Count - 1
            SubTotalT0 = SubTotalT0 + Grid("T0", j).Value
            SubTotalT16 = SubTotalT16 + Grid("T16", j).Value
            descto1 += Grid("DESCTOT0", j).Value
            descto2 += Grid("DESCTOT16", j).Value
            T016.Tasa0 += Grid("BONIFT0", j).Value
            T016.Tasa16 += Grid("BONIFT16", j).Value
            IEPS += Grid("IEPS", j).Value
            IVA += Grid("IVA", j).Value
        Next
        txtSubTotalT0.Valor = SubTotalT0
        txtSubTotalT16.Valor = SubTotalT16
        txtDesctoT0.Valor = descto1
        txtDesctoT16.Valor = descto2
        txtBonifT0.Valor = T016.Tasa0
        txtBonift16.Valor = T016.Tasa16
        txtIEPS.Valor = IEPS
        txtIVA.Valor = IVA
        txtTotal.Valor = SubTotalT0 + SubTotalT16 - descto1 - descto2 - T016.Tasa0 - T016.Tasa16 + IEPS + IVA
        Me.Cursor = Cursors.Default
        lblCuantos.Text = Grid.Rows.Count
        ' This also runs when reopening an invoice; Load disables the button again right after
        ' this call in view mode.
        btnAceptar.Enabled = True

    End Sub

    Private Sub Timbrado()

    End Sub

    ''' <summary>
    ''' Computes one ticket's taxable bases from PARTIDAS. It sums SUBTOTAL_DESP_DESC (after
    ''' discount) and the stored IEPS for each IVA and IEPS rate pair. Only the pairs IEPS 6 with
    ''' IVA 16, IEPS 8 with IVA 0, and IEPS 0 with IVA 16 or 0 are used; any other pair is ignored.
    ''' Each field is rounded to two decimals after all groups are added. The shared cnx must be
    ''' open.
    ''' </summary>
    Private Function DameBaseIEPS2(ByVal ID As Long) As sBaseIEPS
        If ID = 206325 Then Beep()
        With DameBaseIEPS2
            .BaseT0 = 0
            .BaseT16 = 0
            .BaseT6 = 0
            .BaseT8 = 0
            Dim TablaT0T16 As New DataTable
            Dim sql As String = "SELECT SUM(SUBTOTAL_DESP_DESC) AS SUBTOTAL, dbo.PARTIDAS.IEPS_PORC, dbo.PARTIDAS.IVA_PORC, SUM(IEPS) AS IEPS  FROM PARTIDAS WHERE  IDVENTA =" & ID & " GROUP BY IVA_PORC, IEPS_PORC"
            TablaT0T16 = cls.LeerSQL(sql, cnx)
            For Each row2 As DataRow In TablaT0T16.Rows
                ' The 6% group counts in both BaseT6 and BaseT16, so the 16% base includes it.
                ' Example: a 6% group at 100 with IEPS 6, plus a plain 16% group at 50, give
                ' BaseT6 100, BaseT16 150 and IEPS6 6.
                If row2("IEPS_PORC") = 6 And row2("IVA_PORC") = 16 Then
                    .BaseT6 = row2("SUBTOTAL")
                    .BaseT16 += row2("SUBTOTAL")
                    .IEPS6 += row2("IEPS")
                ElseIf row2("IEPS_PORC") = 8 And row2("IVA_PORC") = 0 Then
                    .BaseT8 = row2("SUBTOTAL")
                    .BaseT0 += row2("SUBTOTAL")
                    .IEPS8 += row2("IEPS")
                ElseIf row2("IEPS_PORC") = 0 And row2("IVA_PORC") = 16 Then
                    .BaseT16 += row2("SUBTOTAL")
                ElseIf row2("IEPS_PORC") = 0 And row2("IVA_PORC") = 0 Then
                    .BaseT0 += row2("SUBTOTAL")
                End If
            Next

            .BaseT0 = Math.Round(.BaseT0, 2)
            .BaseT16 = Math.Round(.BaseT16, 2)
            .BaseT8 = Math.Round(.BaseT8, 2)
            .BaseT6 = Math.Round(.BaseT6, 2)
            .IEPS6 = Math.Round(.IEPS6, 2)
            .IEPS8 = Math.Round(.IEPS8, 2)
        End With
    End Function

    ''' <summary>
    ''' Computes one ticket's amounts from its PARTIDAS, grouped by IVA and IEPS rate. Subtotals and
    ''' discounts are taken before discount and sorted into the 0% or 16% IVA side. IVA and IEPS are
    ''' recalculated at fixed 16%, 8% and 6% on subtotal minus discount, not read from the summed
    ''' IVA and IEPS columns. Any rate pair other than 0/0, 16/0, 0/8 and 16/6 adds nothing. The
    ''' shared cnx must be open, and every field is rounded only after all groups are added.
    ''' </summary>
    Private Function DTK(ByVal ID As Long) As TicK
        Dim Cabeza As New DataTable
        Dim sql As String = "SELECT        TOP (100) PERCENT dbo.CABEZAS.ID, dbo.PARTIDAS.IVA_PORC, dbo.PARTIDAS.IEPS_PORC, SUM(dbo.PARTIDAS.SUBTOTAL_ANTES_DESC) AS SUBTOTAL, SUM(dbo.PARTIDAS.DESCUENTO) AS DESCUENTO, " & _
       "SUM(dbo.PARTIDAS.SUBTOTAL_DESP_DESC) AS SUB_DESCTO, SUM(dbo.PARTIDAS.IEPS) AS IEPS, SUM(dbo.PARTIDAS.IVA) AS IVA, SUM(dbo.PARTIDAS.TOTAL) AS TOTAL  " & _
"FROM  dbo.CABEZAS INNER JOIN " & _
         "dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA  " & _
"WHERE dbo.CABEZAS.ID = " & ID & " GROUP BY dbo.PARTIDAS.IVA_PORC, dbo.PARTIDAS.IEPS_PORC, dbo.CABEZAS.ID ORDER BY dbo.CABEZAS.ID"
        Cabeza = cls.LeerSQL(sql, cnx)
        For Each row2 As DataRow In Cabeza.Rows
            If row2("IVA_PORC") = 0 And row2("IEPS_PORC") = 0 Then
                DTK.SubTotalT0 += row2("SUBTOTAL")
                DTK.DesctoT0 += row2("DESCUENTO")
            ElseIf row2("IVA_PORC") = 16 And row2("IEPS_PORC") = 0 Then
                DTK.SubTotalT16 += row2("SUBTOTAL")
                DTK.DesctoT16 += row2("DESCUENTO")
                DTK.IVA += (row2("SUBTOTAL") - row2("DESCUENTO")) * 0.16
            ElseIf row2("IVA_PORC") = 0 And row2("IEPS_PORC") = 8 Then
                DTK.SubTotalT0 += row2("SUBTOTAL")
                DTK.DesctoT0 += row2("DESCUENTO")
                DTK.IEPS += (row2("SUBTOTAL") - row2("DESCUENTO")) * 0.08
            ElseIf row2("IVA_PORC") = 16 And row2("IEPS_PORC") = 6 Then
                DTK.SubTotalT16 += row2("SUBTOTAL")
                DTK.DesctoT16 += row2("DESCUENTO")
                DTK.IEPS += (row2("SUBTOTAL") - row2("DESCUENTO")) * 0.06
                ' IVA on the 6% IEPS group is charged on the base plus this group's own IEPS.
                ' Example: base 100, no discount gives IEPS 6.00 and IVA (100 + 6)
                ' × 0.16 = 16.96.
                DTK.IVA += ((row2("SUBTOTAL") - row2("DESCUENTO")) + (row2("SUBTOTAL") - row2("DESCUENTO")) * 0.06) * 0.16
            End If
        Next
        DTK.SubTotalT0 = Math.Round(DTK.SubTotalT0, 2)
        DTK.SubTotalT16 = Math.Round(DTK.SubTotalT16, 2)

        DTK.DesctoT0 = Math.Round(DTK.DesctoT0, 2)
        DTK.DesctoT16 = Math.Round(DTK.DesctoT16, 2)
        DTK.IVA = Math.Round(DTK.IVA, 2)
        DTK.IEPS = Math.Round(DTK.IEPS, 2)
    End Function

    ''' <summary>
    ''' Totals the bonuses recorded for one day and splits them between IVA 0% and 16%. Each
    ''' INGRESOS_EGRESOS row for that date whose CONCEPTO matches the BONIFICACIONES value from
    ''' Conf.ini gives an amount and a ticket. That ticket's PARTIDAS totals per IVA rate set the
    ''' split. Grouping by all four selected columns merges identical rows, so two equal bonuses for
    ''' the same ticket count once. Sums are rounded to six decimals, and the connection passed in
    ''' must be open.
    ''' </summary>
    Private Function Bonificaciones(ByVal Fecha As DateTime, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlClient.SqlConnection) As T016
        Dim TablaITICK As String = "PARTIDAS"
        Bonificaciones.Tasa0 = 0
        Bonificaciones.Tasa16 = 0
        Dim VentasGenerales As New DataTable
        Dim FechaF As String = Strings.Format(Fecha, "yyyyMMdd")
        Dim DescBonif As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BONIFICACIONES", "")
        Dim SqlTicks As String = "SELECT     IMPORTE, FECHA, CONCEPTO, IDVENTA  FROM dbo.INGRESOS_EGRESOS  GROUP BY IMPORTE, FECHA, CONCEPTO, IDVENTA   HAVING CONCEPTO IN ('" & DescBonif & "') AND FECHA = '" & FechaF & "'"
        VentasGenerales = cls.LeerSQL(SqlTicks, cnx)
        Dim Detalle As New DataTable
        For Each row As DataRow In VentasGenerales.Rows
            Dim T0 As Double = 0
            Dim T16 As Double = 0
            Dim IDVenta As Long = row("IDVENTA")
            Dim Importe As Double = row("IMPORTE")
            Dim Sql1 As String = "SELECT     IVA_PORC, SUM(SUBTOTAL_DESP_DESC) AS SUBTOTAL, SUM(IVA) AS IVA, SUM(TOTAL) AS TOTAL  FROM " & TablaITICK & " WHERE IDVENTA = " & IDVenta & " GROUP BY IVA_PORC"
            Detalle = cls.LeerSQL(Sql1, cnx)
            For Each row2 As DataRow In Detalle.Rows
                ' GROUP BY leaves one row per rate, so assignment takes that rate's total. Rates
                ' other than 0 and 16 are not read.
                If row2("IVA_PORC") = 0 Then
                    T0 = row2("TOTAL")
                ElseIf row2("IVA_PORC") = 16 Then
                    T16 = row2("TOTAL")
                End If
            Next
            Dim SubTotal As Double = T0 + T16
            ' A ticket with no rows at rate 0 or 16 has no share to split, so its bonus is skipped.
            If SubTotal = 0 Then Continue For
            ' Splits the bonus amount in proportion to each rate's share of the ticket total.
            ' Example: T0 300, T16 700, Importe 50 gives 15 and 35.
            Dim Porc0 As Double = (T0 * 100) / SubTotal
            Dim Porc16 As Double = (T16 * 100) / SubTotal

            Bonificaciones.Tasa0 = Bonificaciones.Tasa0 + (((Importe * Porc0) / 100))
            Bonificaciones.Tasa16 = Bonificaciones.Tasa16 + (((Importe * Porc16) / 100))
        Next
        Bonificaciones.Tasa0 = Math.Round(Bonificaciones.Tasa0, 6)
        Bonificaciones.Tasa16 = Math.Round(Bonificaciones.Tasa16, 6)
    End Function

    ''' <summary>
    ''' Returns the Total column of the first CABEZAS_PAGOS row with this ID, read through the
    ''' connection passed in.
    ''' </summary>
    Private Function TotalTicket(ByVal IDTicket As Long, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlClient.SqlConnection) As Double
        Dim TABLA210 As New DataTable
        Dim TablaITICK As String = "CABEZAS_PAGOS"
        TABLA210 = cls.LeerSQL("Select Total from " & TablaITICK & " WHERE ID= " & IDTicket, cnx)
        Return TABLA210(0).Item(0)
    End Function

    ''' <summary>
    ''' Loads the tickets to invoice. These are CABEZAS rows dated from the start to the end date,
    ''' both included by BETWEEN, with the status chosen below, ordered by ID. It keeps the columns
    ''' built in Load and only clears rows. It opens the shared cnx for DTK, DameBaseIEPS2 and
    ''' Devolucion and closes it on both the empty and the filled path. The grid and totals left
    ''' here are what btnAceptar saves and btnCFDI sends.
    ''' </summary>
    Private Sub btnDia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDia.Click
        Dim Ticket As TicK
        Dim BaseIEPS As sBaseIEPS
        Dim T016 As T016

        Dim Fecha As DateTime
        Fecha = txtFechaFactIni.Fecha
        Dim Detalle As New DataTable
        Grid.Rows.Clear()
        If cls.Conexion(cnx) = False Then Exit Sub
        Dim SQL As String = ""
        Dim SQLEstatus As String
        Dim Sql1 As String

        Me.Cursor = Cursors.WaitCursor

        ' With neither GloActivos nor GloPagados set, no ticket is read. The check boxes are
        ' disabled and only mirror those flags.
        If chkActivas.Checked = True And chkPagadas.Checked = True Then
            SQLEstatus = "dbo.CABEZAS.STATUS  IN('A','P')"
        ElseIf modFacturas.GloActivos Then
            SQLEstatus = "dbo.CABEZAS.STATUS ='A'"
        ElseIf modFacturas.GloPagados Then
            SQLEstatus = "dbo.CABEZAS.STATUS ='P'"
        Else
            SQLEstatus = "1=0"
        End If
        ' Dates are passed as yyyyMMdd literals, a form SQL Server reads the same way under any
        ' language setting.
        Dim Fech1 As String = Strings.Format(txtFechaFactIni.Fecha, "yyyyMMdd")
        Dim Fech2 As String = Strings.Format(txtFechaFactFin.Fecha, "yyyyMMdd")

        Dim TicketsF As New DataTable
        SQL = "SELECT CABEZAS.CAJA, CABEZAS.FOLIO, CABEZAS.ID, CABEZAS.TOTAL AS TOTALPAGO, CABEZAS.CAJA, CABEZAS.FECHA FROM CABEZAS WHERE   CABEZAS.FECHA BETWEEN '" & Fech1 & "' AND '" & Fech2 & "'  AND " & SQLEstatus & " ORDER BY dbo.CABEZAS.ID"
        TicketsF = cls.LeerSQL(SQL, cnx)
        If TicketsF.Rows.Count = 0 Then
            Me.Cursor = Cursors.Default
            Mensaje.Mensaje("No se encontraron ventas en rango de fechas especificado", "", True, False, True)
            cnx.Close()
            Exit Sub
        End If


        'VENTAS
        Grid.Rows.Add(TicketsF.Rows.Count)
        Dim ConceptoF As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CFDIMOSTR", "FOLIO")
        ' All rows were added just above, and Linea fills them by index in query order, exactly as
        ' in Cargar.
        Dim Linea As Integer = 0

        For Each row As DataRow In TicketsF.Rows
            Ticket = DTK(CType(row("ID"), Long))
            BaseIEPS = DameBaseIEPS2(CType(row("ID"), Long))
            Grid.Item("ID", Linea).Value = row("ID")
            Grid.Item("CAJA", Linea).Value = row("CAJA")
            Grid.Item("FOLIO", Linea).Value = row("FOLIO")
            Grid.Item("DESCRIPCION", Linea).Value = "VENTAS"
            Grid.Item("T0", Linea).Value = Ticket.SubTotalT0
            Grid.Item("T16", Linea).Value = Ticket.SubTotalT16
            Grid.Item("BASE6", Linea).Value = BaseIEPS.BaseT6
            Grid.Item("BASE8", Linea).Value = BaseIEPS.BaseT8
            Grid.Item("IEPS6", Linea).Value = BaseIEPS.IEPS6
            Grid.Item("IEPS8", Linea).Value = BaseIEPS.IEPS8

            T016.IVA = 0
            T016.Tasa0 = 0
            T016.Tasa16 = 0
            Grid.Item("DESCTOT0", Linea).Value = Ticket.DesctoT0
            Grid.Item("DESCTOT16", Linea).Value = Ticket.DesctoT16
            Grid.Item("BONIFT0", Linea).Value = T016.Tasa0
            Grid.Item("BONIFT16", Linea).Value = T016.Tasa16
            Grid.Item("SUBTOTAL", Linea).Value = Ticket.SubTotalT0 + Ticket.SubTotalT16
            Grid.Item("DESCUENTO", Linea).Value = Ticket.DesctoT0 + Ticket.DesctoT16 + T016.Tasa0 + T016.Tasa16
            Grid.Item("SUB_DESC", Linea).Value = Grid.Item("SUBTOTAL", Linea).Value - Grid.Item("DESCUENTO", Linea).Value
            Grid.Item("IEPS", Linea).Value = Ticket.IEPS
            Grid.Item("IVA", Linea).Value = Ticket.IVA
            Grid.Item("TOTAL", Linea).Value = Grid.Item("SUB_DESC", Linea).Value + Grid.Item("IEPS", Linea).Value + Grid.Item("IVA", Linea).Value
            Dim IDDev As Long = Devolucion(Grid.Item("ID", Linea).Value, cls, cnx)
            If IDDev > 0 Then
                Grid.Item("IDDEV", Linea).Value = IDDev
                Grid.Rows(Linea).DefaultCellStyle.ForeColor = Color.Red
            End If
            Linea = Linea + 1
        Next
        'FIN VENTAS

        For j As Integer = 0 To Grid.Rows.Count - 1
            ' Same pairing as in Cargar. A return ticket outside the loaded dates or statuses has
            ' no row, so its sale keeps an empty IDDEV.
            If Grid("IDDEV", j).Value > 0 Then
                Dim IDDevJ As Long = Grid("IDDEV", j).Value
                Grid("IDDEV", j).Value = Nothing
                For K As Integer = 0 To Grid.Rows.Count - 1
                    If K <> j AndAlso Grid("ID", K).Value = IDDevJ Then
                        Grid.Rows(K).DefaultCellStyle.BackColor = Color.Red
                        Grid("IDDEV", j).Value = K
                        Exit For
                    End If
                Next
            End If
        Next

        cnx.Close()

        Dim descto1 As Double = 0
        Dim descto2 As Double = 0
        Dim subtotal As Double
        Dim SubTotalT0 As Double
        Dim SubTotalT16 As Double
        Dim IEPS As Double
        Dim IVA As Double
        ' These totals boxes become the invoice header in btnAceptar and the CFDI header in
        ' btnCFDI.
        For j As Integer = 0 To Grid.Rows.Count - 1
            SubTotalT0 = SubTotalT0 + Grid("T0", j).Value
            SubTotalT16 = SubTotalT16 + Grid("T16", j).Value
            descto1 += Grid("DESCTOT0", j).Value
            descto2 += Grid("DESCTOT16", j).Value
            T016.Tasa0 += Grid("BONIFT0", j).Value
            T016.Tasa16 += Grid("BONIFT16", j).Value
            IEPS += Grid("IEPS", j).Value
            IVA += Grid("IVA", j).Value
        Next
        txtSubTotalT0.Valor = SubTotalT0
        txtSubTotalT16.Valor = SubTotalT16
        txtDesctoT0.Valor = descto1
        txtDesctoT16.Valor = descto2
        txtBonifT0.Valor = T016.Tasa0
        txtBonift16.Valor = T016.Tasa16
        txtIEPS.Valor = IEPS
        txtIVA.Valor = IVA
        txtTotal.Valor = SubTotalT0 + SubTotalT16 - descto1 - descto2 - T016.Tasa0 - T016.Tasa16 + IEPS + IVA
        Me.Cursor = Cursors.Default
        lblCuantos.Text = Grid.Rows.Count
        btnAceptar.Enabled = True
    End Sub

    ''' <summary>
    ''' Math.Round's default midpoint rule rounds halves to the even digit, so 0.125 gives 0.12.
    ''' </summary>
    Private Function Redondo(ByVal Monto As Double) As Double
        Return Math.Round(Monto, 2)
    End Function

    ''' <summary>
    ''' Finds the return ticket for a sale. The first INGRESOS_EGRESOS row for ID with OBSERVACIONES
    ''' 'DEVOLUCION' gives a REFERENCIA, and the CABEZAS ticket with that REFERENCIA supplies the
    ''' returned ID. It returns 0 when no such movement exists and uses the connection passed in.
    ''' </summary>
    Private Function Devolucion(ByVal ID As Long, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlClient.SqlConnection) As Long
        Devolucion = 0
        Dim TABLA210 As New DataTable
        TABLA210 = cls.LeerSQL("SELECT REFERENCIA FROM INGRESOS_EGRESOS WHERE IDVENTA=" & ID & " AND OBSERVACIONES='DEVOLUCION'", cnx)
        If TABLA210.Rows.Count > 0 Then
            TABLA210 = cls.LeerSQL("SELECT ID FROM CABEZAS WHERE REFERENCIA='" & TABLA210(0).Item(0) & "'", cnx)
            Devolucion = TABLA210(0).Item(0)
        End If
    End Function

    ''' <summary>
    ''' Turns the grid into one CFDI line per ticket and passes them, with header totals, to
    ''' clsCFDI.clsTimbrado. Each line has quantity 1, the ticket folio as its code, and fixed
    ''' product and unit keys. Bonuses are folded into the discount columns. A row whose TOTAL is
    ''' not above 0.1 only beeps and is left out. Header amounts come from the totals boxes, not
    ''' from the lines.
    ''' </summary>
    Private Sub btnCFDI_Click(sender As System.Object, e As System.EventArgs) Handles btnCFDI.Click
        Dim tblPartidas As New DataTable
        Dim row As DataRow
        Dim Total As Double
        ' Columns added by name only are string columns, so every value in this table is stored as
        ' text.
        tblPartidas.Columns.Add("CODIGO")
        tblPartidas.Columns.Add("CANTIDAD")
        tblPartidas.Columns.Add("UMEDIDA")
        tblPartidas.Columns.Add("DESCRIPCION")
        tblPartidas.Columns.Add("T0")
        tblPartidas.Columns.Add("T16")
        tblPartidas.Columns.Add("DESCTOT0")
        tblPartidas.Columns.Add("DESCTOT16")
        tblPartidas.Columns.Add("IEPS")
        tblPartidas.Columns.Add("IVA")
        tblPartidas.Columns.Add("TOTAL")
        tblPartidas.Columns.Add("%IEPS")
        tblPartidas.Columns.Add("%IVA")
        tblPartidas.Columns.Add("CLAVEPRODSERV")
        tblPartidas.Columns.Add("CLAVEUNIDAD")
        tblPartidas.Columns.Add("BASE8")
        tblPartidas.Columns.Add("BASE6")
        tblPartidas.Columns.Add("IEPS8")
        tblPartidas.Columns.Add("IEPS6")
        tblPartidas.Columns.Add("002")
        tblPartidas.Columns.Add("003")

        For i As Integer = 0 To Grid.Rows.Count - 1
            ' A sale paired through IDDEV gets its partner row's amounts added to its own line.
            ' The partner's amounts therefore reach the CFDI through this line even when the
            ' partner row itself is skipped.
            If Grid.Item(Grid.Columns("TOTAL").Index, i).Value > 0.1 Then
                row = tblPartidas.NewRow()
                row("CODIGO") = Grid.Item("FOLIO", i).Value
                row("CANTIDAD") = 1
                row("UMEDIDA") = "NA"
                row("DESCRIPCION") = Grid.Item("DESCRIPCION", i).Value
                If Len(Grid.Item("IDDEV", i).Value) > 0 Then
                    Dim Renglon As Integer = Grid.Item("IDDEV", i).Value
                    ' Amounts are added first, then rounded. Example: T0 120.456 on this row and
                    ' 30 on row Renglon give Redondo(150.456) = 150.46.
                    row("T0") = Redondo(Grid.Item(Grid.Columns("T0").Index, i).Value + Grid.Item(Grid.Columns("T0").Index, Renglon).Value)
                    row("T16") = Redondo(Grid.Item(Grid.Columns("T16").Index, i).Value + Grid.Item(Grid.Columns("T16").Index, Renglon).Value)
                    row("DESCTOT0") = Redondo(Grid.Item(Grid.Columns("DESCTOT0").Index, i).Value + Grid("BONIFT0", i).Value + Grid.Item(Grid.Columns("DESCTOT0").Index, Renglon).Value)
                    row("DESCTOT16") = Redondo(Grid.Item(Grid.Columns("DESCTOT16").Index, i).Value + Grid("BONIFT16", i).Value + Grid.Item(Grid.Columns("DESCTOT16").Index, Renglon).Value)
                    row("IEPS") = Redondo(Grid.Item(Grid.Columns("IEPS").Index, i).Value + Grid.Item(Grid.Columns("IEPS").Index, Renglon).Value)
                    row("IVA") = Redondo(Grid.Item(Grid.Columns("IVA").Index, i).Value + Grid.Item(Grid.Columns("IVA").Index, Renglon).Value)
                    row("TOTAL") = Redondo(Grid.Item(Grid.Columns("TOTAL").Index, i).Value + Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value)
                    ' Base and rate-IEPS values are rounded per row before adding, unlike the
                    ' columns above, which are rounded once after adding.
                    row("BASE6") = Redondo(Grid("BASE6", i).Value) + Redondo(Grid("BASE6", Renglon).Value)
                    row("BASE8") = Redondo(Grid("BASE8", i).Value) + Redondo(Grid("BASE8", Renglon).Value)
                    row("IEPS6") = Redondo(Grid("IEPS6", i).Value) + Redondo(Grid("IEPS6", Renglon).Value)
                    row("IEPS8") = Redondo(Grid("IEPS8", i).Value) + Redondo(Grid("IEPS8", Renglon).Value)
                Else
                    row("T0") = Redondo(Grid.Item(Grid.Columns("T0").Index, i).Value)
                    row("T16") = Redondo(Grid.Item(Grid.Columns("T16").Index, i).Value)
                    row("DESCTOT0") = Redondo(Grid.Item(Grid.Columns("DESCTOT0").Index, i).Value + Grid("BONIFT0", i).Value)
                    row("DESCTOT16") = Redondo(Grid.Item(Grid.Columns("DESCTOT16").Index, i).Value + Grid("BONIFT16", i).Value)
                    row("IEPS") = Redondo(Grid.Item(Grid.Columns("IEPS").Index, i).Value)
                    row("IVA") = Redondo(Grid.Item(Grid.Columns("IVA").Index, i).Value)
                    row("TOTAL") = Redondo(Grid.Item(Grid.Columns("TOTAL").Index, i).Value)
                    row("BASE6") = Redondo(Grid("BASE6", i).Value)
                    row("BASE8") = Redondo(Grid("BASE8", i).Value)
                    row("IEPS6") = Redondo(Grid("IEPS6", i).Value)
                    row("IEPS8") = Redondo(Grid("IEPS8", i).Value)
                End If
                row("%IVA") = Grid.Item(Grid.Columns("%IVA").Index, i).Value
                row("%IEPS") = Grid.Item(Grid.Columns("%IEPS").Index, i).Value
                row("CLAVEPRODSERV") = "01010101"
                row("CLAVEUNIDAD") = "ACT"

                tblPartidas.Rows.Add(row)
            Else
                Beep()
            End If
        Next
        ' F is typed Object, so each member used below is bound at run time and its name is only
        ' checked when that line runs.
        Dim F As Object = Tardio("clsCFDI.clsTimbrado")
        If Len(txtObservaciones.Text) > 0 Then
            F.Observaciones = txtObservaciones.Text
        End If
        With F
            .FacturaPeriodo = True
            .TipoComprobante = TardioEnum("clsCFDI.clsTimbrado+tipoTimbrado", "FFactura")
            .Cliente = "MOSTR"
            .Serie = txtSerie.Texto
            .Folio = txtFolio.Texto
            .Vendedor = ""
            .FechaVenc = txtFechaFactFin.Fecha
            .ListaPrecio = 1
            Dim descto As Double
            descto = txtDesctoT0.Valor + txtDesctoT16.Valor
            Dim IVA As Double
            IVA = txtIVA.Valor
            Dim IEPS As Double
            IEPS = txtIEPS.Valor

            Dim totalcfd As Double
            ' Example: subtotals 1000 and 500, discounts 30, IVA 78.40 and IEPS 0 give Subtotal
            ' 1500, Descuento 30 and Total 1548.40.
            Total = txtSubTotalT0.Valor + txtSubTotalT16.Valor
            totalcfd = Total - descto + IVA + IEPS
            .Subtotal = Total.ToString
            .Descuento = descto.ToString
            .IVA = IVA.ToString
            .IEPS = IEPS.ToString
            .Total = totalcfd.ToString
            .dtPartidas = tblPartidas
            .PDescto1 = 0
            .PDescto2 = 0
            .PDescto3 = 0
            ' The caption, set by Cargar or by an earlier successful run, selects view mode.
            ' Afterwards, Ok True changes the caption so the next click views the CFDI instead of
            ' issuing it again.
            If btnCFDI.Text = "Ver CFDI" Then
                .Ver = True
                .MostrarPeriodos()
            Else
                .MostrarPeriodos()
            End If
            If .Ok Then btnCFDI.Text = "Ver CFDI"
        End With
    End Sub

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the invoice in one transaction. It reserves the folio, writes a FACTURAS header and
    ''' one line per grid row through GrabaDoctoAtomico, then marks the tickets as invoiced. Any
    ''' exception rolls all of it back and leaves the form editable, though txtFolio may already
    ''' show the reserved folio. On success the grid and date boxes are locked, and btnCFDI is the
    ''' next step.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        If txtTotal.Valor = 0 Then
            Mensaje.Mensaje("No se puede generar una factura en 0's", "", True, False, True)
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor

        ' Kept so the user can be told afterwards if the reserved folio differs from the one first
        ' shown.
        Dim FolioAnterior As Long = Val(txtFolio.Texto)
        Dim cls As New clsConexiones.clsConexiones
        Dim cnx As New SqlClient.SqlConnection
        If cls.Conexion(cnx) = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        'GRABAR PARTIDAS Y DOCTOS

        ' para la tran 
        Dim tran As SqlClient.SqlTransaction
        Dim sObserva As String


        ' Every statement from here to Commit runs on this transaction; each helper below receives
        ' both cnx and tran.
        tran = cnx.BeginTransaction("COMPRA")
        Dim NumeroMov As String
        sObserva = ""


        ' Intentar ejecutar el comando.
        Dim TablaH As New DataTable

        Dim Movimiento As Boolean = False
        Dim NMovimientos As Long = 0

        Try

            ' Returns the folio actually reserved for this serie inside the transaction, starting
            ' from the one shown. It replaces the shown folio, so the header, REFERENCIA and the
            ' ticket mark all use it. A folio that CInt cannot convert throws and is rolled back.
            Dim idMov As Long = cls.IncrementaFolioAtomicoFacturas("FACTURAS", txtSerie.Texto, CInt(txtFolio.Texto), cnx, tran)
            txtFolio.Texto = idMov
            ' Obtener y actualizar el siguiente Folio con el de la serie

            Dim CrearTablas As New clsCrearTablas.clsCrearTablas
            Dim TablaH1 As DataTable = CrearTablas.FacturasCabeza(False)

            ' Crear  las tablas para meter los datos.
            Dim rFila As DataRow
            rFila = TablaH1.NewRow

            ' Header for the counter customer, dated on the end date. CARGOS and SALDO equal the
            ' total, and REFERENCIA is 'SERIE-FOLIO'. SUBTOTAL_DESP_DESC subtracts the discount
            ' boxes. Example: 1000 + 500 − 30 = 1470.
            rFila("TIPO") = "D"
            rFila("FECHA") = Me.txtFechaFactFin.Fecha
            rFila("FECHAV") = Me.txtFechaFactFin.Fecha
            rFila("DOCUMENTO") = "FACT"
            rFila("SERIE") = Me.txtSerie.Texto
            rFila("FOLIO") = Me.txtFolio.Texto
            rFila("USUARIO") = Me.txtUsuario.Texto
            rFila("STATUS") = "A"
            rFila("REFERENCIA") = Me.txtSerie.Texto & "-" & Me.txtFolio.Texto
            rFila("AFECTA_CXC") = False
            rFila("CARGOS") = Me.txtTotal.Valor
            rFila("ABONOS") = 0
            rFila("SALDO") = Me.txtTotal.Valor
            rFila("SALDADO") = True
            rFila("CLIENTE") = "MOSTR"
            rFila("SUBTOTAL_ANTES_DESC") = Me.txtSubTotalT0.Valor + Me.txtSubTotalT16.Valor
            rFila("DESCUENTO_PORC") = 0
            rFila("DESCUENTO_MONTO") = Me.txtDesctoT0.Valor + Me.txtDesctoT16.Valor
            rFila("SUBTOTAL_DESP_DESC") = Me.txtSubTotalT0.Valor + Me.txtSubTotalT16.Valor - Me.txtDesctoT0.Valor - Me.txtDesctoT16.Valor
            rFila("IVA") = Me.txtIVA.Valor
            rFila("IEPS") = Me.txtIEPS.Valor
            rFila("TOTAL") = Me.txtTotal.Valor
            rFila("VENDEDOR") = ""
            rFila("OBSERVACIONES") = Me.txtObservaciones.Text
            rFila("FORMA_PAGO") = "CONTADO"
            rFila("SALDADO") = True
            rFila("LISTA_PRECIOS") = 1
            TablaH1.Rows.Add(rFila)

            Dim TablaP As New DataTable
            TablaP = CrearTablas.FacturasPart(False)
            Dim Costo, CostoAnt As Double
            Dim Solo1 As Boolean
            'Crear  las tablas para meter los datos.
            For vCont = 0 To Me.Grid.Rows.Count - 1
                Dim Codigo As String

                ' función para registrar la partida

                Costo = 1
                Codigo = Me.Grid.Item(Me.Grid.Columns("FOLIO").Index, vCont).Value
                Dim Desc As String = Me.Grid.Item(Me.Grid.Columns("DESCRIPCION").Index, vCont).Value
                ' Costo is fixed at 1, so the loop ends early only on a row with an empty
                ' DESCRIPCION, dropping that row and every row after it.
                If Costo = 0.0 Or Desc = "" Then
                    Exit For
                End If

                rFila = TablaP.NewRow
                rFila("IDDOCTO") = 0
                rFila("NUM_PARTIDA") = 1 + vCont
                rFila("CODIGO") = "ACT"
                rFila("TIPO_PROCTO") = "I"
                ' Each line stands for one ticket: its ID goes into UMEDIDA and REFERENCIA, the
                ' quantity is 1, and the price fields carry the ticket's amounts.
                rFila("UMEDIDA") = Me.Grid.Item(Me.Grid.Columns("ID").Index, vCont).Value
                rFila("CANTIDAD") = 1
                rFila("IVA_PORC") = Val(Me.Grid.Item(Me.Grid.Columns("%IVA").Index, vCont).Value)
                rFila("IEPS_PORC") = Val(Me.Grid.Item(Me.Grid.Columns("%IEPS").Index, vCont).Value)
                rFila("PRECIO_LISTA") = Me.Grid.Item(Me.Grid.Columns("TOTAL").Index, vCont).Value
                rFila("PRECIO_SIVA") = Me.Grid.Item(Me.Grid.Columns("T16").Index, vCont).Value + Me.Grid.Item(Me.Grid.Columns("T0").Index, vCont).Value
                rFila("IVA") = Me.Grid.Item(Me.Grid.Columns("IVA").Index, vCont).Value
                rFila("IEPS") = Me.Grid.Item(Me.Grid.Columns("IEPS").Index, vCont).Value
                rFila("DESCUENTO") = Me.Grid.Item(Me.Grid.Columns("DESCTOT0").Index, vCont).Value + Me.Grid.Item(Me.Grid.Columns("DESCTOT16").Index, vCont).Value
                ' PRECIO_CON_DESC and SUBTOTAL_DESP_DESC get the same value, T0 plus T16 less both
                ' discounts. Example: 100 + 200 − 10 − 0 = 290.
                rFila("PRECIO_CON_DESC") = Me.Grid.Item(Me.Grid.Columns("T16").Index, vCont).Value + Me.Grid.Item(Me.Grid.Columns("T0").Index, vCont).Value - Me.Grid.Item(Me.Grid.Columns("DESCTOT0").Index, vCont).Value - Me.Grid.Item(Me.Grid.Columns("DESCTOT16").Index, vCont).Value
                rFila("SUBTOTAL_ANTES_DESC") = Me.Grid.Item(Me.Grid.Columns("T16").Index, vCont).Value + Me.Grid.Item(Me.Grid.Columns("T0").Index, vCont).Value
                rFila("SUBTOTAL_DESP_DESC") = Me.Grid.Item(Me.Grid.Columns("T16").Index, vCont).Value + Me.Grid.Item(Me.Grid.Columns("T0").Index, vCont).Value - Me.Grid.Item(Me.Grid.Columns("DESCTOT0").Index, vCont).Value - Me.Grid.Item(Me.Grid.Columns("DESCTOT16").Index, vCont).Value
                rFila("TOTAL") = Me.Grid.Item(Me.Grid.Columns("TOTAL").Index, vCont).Value
                rFila("DESCUENTO_PORC") = 0
                rFila("DEVOLUCIONES") = 0
                rFila("REFERENCIA") = Me.Grid.Item("ID", vCont).Value
                rFila("APLICO_POLITICA") = False
                rFila("PRECIO_POLITICA") = 0
                rFila("OBSERVACIONES") = Desc

                TablaP.Rows.Add(rFila)

            Next
            Dim ventas As New clsDocto.clsDocto
            Dim Registra As Integer

            ' A result above 0 counts as success. Anything else becomes the exception below, so
            ' the catch rolls back the folio and header too.
            Registra = ventas.GrabaDoctoAtomico(TablaH1, TablaP, "FACTURAS", cnx, tran)
            Dim Movimientos As Boolean = False

            Dim comand1 As New SqlClient.SqlCommand
            If Registra > 0 Then
                '                VENTA PAGADA DE DIA ACTUAL
                'hace el update de masivo

                Dim FechaI, FechaF As DateTime
                Dim Fech1, Fech2 As String
                FechaI = Me.txtFechaFactIni.Fecha
                FechaF = Me.txtFechaFactFin.Fecha
                Fech1 = Strings.Format(FechaI, "yyyyMMdd")
                Fech2 = Strings.Format(FechaF, "yyyyMMdd")
                Dim ITICK As String = "CABEZAS"
                Dim Estatus As String
                If modFacturas.GloActivos = True Then
                    Estatus = "A"
                ElseIf modFacturas.GloPagados = True Then
                    Estatus = "P"
                End If

                ' The UPDATE runs in the same transaction as the header and lines, so any failure
                ' rolls back the invoice and the ticket marks together. It selects the active or
                ' paid tickets whose IDs are in the grid, within the date range. Cargar later finds
                ' these tickets again by FACTURA equal to this 'SERIE-FOLIO' string and
                ' STATUS='F'.
                Dim IDsGrid As String = ""
                ' The ID list covers every grid row, including rows btnCFDI leaves out because
                ' their total is not above 0.1.
                For r As Integer = 0 To Grid.Rows.Count - 1
                    If IDsGrid <> "" Then IDsGrid &= ","
                    IDsGrid &= CLng(Grid.Item("ID", r).Value)
                Next
                Dim Query_Actualiza As String = "UPDATE   " & ITICK & " SET STATUS='F', FACTURADO=1, FACTURA='" & txtSerie.Texto & "-" & txtFolio.Texto & "' WHERE STATUS IN ('A','P') AND ID IN (" & IDsGrid & ") and FECHA  BETWEEN '" & Fech1 & "' AND '" & Fech2 & "' "
                cls.EjecutaSQLAtomico(Query_Actualiza, cnx, tran)

            Else
                Throw New Exception("No se pudo grabar el documento.")
            End If

            ' Commit makes the folio, the document and the ticket marks visible together.
            tran.Commit()
        Catch ex As Exception
            ' On failure the whole save is undone and the form stays editable for a retry. A
            ' rollback failure is written to the console and the save stops there as well.
            Try
                tran.Rollback()
                cnx.Close()
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            Catch exRollback As Exception
                ' Throws an InvalidOperationException if the connection 
                ' is closed or the transaction has already been rolled 
                ' back on the server.
                Console.WriteLine("Rollback Exception Type: {0}", exRollback.GetType())
                Console.WriteLine("  Message: {0}", exRollback.Message)
                cnx.Close()
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            End Try
        End Try
        cnx.Close()
        Me.Cursor = Cursors.Default
        Dim Mensaje1 As String = ""
        ' Shows the new folio when IncrementaFolioAtomicoFacturas moved it away from the one first
        ' shown.
        If FolioAnterior <> Val(txtFolio.Texto) Then
            Mensaje1 = "Por actualización el Folio a cambiado a " & txtFolio.Texto & "."
        End If

        If sObserva <> "" Then

            If sObserva <> "Movimiento creado con éxito" Then
                Mensaje.Mensaje("Factura registrada con éxito, pero error al crear el cargo: ", sObserva, True, False, True)
            Else
                Mensaje.Mensaje("Factura registrada con éxito.", Mensaje1, True, False, True)
            End If
        Else
            Mensaje.Mensaje("Factura registrada con éxito.", Mensaje1, True, False, True)
        End If

        ' Locks the grid so it keeps the saved rows for btnCFDI, which reads the grid, not the
        ' database.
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

    Private Sub txtFechaFactIni_Load(sender As Object, e As System.EventArgs) Handles txtFechaFactIni.Load

    End Sub

    ''' <summary>
    ''' Copying the start date into the end date gives a one-day range by default, so a different
    ''' end date must be entered after the start date.
    ''' </summary>
    Private Sub txtFechaFactIni_txtLostFocus() Handles txtFechaFactIni.txtLostFocus
        txtFechaFactFin.Fecha = txtFechaFactIni.Fecha
    End Sub

    ''' <summary>
    ''' Copies the CAJA, FOLIO, DESCRIPCION, SUB_DESC, IEPS, IVA and TOTAL columns, chosen by index,
    ''' into a DataTable. They then go cell by cell into a new Excel workbook started through COM
    ''' interop, with headers in row 1 and one grid row per sheet row below. The workbook is shown
    ''' to the user and not saved.
    ''' </summary>
    Private Sub btnExpExcel_Click(sender As System.Object, e As System.EventArgs) Handles btnExpExcel.Click
        Dim filas As Integer = Grid.Rows.Count - 1
        Me.Cursor = Cursors.WaitCursor
        Dim ds As New DataSet
        ds.Tables.Add()

        For c As Integer = 0 To Grid.ColumnCount - 1
            ' These indices follow ColumnasGrid's order. The same list is repeated in the data
            ' loop below, and both must match so values line up under their headers.
            If c = 0 Or c = 1 Or c = 2 Or c = 13 Or c = 14 Or c = 15 Or c = 16 Then
                ' Columns added by name only are string columns, so each grid value is stored as
                ' text before it reaches Excel.
                ds.Tables(0).Columns.Add(Grid.Columns(c).HeaderText)
            End If
        Next
        ' Add rows to the dataset from the datagridview.
        For x As Integer = 0 To Grid.RowCount - 1
            Dim col As Integer = 0
            Dim workRow As DataRow = ds.Tables(0).NewRow
            For y As Integer = 0 To Grid.Columns.Count - 1
                If y = 0 Or y = 1 Or y = 2 Or y = 13 Or y = 14 Or y = 15 Or y = 16 Then
                    workRow(col) = Grid.Rows(x).Cells(y).Value
                    col += 1
                End If
            Next
            ds.Tables(0).Rows.Add(workRow)
        Next

        ' ' Create a new Excel Object and Workbook.
        Dim exApp As New Microsoft.Office.Interop.Excel.Application
        Dim exBook As Microsoft.Office.Interop.Excel.Workbook = exApp.Workbooks.Add
        Dim exSheet As Microsoft.Office.Interop.Excel.Worksheet = exBook.ActiveSheet
        exSheet.Name = "Prefactura"
        ' Copy the datatable to the Worksheet
        Dim dataTab As DataTable = ds.Tables(0)
        Dim colCount As Integer
        Dim rowCount As Integer
        colCount = 0
        rowCount = 0
        For Each dc As DataColumn In dataTab.Columns
            colCount = colCount + 1
            ' exApp.Cells refers to the active sheet, which is exSheet in the workbook just added.
            exApp.Cells(1, colCount) = dc.ColumnName
        Next
        For Each dr As DataRow In dataTab.Rows
            rowCount = rowCount + 1
            colCount = 0
            For Each dc As DataColumn In dataTab.Columns
                colCount = colCount + 1
                exApp.Cells(rowCount + 1, colCount) = dr(dc.ColumnName)
            Next
        Next
        exSheet.Columns.AutoFit()
        Dim Exito As Boolean = False
        Try
        Catch ex As Exception
            Exito = False
        End Try

        ' Excel is left open and visible for the user to save or close the workbook.
        exApp.Visible = True
        Me.Cursor = Cursors.Default

    End Sub

End Class
