''' <summary>
''' Lists one of five families of sales documents (invoices, remissions, returns, orders, quotes)
''' chosen by tipoDoctos, and launches the editors, reports and CFDI tools that act on them. On load
''' it reads Conf.ini and Vistas.ini, builds the report tree for the current family from the Menus
''' table (IniciarMenu, CrearDataSet, CrearNodosDelPadre) and sets toolbar permissions
''' (InicioBotones). btnMostrar queries the family's view into that family's DataTable, points
''' dtTemp at it and counts pages; RefrescaGrid then fills the page list and shows page 1 through
''' paginar. The ini, fin, VistaDefault, TotalPaginas and PFiltro fields carry the paging state
''' between these calls. Clicking a family image switches tipoDoctos and shows that family's last
''' loaded table without querying again.
''' </summary>
Public Class frmListadoFacturas
    ''' <summary>
    ''' Holds the single table TablaArbol. CrearDataSet makes a new DataSet every time IniciarMenu
    ''' runs, and CrearNodosDelPadre reads the table to build TreeView1.
    ''' </summary>
    Private dataSetArbol As DataSet

    ''' <summary>
    ''' The five view names come from Vistas.ini in Load. They are concatenated into the FROM clause
    ''' in btnMostrar and passed to frmVistas and to the smart view for the current family.
    ''' </summary>
    Public strVistaFacturas As String
    Public strVistaRemisiones As String
    Public strVistaPedidos As String
    Public strVistaCotizaciones As String
    Public strVistaDevoluciones As String
    ''' <summary>
    ''' tipoDoctos holds one of these values, and it is passed unchanged to frmVistas and to
    ''' clsReporte.TipoDocumento.
    ''' </summary>
    Public Enum famVentas
        Facturas = 1
        Remisiones = 2
        Devoluciones = 3
        Pedidos = 4
        Cotizaciones = 5
    End Enum
    ''' <summary>
    ''' Holds one entry per Menus row of the current section, index for index, with its tag and its
    ''' ID. TreeView1_DoubleClick searches it by tag to get the permission code for a report node.
    ''' </summary>
    Dim Perfil() As Perfiles
    Private Structure Perfiles
        Dim Vector As Integer
        Dim TAG As String
    End Structure


    ''' <summary>
    ''' The family currently shown. It is read in Load and changed only by the five image click
    ''' handlers.
    ''' </summary>
    Public tipoDoctos As famVentas
    ''' <summary>
    ''' False while RefrescaGrid refills cbxPaginas, so the SelectedIndexChanged events raised
    ''' during the refill do not page. It is also False before the first query, so choosing a page
    ''' then does nothing.
    ''' </summary>
    Dim PFiltro As Boolean         'Bandera para verificar 
    Dim BindingSource1 As New System.Windows.Forms.BindingSource

    ''' <summary>
    ''' ini and fin are the zero-based first and last row indexes of the page passed to paginar,
    ''' both included.
    ''' </summary>
    Dim ini As Integer
    Dim fin As Integer
    ''' <summary>
    ''' Rows per page, taken from txtRegistros when a query runs.
    ''' </summary>
    Dim VistaDefault As Integer
    Dim TotalPaginas As Integer

    ''' <summary>
    ''' There is one table per family. btnMostrar replaces only the current family's table, so the
    ''' other families keep their last result when the user switches between them.
    ''' </summary>
    Public dtFact As New DataTable("FACTURAS")
    Public dtRem As New DataTable("REMISIONES")
    Public dtCot As New DataTable("COTIZACIONES")
    Public dtPed As New DataTable("PEDIDOS")
    Public dtDev As New DataTable("DEVOLUCIONES")

    ''' <summary>
    ''' Always points at the table of the current family. The export, the page clamp in
    ''' cambiar_pagina and the page count all read it.
    ''' </summary>
    Dim dtTemp As New DataTable

    ''' <summary>
    ''' Dispatches on the Tag string of the clicked toolbar button. Tags that match no Case, and
    ''' NCD, do nothing.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Select Case e.Button.Tag
            Case "NUEVO"
                Call Nuevo()
            Case "VER"
                Call Ver(False)
            Case "CANCELAR"
                Call Ver(True)
            Case "VISTAS"
                ' frmVistas receives the view name of the current family and the family itself,
                ' and is shown modeless.
                Dim vistas = New frmVistas
                If tipoDoctos = famVentas.Facturas Then
                    vistas.VistaDefault = strVistaFacturas
                ElseIf tipoDoctos = famVentas.Remisiones Then
                    vistas.VistaDefault = strVistaRemisiones
                ElseIf tipoDoctos = famVentas.Pedidos Then
                    vistas.VistaDefault = strVistaPedidos
                ElseIf tipoDoctos = famVentas.Cotizaciones Then
                    vistas.VistaDefault = strVistaCotizaciones
                ElseIf tipoDoctos = famVentas.Devoluciones Then
                    vistas.VistaDefault = strVistaDevoluciones
                End If
                vistas.tipoDoctos = tipoDoctos
                vistas.Show()
                ' Clearing the variable only drops this reference. The modeless form stays open.
                vistas = Nothing
            Case "SMART"
                ' The object Tardio returns for this name gets the current family's view name
                ' through strVista before it is shown.
                Dim smartViews1 = Tardio("clsProcesosAlmacen.frmSmartView")
                If tipoDoctos = famVentas.Facturas Then
                    smartViews1.strVista = strVistaFacturas
                ElseIf tipoDoctos = famVentas.Remisiones Then
                    smartViews1.strVista = strVistaRemisiones
                ElseIf tipoDoctos = famVentas.Pedidos Then
                    smartViews1.strVista = strVistaPedidos
                ElseIf tipoDoctos = famVentas.Cotizaciones Then
                    smartViews1.strVista = strVistaCotizaciones
                ElseIf tipoDoctos = famVentas.Devoluciones Then
                    smartViews1.strVista = strVistaDevoluciones
                End If
                smartViews1.Show()
                smartViews1 = Nothing
            Case "EXCEL"
                ExportaExcel()
            Case "NCD"

            Case "FACT"
                ' Creates a clsFacturas and runs FacturaDia on it. No grid selection is involved.
                Dim Facturas As New clsFacturas
                Facturas.FacturaDia()
                Facturas = Nothing
            Case "CFDI"
                Dim CFDI = New frmListadoCFDI
                CFDI.ShowDialog()
                CFDI = Nothing
            Case "COMP"
                ' The selected invoice's payment receipt (1/1): without one a new one is made; with one, the user
                ' picks between looking it up and making another.
                Dim REP = Tardio("clsCFDI.clsTimbrado")
                ' IDPago stays 0 when no row is current, when the connection fails, or when
                ' DETALLE_PAGOS has no row for the serie and folio. In each of these cases the
                ' code below creates a receipt at once.
                Dim IDPago As Long = 0
                Dim c As New clsConexiones.clsConexiones, cn As New SqlClient.SqlConnection
                If Grid.CurrentRow IsNot Nothing AndAlso c.Conexion(cn) Then
                    REP.Serie = CStr(Grid("SERIE", Grid.CurrentRow.Index).Value)
                    REP.Folio = CStr(Grid("FOLIO", Grid.CurrentRow.Index).Value)
                    ' The folio goes through Val, so it is sent as a number. The serie is sent as
                    ' text. When several rows match, only the IDCFDI of the first is used.
                    Dim dt As DataTable = frmFacturaRemisiones.LeerSQLParametros("SELECT IDCFDI FROM DETALLE_PAGOS WHERE SERIE=@P0 AND FOLIO=@P1", cn, REP.Serie, Val(REP.Folio))
                    ' The connection is closed before any dialog opens, so it is not held while
                    ' the user decides.
                    cn.Close()
                    If dt.Rows.Count > 0 Then IDPago = dt(0)(0)
                End If
                ' Exit Select skips frmConsultaCompPago entirely.
                If IDPago = 0 Then REP.CreaComplementos() : Exit Select
                Dim Comp As New frmConsultaCompPago
                Comp.ShowDialog()
                ' Closing the dialog without Ok does nothing. Otherwise Nuevo picks between
                ' creating a receipt and looking up the one found.
                If Comp.Ok Then
                    If Comp.Nuevo Then REP.CreaComplementos() Else REP.ConsultarComplemento1aMuchos(IDPago)
                End If
            Case "PAGOS"
                ' Creates receipts without looking at the grid selection or at DETALLE_PAGOS.
                Dim REP = Tardio("clsCFDI.clsTimbrado")
                REP.CreaComplementos()
            Case "FACTURAPERIODO"
                ' FACTURARA takes priority over BRIDAZA when both are set.
                Dim VS_Par_FACTURARA As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FACTURARA", False)
                If VS_Par_FACTURARA = True Then
                    Dim local = New frmFacturaRemisiones
                    local.Show()
                Else
                    Dim VS_Par_BRIDAZA As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BRIDAZA", False)
                    If VS_Par_BRIDAZA Then
                        'FORMA ESPECIAL
                        Dim Periodo = New frmFactGlobalBridaza
                        Periodo.Show()
                    Else
                        'FORMA TIPICA DE CONSOLIDACION QUE SE PIDE EN EL RESTO DE LOS CLIENTES
                        Dim Periodo = New frmFactGlobal
                        Periodo.Show()
                    End If
                End If
            Case "LISTADO"
                ' Runs the receipt listing of the clsTimbrado object returned by Tardio.
                Dim REP = Tardio("clsCFDI.clsTimbrado")
                REP.Listado()
            Case "EDI"
                ' EDI opens frmVisor modeless. PEDIDO below opens frmFinalizarReparto the same
                ' way.
                Dim visor As frmVisor
                visor = New frmVisor
                visor.Show()
            Case "PEDIDO"
                Dim Pedido = New frmFinalizarReparto
                Pedido.Show()

        End Select
    End Sub

    ''' <summary>
    ''' Opens a blank document of the current family in clsFacturas, with Editar and Cancelar False
    ''' and no serie or folio. The five branches differ only in TDocto.
    ''' </summary>
    Private Sub Nuevo()
        If tipoDoctos = famVentas.Facturas Then
            Dim Facturas = New clsFacturas
            Facturas.TDocto = clsFacturas.tipoDocumento.Facturas
            Facturas.Editar = False
            Facturas.Cancelar = False
            Facturas.Mostrar()
            Facturas = Nothing
        ElseIf tipoDoctos = famVentas.Cotizaciones Then
            Dim Cotizaciones = New clsFacturas
            Cotizaciones.TDocto = clsFacturas.tipoDocumento.Cotizaciones
            Cotizaciones.Editar = False
            Cotizaciones.Cancelar = False
            Cotizaciones.Mostrar()
            Cotizaciones = Nothing
        ElseIf tipoDoctos = famVentas.Devoluciones Then
            Dim Devoluciones = New clsFacturas
            Devoluciones.TDocto = clsFacturas.tipoDocumento.Devoluciones
            Devoluciones.Editar = False
            Devoluciones.Cancelar = False
            Devoluciones.Mostrar()
            Devoluciones = Nothing
        ElseIf tipoDoctos = famVentas.Pedidos Then
            Dim Pedidos = New clsFacturas
            Pedidos.TDocto = clsFacturas.tipoDocumento.Pedidos
            Pedidos.Editar = False
            Pedidos.Cancelar = False
            Pedidos.Mostrar()
            Pedidos = Nothing
        ElseIf tipoDoctos = famVentas.Remisiones Then
            Dim Remisiones = New clsFacturas
            Remisiones.TDocto = clsFacturas.tipoDocumento.Remisiones
            Remisiones.Editar = False
            Remisiones.Cancelar = False
            Remisiones.Mostrar()
            Remisiones = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Copies all rows of dtTemp through gridAux into a new table whose column names are the grid's
    ''' header texts. It then writes them cell by cell to a new workbook, with headers in row 1 and
    ''' data from row 2. For 3 columns and 2 rows, headers fill A1:C1 and data fills rows 2 and 3.
    ''' </summary>
    Private Sub ExportaExcel()
        ' Any error during the export ends it with a message, and closes the Excel it started.
        Dim exApp As Microsoft.Office.Interop.Excel.Application = Nothing
        Try

            Dim TotalRegistros As Integer
            TotalRegistros = dtTemp.Rows.Count - 1
            ' gridAux is bound to the whole of dtTemp, not to the page shown in Grid. The export
            ' therefore holds every row of the last query.
            gridAux.DataSource = dtTemp
            gridAux.Refresh()

            Dim wDataSet As New DataSet
            wDataSet.Tables.Add()
            ' Header texts become column names. Two columns with the same header text make Add
            ' throw, and the outer Catch then reports it.
            For i = 0 To gridAux.ColumnCount - 1
                wDataSet.Tables(0).Columns.Add(gridAux.Columns(i).HeaderText)
            Next

            Dim wRows As DataRow
            For j = 0 To gridAux.RowCount - 1
                wRows = wDataSet.Tables(0).NewRow
                For k = 0 To gridAux.Columns.Count - 1
                    ' Values are copied by position, so column k of the new table holds column k
                    ' of gridAux.
                    wRows(k) = gridAux.Rows(j).Cells(k).Value
                Next
                wDataSet.Tables(0).Rows.Add(wRows)
            Next

            ' Creamos las variables 
            exApp = New Microsoft.Office.Interop.Excel.Application
            Dim exLibro As Microsoft.Office.Interop.Excel.Workbook
            Dim exHoja As Microsoft.Office.Interop.Excel.Worksheet

            ' Añadimos el Libro al programa, y la hoja al libro
            exLibro = exApp.Workbooks.Add()
            ' A new workbook's active sheet is its first sheet, renamed Listado below.
            exHoja = exLibro.ActiveSheet()
            exHoja.Name = "Listado"

            Dim dtExportar As DataTable = wDataSet.Tables(0)
            Dim column As DataColumn
            Dim row As DataRow

            Dim columnIndex As Integer = 0
            Dim rowIndex As Integer = 0

            For Each column In dtExportar.Columns
                columnIndex = columnIndex + 1
                ' exApp.Cells addresses the active sheet, which is exHoja here.
                exApp.Cells(1, columnIndex) = column.ColumnName
            Next

            For Each row In dtExportar.Rows
                rowIndex = rowIndex + 1
                columnIndex = 0
                For Each column In dtExportar.Columns
                    columnIndex = columnIndex + 1
                    ' rowIndex + 1 leaves row 1 for the headers. The first data row lands in row
                    ' 2.
                    exApp.Cells(rowIndex + 1, columnIndex) = row(column.ColumnName)
                Next
            Next

            ' AutoFit runs after every cell is written, so widths fit the final content.
            exHoja.Columns.AutoFit()

            Dim flag As Boolean = False
            Try

            Catch es As Exception
                flag = False
            End Try
            ' Excel becomes visible only after the sheet is filled. The workbook is left open and
            ' unsaved for the user.
            exApp.Visible = True
        Catch ex As Exception
            If exApp IsNot Nothing Then
                exApp.DisplayAlerts = False
                exApp.Quit()
            End If
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reads SERIE and FOLIO from Grid.CurrentRow and opens that document in clsFacturas with
    ''' Editar True. The CANCELAR button passes True for Cancelar, while VER, Enter and double-click
    ''' pass False. With no current row, the exception is shown by the outer Catch.
    ''' </summary>
    Private Sub Ver(Optional ByVal Cancelar As Boolean = False)
        Try
            Dim Factura As String = Grid.Item(Grid.Columns.Item("SERIE").Index, Grid.CurrentRow.Index).Value
            ' The cell value is converted to Long. A value that cannot convert throws into the
            ' outer Catch.
            Dim Folio As Long = Grid.Item(Grid.Columns.Item("FOLIO").Index, Grid.CurrentRow.Index).Value

            If tipoDoctos = famVentas.Facturas Then
                ' With BRIDAZA, an invoice whose CLIENTE is MOSTR and whose first part has code
                ' ACT opens in frmFactGlobalBridaza, and the standard viewer is skipped.
                Dim VS_Par_BRIDAZA As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BRIDAZA", False)
                If VS_Par_BRIDAZA Then
                    'Frm especial para capturar las facturas finales de la direccion
                    '2. Abrimos la forma FACTURAGLOBAL Y LE PASAMOS LAS VARIABLES
                    Dim Conexion = New clsConexiones.clsConexiones
                    Dim dtConsulta As New DataTable
                    Dim cnnConsulta As New SqlClient.SqlConnection
                    Conexion.Conexion(cnnConsulta)
                    Try
                    ' Single quotes in the serie are doubled so it stays inside the quoted SQL
                    ' literal.
                    dtConsulta = Conexion.LeerSQL("SELECT CLIENTE, ID, FECHA, OBSERVACIONES FROM FACTURAS_CAB WHERE SERIE='" & Replace(Factura, "'", "''") & "' AND FOLIO=" & Folio, cnnConsulta)
                    ' When the serie and folio match no row, dtConsulta(0) throws. Finally closes
                    ' the connection and the outer Catch shows the message, so no viewer opens.
                    If dtConsulta(0)(0) = "MOSTR" Then
                        ' The date is read before dtConsulta is reused for the parts query below,
                        ' which replaces this row.
                        Dim dtfecha As Date = dtConsulta(0)(2)
                        Dim STRObservaciones As String = dtConsulta(0)(3)

                        ' The ID read from FACTURAS_CAB is the IDDOCTO key of the parts.
                        dtConsulta = Conexion.LeerSQL("SELECT TOP 1 CODIGO FROM FACTURAS_PART WHERE IDDOCTO=" & dtConsulta(0)(1), cnnConsulta)

                        If dtConsulta(0)(0) = "ACT" Then

                            Dim fg As New frmFactGlobalBridaza
                            fg.Fecha = dtfecha
                            fg.Ver = True
                            fg.Serie = Factura
                            fg.Folio = Folio
                            ' Factura is the serie and folio joined by a dash, so serie A and
                            ' folio 15 give "A-15".
                            fg.Factura = Factura & "-" & Folio
                            fg.ShowDialog()
                            ' Exit Sub inside the Try still runs the Finally, so the connection is
                            ' closed.
                            Exit Sub
                        End If


                    End If
                    Finally
                        cnnConsulta.Close()
                    End Try
                End If

                ' Reached when BRIDAZA is off or the invoice does not meet the MOSTR/ACT test.
                Dim facturas = New clsFacturas
                facturas.TDocto = clsFacturas.tipoDocumento.Facturas
                facturas.Editar = True
                facturas.Cancelar = Cancelar
                facturas.Serie = Factura
                facturas.Folio = Folio
                facturas.Mostrar()
                facturas = Nothing
            ElseIf tipoDoctos = famVentas.Cotizaciones Then
                Dim Cotizaciones = New clsFacturas
                Cotizaciones.TDocto = clsFacturas.tipoDocumento.Cotizaciones
                Cotizaciones.Editar = True
                Cotizaciones.Cancelar = Cancelar
                Cotizaciones.Serie = Factura
                Cotizaciones.Folio = Folio
                Cotizaciones.Mostrar()
                Cotizaciones = Nothing
            ElseIf tipoDoctos = famVentas.Devoluciones Then
                Dim Devoluciones = New clsFacturas
                Devoluciones.TDocto = clsFacturas.tipoDocumento.Devoluciones
                Devoluciones.Editar = True
                Devoluciones.Cancelar = Cancelar
                Devoluciones.Serie = Factura
                Devoluciones.Folio = Folio
                Devoluciones.Mostrar()
                Devoluciones = Nothing
            ElseIf tipoDoctos = famVentas.Pedidos Then
                Dim Pedidos = New clsFacturas
                Pedidos.TDocto = clsFacturas.tipoDocumento.Pedidos
                Pedidos.Editar = True
                Pedidos.Cancelar = Cancelar
                Pedidos.Serie = Factura
                Pedidos.Folio = Folio
                Pedidos.Mostrar()
                Pedidos = Nothing
            ElseIf tipoDoctos = famVentas.Remisiones Then
                Dim Remisiones = New clsFacturas
                Remisiones.TDocto = clsFacturas.tipoDocumento.Remisiones
                Remisiones.Editar = True
                Remisiones.Cancelar = Cancelar
                Remisiones.Serie = Factura
                Remisiones.Folio = Folio
                Remisiones.Mostrar()
                Remisiones = Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Refrescada()

    End Sub
    ''' <summary>
    ''' Binds Grid to the rows ini to fin of the current family's table, as returned by PaginarDGV.
    ''' It reads the family table rather than dtTemp, which are the same after btnMostrar or a
    ''' family switch.
    ''' </summary>
    Private Sub paginar()
        If tipoDoctos = famVentas.Facturas Then
            Grid.DataSource = PaginarDGV.paginarDataDridView(dtFact, ini, fin)
        ElseIf tipoDoctos = famVentas.Remisiones Then
            Grid.DataSource = PaginarDGV.paginarDataDridView(dtRem, ini, fin)
        ElseIf tipoDoctos = famVentas.Pedidos Then
            Grid.DataSource = PaginarDGV.paginarDataDridView(dtPed, ini, fin)
        ElseIf tipoDoctos = famVentas.Cotizaciones Then
            Grid.DataSource = PaginarDGV.paginarDataDridView(dtCot, ini, fin)
        ElseIf tipoDoctos = famVentas.Devoluciones Then
            Grid.DataSource = PaginarDGV.paginarDataDridView(dtDev, ini, fin)
        End If
    End Sub
    ''' <summary>
    ''' Works out ini and fin for the page chosen in cbxPaginas. With 100 per page, page 1 gives 0
    ''' to 99 and page 3 gives 200 to 299.
    ''' </summary>
    Private Sub cambiar_pagina()
        ini = 0
        fin = 0

        ' Page 1 gets its own branch, but the general formula gives the same 0 to VistaDefault −
        ' 1.
        If cbxPaginas.Text = "1" Then
            fin = VistaDefault - 1
        Else
            ' cbxPaginas is a DropDownList filled with page numbers only, so its text always
            ' converts.
            ini = (Convert.ToInt32(cbxPaginas.Text) - 1) * VistaDefault
            fin = ini + VistaDefault - 1
        End If

        ' When fin reaches the row count, it becomes the last row index. For 250 rows, page 3 ends
        ' at 249.
        If fin >= dtTemp.Rows.Count Then
            fin = dtTemp.Rows.Count - 1
        End If
    End Sub
    Private Sub frmListadoFacturas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' REGISTROS defaults to 500 rows per page. It is shown in txtRegistros, and btnMostrar
        ' reads it back from there as VistaDefault.
        Dim Registros As Long = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "REGISTROS", "500"))
        txtRegistros.Text = Registros

        ' Each view name falls back to its default when Vistas.ini lacks the key.
        strVistaFacturas = ObtenerDatosIni(AppPath() & "\Vistas.ini", "DATOS", "FACTURAS", "VISTA_FACTURAS")
        strVistaRemisiones = ObtenerDatosIni(AppPath() & "\Vistas.ini", "DATOS", "REMISIONES", "VISTA_REMISIONES")
        strVistaPedidos = ObtenerDatosIni(AppPath() & "\Vistas.ini", "DATOS", "PEDIDOS", "VISTA_PEDIDOS")
        strVistaCotizaciones = ObtenerDatosIni(AppPath() & "\Vistas.ini", "DATOS", "COTIZACIONES", "VISTA_COTIZACIONES")
        strVistaDevoluciones = ObtenerDatosIni(AppPath() & "\Vistas.ini", "DATOS", "DEVOLUCIONES", "VISTA_DEVFACT")

        Dim VS_Par_BRIDAZA As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BRIDAZA", False)
        ' btnCedula and btnResumen are shown only when the BRIDAZA key in Conf.ini is on.
        btnCedula.Visible = VS_Par_BRIDAZA
        btnResumen.Visible = VS_Par_BRIDAZA

        'Factura a momento
        Dim VS_Par_FACTURARA As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FACTURARA", False)
        ' Toolbar positions 11 and 12 are shown only when FACTURARA is on.
        ToolBar1.Buttons(11).Visible = VS_Par_FACTURARA
        ToolBar1.Buttons(12).Visible = VS_Par_FACTURARA


        ' With DropDownList the page box accepts no typed text. Only the numbers RefrescaGrid adds
        ' can be chosen.
        cbxPaginas.DropDownStyle = ComboBoxStyle.DropDownList

        Dim FechaInicio As Date = Now
        FechaInicio = DateAdd(DateInterval.Day, -6, FechaInicio)
        ' The start date is the first day of the current month, built from its year, month and
        ' day.
        FechaInicio = New Date(Year(Now), Month(Now), 1)
        txtFechaI.Fecha = FechaInicio
        ' With the start date on the first of the month, the default range runs from that day to
        ' today.
        txtFechaF.Fecha = Now
        Grid.RowsDefaultCellStyle.BackColor = Color.White
        ' Rows alternate white and light gray.
        Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray


        ' The splitter starts at 120 pixels and moves in steps of 10. The panels cannot shrink
        ' below 10 and 50 pixels.
        SplitContainer1.Panel1MinSize = 10
        SplitContainer1.Panel2MinSize = 50

        SplitContainer1.SplitterDistance = 120
        SplitContainer1.SplitterIncrement = 10
        SplitContainer1.SplitterWidth = 4


        ''''ABRIENDO CONFIGURACION
        IniciarMenu()
        ' Must run before the lines below, which override its setting for button 7.
        InicioBotones()

        ' Buttons 7 to 10 are COMP, PAGOS, LISTADO and FACTURAPERIODO, and CFDI33 sets their
        ' visibility. The tab handlers rerun InicioBotones alone, which shows button 7 on the
        ' invoice tab only when CFDI33 is on.
        ToolBar1.Buttons(7).Visible = CFDI33
        ToolBar1.Buttons(8).Visible = CFDI33
        ToolBar1.Buttons(9).Visible = CFDI33
        ToolBar1.Buttons(10).Visible = CFDI33

    End Sub
#Region "Menu arbolado"
    ''' <summary>
    ''' Marks the current family's image as selected, sets the title and rebuilds the report tree.
    ''' Each family switch reruns it, so Menus is queried again every time.
    ''' </summary>
    Private Sub IniciarMenu()
        ' All five images are first reset to their unselected picture, then the current one gets
        ' its "2" picture.
        imgFactura.Image = imgFacturas1.Image
        imgRemision.Image = imgRemisiones1.Image
        imgPedidos.Image = imgPedidos1.Image
        imgCotizaciones.Image = imgCotizaciones1.Image
        imgDevoluciones.Image = imgDevoluciones1.Image


        ' The section codes FACT, REM, PED, COT and DEV select which Menus rows feed the tree.
        If tipoDoctos = famVentas.Facturas Then
            Call CrearDataSet("FACT")
            imgFactura.Image = imgFact2.Image
            Me.Text = "Listado de facturas"
        ElseIf tipoDoctos = famVentas.Remisiones Then
            Call CrearDataSet("REM")
            imgRemision.Image = imgRemisiones2.Image
            Me.Text = "Listado de remisiones"
        ElseIf tipoDoctos = famVentas.Pedidos Then
            Call CrearDataSet("PED")
            imgPedidos.Image = imgPedidos2.Image
            Me.Text = "Listado de pedidos"
        ElseIf tipoDoctos = famVentas.Cotizaciones Then
            Call CrearDataSet("COT")
            imgCotizaciones.Image = imgCotizaciones2.Image
            Me.Text = "Listado de cotizaciones"
        ElseIf tipoDoctos = famVentas.Devoluciones Then
            Call CrearDataSet("DEV")
            imgDevoluciones.Image = imgDevoluciones2.Image
            Me.Text = "Listado de devoluciones"
        End If

        Dim vNombreEmpresa As String
        vNombreEmpresa = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOMBREEMPRESA", "")
        ' A non-empty NOMBREEMPRESA is appended, giving for example "Listado de facturas ...
        ' [name]".
        If Len(vNombreEmpresa) > 0 Then
            Me.Text = Me.Text + " ... [" & vNombreEmpresa & "]"
        End If
        '****************************************************************************
        TreeView1.ImageList = ImageList2
        ' The tree is cleared first so a family switch does not add a second set of nodes.
        TreeView1.Nodes.Clear()
        ' Parent id 0 marks the root rows.
        CrearNodosDelPadre(0, Nothing)
        '****************************************************************************
    End Sub
    ''' <summary>
    ''' Loads the Menus rows of one section into a new TablaArbol and into Perfil. Menus columns are
    ''' read by position: 1 name, 2 node id, 3 parent id, 4 tag and 5 image, plus the column named
    ''' ID. The column order of Menus therefore matters.
    ''' </summary>
    Private Sub CrearDataSet(ByVal Seccion As String)
        dataSetArbol = New DataSet("DataSetArbol")
        Dim table As DataTable = New DataTable
        Dim Conexion As clsConexiones.clsConexiones = New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection

        ' Without a connection the tree table is still made, empty, so the tree is built bare.
        If Conexion.Conexion(cnn) Then
            ' Rows are ordered by column2, so siblings appear in the tree in that order.
            table = Conexion.LeerSQL("Select * from Menus Where Seccion='" & Seccion & "' order by column2", cnn)
            cnn.Close()
        End If

        Dim TablaArbol As DataTable = dataSetArbol.Tables.Add("TablaArbol")

        TablaArbol.Columns.Add("NombreNodo", GetType(String))
        TablaArbol.Columns.Add("IdentificadorNodo", GetType(Int32))
        TablaArbol.Columns.Add("IdentificadorPadre", GetType(Int32))
        TablaArbol.Columns.Add("TAG", GetType(String))
        TablaArbol.Columns.Add("Imagen", GetType(Int32))

        For i = 0 To table.Rows.Count - 1
            ' ReDim Preserve grows Perfil one slot per row, so it ends with exactly as many
            ' entries as rows. With no rows it is not touched and keeps the previous section's
            ' entries.
            ReDim Preserve Perfil(i)
            ' The tag stored here is the same column the tree node gets as its Tag, which is what
            ' TreeView1_DoubleClick matches on.
            Perfil(i).TAG = table.Rows(i).Item(4)
            ' The ID column becomes the permission code that TreeView1_DoubleClick passes to
            ' Acceso.
            Perfil(i).Vector = table.Rows(i).Item("ID")
            InsertarDataRow(table.Rows(i).Item(1).ToString, table.Rows(i).Item(2), table.Rows(i).Item(3), table.Rows(i).Item(4).ToString, table.Rows(i).Item(5))
        Next
    End Sub
    ''' <summary>
    ''' Builds the tree depth first. For each row whose parent id equals indicePadre, it adds a node
    ''' under nodePadre, or at the root when nodePadre is Nothing, and then recurses with that row's
    ''' own id. Rows (Reportes, 1, 0) and (Ventas, 2, 1) give a root node Reportes with child
    ''' Ventas. The ids must form a tree with no cycle, or the recursion never ends.
    ''' </summary>
    Private Sub CrearNodosDelPadre(ByVal indicePadre As Int32, ByVal nodePadre As TreeNode)
        Dim registros As DataView = New DataView(dataSetArbol.Tables("TablaArbol"))
        ' The filter text becomes, for example, "IdentificadorPadre = 0" for the root call.
        registros.RowFilter = dataSetArbol.Tables("TablaArbol").Columns("IdentificadorPadre").ColumnName + " = " + indicePadre.ToString

        For Each recordRowView As DataRowView In registros
            Dim nodo As TreeNode = New TreeNode()

            nodo.Text = recordRowView("NombreNodo").ToString.Trim
            nodo.Tag = recordRowView("TAG").ToString.Trim

            ' The Imagen value is an index into ImageList2 for both the normal and the selected
            ' state.
            If recordRowView("Imagen") = 0 Then
                nodo.ImageIndex = 0
                nodo.SelectedImageIndex = 0
                nodo.StateImageKey = 0
            Else
                nodo.ImageIndex = recordRowView("Imagen")
                nodo.SelectedImageIndex = recordRowView("Imagen")
            End If

            If nodePadre Is Nothing Then
                TreeView1.Nodes.Add(nodo)
            Else
                nodePadre.Nodes.Add(nodo)
            End If

            CrearNodosDelPadre(Int32.Parse(recordRowView("IdentificadorNodo").ToString()), nodo)
        Next
    End Sub
    ''' <summary>
    ''' Appends one TablaArbol row. The node and parent ids are Integer parameters, so Menus values
    ''' must convert to Integer.
    ''' </summary>
    Private Sub InsertarDataRow(ByVal column1 As String, ByVal column2 As Integer, ByVal column3 As Integer, ByVal tagNodo As String, ByVal Imagen As Integer)
        Dim newRow As DataRow = dataSetArbol.Tables("TablaArbol").NewRow()
        newRow("NombreNodo") = column1
        newRow("IdentificadorNodo") = column2
        newRow("IdentificadorPadre") = column3
        newRow("TAG") = tagNodo
        newRow("Imagen") = Imagen
        dataSetArbol.Tables("TablaArbol").Rows.Add(newRow)
    End Sub
#End Region

#Region "Eventos"

    ''' <summary>
    ''' The grid keeps fixed margins of 20 pixels in width and 180 in height, and the close button
    ''' stays 20 pixels from the right edge.
    ''' </summary>
    Private Sub frmCatalogo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Grid.Width = Me.Width - 20
        Grid.Height = Me.Height - 180
        btnCerrar.Left = Me.Width - btnCerrar.Width - 20
    End Sub


    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Refrescada()

    End Sub

    ''' <summary>
    ''' Recomputes ini and fin from the chosen page and rebinds the grid. It is ignored while
    ''' PFiltro is False.
    ''' </summary>
    Private Sub cbxPaginas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxPaginas.SelectedIndexChanged
        If PFiltro = False Then Exit Sub
        Cursor = Cursors.WaitCursor
        Call cambiar_pagina()
        Call paginar()
        Cursor = Cursors.Default
    End Sub



    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    Private Sub btnMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrar.Click
        ' Both folio bounds must be given together. Val turns empty or non-numeric text into 0,
        ' which counts as not given.
        If Val(txtFolioIni.Texto) > 0 And Val(txtFolioFin.Texto) = 0 Then
            MsgBox("No se ha especificado el Folio Final para el filtro.", MsgBoxStyle.Information)
            txtFolioFin.Focus()
            Exit Sub
        ElseIf Val(txtFolioIni.Texto) = 0 And Val(txtFolioFin.Texto) > 0 Then
            MsgBox("No se ha especificado el Folio Inicial para el filtro.", MsgBoxStyle.Information)
            txtFolioIni.Focus()
            Exit Sub
        End If


        Cursor = Cursors.WaitCursor
        Grid.VirtualMode = True

        If tipoDoctos = famVentas.Facturas Then
            ' A fresh table is created so rows of the previous query are not merged into the new
            ' result.
            dtFact = New DataTable()
        ElseIf tipoDoctos = famVentas.Remisiones Then
            dtRem = New DataTable()
        ElseIf tipoDoctos = famVentas.Pedidos Then
            dtPed = New DataTable()
        ElseIf tipoDoctos = famVentas.Cotizaciones Then
            dtCot = New DataTable()
        ElseIf tipoDoctos = famVentas.Devoluciones Then
            dtDev = New DataTable()
        End If


        Dim general As String
        Dim cnn As New SqlClient.SqlConnection

        Dim Conexion As clsConexiones.clsConexiones = New clsConexiones.clsConexiones
        ' Without a connection nothing is queried. The family's table has already been replaced by
        ' an empty one, while dtTemp and the grid keep the previous result.
        If Conexion.Conexion(cnn) = False Then
            Exit Sub
        End If

        If tipoDoctos = famVentas.Facturas Then
            ' The view name is concatenated because a table name cannot be a parameter. All filter
            ' values go in as parameters.
            general = "Select * from " & strVistaFacturas & " where FECHA BETWEEN @FechaI and @FechaF "
        ElseIf tipoDoctos = famVentas.Remisiones Then
            general = "Select * from " & strVistaRemisiones & " where FECHA BETWEEN @FechaI and @FechaF "
        ElseIf tipoDoctos = famVentas.Pedidos Then
            general = "Select * from " & strVistaPedidos & " where FECHA BETWEEN @FechaI and @FechaF "
        ElseIf tipoDoctos = famVentas.Cotizaciones Then
            general = "Select * from " & strVistaCotizaciones & " where FECHA BETWEEN @FechaI and @FechaF "
        ElseIf tipoDoctos = famVentas.Devoluciones Then
            general = "Select * from " & strVistaDevoluciones & " where FECHA BETWEEN @FechaI and @FechaF "
        End If


        ' Each filter is appended only when its box has text. The matching parameter is added
        ' below under the same test, so placeholders and parameters stay paired.
        If Len(txtUsuario.Texto) > 0 Then general &= " AND USUARIO=@Usuario"
        If Len(txtCliente.Texto) > 0 Then general &= " AND CLIENTE=@Cliente"
        If Len(txtSerie.Texto) > 0 Then general &= " AND SERIE=@SERIE"
        ' The folio range is keyed on FolioIni alone. The checks at the top guarantee that
        ' FolioFin is also set whenever FolioIni is.
        If Val(txtFolioIni.Texto) > 0 Then general &= " AND FOLIO BETWEEN @FOLIOINI AND @FOLIOFIN "

        ' Results come newest folio first.
        general &= " ORDER BY FOLIO DESC"

        Dim cmd As New SqlClient.SqlCommand(general, cnn)

        If Len(txtUsuario.Texto) > 0 Then
            cmd.Parameters.Add("@Usuario", SqlDbType.VarChar)
            cmd.Parameters("@Usuario").Value = txtUsuario.Texto
        End If

        If Len(txtCliente.Texto) > 0 Then
            cmd.Parameters.Add("@Cliente", SqlDbType.VarChar)
            cmd.Parameters("@Cliente").Value = txtCliente.Texto
        End If

        If Len(txtSerie.Texto) > 0 Then
            cmd.Parameters.Add("@Serie", SqlDbType.VarChar)
            cmd.Parameters("@Serie").Value = txtSerie.Texto
        End If

        If Val(txtFolioIni.Texto) > 0 Then
            cmd.Parameters.Add("@FOLIOINI", SqlDbType.BigInt)
            ' The text is given to a BigInt parameter and converted when the command runs. Text
            ' that does not convert fails in Fill and is reported by the Catch below.
            cmd.Parameters("@FOLIOINI").Value = txtFolioIni.Texto

            cmd.Parameters.Add("@FOLIOFIN", SqlDbType.BigInt)
            cmd.Parameters("@FOLIOFIN").Value = txtFolioFin.Texto
        End If

        Dim Fecha1 As Date
        Dim Fecha2 As Date
        Fecha1 = txtFechaI.Fecha
        Fecha2 = txtFechaF.Fecha

        cmd.Parameters.Add("@FechaI", SqlDbType.Date)
        cmd.Parameters("@FechaI").Value = Fecha1

        cmd.Parameters.Add("@FechaF", SqlDbType.Date)
        cmd.Parameters("@FechaF").Value = Fecha2

        ' Fill runs on the connection that is already open and leaves it open.
        Dim da As New SqlClient.SqlDataAdapter(cmd)
        Try
        If tipoDoctos = famVentas.Facturas Then
            da.Fill(dtFact)
            ' dtTemp is pointed at the table just filled, so export and paging follow the new
            ' result.
            dtTemp = dtFact
        ElseIf tipoDoctos = famVentas.Remisiones Then
            da.Fill(dtRem)
            dtTemp = dtRem
        ElseIf tipoDoctos = famVentas.Pedidos Then
            da.Fill(dtPed)
            dtTemp = dtPed
        ElseIf tipoDoctos = famVentas.Cotizaciones Then
            da.Fill(dtCot)
            dtTemp = dtCot
        ElseIf tipoDoctos = famVentas.Devoluciones Then
            da.Fill(dtDev)
            dtTemp = dtDev
        End If
        Catch ex As Exception
            cnn.Close()
            Cursor = Cursors.Default
            MsgBox(ex.Message)
            Exit Sub
        End Try


        txtTotal.Text = dtTemp.Rows.Count


        ' Page count: an exact division is used as is. Otherwise the Double quotient is rounded to
        ' the nearest even integer when assigned, and one is added if that fell short. With 250
        ' rows at 100 per page, 2.5 rounds to 2 and 200 < 250 gives 3. With 280 rows, 2.8 rounds
        ' to 3 and stays. With 0 rows there are 0 pages.
        VistaDefault = txtRegistros.Text
        If dtTemp.Rows.Count Mod VistaDefault = 0 Then
            TotalPaginas = dtTemp.Rows.Count / VistaDefault
        Else
            Dim dvision As Double = dtTemp.Rows.Count / VistaDefault
            TotalPaginas = dvision
        End If
        If TotalPaginas * VistaDefault < dtTemp.Rows.Count Then
            TotalPaginas = TotalPaginas + 1
        End If

        cnn.Close()
        RefrescaGrid()

    End Sub
    ''' <summary>
    ''' Refills the page list and shows page 1 of dtTemp, then applies saved column widths and
    ''' formats by column type.
    ''' </summary>
    Sub RefrescaGrid()
        cbxPaginas.Items.Clear()
        ' Setting SelectedIndex to 0 below raises SelectedIndexChanged, which PFiltro = False
        ' makes it ignore. Page 1 is then shown directly.
        PFiltro = False
        For h = 0 To TotalPaginas - 1
            cbxPaginas.Items.Add(h + 1)
        Next
        If cbxPaginas.Items.Count > 0 Then cbxPaginas.SelectedIndex = 0
        PFiltro = True

        ini = 0
        ' Unlike cambiar_pagina, fin is not clamped here. It is VistaDefault − 1 whatever the row
        ' count.
        fin = VistaDefault - 1
        Call paginar()

        BindingSource1.DataSource = dtTemp
        Grid.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Dim Columna As String
        Dim Ancho As Integer

        ' Saved widths come from LISTADO_FACTURAS.ini by column name, and -1 means none was saved.
        ' Setting a width raises Grid_ColumnWidthChanged, which writes the same value back.
        For i = 0 To Grid.Columns.Count - 1
            Columna = Grid.Columns(i).Name
            Ancho = Val(ObtenerDatosIni(AppPath() & "\LISTADO_FACTURAS.ini", "DATOS", Columna, "-1"))
            If Not Ancho = -1 Then Grid.Columns(i).Width = Ancho

            ' Dates show as dd/MMM/yy. Columns that are not String, Date, Boolean, Integer or
            ' Int64, such as Decimal or Double, get two decimals with thousands separators and are
            ' right-aligned.
            If Grid.Columns(i).ValueType Is GetType(String) Then
            ElseIf Grid.Columns(i).ValueType Is GetType(Date) Then
                Grid.Columns(i).DefaultCellStyle.Format = "dd/MMM/yy"
            ElseIf Grid.Columns(i).ValueType Is GetType(Boolean) Then
            ElseIf Grid.Columns(i).ValueType Is GetType(Integer) Then
            ElseIf Grid.Columns(i).ValueType Is GetType(Int64) Then
            Else
                Grid.Columns(i).DefaultCellStyle.Format = "#,##0.00"
                Grid.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If

        Next i

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The Avanza handlers chain focus FechaI, FechaF, Cliente, FolioIni, FolioFin, Serie, Usuario,
    ''' and the last one runs the query.
    ''' </summary>
    Private Sub txtCliente_Avanza() Handles txtCliente.Avanza
        txtFolioIni.Focus()
    End Sub

    ''' <summary>
    ''' Opens the client help. The chosen Clave is copied only when the help ends with Ok, and focus
    ''' returns to the client box either way.
    ''' </summary>
    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick

        Dim ayudaClientes = New AyudaClientes.clsAyudaClientes
        With ayudaClientes
            .Mostrar()
            If .Ok Then
                txtCliente.Texto = .Clave
            End If
        End With

        txtCliente.Enfoca()
        ayudaClientes = Nothing
    End Sub

    ''' <summary>
    ''' Ver reads Grid.CurrentRow, not e.RowIndex, and passes Cancelar as False.
    ''' </summary>
    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        Ver()
    End Sub

    ''' <summary>
    ''' Saves each new width under the column name, where RefrescaGrid reads it on the next query.
    ''' </summary>
    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        EscribirDatosIni(AppPath() & "\LISTADO_FACTURAS.ini", "DATOS", e.Column.Name, e.Column.Width)

    End Sub

    Private Sub txtFolioIni_Avanza() Handles txtFolioIni.Avanza
        txtFolioFin.Focus()
    End Sub
    Private Sub txtFolioFin_Avanza() Handles txtFolioFin.Avanza
        txtSerie.Focus()
    End Sub
    Private Sub txtSerie_Avanza() Handles txtSerie.Avanza
        txtUsuario.Focus()
    End Sub
    Private Sub txtUsuario_Avanza() Handles txtUsuario.Avanza
        btnMostrar.PerformClick()
    End Sub
    ''' <summary>
    ''' An empty FolioFin takes FolioIni's value when FolioIni loses focus, so entering 120 alone
    ''' filters folios 120 to 120.
    ''' </summary>
    Private Sub txtFolioIni_txtLostFocus() Handles txtFolioIni.txtLostFocus
        If txtFolioIni.Texto = "" Then
        ElseIf txtFolioFin.Texto = "" Then
            txtFolioFin.Texto = txtFolioIni.Texto
        End If
    End Sub
#End Region


    Private Sub txtFechaI_Avanza() Handles txtFechaI.Avanza
        txtFechaF.Focus()
    End Sub

    Private Sub txtFechaF_Avanza() Handles txtFechaF.Avanza
        txtCliente.Focus()
    End Sub

    ''' <summary>
    ''' For each family, buttons 0 to 5 are enabled by Acceso with that family's own codes. Buttons
    ''' 6 and 7 are hidden for every family except invoices.
    ''' </summary>
    Private Sub InicioBotones()
        If tipoDoctos = famVentas.Cotizaciones Then
            ToolBar1.Buttons.Item(0).Enabled = Acceso.Acceso(701, False, "")
            ToolBar1.Buttons.Item(1).Enabled = Acceso.Acceso(702, False, "")
            ToolBar1.Buttons.Item(2).Enabled = Acceso.Acceso(703, False, "")
            ToolBar1.Buttons.Item(3).Enabled = Acceso.Acceso(705, False, "")
            ToolBar1.Buttons.Item(4).Enabled = Acceso.Acceso(725, False, "")
            ToolBar1.Buttons.Item(5).Enabled = Acceso.Acceso(704, False, "")
            ToolBar1.Buttons.Item(6).Visible = False
            ToolBar1.Buttons.Item(7).Visible = False

        ElseIf tipoDoctos = famVentas.Pedidos Then
            ToolBar1.Buttons.Item(0).Enabled = Acceso.Acceso(751, False, "")
            ToolBar1.Buttons.Item(1).Enabled = Acceso.Acceso(752, False, "")
            ToolBar1.Buttons.Item(2).Enabled = Acceso.Acceso(753, False, "")
            ToolBar1.Buttons.Item(3).Enabled = Acceso.Acceso(755, False, "")
            ToolBar1.Buttons.Item(4).Enabled = Acceso.Acceso(765, False, "")
            ToolBar1.Buttons.Item(5).Enabled = Acceso.Acceso(754, False, "")
            ToolBar1.Buttons.Item(6).Visible = False
            ToolBar1.Buttons.Item(7).Visible = False
        ElseIf tipoDoctos = famVentas.Remisiones Then
            ToolBar1.Buttons.Item(0).Enabled = Acceso.Acceso(801, False, "")
            ToolBar1.Buttons.Item(1).Enabled = Acceso.Acceso(802, False, "")
            ToolBar1.Buttons.Item(2).Enabled = Acceso.Acceso(803, False, "")
            ToolBar1.Buttons.Item(3).Enabled = Acceso.Acceso(805, False, "")
            ToolBar1.Buttons.Item(4).Enabled = Acceso.Acceso(815, False, "")
            ToolBar1.Buttons.Item(5).Enabled = Acceso.Acceso(804, False, "")
            ToolBar1.Buttons.Item(6).Visible = False
            ToolBar1.Buttons.Item(7).Visible = False

        ElseIf tipoDoctos = famVentas.Facturas Then
            ToolBar1.Buttons.Item(0).Enabled = Acceso.Acceso(851, False, "")
            ToolBar1.Buttons.Item(1).Enabled = Acceso.Acceso(852, False, "")
            ToolBar1.Buttons.Item(2).Enabled = Acceso.Acceso(853, False, "")
            ToolBar1.Buttons.Item(3).Enabled = Acceso.Acceso(856, False, "")
            ToolBar1.Buttons.Item(4).Enabled = Acceso.Acceso(866, False, "")
            ToolBar1.Buttons.Item(5).Enabled = Acceso.Acceso(855, False, "")
            ' For invoices, buttons 6 and 7 also get permission codes; then 6 is hidden and 7 is
            ' shown when CFDI33 is on.
            ToolBar1.Buttons.Item(6).Enabled = Acceso.Acceso(857, False, "")
            ToolBar1.Buttons.Item(7).Enabled = Acceso.Acceso(854, False, "")
            ToolBar1.Buttons.Item(6).Visible = False
            ToolBar1.Buttons.Item(7).Visible = CFDI33
        ElseIf tipoDoctos = famVentas.Devoluciones Then
            ToolBar1.Buttons.Item(0).Enabled = Acceso.Acceso(901, False, "")
            ToolBar1.Buttons.Item(1).Enabled = Acceso.Acceso(902, False, "")
            ToolBar1.Buttons.Item(2).Enabled = Acceso.Acceso(903, False, "")
            ToolBar1.Buttons.Item(3).Enabled = Acceso.Acceso(905, False, "")
            ToolBar1.Buttons.Item(4).Enabled = Acceso.Acceso(915, False, "")
            ToolBar1.Buttons.Item(5).Enabled = Acceso.Acceso(904, False, "")
            ToolBar1.Buttons.Item(6).Visible = False
            ToolBar1.Buttons.Item(7).Visible = False
        End If
        'OCULTAR BOTONES CUANDO YA SE HAYA CARGADO UN PERIODO
        ' Disables NUEVO even when the user has the permission for it, on every tab.
        If PeriodoCargado() Then ToolBar1.Buttons.Item(0).Enabled = False

    End Sub

    ''' <summary>
    ''' Opens the report whose tag matches the double-clicked node, if Acceso allows its code. A
    ''' Nothing SelectedNode throws into the Catch.
    ''' </summary>
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        Try


            ' Nodes with an empty tag do nothing.
            If TreeView1.SelectedNode.Tag <> "" Then
                Dim AUX As String = UCase(TreeView1.SelectedNode.Text)
                ' Nodes whose text is REPORTES or PROCESOS, in any letter case, do nothing even
                ' when they carry a tag.
                If AUX = "REPORTES" Or AUX = "PROCESOS" Then Exit Sub

                ' Scans Perfil for entries with the node's tag. If Acceso refuses one, the loop
                ' goes on to later entries with the same tag, and the first one allowed runs the
                ' report.
                For i = 0 To UBound(Perfil)
                    If Perfil(i).TAG = TreeView1.SelectedNode.Tag Then
                        If Acceso.Acceso(Perfil(i).Vector, True, "") Then
                            Dim Reporte As New clsReportesFacturas.clsReporte
                            ' The report gets the current family and the node's tag.
                            Reporte.TipoDocumento = tipoDoctos
                            Reporte.Reporte(TreeView1.SelectedNode.Tag)
                            Reporte = Nothing
                            Exit Sub
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Switching to the family already shown does nothing. Otherwise dtTemp points at that family's
    ''' last loaded table, which is empty on a first visit, and the tree and buttons are rebuilt.
    ''' ini, fin and the page list are kept from the previous family. The other four image handlers
    ''' do the same for their families.
    ''' </summary>
    Private Sub imgFactura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgFactura.Click
        If tipoDoctos = famVentas.Facturas Then Exit Sub
        dtTemp = dtFact
        BindingSource1.DataSource = dtFact
        tipoDoctos = famVentas.Facturas
        Call paginar()
        IniciarMenu()
        InicioBotones()
    End Sub

    Private Sub imgRemision_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgRemision.Click
        If tipoDoctos = famVentas.Remisiones Then Exit Sub
        dtTemp = dtRem
        BindingSource1.DataSource = dtRem
        tipoDoctos = famVentas.Remisiones
        Call paginar()
        IniciarMenu()
        InicioBotones()
    End Sub

    Private Sub imgPedidos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgPedidos.Click
        If tipoDoctos = famVentas.Pedidos Then Exit Sub
        dtTemp = dtPed
        BindingSource1.DataSource = dtPed
        tipoDoctos = famVentas.Pedidos
        Call paginar()
        IniciarMenu()
        InicioBotones()
    End Sub

    Private Sub imgCotizaciones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgCotizaciones.Click
        If tipoDoctos = famVentas.Cotizaciones Then Exit Sub
        dtTemp = dtCot
        BindingSource1.DataSource = dtCot
        tipoDoctos = famVentas.Cotizaciones
        Call paginar()
        IniciarMenu()
        InicioBotones()
    End Sub

    Private Sub imgDevoluciones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgDevoluciones.Click
        If tipoDoctos = famVentas.Devoluciones Then Exit Sub
        dtTemp = dtDev
        BindingSource1.DataSource = dtDev
        tipoDoctos = famVentas.Devoluciones
        Call paginar()
        IniciarMenu()
        InicioBotones()
    End Sub


    Private Sub Grid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid.KeyPress
        ' Enter, character 13, opens the current row like VER.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            Call Ver(False)
        End If
    End Sub

    Private Sub txtFechaI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFechaI.Load
    End Sub

    Private Sub txtCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCliente.Load
    End Sub

    ''' <summary>
    ''' btnCedula opens frmCedulaFiscal modeless. The button is visible only when BRIDAZA is on.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCedula.Click
        Dim Cedula As frmCedulaFiscal
        Cedula = New frmCedulaFiscal
        Cedula.Show()
    End Sub

    ''' <summary>
    ''' btnResumen opens frmResumen modeless. It is also visible only when BRIDAZA is on.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResumen.Click
        Dim Resumen As frmResumen
        Resumen = New frmResumen
        Resumen.Show()
    End Sub

End Class
