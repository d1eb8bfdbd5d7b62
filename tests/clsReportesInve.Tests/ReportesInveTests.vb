Imports Xunit
Imports ClassLibrary1

Public Class ReportesInveTests
    Implements IClassFixture(Of BaseDePrueba)

    Private ReadOnly Base As BaseDePrueba

    Public Sub New(ByVal Base As BaseDePrueba)
        Me.Base = Base
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CADENACONEXION", Base.Cadena)
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TORTAVIK", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PROMEDIO", "True")
        If CInt(Base.Escalar("SELECT COUNT(*) FROM INVENTARIO WHERE CODIGO='TAL-1'")) = 0 Then
            ' Two products: 2 drills at an average cost of 116 with IVA 16, 10 bits at 11.6, no IVA.
            Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, TIPO, LINEA, MARCA, PROVEEDOR, UMEDIDA, P_IVA, P_IEPS, EXISTENCIA, COSTO_PROM, ULT_COSTO, CTO_PIVOTE, PRECIO1, PRECIO2, STATUS) VALUES ('TAL-1', 'TALADRO', 'I', 'HERR', 'ACME', 'PRV1', 'PZA', 16, 0, 2, 116, 116, 116, 200, 190, 'A')")
            Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, TIPO, LINEA, MARCA, PROVEEDOR, UMEDIDA, P_IVA, P_IEPS, EXISTENCIA, COSTO_PROM, ULT_COSTO, CTO_PIVOTE, PRECIO1, PRECIO2, STATUS) VALUES ('BRO-1', 'BROCA', 'I', 'HERR', 'ACME', 'PRV1', 'PZA', 0, 0, 10, 11.6, 11.6, 11.6, 20, 18, 'A')")
            ' Another supplier's hammer of the same line and another brand, and paint of another line and the same brand.
            Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, TIPO, LINEA, MARCA, PROVEEDOR, UMEDIDA, P_IVA, P_IEPS, EXISTENCIA, COSTO_PROM, ULT_COSTO, CTO_PIVOTE, PRECIO1, PRECIO2, STATUS) VALUES ('MAR-1', 'MARTILLO', 'I', 'HERR', 'TRUPER', 'PRV2', 'PZA', 0, 0, 1, 50, 50, 50, 90, 80, 'A')")
            Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, TIPO, LINEA, MARCA, PROVEEDOR, UMEDIDA, P_IVA, P_IEPS, EXISTENCIA, COSTO_PROM, ULT_COSTO, CTO_PIVOTE, PRECIO1, PRECIO2, STATUS) VALUES ('PIN-1', 'PINTURA', 'I', 'PINT', 'ACME', 'PRV2', 'PZA', 0, 0, 1, 100, 100, 100, 160, 150, 'A')")
            Base.Escalar("INSERT INTO MINV (TD, DOCUMENTO, FOLIO_DOCTO, CODIGO, CANTIDAD, COSTO, PRECIO, FECHA, AFECTA_INV) VALUES ('ENT', 'ENT', 1, 'TAL-1', 3, 116, 0, '" & Today.ToString("yyyy-MM-dd") & "', 1)")
            Base.Escalar("INSERT INTO MINV (TD, DOCUMENTO, FOLIO_DOCTO, CODIGO, CANTIDAD, COSTO, PRECIO, FECHA, AFECTA_INV) VALUES ('REM', 'REM', 1, 'TAL-1', -1, 116, 200, '" & Today.ToString("yyyy-MM-dd") & "', 1)")
        End If
    End Sub

    Private Shared Function Ctl(Of T As Control)(ByVal F As Control, ByVal Nombre As String) As T
        Return DirectCast(F.Controls.Find(Nombre, True)(0), T)
    End Function

    ' Opens the report of the catalogue tree's node TAG through the facade and gives back its form.
    Private Shared Function Abre(ByVal TAG As String) As Form
        Dim Antes = Application.OpenForms.Cast(Of Form).ToList()
        Call New Global.clsReportesInve.clsReportesInve().Reporte(TAG)
        Return Application.OpenForms.Cast(Of Form).First(Function(f) Not Antes.Contains(f))
    End Function

    ' Leaves the code range empty and asks for the fixture's supplier (the catalogue also holds the seeded service
    ' items), then runs the report.
    Private Shared Function Corre(ByVal F As Form, ByVal Boton As String) As DataGridView
        For Each Caja In {"txtCodigoI", "txtCodigoF", "txtProveedor"}
            Dim Hallado = F.Controls.Find(Caja, True)
            If Hallado.Length > 0 Then DirectCast(Hallado(0), UserControl1).Texto = If(Caja = "txtProveedor", "PRV1", "")
        Next
        BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, Boton).PerformClick())
        Return F.Controls.Find("grid", True).Concat(F.Controls.Find("Grid", True)).OfType(Of DataGridView).First()
    End Function

    Private Shared Function Filas(ByVal Grid As DataGridView) As List(Of DataGridViewRow)
        Return Grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).ToList()
    End Function

    ' Stock and costs, the cost shown without IVA and the value of the stock with it.
    <Fact>
    Public Sub ExistenciasYCostos_CostoSinIvaYValorDelInventario()
        Using F = Abre("EXISTENCIAS")
            Dim Grid = Corre(F, "btnRefresh")
            Dim Taladro = Filas(Grid).First(Function(r) CStr(r.Cells("CODIGO").Value) = "TAL-1")
            Assert.Equal(100.0, CDbl(Taladro.Cells("COSTO").Value))
            Assert.Equal(232.0, CDbl(Taladro.Cells("TOTAL").Value))
            Assert.Equal(2, Filas(Grid).Count)
        End Using
    End Sub

    ' A double-click on a row of the stock report opens that product's card.
    <Fact>
    Public Sub ExistenciasYCostos_DobleClicAbreLaFichaDelProducto()
        Using F = Abre("EXISTENCIAS")
            Dim Grid = Corre(F, "btnRefresh")
            Grid.CurrentCell = Filas(Grid).First(Function(r) CStr(r.Cells("CODIGO").Value) = "BRO-1").Cells("CODIGO")
            GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Grid, {New DataGridViewCellEventArgs(Grid.CurrentCell.ColumnIndex, Grid.CurrentCell.RowIndex)})
            Using Ficha = Application.OpenForms.OfType(Of Global.clsReportesInve.frmInventario).Single()
                Assert.Equal("BRO-1", Ctl(Of UserControl1)(Ficha, "txtCodigo").Texto)
                Assert.Equal("BROCA", Ctl(Of UserControl1)(Ficha, "txtDescripcion").Texto)
            End Using
        End Using
    End Sub

    ' A description with the expiry marker before the batch marker saves no batch, and the click does not fail.
    <Fact>
    Public Sub FichaDelProducto_LoteConCaducidadAntesNoFalla()
        Using Ficha As New Global.clsReportesInve.frmInventario With {.Editar = True, .Codigo = "BRO-1"}
            Ficha.Show()
            Ctl(Of UserControl1)(Ficha, "txtDescripcion").Texto = "BROCA C-03/2026 L-12"
            Ficha.GetType().GetMethod("btnLote_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ficha, {Nothing, EventArgs.Empty})
        End Using
        Assert.Equal(0, CInt(Base.Escalar("SELECT COUNT(*) FROM LOTES WHERE CODIGO='BRO-1'")))
    End Sub

    ' A barcode another product holds as its second code is refused; the product's own one is not.
    <Fact>
    Public Sub FichaDelProducto_CodigoDeBarrasDeOtroProducto()
        Base.Escalar("UPDATE INVENTARIO SET CODIGO2='750001' WHERE CODIGO='MAR-1'")
        Base.Escalar("UPDATE INVENTARIO SET CODIGO2='750002' WHERE CODIGO='BRO-1'")
        Using Ficha As New Global.clsReportesInve.frmInventario With {.Editar = True, .Codigo = "BRO-1"}
            Ficha.Show()
            Dim Pierde = Function(Codigo As String)
                             Ctl(Of UserControl1)(Ficha, "txtCodigo2").Texto = Codigo
                             Return BaseDePrueba.CerrandoMensajes(Sub() Ficha.GetType().GetMethod("txtCodigo2_txtLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Ficha, Nothing))
                         End Function
            Assert.Equal(0, Pierde("750002"))
            Assert.True(Ctl(Of Button)(Ficha, "btnAceptar").Enabled)
            Assert.NotEqual(0, Pierde("750001"))
        End Using
    End Sub

    ' Refreshing the brand list without choosing a brand leaves every brand in the listing.
    <Fact>
    Public Sub ExistenciasYCostos_MarcasRefrescadasSinElegirNoFiltran()
        Using F = Abre("EXISTENCIAS")
            Ctl(Of Button)(F, "btnRefreshMarca").PerformClick()
            Ctl(Of UserControl1)(F, "txtCodigoI").Texto = ""
            Ctl(Of UserControl1)(F, "txtCodigoF").Texto = ""
            Ctl(Of UserControl1)(F, "txtProveedor").Texto = "PRV2"
            BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnRefresh").PerformClick())
            Assert.Equal(2, Filas(Ctl(Of DataGridView)(F, "grid")).Count)
        End Using
    End Sub

    ' The TORTAVIK stock report with PROMEDIO off lists the costs with no error and can be printed.
    <Fact>
    Public Sub ExistenciasSysalor_SinPromedioListaLosCostos()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TORTAVIK", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PROMEDIO", "False")
        ' Its period starts the day before the last purchase.
        If CInt(Base.Escalar("SELECT COUNT(*) FROM COMPRAS_CAB")) = 0 Then Base.Escalar("INSERT INTO COMPRAS_CAB (TD, FECHA) VALUES ('C', '" & Today.ToString("yyyy-MM-dd") & "')")
        Using F = Abre("EXISTENCIAS")
            Dim Imprimir = Ctl(Of Button)(F, "btnImprimir")
            Corre(F, "btnRefresh")
            Assert.True(Imprimir.Enabled)
        End Using
    End Sub

    ' The cost analysis lists the average cost against price 1 and the margin over cost.
    <Fact>
    Public Sub AnalisisDeCostos_CostoPrecioYMargen()
        Using F = Abre("ANALISISCOSTOS")
            Dim Grid = Corre(F, "btnRefresh")
            Assert.Equal(2, Filas(Grid).Count)
            Dim Taladro = Filas(Grid).First(Function(r) CStr(r.Cells("CODIGO").Value) = "TAL-1")
            Assert.Equal(116.0, CDbl(Taladro.Cells("COSTO").Value))
            Assert.Equal(200.0, CDbl(Taladro.Cells("PRECIO").Value))
            Assert.Equal(72.41, CDbl(Taladro.Cells("%UTIL").Value))
        End Using
    End Sub

    ' The line picked, the brand picked after the refresh and PRECIO2 filter and price the listing.
    <Fact>
    Public Sub AnalisisDeCostos_LineaMarcaYPrecioElegidos()
        Using F = Abre("ANALISISCOSTOS")
            Ctl(Of ListBox)(F, "lstLineas").SelectedItem = "HERR"
            Ctl(Of Button)(F, "btnRefreshMarca").PerformClick()
            Ctl(Of ComboBox)(F, "cboMarca").SelectedItem = "ACME"
            Ctl(Of ComboBox)(F, "ComboBox1").SelectedItem = "PRECIO2"
            BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnRefresh").PerformClick())
            Dim Grid = Ctl(Of DataGridView)(F, "grid")
            Assert.Equal({"BRO-1", "TAL-1"}, Filas(Grid).Select(Function(r) CStr(r.Cells("CODIGO").Value)).ToArray())
            Assert.Equal({18.0, 190.0}, Filas(Grid).Select(Function(r) CDbl(r.Cells("PRECIO").Value)).ToArray())
        End Using
    End Sub

    ' Exp Excel writes the listed rows to a book, and Cerrar closes the window.
    <Fact>
    Public Sub AnalisisDeCostos_ExportaLasFilasYCierra()
        Dim Carpeta = IO.Path.Combine(IO.Path.GetTempPath(), "anal" & Guid.NewGuid().ToString("N").Substring(0, 6))
        IO.Directory.CreateDirectory(Carpeta)
        Environment.SetEnvironmentVariable("EXCEL_STANDIN_DIR", Carpeta)
        Dim F = Abre("ANALISISCOSTOS")
        Corre(F, "btnRefresh")
        Ctl(Of Button)(F, "btnExpExcel").PerformClick()
        Ctl(Of Button)(F, "btnCerrar").PerformClick()
        Assert.True(F.IsDisposed)
        Using Wb As New ClosedXML.Excel.XLWorkbook(IO.Directory.GetFiles(Carpeta, "*.xlsx").Single())
            Dim Hoja = Wb.Worksheet(1)
            Assert.Equal({"CODIGO", "BRO-1", "TAL-1", ""}, Enumerable.Range(1, 4).Select(Function(r) Hoja.Cell(r, 1).GetString()).ToArray())
            Assert.Equal("%UTIL", Hoja.Cell(1, 9).GetString())
            Assert.Equal(72.41, Hoja.Cell(3, 9).GetDouble())
        End Using
    End Sub

    ' The kardex of one product, as the catalogue's Kardex button opens it.
    <Fact>
    Public Sub Kardex_ListaLosMovimientosDelProducto()
        Dim Antes = Application.OpenForms.Cast(Of Form).ToList()
        Call New Global.clsReportesInve.clsReportesInve().Kardex("TAL-1")
        Using F = Application.OpenForms.Cast(Of Form).First(Function(x) Not Antes.Contains(x))
            ' The toolbar's first button (Tag "0") lists every kind of movement of the period.
            Dim Barra = Ctl(Of ToolBar)(F, "ToolBar1")
            Dim Todos = Barra.Buttons.Cast(Of ToolBarButton).First(Function(b) CStr(b.Tag) = "0")
            F.GetType().GetMethod("ToolBar1_ButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, {Barra, New ToolBarButtonClickEventArgs(Todos)})
            Assert.Equal(2, Filas(Ctl(Of DataGridView)(F, "gridKardex")).Count)
        End Using
    End Sub

    ' The price list shows each product's prices.
    <Fact>
    Public Sub ListaDePrecios_MuestraLosPrecios()
        Using F = Abre("LISTAPRECIOS")
            Dim Broca = Filas(Corre(F, "btnRefresh")).First(Function(r) CStr(r.Cells("CODIGO").Value) = "BRO-1")
            Assert.Equal(20.0, CDbl(Broca.Cells("PRECIO1").Value))
        End Using
    End Sub

    ' Profit per product between cost and price.
    <Fact>
    Public Sub Utilidades_ListaLosProductos()
        Using F = Abre("UTILIDADES")
            Assert.Equal(2, Filas(Corre(F, "btnRefresh")).Count)
        End Using
    End Sub

    ' Imp Reporte hands the listed products, with their margin, to the layout chosen.
    <Fact>
    Public Sub Utilidades_ImprimeLosProductosListados()
        BaseDePrueba.EscribeIni("Formatos.ini", "FORMATOS", "UTILIDADES", IO.Path.GetTempFileName())
        IO.Directory.CreateDirectory(IO.Path.GetPathRoot(BaseDePrueba.Carpeta) & "XML")
        Dim Xml = IO.Path.GetPathRoot(BaseDePrueba.Carpeta) & "XML/REPUTILIDADES.xml"
        IO.File.Delete(Xml)
        Dim Parametros As String() = {}
        Using F = Abre("UTILIDADES"), Reloj As New Timer With {.Interval = 150}
            Corre(F, "btnRefresh")
            AddHandler Reloj.Tick, Sub()
                                       For Each Otra In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                           If Otra.Name = "frmContenedor" Then Parametros = DirectCast(Ctl(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(Otra, "CrystalReportViewer1").ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument).DataDefinition.ParameterFields.Select(Function(p) p.Name).ToArray()
                                           If Otra.Name = "frmRuta" Then Ctl(Of Button)(Otra, "btnAceptar").PerformClick() Else Otra.Close()
                                       Next
                                   End Sub
            Reloj.Start()
            Ctl(Of Button)(F, "btnImprimir").PerformClick()
        End Using
        Dim Ds As New DataSet
        Ds.ReadXml(Xml)
        Dim Taladro = Ds.Tables("INVENTARIO").Rows.Cast(Of DataRow).Single(Function(r) CStr(r("CODIGO")) = "TAL-1")
        Assert.Equal(2, Ds.Tables("INVENTARIO").Rows.Count)
        Assert.Equal(72.41, CDbl(Taladro("%UTIL")))
        ' The first row (BRO-1, the grid's current row) keeps its margin too.
        Assert.Equal(72.41, CDbl(Ds.Tables("INVENTARIO").Rows(0)("%UTIL")))
        ' The preview is a report's: it gets the title, period and company (a CFDI's gets none and writes a PDF).
        Assert.Equal({"TITULO", "PERIODO", "EMPRESA"}, Parametros)
    End Sub

    ' Products with no sale in the days asked.
    <Fact>
    Public Sub DiasSinVenta_ListaLosProductosSinVenta()
        Using F = Abre("SINVENTA")
            Dim Codigos = Filas(Corre(F, "btnRefresh")).Select(Function(r) CStr(r.Cells("CODIGO").Value)).ToList()
            Assert.Contains("BRO-1", Codigos)
        End Using
    End Sub

    ' The suggested order lists the products with their daily sales and stock limits.
    <Fact>
    Public Sub PedidoSugerido_ListaLosProductos()
        Using F = Abre("PROMEDIO")
            Assert.Equal(2, Filas(Corre(F, "btnRefresh")).Count)
        End Using
    End Sub

    ' The daily sales divide by the days of the range, both dates counted (3 sold from yesterday to today: 1.5 a day).
    <Fact>
    Public Sub PedidoSugerido_VentasDiariasCuentanAmbasFechas()
        If CInt(Base.Escalar("SELECT COUNT(*) FROM INVENTARIO WHERE CODIGO='VTA-1'")) = 0 Then
            Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, TIPO, LINEA, MARCA, PROVEEDOR, UMEDIDA, EXISTENCIA, STOCK_MIN, STOCK_MAX, STATUS) VALUES ('VTA-1', 'CLAVO', 'I', 'FERR', 'ACME', 'PRV3', 'PZA', 5, 0, 0, 'A')")
            Base.Escalar("INSERT INTO MINV (TD, DOCUMENTO, FOLIO_DOCTO, CODIGO, CANTIDAD, COSTO, PRECIO, FECHA, AFECTA_INV) VALUES ('V', 'V', 1, 'VTA-1', -3, 1, 2, '" & Today.AddDays(-1).ToString("yyyy-MM-dd") & "', 1)")
        End If
        Using F = Abre("PROMEDIO")
            Ctl(Of UserControl1)(F, "txtFechaIni").Fecha = Today.AddDays(-1)
            Ctl(Of UserControl1)(F, "txtFechaFin").Fecha = Today
            Ctl(Of UserControl1)(F, "txtProveedor").Texto = "PRV3"
            BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnRefresh").PerformClick())
            Assert.Equal(1.5, CDbl(Filas(Ctl(Of DataGridView)(F, "grid")).Single().Cells("VENTAS_DIARIAS").Value))
        End Using
    End Sub

    ' Refreshing the brand list without choosing a brand chooses none, so the report covers every brand.
    <Fact>
    Public Sub ListasDeMarcas_RefrescadasSinElegirNoEligen()
        For Each TAG In {"LISTAPRECIOS", "PROMEDIO", "SURTIR"}
            Using F = Abre(TAG)
                Ctl(Of Button)(F, "btnRefreshMarca").PerformClick()
                Assert.Equal("", Ctl(Of ComboBox)(F, "cboMarca").Text)
            End Using
        Next
    End Sub

    ' A node whose TAG names no report only tells the user so.
    <Fact>
    Public Sub Reporte_DesconocidoSoloAvisa()
        Dim Antes = Application.OpenForms.Count
        Assert.NotEqual(0, BaseDePrueba.CerrandoMensajes(Sub() Call New Global.clsReportesInve.clsReportesInve().Reporte("NOEXISTE")))
        Assert.Equal(Antes, Application.OpenForms.Count)
    End Sub
    ' Aceptar writes the products to <root>\XML\Inventario.xml (the root of the program's drive) for the preview.
    <Fact>
    Public Sub InventarioGeneral_EscribeElXmlEnLaRaiz()
        Dim Raiz = IO.Path.Combine(IO.Path.GetPathRoot(BaseDePrueba.Carpeta), "XML")
        IO.Directory.CreateDirectory(Raiz)
        Dim Xml = IO.Path.Combine(Raiz, "Inventario.xml")
        IO.File.Delete(Xml)
        Using F = Abre("INVENTARIO")
            Ctl(Of UserControl1)(F, "txtFormato").Texto = IO.Path.GetTempFileName()
            Ctl(Of UserControl1)(F, "txtProveedor").Texto = "PRV1"
            BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAcepar").PerformClick())
        End Using
        Dim ds As New DataSet
        ds.ReadXml(Xml)
        Assert.Equal({"BRO-1", "TAL-1"}, ds.Tables("INVENTARIO").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("CODIGO"))).OrderBy(Function(x) x).ToArray())
    End Sub
    ' The general inventory report goes to an Excel book with one row per product.
    <Fact>
    Public Sub InventarioGeneral_ExportaAExcel()
        Dim Carpeta = IO.Path.Combine(IO.Path.GetTempPath(), "inve" & Guid.NewGuid().ToString("N").Substring(0, 6))
        IO.Directory.CreateDirectory(Carpeta)
        Environment.SetEnvironmentVariable("EXCEL_STANDIN_DIR", Carpeta)
        Using F = Abre("INVENTARIO")
            BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnExpExcel").PerformClick())
        End Using
        Dim Libro = IO.Directory.GetFiles(Carpeta, "*.xlsx").Single()
        Using Wb As New ClosedXML.Excel.XLWorkbook(Libro)
            Dim Codigos = Wb.Worksheet(1).CellsUsed().Select(Function(c) c.GetString()).ToList()
            Assert.Contains("TAL-1", Codigos)
            Assert.Contains("BRO-1", Codigos)
        End Using
    End Sub
End Class
