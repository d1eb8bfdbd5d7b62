''' <summary>
''' Main window. Each menu entry asks clsAccesos for its permission number before it opens its
''' form, as the parts guard their own buttons. The 041 administration entries use 1301-1315.
''' The parts' entries sit under their menus (Catálogos, Ventas, Compras, Cuentas, Punto de
''' Venta, Reportes), each calling the part's entry point.
''' </summary>
Public Class frmMenuPrincipal

    Private Sub frmMenuPrincipal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MuestraSesion()
    End Sub

    Private Sub MuestraSesion()
        lblEmpresa.Text = Trim(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOMBREEMPRESA", ""))
        lblUsuario.Text = ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "NOMBRE", "")
        Me.Text = "RenreRo.net - " & lblEmpresa.Text
    End Sub

    '-------------------------ARCHIVO-------------------------
    Private Sub mnuCambiarEmpresa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCambiarEmpresa.Click
        Dim Empresas As New frmSelecciondeEmpresa
        Empresas.Finalizar = False
        Empresas.ShowDialog()
        mnuCambiarUsuario.PerformClick()
    End Sub

    Private Sub mnuCambiarUsuario_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCambiarUsuario.Click
        Dim Usuario As New frmCambioUsuario
        Usuario.ShowDialog()
        MuestraSesion()
    End Sub

    Private Sub mnuSalir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSalir.Click
        Me.Close()
    End Sub

    '-------------------------PARTES-------------------------
    ' The entries of the parts, each calling the part's entry point.

    ' 012 point of sale: the keyboard POS (clsPOS.Mostrar, frmPOS) and POS 2024 (clsPOS.Mostrar2018, frmPOS2024).
    Private Sub mnuPOSVenta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSVenta.Click
        If Not Acceso.Acceso(650, True, "") Then Exit Sub
        Dim POS As New clsPOS.clsPOS
        POS.Mostrar()
    End Sub

    Private Sub mnuPOS2024_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOS2024.Click
        If Not Acceso.Acceso(651, True, "") Then Exit Sub
        Dim POS As New clsPOS.clsPOS
        POS.Mostrar2018()
    End Sub

    ' The other sale screens of 012 (692-697): the touch POS, whose screen Conf.ini [DATOS] picks (COMANDA/COMANDA2
    ' tables, SYSALOR2, TOUCH1366, TOUCH2018, else frmPosTouch), the 19 Hnos POS (Bridaza), Selrolin, Zalnovik, the
    ' orders POS and Gartevik's hand-out of material.

    Private Sub mnuPOSTouch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSTouch.Click
        If Not Acceso.Acceso(692, True, "") Then Exit Sub
        Dim POS As New clsPOS.clsPOS
        POS.PosTouch()
    End Sub

    Private Sub mnuPOSBridaza_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSBridaza.Click
        If Not Acceso.Acceso(693, True, "") Then Exit Sub
        Dim POS As New clsPOS.clsPOS
        POS.Bridaza()
    End Sub

    Private Sub mnuPOSSelrolin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSSelrolin.Click
        If Not Acceso.Acceso(694, True, "") Then Exit Sub
        Dim POS As New clsPOS.clsPOS
        POS.Selrolin()
    End Sub

    Private Sub mnuPOSZalnovik_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSZalnovik.Click
        If Not Acceso.Acceso(695, True, "") Then Exit Sub
        Dim POS As New clsPOS.clsPOS
        POS.Zalnovik()
    End Sub

    Private Sub mnuPOSPedidos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSPedidos.Click
        If Not Acceso.Acceso(696, True, "") Then Exit Sub
        Dim POS As New clsPOS.clsPOS
        POS.Pedidos()
    End Sub

    Private Sub mnuPOSGartevik_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSGartevik.Click
        If Not Acceso.Acceso(697, True, "") Then Exit Sub
        Dim POS As New clsPOS.clsPOS
        POS.Gartevik()
    End Sub

    ' 012 cuts and cash, with the permissions the POS screens ask for the same buttons (662 Y cut, 657 Z cut, 656 cash
    ' movements); the cut form follows Conf.ini (QUANOLIA, ALTALIX) as in clsPOS. POS reports, routes and setup use
    ' 674-688; the report leaves of the notes list tree (MENUS, SECCION POS) 676, 678 and 689-691.

    Private Sub mnuPOSCorteY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSCorteY.Click
        If Not Acceso.Acceso(662, True, "") Then Exit Sub
        Dim POS As New clsPOS.clsPOS
        POS.CorteY()
    End Sub

    Private Sub mnuPOSCorteY2019_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSCorteY2019.Click
        If Not Acceso.Acceso(662, True, "") Then Exit Sub
        Dim POS As New clsPOS.clsPOS
        POS.CorteY2019()
    End Sub

    Private Sub mnuPOSCorteY2020_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSCorteY2020.Click
        If Not Acceso.Acceso(662, True, "") Then Exit Sub
        Dim POS As New clsPOS.clsPOS
        POS.CorteY2020()
    End Sub

    Private Sub mnuPOSCorteZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSCorteZ.Click
        If Not Acceso.Acceso(657, True, "") Then Exit Sub
        Dim POS As New clsPOS.clsPOS
        POS.CorteZ()
    End Sub

    Private Sub mnuPOSCorteZ2019_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSCorteZ2019.Click
        If Not Acceso.Acceso(657, True, "") Then Exit Sub
        Dim POS As New clsPOS.clsPOS
        POS.CorteZ2019()
    End Sub

    Private Sub mnuPOSCorteFinal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSCorteFinal.Click
        If Not Acceso.Acceso(657, True, "") Then Exit Sub
        Dim POS As New clsPOS.clsPOS
        POS.CorteFinal()
    End Sub

    Private Sub mnuPOSHistoriaCortes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSHistoriaCortes.Click
        If Not Acceso.Acceso(674, True, "") Then Exit Sub
        Dim POS As New clsPOS.clsPOS
        POS.ReporteCorteZ()
    End Sub

    Private Sub mnuPOSMovsCaja_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSMovsCaja.Click
        If Not Acceso.Acceso(656, True, "") Then Exit Sub
        Dim POS As New clsPOS.clsPOS
        POS.Ingresos()
    End Sub

    Private Sub mnuPOSNotas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSNotas.Click
        If Not Acceso.Acceso(675, True, "") Then Exit Sub
        Dim POS As New clsPOS.clsPOS
        POS.Listado()
    End Sub

    Private Sub mnuPOSCanceladas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSCanceladas.Click
        If Not Acceso.Acceso(676, True, "") Then Exit Sub
        Dim POS As New clsPOS.clsPOS
        POS.Eliminadas()
    End Sub

    Private Sub mnuPOSPorDia_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSPorDia.Click
        If Not Acceso.Acceso(677, True, "") Then Exit Sub
        Dim POS As New clsPOS.clsPOS
        POS.Resumen()
    End Sub

    Private Sub mnuPOSEstadisticas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSEstadisticas.Click
        If Not Acceso.Acceso(678, True, "") Then Exit Sub
        Dim Forma As New clsPOS.frmAnalisisPOS
        Forma.Show()
    End Sub

    Private Sub mnuPOSTiempoAire_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSTiempoAire.Click
        If Not Acceso.Acceso(679, True, "") Then Exit Sub
        Dim Forma As New clsPOS.frmReporteTA
        Forma.Show()
    End Sub

    Private Sub mnuPOSSelectivos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSSelectivos.Click
        If Not Acceso.Acceso(680, True, "") Then Exit Sub
        Dim Forma As New clsPOS.frmSelectivos
        Forma.Show()
    End Sub

    Private Sub mnuPOSRutasAsignar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSRutasAsignar.Click
        If Not Acceso.Acceso(681, True, "") Then Exit Sub
        Dim Forma As New clsPOS.frmRutas
        Forma.Show()
    End Sub

    Private Sub mnuPOSRutasAbiertas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSRutasAbiertas.Click
        If Not Acceso.Acceso(682, True, "") Then Exit Sub
        Dim Forma As New clsPOS.frmRutasAbiertas
        Forma.Show()
    End Sub

    Private Sub mnuPOSAsignacion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSAsignacion.Click
        If Not Acceso.Acceso(683, True, "") Then Exit Sub
        Dim Forma As New clsPOS.frmAsignación
        Forma.Show()
    End Sub

    Private Sub mnuPOSHistorico_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSHistorico.Click
        If Not Acceso.Acceso(684, True, "") Then Exit Sub
        Dim Forma As New clsPOS.frmHistorico
        Forma.Show()
    End Sub

    Private Sub mnuPOSVendedores_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSVendedores.Click
        If Not Acceso.Acceso(685, True, "") Then Exit Sub
        Dim Forma As New clsPOS.frmCatalogoUsuarios
        Forma.Show()
    End Sub

    ' Soldelin's routes and collections menu (698) and the collections by seller (699).

    Private Sub mnuPOSSoldelin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSSoldelin.Click
        If Not Acceso.Acceso(698, True, "") Then Exit Sub
        Dim POS As New clsPOS.clsPOS ' loads the session's user and register, which Soldelin's payments are posted with
        Dim Forma As New clsPOS.frmMenuSoldelin
        Forma.Show()
    End Sub

    Private Sub mnuPOSReporteVendedor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSReporteVendedor.Click
        If Not Acceso.Acceso(699, True, "") Then Exit Sub
        Dim Forma As New clsPOS.frmReporteVendedor
        Forma.Show()
    End Sub

    Private Sub mnuPOSParametros_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSParametros.Click
        If Not Acceso.Acceso(686, True, "") Then Exit Sub
        Dim POS As New clsPOS.clsPOS
        POS.Parametros()
    End Sub

    Private Sub mnuPOSPoliticas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSPoliticas.Click
        If Not Acceso.Acceso(687, True, "") Then Exit Sub
        Dim POS As New clsPOS.clsPOS
        POS.Politicas()
    End Sub

    Private Sub mnuPOSPoliticas2021_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPOSPoliticas2021.Click
        If Not Acceso.Acceso(688, True, "") Then Exit Sub
        Dim POS As New clsPOS.clsPOS
        POS.Politicas2021()
    End Sub

    ' 006 purchase documents: each Compras entry opens the list of its family (clsCompras.VerCompras), with the
    ' permission of that list's first button; the list's Nuevo opens the capture form (clsCompras.Mostrar). The
    ' orders (951, OrdenesCompra) and returns (1051, DevCompra) open 007's screens from there.
    Private Sub mnuComCompras_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuComCompras.Click
        VerCompras(1001, clsCompras.clsCompras.tipoDocumento.Compras)
    End Sub

    Private Sub mnuComOrdenes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuComOrdenes.Click
        VerCompras(951, clsCompras.clsCompras.tipoDocumento.OrdenesCompra)
    End Sub

    Private Sub mnuComDevoluciones_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuComDevoluciones.Click
        VerCompras(1051, clsCompras.clsCompras.tipoDocumento.DevCompra)
    End Sub

    ' 007 purchase 2.0: its capture form, nothing else opens it; the permission of the purchases list.
    Private Sub mnuComCompras20_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuComCompras20.Click
        If Not Acceso.Acceso(1001, True, "") Then Exit Sub
        Dim Compra As New clsCompras20.frmCompra
        Compra.Show()
    End Sub

    Private Sub VerCompras(ByVal Permiso As Integer, ByVal Tipo As clsCompras.clsCompras.tipoDocumento)
        If Not Acceso.Acceso(Permiso, True, "") Then Exit Sub
        Dim Compras As New clsCompras.clsCompras
        Compras.TDocto = Tipo
        Compras.VerCompras()
    End Sub

    ' 024 purchase reports of purchases (family 2), with the permissions of their MENUS leaves (COMP).
    Private Sub mnuRepComprasGeneral_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRepComprasGeneral.Click
        If Not Acceso.Acceso(1016, True, "") Then Exit Sub
        Dim Reporte As New clsReportesCompras.clsReporte
        Reporte.TipoDocumento = clsCompras.clsCompras.tipoDocumento.Compras
        Reporte.Reporte("GENERAL")
    End Sub

    Private Sub mnuRepComprasDetallado_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRepComprasDetallado.Click
        If Not Acceso.Acceso(1017, True, "") Then Exit Sub
        Dim Reporte As New clsReportesCompras.clsReporte
        Reporte.TipoDocumento = clsCompras.clsCompras.tipoDocumento.Compras
        Reporte.Reporte("DETALLADO")
    End Sub

    ' 038 general suppliers report, with the permission of its MENUS leaf (PROV); the supplier catalogue's tree opens it too.
    Private Sub mnuRepProveedoresGeneral_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRepProveedoresGeneral.Click
        If Not Acceso.Acceso(1219, True, "") Then Exit Sub
        Dim Reporte As New clsReportesProveedores.clsReportesProveedores
        Reporte.Reporte("GENERAL")
    End Sub

    ' 010 sales documents: each Ventas entry opens the list of its family (clsFacturas.VerFacturas), with the
    ' permission of that list's first button; the list's Nuevo opens the capture form (clsFacturas.Mostrar).
    Private Sub mnuVtaFacturas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVtaFacturas.Click
        VerVentas(851, clsFacturas.clsFacturas.tipoDocumento.Facturas)
    End Sub

    Private Sub mnuVtaRemisiones_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVtaRemisiones.Click
        VerVentas(801, clsFacturas.clsFacturas.tipoDocumento.Remisiones)
    End Sub

    Private Sub mnuVtaDevoluciones_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVtaDevoluciones.Click
        VerVentas(901, clsFacturas.clsFacturas.tipoDocumento.Devoluciones)
    End Sub

    Private Sub mnuVtaPedidos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVtaPedidos.Click
        VerVentas(751, clsFacturas.clsFacturas.tipoDocumento.Pedidos)
    End Sub

    Private Sub mnuVtaCotizaciones_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVtaCotizaciones.Click
        VerVentas(701, clsFacturas.clsFacturas.tipoDocumento.Cotizaciones)
    End Sub

    Private Sub VerVentas(ByVal Permiso As Integer, ByVal Tipo As clsFacturas.clsFacturas.tipoDocumento)
        If Not Acceso.Acceso(Permiso, True, "") Then Exit Sub
        Dim Ventas As New clsFacturas.clsFacturas
        Ventas.TDocto = Tipo
        Ventas.VerFacturas()
    End Sub

    ' 010 direct credit note, with the permission its own customer look-up asks for.
    Private Sub mnuVtaNCDirecta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVtaNCDirecta.Click
        If Not Acceso.Acceso(1102, True, "") Then Exit Sub
        Dim Ventas As New clsFacturas.clsFacturas
        Ventas.NCDirecta()
    End Sub

    ' 010 invoice of the day's delivery notes, with the permission of a new invoice.
    Private Sub mnuVtaFacturaDia_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVtaFacturaDia.Click
        If Not Acceso.Acceso(851, True, "") Then Exit Sub
        Dim Ventas As New clsFacturas.clsFacturas
        Ventas.FacturaDia()
    End Sub

    ' 008 receivables: the list of customers' balances and movements (its Reportes/Procesos tree opens the 016 reports
    ' and the 008 processes), the capture of charges and payments, and the 041 balance check from Herramientas.
    Private Sub mnuCxC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCxC.Click
        If Not Acceso.Acceso(1150, True, "") Then Exit Sub
        Dim CxC As New clsCxC.clsCxC
        CxC.ListadoCxC()
    End Sub

    Private Sub mnuMovimientosCxC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMovimientosCxC.Click
        If Not Acceso.Acceso(1152, True, "") Then Exit Sub
        Dim CxC As New clsCxC.clsCxC
        CxC.CrearMovimiento()
    End Sub

    Private Sub mnuCuadraCxC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCuadraCxC.Click
        If Not Acceso.Acceso(1151, True, "") Then Exit Sub
        Dim Forma As New frmCuadraCxC
        Forma.Show()
    End Sub

    ' 009 payables: the list of suppliers' balances and movements (its Reportes/Procesos tree opens the 017 reports
    ' and the 009 batch load), the capture of charges and payments, and the 041 balance check from Herramientas.
    Private Sub mnuCxP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCxP.Click
        If Not Acceso.Acceso(1250, True, "") Then Exit Sub
        Dim CxP As New clsCxP.clsCxP
        CxP.ListadoCxP()
    End Sub

    Private Sub mnuMovimientosCxP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMovimientosCxP.Click
        If Not Acceso.Acceso(1252, True, "") Then Exit Sub
        Dim CxP As New clsCxP.clsCxP
        CxP.CreaMovimientoCXP()
    End Sub

    Private Sub mnuCuadraCxP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCuadraCxP.Click
        If Not Acceso.Acceso(1251, True, "") Then Exit Sub
        Dim Forma As New frmCuadraCxP
        Forma.Show()
    End Sub

    ' 011 product catalogue; the product forms move through its grid (modInventario.frmCatInventario).
    Private Sub mnuInventario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInventario.Click
        If Not Acceso.Acceso(480, True, "") Then Exit Sub
        Dim Forma As New clsInventario.frmCatalogoInventario
        clsInventario.modInventario.frmCatInventario = Forma
        Forma.Show()
    End Sub

    Private Sub mnuClientes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClientes.Click
        If Not Acceso.Acceso(1100, True, "") Then Exit Sub
        Dim Forma As New clsClientes.frmCatalogoClientes
        Forma.Show()
    End Sub

    ' 015 supplier catalogue: list, card, delete, views, smart filter, Excel and the reports tree (038).
    Private Sub mnuProveedores_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProveedores.Click
        If Not Acceso.Acceso(1210, True, "") Then Exit Sub
        Dim Forma As New clsProveedores.frmCatalogoProveedores
        Forma.Show()
    End Sub

    ' 013 warehouse documents list (clsProcesos.VerListado); its Nuevo/Ver open the entry/exit screen, its tree the
    ' 025 reports and the conversion and transfer processes.
    Private Sub mnuAlmDocumentos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAlmDocumentos.Click
        If Not Acceso.Acceso(540, True, "") Then Exit Sub
        Dim Procesos As New clsProcesosAlmacen.clsProcesos
        Procesos.VerListado()
    End Sub

    ' 013 physical count sheet by line or brand.
    Private Sub mnuAlmInventarioFisico_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAlmInventarioFisico.Click
        If Not Acceso.Acceso(548, True, "") Then Exit Sub
        Dim Forma As New clsProcesosAlmacen.frmFiltroInventarioFisico
        Forma.Show()
    End Sub

    ' 004 sales charts and 033 statistics (Reportes > Gráficas y estadísticas). The 004 screens are DockContent
    ' windows shown as ordinary forms; the chart demo (GeneralVentas) is a UserControl, shown in a plain form.
    Private Sub mnuGrafAcumulado_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGrafAcumulado.Click
        If Not Acceso.Acceso(1501, True, "") Then Exit Sub
        Dim Forma As New clsCharts.frmAcumulado
        Forma.Show()
    End Sub

    Private Sub mnuGrafKardex_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGrafKardex.Click
        If Not Acceso.Acceso(1502, True, "") Then Exit Sub
        Dim Forma As New clsCharts.frmKardex
        Forma.Show()
    End Sub

    Private Sub mnuGrafRelaciones_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGrafRelaciones.Click
        If Not Acceso.Acceso(1503, True, "") Then Exit Sub
        Dim Forma As New clsCharts.frmRelaciones
        Forma.Show()
    End Sub

    Private Sub mnuGrafTops_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGrafTops.Click
        If Not Acceso.Acceso(1504, True, "") Then Exit Sub
        Dim Forma As New clsCharts.frmTops
        Forma.Show()
    End Sub

    Private Sub mnuGrafVentas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGrafVentas.Click
        If Not Acceso.Acceso(1505, True, "") Then Exit Sub
        Dim Forma As New clsCharts.frmVentas
        Forma.Show()
    End Sub

    Private Sub mnuGrafEjemplo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGrafEjemplo.Click
        If Not Acceso.Acceso(1506, True, "") Then Exit Sub
        Dim Forma As New Form With {.Text = "Gráficas", .Size = New Size(900, 600)}
        Forma.Controls.Add(New clsCharts.GeneralVentas With {.Dock = DockStyle.Fill})
        Forma.Show()
    End Sub

    Private Sub mnuEstABC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEstABC.Click
        If Not Acceso.Acceso(1511, True, "") Then Exit Sub
        Dim Forma As New clsEstadisticas.frmABC
        Forma.Show()
    End Sub

    Private Sub mnuEstFacturacion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEstFacturacion.Click
        If Not Acceso.Acceso(1512, True, "") Then Exit Sub
        Dim Forma As New clsEstadisticas.frmEstadisticasFact
        Forma.Show()
    End Sub

    Private Sub mnuEstTops_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEstTops.Click
        If Not Acceso.Acceso(1513, True, "") Then Exit Sub
        Dim Forma As New clsEstadisticas.frmTops
        Forma.Show()
    End Sub

    Private Sub mnuEstVentas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEstVentas.Click
        If Not Acceso.Acceso(1514, True, "") Then Exit Sub
        Dim Forma As New clsEstadisticas.frmVentas
        Forma.Show()
    End Sub

    '-------------------------CONFIGURACION-------------------------
    Private Sub mnuParametros_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuParametros.Click
        If Not Acceso.Acceso(1302, True, "") Then Exit Sub
        Dim Forma As New frmParametros
        Forma.Show()
    End Sub

    Private Sub mnuConceptosCxC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConceptosCxC.Click
        If Not Acceso.Acceso(1306, True, "") Then Exit Sub
        Dim Forma As New frmVerConceptosCxC
        Forma.Show()
    End Sub

    Private Sub mnuConceptosCxP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConceptosCxP.Click
        If Not Acceso.Acceso(1307, True, "") Then Exit Sub
        Dim Forma As New frmConceptosCxP
        Forma.Show()
    End Sub

    Private Sub mnuClasificacion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClasificacion.Click
        If Not Acceso.Acceso(1309, True, "") Then Exit Sub
        Dim Forma As New frmClasificacion
        Forma.Show()
    End Sub

    Private Sub mnuPantallas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPantallas.Click
        If Not Acceso.Acceso(1310, True, "") Then Exit Sub
        Dim Forma As New frmConfiguracionPantallas
        Forma.Show()
    End Sub

    ' 041 cloud sync centre (031 clsSyncRenreRo): customers, suppliers, inventory, stock, receivables, payables.
    Private Sub mnuSincronizacion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSincronizacion.Click
        If Not Acceso.Acceso(1313, True, "") Then Exit Sub
        Dim Forma As New frmMenuSincronizacionSAPy
        Forma.Show()
    End Sub

    ' 041 administration: users and their permissions, company fiscal data, the first-run wizard (from its first
    ' identified step, see modFormularios), document types and payment forms.
    Private Sub mnuUsuarios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUsuarios.Click
        If Not Acceso.Acceso(1301, True, "") Then Exit Sub
        Dim Forma As New frmUsuarios
        Forma.Show()
    End Sub

    Private Sub mnuDatosFiscales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDatosFiscales.Click
        If Not Acceso.Acceso(1303, True, "") Then Exit Sub
        Dim Forma As New frmGenerales33
        Forma.Show()
    End Sub

    Private Sub mnuAsistente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAsistente.Click
        If Not Acceso.Acceso(1304, True, "") Then Exit Sub
        modFormularios.ConfInve.Show()
    End Sub

    Private Sub mnuDocumentos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDocumentos.Click
        If Not Acceso.Acceso(1305, True, "") Then Exit Sub
        Dim Forma As New frmConfigurarDoctos
        Forma.Show()
    End Sub

    Private Sub mnuFormasPago_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFormasPago.Click
        If Not Acceso.Acceso(1308, True, "") Then Exit Sub
        Dim Forma As New frmFPago
        Forma.Show()
    End Sub

    '-------------------------HERRAMIENTAS-------------------------
    Private Sub mnuRestaurar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRestaurar.Click
        If Not Acceso.Acceso(1314, True, "") Then Exit Sub
        Dim Forma As New frmRestauraSysalor
        Forma.Show()
    End Sub

    ' 041 tools (recalculations, imports, audit, backup) and the 2018 tools.
    Private Sub mnuHerrGeneral_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHerrGeneral.Click
        If Not Acceso.Acceso(1311, True, "") Then Exit Sub
        Dim Forma As New frmHerramientas
        Forma.Show()
    End Sub

    Private Sub mnuHerr2018_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHerr2018.Click
        If Not Acceso.Acceso(1312, True, "") Then Exit Sub
        Dim Forma As New frmTools2018
        Forma.Show()
    End Sub

    ' 041 Zebra labels (its button in frmHerramientas is hidden).
    Private Sub mnuEtiquetasZebra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEtiquetasZebra.Click
        If Not Acceso.Acceso(1315, True, "") Then Exit Sub
        Dim Forma As New frmEtiquetasZebra
        Forma.Show()
    End Sub

End Class
