Imports Xunit
Imports ClassLibrary1

Public Class ComprasTests
    Implements IClassFixture(Of BaseDePrueba)

    Private ReadOnly Base As BaseDePrueba
    Private ReadOnly Mensajes As New List(Of String)
    Private Const Privado As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    Public Sub New(ByVal Base As BaseDePrueba)
        Me.Base = Base
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CADENACONEXION", Base.Cadena)
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AFECTARCXP", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TALLASCOLORES", "False")
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", CStr(Base.Escalar("SELECT ACCESOS FROM USUARIOS WHERE LOGIN = 'ADMIN'")))
        If Base.Escalar("SELECT COUNT(*) FROM PROVEEDORES") = 0 Then
            Base.Escalar("INSERT INTO PROVEEDORES (CLAVE, NOMBRE, DIAS_CREDITO, DESCTO_BASE) VALUES ('P1', 'ACEROS DEL NORTE', 30, 0)")
            Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, EXISTENCIA, ULT_COSTO, COSTO_PROM, P_IVA, P_IEPS, TIPO) VALUES ('T1', 'TORNILLO', 'PZA', 10, 11.6, 10, 16, 0, 'P')")
            Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, EXISTENCIA, ULT_COSTO, COSTO_PROM, P_IVA, P_IEPS, TIPO) VALUES ('T2', 'TUERCA', 'PZA', 0, 0, 0, 16, 0, 'P')")
            Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, EXISTENCIA, ULT_COSTO, COSTO_PROM, P_IVA, P_IEPS, TIPO, TALLA, COLOR) VALUES ('C1', 'CAMISA', 'PZA', 0, 0, 0, 16, 0, 'P', 1, 1)")
            Base.Escalar("INSERT INTO TALLAS (TALLA, DESCRIPCION) VALUES ('CH', 'CHICA')")
            Base.Escalar("INSERT INTO TALLAS (TALLA, DESCRIPCION) VALUES ('G', 'GRANDE')")
            Base.Escalar("INSERT INTO COLORES (COLOR, DESCRIPCION) VALUES ('ROJO', 'ROJO')")
        End If
    End Sub

    Private Shared Function Ctl(Of T As Control)(ByVal F As Control, ByVal Nombre As String) As T
        Return DirectCast(F.Controls.Find(Nombre, True)(0), T)
    End Function

    Private Shared Sub Llama(ByVal F As Object, ByVal Metodo As String, ParamArray Args() As Object)
        F.GetType().GetMethod(Metodo, Privado).Invoke(F, Args)
    End Sub

    ''' <summary>
    ''' Runs the action answering what it opens: message boxes (Yes where there is one), the payment form
    ''' (cash or credit) and the size-and-colour split (all of it on the first pair).
    ''' </summary>
    Private Sub Contestando(ByVal Credito As Boolean, ByVal Accion As Action)
        Dim Limite = Now.AddSeconds(20)
        Using Reloj As New Timer With {.Interval = 150}
            AddHandler Reloj.Tick, Sub()
                                       For Each F In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).ToList()
                                           If F.Name = "frmMensaje" Then
                                               Mensajes.Add(Ctl(Of Label)(F, "lblMensaje").Text)
                                               Ctl(Of Button)(F, If(Ctl(Of Button)(F, "btnSi").Visible, "btnSi", "btnCerrar")).PerformClick()
                                           ElseIf F.GetType().Name = "MessageBoxForm" Then
                                               F.Close()
                                           ElseIf F.Name = "frmFormaPago" Then
                                               Ctl(Of RadioButton)(F, If(Credito, "optAfectaCxC", "optContado")).Checked = True
                                               Ctl(Of Button)(F, "btnAceptar").PerformClick()
                                           ElseIf F.Name = "frmTallayColor" Then
                                               Dim G = Ctl(Of DataGridView)(F, "grid")
                                               G.Item("CANT", 0).Value = Ctl(Of Label)(F, "lblCantidad").Text
                                               Ctl(Of Button)(F, "btnAceptar").PerformClick()
                                           ElseIf Now > Limite AndAlso F.Modal Then
                                               F.Close()
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            Accion()
        End Using
    End Sub

    ''' <summary>The form the action opens.</summary>
    Private Shared Function Abre(ByVal Accion As Action) As Form
        Dim Antes = Application.OpenForms.Cast(Of Form).ToList()
        Accion()
        Return Application.OpenForms.Cast(Of Form).First(Function(x) Not Antes.Contains(x))
    End Function

    ''' <summary>Opens a new purchase from the entry class, as the list's Nuevo does.</summary>
    Private Shared Function NuevaCompra() As Form
        Return Abre(Sub() Call New Global.clsCompras.clsCompras With {.TDocto = Global.clsCompras.clsCompras.tipoDocumento.Compras, .Editar = False, .Cancelar = False}.Mostrar())
    End Function

    ''' <summary>Types a value in a line's cell and leaves it, as the grid does.</summary>
    Private Shared Sub Escribe(ByVal F As Form, ByVal Columna As String, ByVal Renglon As Integer, ByVal Valor As Object)
        Dim G = Ctl(Of DataGridView)(F, "Grid")
        G.Item(Columna, Renglon).Value = Valor
        Llama(F, "Grid_CellEndEdit", G, New DataGridViewCellEventArgs(G.Columns(Columna).Index, Renglon))
    End Sub

    ''' <summary>Captures and saves a purchase from P1 of the lines (code, quantity, cost before tax).</summary>
    Private Function Compra(ByVal Credito As Boolean, ParamArray Lineas() As Object) As Form
        Dim F = NuevaCompra()
        Ctl(Of UserControl1)(F, "txtProveedor").Texto = "P1"
        Llama(F, "DatosProveedor")
        Ctl(Of UserControl1)(F, "txtReferencia").Texto = "FAC-77"
        Dim G = Ctl(Of DataGridView)(F, "Grid")
        For i As Integer = 0 To Lineas.Length - 1 Step 3
            Dim R = G.Rows.Count - 1
            G.Rows.Insert(R, 1)
            Escribe(F, "CODIGO", R, Lineas(i))
            Escribe(F, "CANTIDAD", R, Lineas(i + 1))
            Escribe(F, "COSTO", R, Lineas(i + 2))
        Next
        Contestando(Credito, Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        Return F
    End Function

    Private Function Inv(ByVal Codigo As String, ByVal Campo As String) As Double
        Return CDbl(Base.Escalar("SELECT " & Campo & " FROM INVENTARIO WHERE CODIGO = '" & Codigo & "'"))
    End Function

    ' A cash purchase of two products is saved with its lines, raises the stock and the average
    ' cost, and, paid in cash, leaves nothing owed.
    <Fact>
    Public Sub CompraDeContado_GuardaDocumentoYMueveExistenciaYCosto()
        Dim Antes1 = Inv("T1", "EXISTENCIA"), Antes2 = Inv("T2", "EXISTENCIA")
        Dim Folios = CInt(Base.Escalar("SELECT COUNT(*) FROM COMPRAS_CAB"))
        Dim Cargos = CInt(Base.Escalar("SELECT COUNT(*) FROM CXP WHERE PROVEEDOR = 'P1'"))
        Using F = Compra(False, "T1", 5, 20, "t2", 3, 4)
            Assert.Contains("Compra registrada con éxito.", Mensajes)
        End Using
        Assert.Equal(Folios + 1, CInt(Base.Escalar("SELECT COUNT(*) FROM COMPRAS_CAB")))
        Dim Id = Base.Escalar("SELECT MAX(ID) FROM COMPRAS_CAB")
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM COMPRAS_PART WHERE IDDOCTO = " & Id)))
        Assert.Equal(Math.Round((5 * 20 + 3 * 4) * 1.16, 2), Math.Round(CDbl(Base.Escalar("SELECT TOTAL FROM COMPRAS_CAB WHERE ID = " & Id)), 2))
        Assert.Equal(0.0, CDbl(Base.Escalar("SELECT SALDO FROM COMPRAS_CAB WHERE ID = " & Id)))
        Assert.Equal(Antes1 + 5, Inv("T1", "EXISTENCIA"))
        Assert.Equal(Antes2 + 3, Inv("T2", "EXISTENCIA"))
        Assert.NotEqual(10.0, Inv("T1", "COSTO_PROM"))
        Assert.Equal(Cargos, CInt(Base.Escalar("SELECT COUNT(*) FROM CXP WHERE PROVEEDOR = 'P1'")))
    End Sub

    ' On credit the purchase stays open and its total is charged to the supplier in payables
    ' (009), under the purchase's serie-folio.
    <Fact>
    Public Sub CompraACredito_CargaElTotalEnCxP()
        Using F = Compra(True, "T1", 2, 20)
        End Using
        Dim Id = Base.Escalar("SELECT MAX(ID) FROM COMPRAS_CAB")
        Dim Total = CDbl(Base.Escalar("SELECT TOTAL FROM COMPRAS_CAB WHERE ID = " & Id))
        Dim Referencia = CStr(Base.Escalar("SELECT REFERENCIA FROM COMPRAS_CAB WHERE ID = " & Id))
        Assert.False(CBool(Base.Escalar("SELECT SALDADO FROM COMPRAS_CAB WHERE ID = " & Id)))
        Assert.Equal(Total, CDbl(Base.Escalar("SELECT SALDO FROM CXP WHERE PROVEEDOR = 'P1' AND CABEZA = 1 AND REFERENCIA = '" & Referencia & "'")))
    End Sub

    ' A purchase without lines is refused before anything is written.
    <Fact>
    Public Sub CompraSinPartidas_NoSeGuarda()
        Dim Folios = CInt(Base.Escalar("SELECT COUNT(*) FROM COMPRAS_CAB"))
        Using F = Compra(False)
        End Using
        Assert.Contains("Debes especificar por lo menos una partida.", Mensajes)
        Assert.Equal(Folios, CInt(Base.Escalar("SELECT COUNT(*) FROM COMPRAS_CAB")))
    End Sub

    ' A saved purchase opened to cancel takes its stock out again and is marked C.
    <Fact>
    Public Sub CancelarCompra_RegresaExistenciaYMarcaC()
        Using F = Compra(False, "T2", 4, 5)
        End Using
        Dim Antes = Inv("T2", "EXISTENCIA")
        Dim Folio = Base.Escalar("SELECT MAX(FOLIO) FROM COMPRAS_CAB")
        Using F = Abre(Sub() Call New Global.clsCompras.clsCompras With {.TDocto = Global.clsCompras.clsCompras.tipoDocumento.Compras, .Editar = True, .Cancelar = True, .Serie = "", .Folio = Folio}.Mostrar())
            Contestando(False, Sub() Ctl(Of Button)(F, "btnCancelar").PerformClick())
        End Using
        Assert.Contains("Compra cancelada con éxito.", Mensajes)
        Assert.Equal("C", Base.Escalar("SELECT STATUS FROM COMPRAS_CAB WHERE FOLIO = " & Folio))
        Assert.Equal(Antes - 4, Inv("T2", "EXISTENCIA"))
    End Sub

    ' The purchases list shows the purchases of the period from its view.
    <Fact>
    Public Sub ListadoCompras_MuestraLasComprasDelPeriodo()
        Using F = Compra(False, "T1", 1, 20)
        End Using
        Using L = Abre(Sub() Call New Global.clsCompras.clsCompras With {.TDocto = Global.clsCompras.clsCompras.tipoDocumento.Compras}.VerCompras())
            ' The numeric supplier and user filter boxes open empty, as their Designer leaves them.
            Ctl(Of Button)(L, "btnMostrar").PerformClick()
            Assert.Equal(CInt(Base.Escalar("SELECT COUNT(*) FROM COMPRAS_CAB")), Ctl(Of DataGridView)(L, "Grid").Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        End Using
    End Sub

    ' The purchases tax ledger of the day shows the 16% base and VAT of the day's purchase lines.
    <Fact>
    Public Sub CedulaCompras_MuestraBaseEIvaDeLasComprasDelDia()
        Using F = Compra(False, "T1", 2, 20)
        End Using
        Dim Base16 = CDbl(Base.Escalar("SELECT SUM(P.SUBTOTAL_DESP_DESC) FROM COMPRAS_PART P INNER JOIN COMPRAS_CAB C ON C.ID = P.IDDOCTO WHERE C.STATUS <> 'C' AND P.IVA_PORC = 16"))
        Using Cedula As New Global.clsCompras.frmCedulaCompras
            Cedula.Show()
            Ctl(Of Button)(Cedula, "btnDia").PerformClick()
            Dim Filas = Ctl(Of DataGridView)(Cedula, "Grid").Rows.Cast(Of DataGridViewRow)
            Assert.Equal(Base16, Filas.Sum(Function(r) CDbl(r.Cells("BASET16").Value)), 2)
            Assert.Equal(Base16 * 0.16, Filas.Sum(Function(r) CDbl(r.Cells("IVA16").Value)), 2)
        End Using
    End Sub

    ' The ledger's Exp Excel writes the days shown to a book, and Cerrar closes it.
    <Fact>
    Public Sub CedulaCompras_ExportaLosDiasYCierra()
        Using F = Compra(False, "T1", 2, 20)
        End Using
        Dim Carpeta = IO.Path.Combine(IO.Path.GetTempPath(), "ced" & Guid.NewGuid().ToString("N").Substring(0, 6))
        IO.Directory.CreateDirectory(Carpeta)
        Environment.SetEnvironmentVariable("EXCEL_STANDIN_DIR", Carpeta)
        Dim Cedula As New Global.clsCompras.frmCedulaCompras
        Cedula.Show()
        Ctl(Of Button)(Cedula, "btnDia").PerformClick()
        Ctl(Of Button)(Cedula, "btnExportar").PerformClick()
        Dim Base16 = CDbl(Ctl(Of DataGridView)(Cedula, "Grid").Item("BASET16", 0).Value)
        Ctl(Of Button)(Cedula, "btnCerrar").PerformClick()
        Assert.True(Cedula.IsDisposed)
        Using Wb As New ClosedXML.Excel.XLWorkbook(IO.Directory.GetFiles(Carpeta, "*.xlsx").Single())
            Assert.Equal("BASET16", Wb.Worksheet(1).Cell(1, 5).GetString())
            Assert.Equal(Base16, Wb.Worksheet(1).Cell(2, 5).GetDouble())
            Assert.NotEqual(0.0, Base16)
        End Using
    End Sub

    ' With Conf.ini VIDRIOS the entry opens the glass-trade screen, which saves and moves stock the
    ' same way.
    <Fact>
    Public Sub CompraVidrios_GuardaYMueveExistencia()
        Dim Antes = Inv("T1", "EXISTENCIA")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "VIDRIOS", "True")
        Try
            Using F = Compra(False, "T1", 2, 30)
                Assert.IsType(Of Global.clsCompras.frmCompraVidrios)(F)
            End Using
        Finally
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "VIDRIOS", "False")
        End Try
        Assert.Contains("Compra registrada con éxito.", Mensajes)
        Assert.Equal(Antes + 2, Inv("T1", "EXISTENCIA"))
    End Sub

    ' With sizes and colours on, a product kept by size and colour asks for the split after saving
    ' and its stock by size and colour grows by it.
    <Fact>
    Public Sub TallaYColor_ElDetalleEntraAlInventarioPorTallaYColor()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TALLASCOLORES", "True")
        Try
            Using F = Compra(False, "C1", 6, 50)
            End Using
        Finally
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TALLASCOLORES", "False")
        End Try
        Assert.Equal(6.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM DETALLE_TALLAS_COLORES WHERE CODIGO = 'C1' AND TALLA = 'CH' AND COLOR = 'ROJO'")))
    End Sub

    ''' <summary>Captures and saves from P1 one line of 2 × T1 at 20 with a 10% line discount; returns the saved line's
    ''' subtotal after the discount.</summary>
    Private Function SubtotalConDescuento() As Double
        Using F = NuevaCompra()
            Ctl(Of UserControl1)(F, "txtProveedor").Texto = "P1"
            Llama(F, "DatosProveedor")
            Ctl(Of DataGridView)(F, "Grid").Rows.Insert(0, 1)
            Escribe(F, "CODIGO", 0, "T1")
            Escribe(F, "CANTIDAD", 0, 2)
            Escribe(F, "COSTO", 0, 20)
            Escribe(F, "%DESCTO", 0, 10)
            Contestando(False, Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        End Using
        Return CDbl(Base.Escalar("SELECT SUBTOTAL_DESP_DESC FROM COMPRAS_PART WHERE IDDOCTO = (SELECT MAX(ID) FROM COMPRAS_CAB)"))
    End Function

    ' A line's discount is taken off the subtotal the line is saved with (the purchases ledger's base).
    <Fact>
    Public Sub CompraConDescuento_GuardaElSubtotalDespuesDelDescuento()
        Assert.Equal(36.0, SubtotalConDescuento(), 2)
    End Sub

    ' The glass-trade screen saves the line's subtotal after its discount the same way.
    <Fact>
    Public Sub CompraVidriosConDescuento_GuardaElSubtotalDespuesDelDescuento()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "VIDRIOS", "True")
        Try
            Assert.Equal(36.0, SubtotalConDescuento(), 2)
        Finally
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "VIDRIOS", "False")
        End Try
    End Sub

    ''' <summary>Presses F8 on the grid's empty new row of a purchase with one line; returns the rows left.</summary>
    Private Shared Function F8EnRenglonNuevo() As Integer
        Using F = NuevaCompra()
            Dim G = Ctl(Of DataGridView)(F, "Grid")
            G.Rows.Insert(0, 1)
            Escribe(F, "CODIGO", 0, "T1")
            G.CurrentCell = G.Item("CODIGO", G.NewRowIndex)
            Llama(F, "Grid_KeyDown", G, New KeyEventArgs(Keys.F8))
            Return G.Rows.Count
        End Using
    End Function

    ' F8 on the empty new row removes nothing and the capture goes on.
    <Fact>
    Public Sub F8EnElRenglonNuevo_NoBorraNada()
        Assert.Equal(2, F8EnRenglonNuevo())
    End Sub

    ' The same on the glass-trade screen.
    <Fact>
    Public Sub F8EnElRenglonNuevoDeVidrios_NoBorraNada()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "VIDRIOS", "True")
        Try
            Assert.Equal(2, F8EnRenglonNuevo())
        Finally
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "VIDRIOS", "False")
        End Try
    End Sub

    ' A new purchase is dated today whatever the culture's date order (the invariant culture reads
    ' month first).
    <Fact>
    Public Sub DameFecha_EsHoyEnCualquierCultura()
        Dim Antes = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        Try
            Dim Modulo = GetType(Global.clsCompras.clsCompras).Assembly.GetType("clsCompras.modCompras")
            Assert.Equal(Date.Today, CDate(Modulo.GetMethod("DameFecha").Invoke(Nothing, Nothing)))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Antes
        End Try
    End Sub

    ' The list's Excel writes the purchases shown to a book.
    <Fact>
    Public Sub ListadoCompras_ExportaLasComprasAExcel()
        Using F = Compra(False, "T1", 1, 20)
        End Using
        Dim Carpeta = IO.Path.Combine(IO.Path.GetTempPath(), "lis" & Guid.NewGuid().ToString("N").Substring(0, 6))
        IO.Directory.CreateDirectory(Carpeta)
        Environment.SetEnvironmentVariable("EXCEL_STANDIN_DIR", Carpeta)
        Using L = Abre(Sub() Call New Global.clsCompras.clsCompras With {.TDocto = Global.clsCompras.clsCompras.tipoDocumento.Compras}.VerCompras())
            Ctl(Of Button)(L, "btnMostrar").PerformClick()
            Llama(L, "ExportaExcel")
        End Using
        Using Wb As New ClosedXML.Excel.XLWorkbook(IO.Directory.GetFiles(Carpeta, "*.xlsx").Single())
            Assert.Equal(CInt(Base.Escalar("SELECT COUNT(*) FROM COMPRAS_CAB")), Wb.Worksheet(1).RowsUsed().Count() - 1)
        End Using
    End Sub

    ' The layout chosen for purchases is kept in Formatos.ini for the next print.
    <Fact>
    Public Sub Ruta_GuardaElFormatoDeCompras()
        Dim R As New Global.clsCompras.frmRuta With {.TDocto = Global.clsCompras.frmRuta.tipoDocumento.Compras}
        R.Show()
        Ctl(Of UserControl1)(R, "txtFormato").Texto = "/formatos/Compra.rpt"
        Ctl(Of Button)(R, "btnAceptar").PerformClick()
        Assert.True(R.Ok)
        Dim Ini As New ClsIni With {.FileName = IO.Path.Combine(BaseDePrueba.Carpeta, "Formatos.ini")}
        Assert.Equal("/formatos/Compra.rpt", Ini.GetString("FORMATOS", "COMPRAS", ""))
    End Sub

    ' A size's labels running out mid-page: the next size's label on that page carries its own barcode,
    ' not the barcode of the size before.
    <Fact>
    Public Sub EtiquetasPorTalla_LaTallaSiguienteLlevaSuCodigoDeBarras()
        If Base.Escalar("SELECT COUNT(*) FROM DETALLE_TALLAS WHERE CODIGO = 'PL'") = 0 Then
            Base.Escalar("INSERT INTO DETALLE_TALLAS (CODIGO, TALLA, EXISTENCIA) VALUES ('PL', 'CH', 2)")
            Base.Escalar("INSERT INTO DETALLE_TALLAS (CODIGO, TALLA, EXISTENCIA) VALUES ('PL', 'G', 1)")
        End If
        Using F As New Global.clsCompras.frmImprimeTallaColor With {.Talla = True, .Codigo = "PL", .Descripcion = "PLAYERA", .Precio = 99}
            F.Show()
            ' what Etiquetas sets before the print: the first size and its count
            Dim G = Ctl(Of DataGridView)(F, "grid")
            F.GetType().GetField("ID", Privado).SetValue(F, "PL/" & G.Item("TALLA", 0).Value)
            F.GetType().GetField("Cuantas", Privado).SetValue(F, CLng(G.Item("EXISTENCIA", 0).Value))
            Using Hoja As New Bitmap(850, 1100), Gr = Graphics.FromImage(Hoja)
                Gr.Clear(Color.White)
                Llama(F, "PrintDocument1_PrintPage", F, New Printing.PrintPageEventArgs(Gr, New Rectangle(0, 0, 850, 1100), New Rectangle(0, 0, 850, 1100), Nothing))
                ' a line across each label's barcode, left of its text: two labels of the first size, then one of the second
                Dim Barras = Function(Y As Integer) String.Concat(Enumerable.Range(200, 200).Select(Function(X) If(Hoja.GetPixel(X, Y + 25).R < 128, "1", "0")))
                Assert.Equal(Barras(20), Barras(170))
                Assert.Contains("1", Barras(320))
                Assert.NotEqual(Barras(20), Barras(320))
            End Using
        End Using
    End Sub

    ' The default view set for purchase returns is kept for the returns list, and the orders list keeps its own.
    <Fact>
    Public Sub Vistas_DefaultDeDevoluciones_NoCambiaElDeOrdenes()
        Base.Escalar("CREATE VIEW VISTA_DEVCMPA_CORTA AS SELECT ID, SERIE, FOLIO, FECHA, PROVEEDOR, TOTAL, USUARIO FROM DEVOLUCIONESCMPA_CAB")
        BaseDePrueba.EscribeIni("Vistas.ini", "DATOS", "ORDENCOMPRAS", "VISTA_ORDENES")
        BaseDePrueba.EscribeIni("Vistas.ini", "DATOS", "DEVOLUCIONESCOMPRA", "VISTA_DEVCOMPRA")
        Dim Lista = Function(Tipo As Global.clsCompras.clsCompras.tipoDocumento) DirectCast(Abre(Sub() Call New Global.clsCompras.clsCompras With {.TDocto = Tipo}.VerCompras()), Global.clsCompras.frmListadoCompras)
        Dim Pulsa = Sub(F As Form, Tag As String)
                        Dim Barra = Ctl(Of ToolBar)(F, "ToolBar1")
                        Llama(F, "ToolBar1_ButtonClick", Barra, New ToolBarButtonClickEventArgs(Barra.Buttons.Cast(Of ToolBarButton).First(Function(b) CStr(b.Tag) = Tag)))
                    End Sub
        Using L = Lista(Global.clsCompras.clsCompras.tipoDocumento.DevCompra)
            Using V = Abre(Sub() Pulsa(L, "VISTAS"))
                Ctl(Of ListView)(V, "lstNotas").Items.Cast(Of ListViewItem).First(Function(i) i.Text = "VISTA_DEVCMPA_CORTA").Selected = True
                Contestando(False, Sub() Pulsa(V, "ESTABLECER"))
            End Using
        End Using
        Using D = Lista(Global.clsCompras.clsCompras.tipoDocumento.DevCompra), O = Lista(Global.clsCompras.clsCompras.tipoDocumento.OrdenesCompra)
            Assert.Equal("VISTA_DEVCMPA_CORTA", D.strVistaDevoluciones)
            Assert.Equal("VISTA_ORDENES", O.strVistaOrdenes)
        End Using
    End Sub
End Class
