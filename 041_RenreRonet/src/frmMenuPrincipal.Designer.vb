<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMenuPrincipal
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuArchivo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCambiarEmpresa = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCambiarUsuario = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSalir = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCatalogos = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProveedores = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInventario = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClientes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAlmacen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAlmDocumentos = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAlmInventarioFisico = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVentas = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVtaFacturas = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVtaRemisiones = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVtaDevoluciones = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVtaPedidos = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVtaCotizaciones = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVtaNCDirecta = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVtaFacturaDia = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCompras = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComCompras = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComCompras20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComOrdenes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComDevoluciones = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCuentas = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCxC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMovimientosCxC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCuadraCxC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCxP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMovimientosCxP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCuadraCxP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSVenta = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOS2024 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSTouch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSBridaza = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSSelrolin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSZalnovik = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSPedidos = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSGartevik = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSCortes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSCorteY = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSCorteY2019 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSCorteY2020 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSCorteZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSCorteZ2019 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSCorteFinal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSHistoriaCortes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSMovsCaja = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSReportes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSNotas = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSCanceladas = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSPorDia = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSEstadisticas = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSTiempoAire = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSSelectivos = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSRutas = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSRutasAsignar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSRutasAbiertas = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSAsignacion = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSHistorico = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSVendedores = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSSoldelin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSReporteVendedor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSConfig = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSParametros = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSPoliticas = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPOSPoliticas2021 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReportes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRepGraficas = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGrafAcumulado = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGrafKardex = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGrafRelaciones = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGrafTops = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGrafVentas = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGrafEjemplo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEstABC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEstFacturacion = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEstTops = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEstVentas = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRepProveedoresGeneral = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRepComprasGeneral = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRepComprasDetallado = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConfiguracion = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuParametros = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConceptosCxC = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConceptosCxP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClasificacion = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPantallas = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSincronizacion = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerramientas = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRestaurar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUsuarios = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDatosFiscales = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAsistente = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDocumentos = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFormasPago = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerrGeneral = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHerr2018 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEtiquetasZebra = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblEmpresa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblUsuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArchivo, Me.mnuCatalogos, Me.mnuVentas, Me.mnuCompras, Me.mnuAlmacen, Me.mnuCuentas, Me.mnuPOS, Me.mnuReportes, Me.mnuConfiguracion, Me.mnuHerramientas})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1008, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuArchivo
        '
        Me.mnuArchivo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCambiarEmpresa, Me.mnuCambiarUsuario, Me.mnuSalir})
        Me.mnuArchivo.Name = "mnuArchivo"
        Me.mnuArchivo.Text = "&Archivo"
        '
        'mnuCambiarEmpresa
        '
        Me.mnuCambiarEmpresa.Name = "mnuCambiarEmpresa"
        Me.mnuCambiarEmpresa.Text = "Cambiar de &empresa"
        '
        'mnuCambiarUsuario
        '
        Me.mnuCambiarUsuario.Name = "mnuCambiarUsuario"
        Me.mnuCambiarUsuario.Text = "Cambiar de &usuario"
        '
        'mnuSalir
        '
        Me.mnuSalir.Name = "mnuSalir"
        Me.mnuSalir.Text = "&Salir"
        '
        'mnuCatalogos
        '
        Me.mnuCatalogos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuInventario, Me.mnuClientes, Me.mnuProveedores})
        Me.mnuCatalogos.Name = "mnuCatalogos"
        Me.mnuCatalogos.Text = "&Catálogos"
        '
        'mnuProveedores
        '
        Me.mnuProveedores.Name = "mnuProveedores"
        Me.mnuProveedores.Text = "Proveedores"
        '
        'mnuInventario
        '
        Me.mnuInventario.Name = "mnuInventario"
        Me.mnuInventario.Text = "&Inventario"
        '
        'mnuClientes
        '
        Me.mnuClientes.Name = "mnuClientes"
        Me.mnuClientes.Text = "C&lientes"
        '
        'mnuAlmacen
        '
        Me.mnuAlmacen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAlmDocumentos, Me.mnuAlmInventarioFisico})
        Me.mnuAlmacen.Name = "mnuAlmacen"
        Me.mnuAlmacen.Text = "Al&macén"
        '
        'mnuAlmDocumentos
        '
        Me.mnuAlmDocumentos.Name = "mnuAlmDocumentos"
        Me.mnuAlmDocumentos.Text = "&Documentos de almacén"
        '
        'mnuAlmInventarioFisico
        '
        Me.mnuAlmInventarioFisico.Name = "mnuAlmInventarioFisico"
        Me.mnuAlmInventarioFisico.Text = "Inventario &físico"
        '
        'mnuVentas
        '
        Me.mnuVentas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuVtaFacturas, Me.mnuVtaRemisiones, Me.mnuVtaDevoluciones, Me.mnuVtaPedidos, Me.mnuVtaCotizaciones, Me.mnuVtaNCDirecta, Me.mnuVtaFacturaDia})
        Me.mnuVentas.Name = "mnuVentas"
        Me.mnuVentas.Text = "&Ventas"
        '
        'mnuVtaFacturas
        '
        Me.mnuVtaFacturas.Name = "mnuVtaFacturas"
        Me.mnuVtaFacturas.Text = "Facturas"
        '
        'mnuVtaRemisiones
        '
        Me.mnuVtaRemisiones.Name = "mnuVtaRemisiones"
        Me.mnuVtaRemisiones.Text = "Remisiones"
        '
        'mnuVtaDevoluciones
        '
        Me.mnuVtaDevoluciones.Name = "mnuVtaDevoluciones"
        Me.mnuVtaDevoluciones.Text = "Devoluciones"
        '
        'mnuVtaPedidos
        '
        Me.mnuVtaPedidos.Name = "mnuVtaPedidos"
        Me.mnuVtaPedidos.Text = "Pedidos"
        '
        'mnuVtaCotizaciones
        '
        Me.mnuVtaCotizaciones.Name = "mnuVtaCotizaciones"
        Me.mnuVtaCotizaciones.Text = "Cotizaciones"
        '
        'mnuVtaNCDirecta
        '
        Me.mnuVtaNCDirecta.Name = "mnuVtaNCDirecta"
        Me.mnuVtaNCDirecta.Text = "Nota de crédito directa"
        '
        'mnuVtaFacturaDia
        '
        Me.mnuVtaFacturaDia.Name = "mnuVtaFacturaDia"
        Me.mnuVtaFacturaDia.Text = "Factura del día"
        '
        'mnuCompras
        '
        Me.mnuCompras.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuComCompras, Me.mnuComCompras20, Me.mnuComOrdenes, Me.mnuComDevoluciones})
        Me.mnuCompras.Name = "mnuCompras"
        Me.mnuCompras.Text = "C&ompras"
        '
        'mnuComCompras
        '
        Me.mnuComCompras.Name = "mnuComCompras"
        Me.mnuComCompras.Text = "Compras"
        '
        'mnuComCompras20
        '
        Me.mnuComCompras20.Name = "mnuComCompras20"
        Me.mnuComCompras20.Text = "Compra 2.0"
        '
        'mnuComOrdenes
        '
        Me.mnuComOrdenes.Name = "mnuComOrdenes"
        Me.mnuComOrdenes.Text = "Órdenes de compra"
        '
        'mnuComDevoluciones
        '
        Me.mnuComDevoluciones.Name = "mnuComDevoluciones"
        Me.mnuComDevoluciones.Text = "Devoluciones de compra"
        '
        'mnuCuentas
        '
        Me.mnuCuentas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCxC, Me.mnuMovimientosCxC, Me.mnuCxP, Me.mnuMovimientosCxP})
        Me.mnuCuentas.Name = "mnuCuentas"
        Me.mnuCuentas.Text = "C&uentas"
        '
        'mnuPOS
        '
        Me.mnuPOS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPOSVenta, Me.mnuPOS2024, Me.mnuPOSTouch, Me.mnuPOSBridaza, Me.mnuPOSSelrolin, Me.mnuPOSZalnovik, Me.mnuPOSPedidos, Me.mnuPOSGartevik, Me.mnuPOSCortes, Me.mnuPOSReportes, Me.mnuPOSRutas, Me.mnuPOSConfig})
        Me.mnuPOS.Name = "mnuPOS"
        Me.mnuPOS.Text = "&Punto de Venta"
        '
        'mnuPOSVenta
        '
        Me.mnuPOSVenta.Name = "mnuPOSVenta"
        Me.mnuPOSVenta.Text = "&Venta"
        '
        'mnuPOS2024
        '
        Me.mnuPOS2024.Name = "mnuPOS2024"
        Me.mnuPOS2024.Text = "Venta &2024"
        '
        'mnuPOSTouch
        '
        Me.mnuPOSTouch.Name = "mnuPOSTouch"
        Me.mnuPOSTouch.Text = "Venta &táctil"
        '
        'mnuPOSBridaza
        '
        Me.mnuPOSBridaza.Name = "mnuPOSBridaza"
        Me.mnuPOSBridaza.Text = "Venta 19 &Hnos"
        '
        'mnuPOSSelrolin
        '
        Me.mnuPOSSelrolin.Name = "mnuPOSSelrolin"
        Me.mnuPOSSelrolin.Text = "Venta &Selrolin"
        '
        'mnuPOSZalnovik
        '
        Me.mnuPOSZalnovik.Name = "mnuPOSZalnovik"
        Me.mnuPOSZalnovik.Text = "Venta &Zalnovik"
        '
        'mnuPOSPedidos
        '
        Me.mnuPOSPedidos.Name = "mnuPOSPedidos"
        Me.mnuPOSPedidos.Text = "&Pedidos"
        '
        'mnuPOSGartevik
        '
        Me.mnuPOSGartevik.Name = "mnuPOSGartevik"
        Me.mnuPOSGartevik.Text = "&Gartevik (entrega de material)"
        '
        'mnuPOSCortes
        '
        Me.mnuPOSCortes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPOSCorteY, Me.mnuPOSCorteY2019, Me.mnuPOSCorteY2020, Me.mnuPOSCorteZ, Me.mnuPOSCorteZ2019, Me.mnuPOSCorteFinal, Me.mnuPOSHistoriaCortes, Me.mnuPOSMovsCaja})
        Me.mnuPOSCortes.Name = "mnuPOSCortes"
        Me.mnuPOSCortes.Text = "&Cortes y caja"
        '
        'mnuPOSCorteY
        '
        Me.mnuPOSCorteY.Name = "mnuPOSCorteY"
        Me.mnuPOSCorteY.Text = "Corte &Y"
        '
        'mnuPOSCorteY2019
        '
        Me.mnuPOSCorteY2019.Name = "mnuPOSCorteY2019"
        Me.mnuPOSCorteY2019.Text = "Corte Y 2019"
        '
        'mnuPOSCorteY2020
        '
        Me.mnuPOSCorteY2020.Name = "mnuPOSCorteY2020"
        Me.mnuPOSCorteY2020.Text = "Corte Y 2020"
        '
        'mnuPOSCorteZ
        '
        Me.mnuPOSCorteZ.Name = "mnuPOSCorteZ"
        Me.mnuPOSCorteZ.Text = "Corte &Z"
        '
        'mnuPOSCorteZ2019
        '
        Me.mnuPOSCorteZ2019.Name = "mnuPOSCorteZ2019"
        Me.mnuPOSCorteZ2019.Text = "Corte Z 2019"
        '
        'mnuPOSCorteFinal
        '
        Me.mnuPOSCorteFinal.Name = "mnuPOSCorteFinal"
        Me.mnuPOSCorteFinal.Text = "Corte &final"
        '
        'mnuPOSHistoriaCortes
        '
        Me.mnuPOSHistoriaCortes.Name = "mnuPOSHistoriaCortes"
        Me.mnuPOSHistoriaCortes.Text = "&Historial de cortes Z"
        '
        'mnuPOSMovsCaja
        '
        Me.mnuPOSMovsCaja.Name = "mnuPOSMovsCaja"
        Me.mnuPOSMovsCaja.Text = "&Movimientos de caja"
        '
        'mnuPOSReportes
        '
        Me.mnuPOSReportes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPOSNotas, Me.mnuPOSCanceladas, Me.mnuPOSPorDia, Me.mnuPOSEstadisticas, Me.mnuPOSTiempoAire, Me.mnuPOSSelectivos})
        Me.mnuPOSReportes.Name = "mnuPOSReportes"
        Me.mnuPOSReportes.Text = "&Reportes"
        '
        'mnuPOSNotas
        '
        Me.mnuPOSNotas.Name = "mnuPOSNotas"
        Me.mnuPOSNotas.Text = "&Listado de notas"
        '
        'mnuPOSCanceladas
        '
        Me.mnuPOSCanceladas.Name = "mnuPOSCanceladas"
        Me.mnuPOSCanceladas.Text = "Notas &canceladas"
        '
        'mnuPOSPorDia
        '
        Me.mnuPOSPorDia.Name = "mnuPOSPorDia"
        Me.mnuPOSPorDia.Text = "Ventas por &día"
        '
        'mnuPOSEstadisticas
        '
        Me.mnuPOSEstadisticas.Name = "mnuPOSEstadisticas"
        Me.mnuPOSEstadisticas.Text = "&Estadísticas"
        '
        'mnuPOSTiempoAire
        '
        Me.mnuPOSTiempoAire.Name = "mnuPOSTiempoAire"
        Me.mnuPOSTiempoAire.Text = "&Tiempo aire"
        '
        'mnuPOSSelectivos
        '
        Me.mnuPOSSelectivos.Name = "mnuPOSSelectivos"
        Me.mnuPOSSelectivos.Text = "&Hojas selectivas"
        '
        'mnuPOSRutas
        '
        Me.mnuPOSRutas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPOSRutasAsignar, Me.mnuPOSRutasAbiertas, Me.mnuPOSAsignacion, Me.mnuPOSHistorico, Me.mnuPOSVendedores, Me.mnuPOSSoldelin, Me.mnuPOSReporteVendedor})
        Me.mnuPOSRutas.Name = "mnuPOSRutas"
        Me.mnuPOSRutas.Text = "Rutas y c&obranza"
        '
        'mnuPOSRutasAsignar
        '
        Me.mnuPOSRutasAsignar.Name = "mnuPOSRutasAsignar"
        Me.mnuPOSRutasAsignar.Text = "&Rutas"
        '
        'mnuPOSRutasAbiertas
        '
        Me.mnuPOSRutasAbiertas.Name = "mnuPOSRutasAbiertas"
        Me.mnuPOSRutasAbiertas.Text = "Rutas &abiertas"
        '
        'mnuPOSAsignacion
        '
        Me.mnuPOSAsignacion.Name = "mnuPOSAsignacion"
        Me.mnuPOSAsignacion.Text = "&Asignación de cobranza"
        '
        'mnuPOSHistorico
        '
        Me.mnuPOSHistorico.Name = "mnuPOSHistorico"
        Me.mnuPOSHistorico.Text = "&Historial de cobranza"
        '
        'mnuPOSVendedores
        '
        Me.mnuPOSVendedores.Name = "mnuPOSVendedores"
        Me.mnuPOSVendedores.Text = "&Vendedores"
        '
        'mnuPOSSoldelin
        '
        Me.mnuPOSSoldelin.Name = "mnuPOSSoldelin"
        Me.mnuPOSSoldelin.Text = "Rutas y cobranza Soldelin"
        '
        'mnuPOSReporteVendedor
        '
        Me.mnuPOSReporteVendedor.Name = "mnuPOSReporteVendedor"
        Me.mnuPOSReporteVendedor.Text = "Cobranza por vendedor"
        '
        'mnuPOSConfig
        '
        Me.mnuPOSConfig.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPOSParametros, Me.mnuPOSPoliticas, Me.mnuPOSPoliticas2021})
        Me.mnuPOSConfig.Name = "mnuPOSConfig"
        Me.mnuPOSConfig.Text = "Con&figuración"
        '
        'mnuPOSParametros
        '
        Me.mnuPOSParametros.Name = "mnuPOSParametros"
        Me.mnuPOSParametros.Text = "&Parámetros"
        '
        'mnuPOSPoliticas
        '
        Me.mnuPOSPoliticas.Name = "mnuPOSPoliticas"
        Me.mnuPOSPoliticas.Text = "&Políticas de oferta"
        '
        'mnuPOSPoliticas2021
        '
        Me.mnuPOSPoliticas2021.Name = "mnuPOSPoliticas2021"
        Me.mnuPOSPoliticas2021.Text = "Políticas de oferta &2021"
        '
        'mnuReportes
        '
        Me.mnuReportes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRepComprasGeneral, Me.mnuRepComprasDetallado, Me.mnuRepProveedoresGeneral, Me.mnuRepGraficas})
        Me.mnuReportes.Name = "mnuReportes"
        Me.mnuReportes.Text = "&Reportes"
        '
        'mnuRepGraficas
        '
        Me.mnuRepGraficas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGrafAcumulado, Me.mnuGrafKardex, Me.mnuGrafRelaciones, Me.mnuGrafTops, Me.mnuGrafVentas, Me.mnuGrafEjemplo, Me.mnuEstABC, Me.mnuEstFacturacion, Me.mnuEstTops, Me.mnuEstVentas})
        Me.mnuRepGraficas.Name = "mnuRepGraficas"
        Me.mnuRepGraficas.Text = "Gráficas y estadísticas"
        '
        'mnuGrafAcumulado
        '
        Me.mnuGrafAcumulado.Name = "mnuGrafAcumulado"
        Me.mnuGrafAcumulado.Text = "Gráficas: acumulado de ventas"
        '
        'mnuGrafKardex
        '
        Me.mnuGrafKardex.Name = "mnuGrafKardex"
        Me.mnuGrafKardex.Text = "Gráficas: kardex de producto"
        '
        'mnuGrafRelaciones
        '
        Me.mnuGrafRelaciones.Name = "mnuGrafRelaciones"
        Me.mnuGrafRelaciones.Text = "Gráficas: compras, ventas y ajustes"
        '
        'mnuGrafTops
        '
        Me.mnuGrafTops.Name = "mnuGrafTops"
        Me.mnuGrafTops.Text = "Gráficas: productos más vendidos"
        '
        'mnuGrafVentas
        '
        Me.mnuGrafVentas.Name = "mnuGrafVentas"
        Me.mnuGrafVentas.Text = "Gráficas: ventas por usuario"
        '
        'mnuGrafEjemplo
        '
        Me.mnuGrafEjemplo.Name = "mnuGrafEjemplo"
        Me.mnuGrafEjemplo.Text = "Gráficas: ejemplo del control"
        '
        'mnuEstABC
        '
        Me.mnuEstABC.Name = "mnuEstABC"
        Me.mnuEstABC.Text = "Estadísticas: clasificación ABC"
        '
        'mnuEstFacturacion
        '
        Me.mnuEstFacturacion.Name = "mnuEstFacturacion"
        Me.mnuEstFacturacion.Text = "Estadísticas: facturación"
        '
        'mnuEstTops
        '
        Me.mnuEstTops.Name = "mnuEstTops"
        Me.mnuEstTops.Text = "Estadísticas: 50 productos más vendidos"
        '
        'mnuEstVentas
        '
        Me.mnuEstVentas.Name = "mnuEstVentas"
        Me.mnuEstVentas.Text = "Estadísticas: ventas por día"
        '
        'mnuRepProveedoresGeneral
        '
        Me.mnuRepProveedoresGeneral.Name = "mnuRepProveedoresGeneral"
        Me.mnuRepProveedoresGeneral.Text = "Proveedores: reporte general"
        '
        'mnuRepComprasGeneral
        '
        Me.mnuRepComprasGeneral.Name = "mnuRepComprasGeneral"
        Me.mnuRepComprasGeneral.Text = "Compras: reporte general"
        '
        'mnuRepComprasDetallado
        '
        Me.mnuRepComprasDetallado.Name = "mnuRepComprasDetallado"
        Me.mnuRepComprasDetallado.Text = "Compras: reporte detallado"
        '
        'mnuConfiguracion
        '
        Me.mnuConfiguracion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuParametros, Me.mnuConceptosCxC, Me.mnuConceptosCxP, Me.mnuClasificacion, Me.mnuPantallas})
        Me.mnuConfiguracion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUsuarios, Me.mnuDatosFiscales, Me.mnuAsistente, Me.mnuDocumentos, Me.mnuFormasPago})
        Me.mnuConfiguracion.DropDownItems.Add(Me.mnuSincronizacion)
        Me.mnuConfiguracion.Name = "mnuConfiguracion"
        Me.mnuConfiguracion.Text = "Con&figuración"
        '
        'mnuParametros
        '
        Me.mnuParametros.Name = "mnuParametros"
        Me.mnuParametros.Text = "Parámetros generales"
        '
        'mnuConceptosCxC
        '
        Me.mnuConceptosCxC.Name = "mnuConceptosCxC"
        Me.mnuConceptosCxC.Text = "Conceptos de CxC"
        '
        'mnuConceptosCxP
        '
        Me.mnuConceptosCxP.Name = "mnuConceptosCxP"
        Me.mnuConceptosCxP.Text = "Conceptos de CxP"
        '
        'mnuClasificacion
        '
        Me.mnuClasificacion.Name = "mnuClasificacion"
        Me.mnuClasificacion.Text = "Clasificación de precios"
        '
        'mnuPantallas
        '
        Me.mnuPantallas.Name = "mnuPantallas"
        Me.mnuPantallas.Text = "Pantallas de consulta"
        Me.mnuSincronizacion.Name = "mnuSincronizacion"
        Me.mnuSincronizacion.Text = "Sincronización"
        '
        'mnuCxC
        '
        Me.mnuCxC.Name = "mnuCxC"
        Me.mnuCxC.Text = "Cuentas por cobrar"
        '
        'mnuMovimientosCxC
        '
        Me.mnuMovimientosCxC.Name = "mnuMovimientosCxC"
        Me.mnuMovimientosCxC.Text = "Movimientos de cuentas por cobrar"
        '
        'mnuCuadraCxC
        '
        Me.mnuCuadraCxC.Name = "mnuCuadraCxC"
        Me.mnuCuadraCxC.Text = "Cuadre de cuentas por cobrar"
        '
        'mnuCxP
        '
        Me.mnuCxP.Name = "mnuCxP"
        Me.mnuCxP.Text = "Cuentas por pagar"
        '
        'mnuMovimientosCxP
        '
        Me.mnuMovimientosCxP.Name = "mnuMovimientosCxP"
        Me.mnuMovimientosCxP.Text = "Movimientos de cuentas por pagar"
        '
        'mnuCuadraCxP
        '
        Me.mnuCuadraCxP.Name = "mnuCuadraCxP"
        Me.mnuCuadraCxP.Text = "Cuadre de cuentas por pagar"
        '
        'mnuHerramientas
        '
        Me.mnuHerramientas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRestaurar})
        Me.mnuHerramientas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCuadraCxC})
        Me.mnuHerramientas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCuadraCxP})
        Me.mnuHerramientas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHerrGeneral, Me.mnuHerr2018, Me.mnuEtiquetasZebra})
        Me.mnuHerramientas.Name = "mnuHerramientas"
        Me.mnuHerramientas.Text = "&Herramientas"
        '
        'mnuRestaurar
        '
        Me.mnuRestaurar.Name = "mnuRestaurar"
        Me.mnuRestaurar.Text = "Restaurar bases de datos"
        '
        'mnuUsuarios
        '
        Me.mnuUsuarios.Name = "mnuUsuarios"
        Me.mnuUsuarios.Text = "Usuarios"
        '
        'mnuDatosFiscales
        '
        Me.mnuDatosFiscales.Name = "mnuDatosFiscales"
        Me.mnuDatosFiscales.Text = "Datos fiscales y CFDI"
        '
        'mnuAsistente
        '
        Me.mnuAsistente.Name = "mnuAsistente"
        Me.mnuAsistente.Text = "Asistente de configuración inicial"
        '
        'mnuDocumentos
        '
        Me.mnuDocumentos.Name = "mnuDocumentos"
        Me.mnuDocumentos.Text = "Documentos"
        '
        'mnuFormasPago
        '
        Me.mnuFormasPago.Name = "mnuFormasPago"
        Me.mnuFormasPago.Text = "Formas de pago"
        '
        'mnuHerrGeneral
        '
        Me.mnuHerrGeneral.Name = "mnuHerrGeneral"
        Me.mnuHerrGeneral.Text = "Herramientas"
        '
        'mnuHerr2018
        '
        Me.mnuHerr2018.Name = "mnuHerr2018"
        Me.mnuHerr2018.Text = "Herramientas 2018"
        '
        'mnuEtiquetasZebra
        '
        Me.mnuEtiquetasZebra.Name = "mnuEtiquetasZebra"
        Me.mnuEtiquetasZebra.Text = "Etiquetas Zebra"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblEmpresa, Me.lblUsuario})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 708)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1008, 22)
        Me.StatusStrip1.TabIndex = 1
        '
        'lblEmpresa
        '
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Spring = True
        Me.lblEmpresa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUsuario
        '
        Me.lblUsuario.Name = "lblUsuario"
        '
        'frmMenuPrincipal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMenuPrincipal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RenreRo.net"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuArchivo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCambiarEmpresa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCambiarUsuario As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSalir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCatalogos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProveedores As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInventario As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClientes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAlmacen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAlmDocumentos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAlmInventarioFisico As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVentas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVtaFacturas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVtaRemisiones As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVtaDevoluciones As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVtaPedidos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVtaCotizaciones As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVtaNCDirecta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuVtaFacturaDia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCompras As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuComCompras As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuComCompras20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuComOrdenes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuComDevoluciones As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCuentas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCxC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMovimientosCxC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCuadraCxC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCxP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMovimientosCxP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCuadraCxP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSVenta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOS2024 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSTouch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSBridaza As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSSelrolin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSZalnovik As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSPedidos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSGartevik As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSSoldelin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSReporteVendedor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSCortes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSCorteY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSCorteY2019 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSCorteY2020 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSCorteZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSCorteZ2019 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSCorteFinal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSHistoriaCortes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSMovsCaja As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSReportes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSNotas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSCanceladas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSPorDia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSEstadisticas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSTiempoAire As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSSelectivos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSRutas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSRutasAsignar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSRutasAbiertas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSAsignacion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSHistorico As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSVendedores As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSConfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSParametros As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSPoliticas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPOSPoliticas2021 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReportes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRepGraficas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGrafAcumulado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGrafKardex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGrafRelaciones As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGrafTops As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGrafVentas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuGrafEjemplo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEstABC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEstFacturacion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEstTops As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEstVentas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRepProveedoresGeneral As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRepComprasGeneral As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRepComprasDetallado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConfiguracion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuParametros As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConceptosCxC As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConceptosCxP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClasificacion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPantallas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSincronizacion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHerramientas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRestaurar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuUsuarios As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDatosFiscales As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAsistente As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDocumentos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFormasPago As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHerrGeneral As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHerr2018 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEtiquetasZebra As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblEmpresa As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblUsuario As System.Windows.Forms.ToolStripStatusLabel
End Class
