Imports Xunit

' The cash movement capture (frmIngresosEgresos, from the POS "Movs caja" buttons and the income list) and the sale
' screens the main menu opens through clsPOS.
Public Class MovCajaYMenuTests
    Implements IDisposable

    Private ReadOnly Base As New BaseDePrueba

    Public Sub New()
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "IMPRESORAPOS", "TICKETS")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "COMANDAPAGAR", "False")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            F.Close()
        Next
    End Sub

    Private Shared Function Control(Of T As Windows.Forms.Control)(ByVal f As Form, ByVal nombre As String) As T
        Return DirectCast(f.Controls.Find(nombre, True)(0), T)
    End Function

    ' A withdrawal is saved negative and its slip (ImprimeMovCaja) prints its concept and amount.
    <Fact>
    Public Sub Retiro_GrabaElMovimientoEImprimeSuComprobante()
        Dim f As New Global.clsPOS.frmIngresosEgresos
        f.Show()
        Control(Of TextBox)(f, "txtConcepto").Text = "pago de luz"
        Control(Of TextBox)(f, "txtMonto").Text = "150"
        Dim Texto As String = TextoImpreso(Sub() Control(Of Button)(f, "btnAceptar").PerformClick())
        Assert.Equal(-150.0, CDbl(Base.Escalar("SELECT IMPORTE FROM INGRESOS_EGRESOS WHERE CONCEPTO='PAGO DE LUZ'")), 2)
        Assert.Contains("CONCEPTO", Texto)
        Assert.Contains("PAGO DE LUZ", Texto)
        Assert.Contains("-150", Texto)
    End Sub

    ' With no concept the capture says so and saves nothing.
    <Fact>
    Public Sub SinConcepto_NoGrabaNada()
        Dim f As New Global.clsPOS.frmIngresosEgresos
        f.Show()
        Control(Of TextBox)(f, "txtMonto").Text = "150"
        Assert.True(BaseDePrueba.CerrandoMensajes(Sub() Control(Of Button)(f, "btnAceptar").PerformClick()) > 0)
        Assert.Equal(0, CInt(Base.Escalar("SELECT COUNT(*) FROM INGRESOS_EGRESOS")))
    End Sub

    ' The 19 Hnos touch POS (Punto de Venta › Venta 19 Hnos, clsPOS.Bridaza) is frm19Hnos, whose Pedidos button shows
    ' its orders browser.
    <Fact>
    Public Sub Bridaza_AbreElPOS19Hnos()
        Using Cn As New SqlClient.SqlConnection(Base.Cadena)
            Cn.Open()
            Call New SqlClient.SqlCommand("INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN, DESCRIPCION) VALUES ('ABARROTES', 1, '', 'ABARROTES')", Cn).ExecuteNonQuery()
        End Using
        Call New Global.clsPOS.clsPOS().Bridaza()
        Assert.Single(Application.OpenForms.OfType(Of Global.clsPOS.frm19Hnos)())
    End Sub
    ' A 19 Hnos sale of 195 paid with 1200 cash books EFECT 1200 and the change, shown as 1,005.00, whole as EFECT
    ' -1005, so its income rows net to the sale; the sale keeps its lines' total, 195, in TOTALPRECIO1. A line
    ' of 0 kg taken before it (the price window's weight left at 0) is skipped, not the end of the sale.
    <Fact>
    Public Sub Bridaza_ElEfectivoConCambioSumaLaVenta()
        Base.Escalar("INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN, DESCRIPCION) VALUES ('CARNES', 1, '', 'CARNES')")
        Call New Global.clsPOS.clsPOS().Bridaza()
        Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frm19Hnos)().Single()
        f.Mete("POLLO1", "POLLO ENTERO", 0, 195)
        f.Mete("POLLO1", "POLLO ENTERO", 1, 195)
        ' The payment window: 1200 in the cash box, then OK.
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each P As Form In Application.OpenForms.OfType(Of Global.clsPOS.frmPago19Hnos)().ToList()
                                           Control(Of TextBox)(P, "txtEfectivo").Text = "1200"
                                           Control(Of Button)(P, "btnOkisPrint").PerformClick()
                                       Next
                                   End Sub
            Reloj.Start()
            Control(Of Button)(f, "btnCobrar").PerformClick()
        End Using
        Assert.Equal(-1005.0, CDbl(Base.Escalar("SELECT IMPORTE FROM INGRESOS_EGRESOS WHERE IMPORTE < 0")), 2)
        Assert.Equal(195.0, CDbl(Base.Escalar("SELECT SUM(IMPORTE) FROM INGRESOS_EGRESOS")), 2)
        Assert.Equal(195.0, CDbl(Base.Escalar("SELECT TOTALPRECIO1 FROM CABEZAS")), 2)
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM PARTIDAS")))
    End Sub
    ' A touched 19 Hnos product opens the price window (frmPreciosUniversal) at the product's price, which its line
    ' takes.
    <Fact>
    Public Sub Bridaza_ElProductoTocadoLlevaSuPrecio()
        Base.Escalar("INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN, DESCRIPCION) VALUES ('CARNES', 1, '', 'CARNES')")
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, STATUS, TIPO, LINEA, TXTLIBRE1) VALUES ('POLLO1', 'POLLO ENTERO', 'KG', 195, 'A', 'P', 'CARNES', '')")
        IO.Directory.CreateDirectory(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen"))
        Using Bmp As New Bitmap(8, 8)
            Bmp.Save(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen", "none.png"), Imaging.ImageFormat.Png)
        End Using
        Call New Global.clsPOS.clsPOS().Bridaza()
        Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frm19Hnos)().Single()
        Dim Precio As String = ""
        ' The price window (its boxes unnamed: price, then quantity): note the price it offers, 2 pieces, Aceptar.
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each P As Form In Application.OpenForms.OfType(Of Global.clsPOS.frmPreciosUniversal)().ToList()
                                           Dim Cajas = P.Controls.OfType(Of TextBox)().ToArray()
                                           Precio = Cajas(0).Text
                                           Cajas(1).Text = "2"
                                           DirectCast(P.AcceptButton, Button).PerformClick()
                                       Next
                                   End Sub
            Reloj.Start()
            Control(Of Panel)(f, "PanelTodos").Controls.OfType(Of Button)().Single(Function(b) b.Text = "POLLO ENTERO").PerformClick()
        End Using
        Assert.Equal("195", Precio)
        Assert.Equal(390.0, CDbl(Control(Of TextBox)(f, "txtTotal").Tag), 2)
    End Sub
    ' A Zalnovik order (Punto de Venta › Venta Zalnovik) saves each line with its description, which the order
    ' sheet it prints reads from PARTIDAS.
    <Fact>
    Public Sub Zalnovik_GrabaLasPartidasConSuDescripcionEImprimeLaHoja()
        Using Cn As New SqlClient.SqlConnection(Base.Cadena)
            Cn.Open()
            For Each Sql As String In {"INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN, DESCRIPCION) VALUES ('ABARROTES', 1, 'abarrotes', 'ABARROTES')",
                                       "INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, STATUS, TIPO, LINEA) VALUES ('CAFE01', 'CAFE MOLIDO 500G', 'PZA', 116, 'A', 'P', 'ABARROTES')",
                                       "INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, STATUS, TIPO, LINEA) VALUES ('AZUC02', 'AZUCAR ESTANDAR 1KG', 'PZA', 35, 'A', 'P', 'ABARROTES')"}
                Call New SqlClient.SqlCommand(Sql, Cn).ExecuteNonQuery()
            Next
        End Using
        ' The line's button pictures, beside the program as the screen reads them.
        IO.Directory.CreateDirectory(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen"))
        For Each Nombre As String In {"abarrotes", "abarrotesbn"}
            Using Bmp As New Bitmap(8, 8)
                Bmp.Save(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen", Nombre & ".png"), Imaging.ImageFormat.Png)
            End Using
        Next
        Call New Global.clsPOS.clsPOS().Zalnovik()
        Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frmZalnovik)().Single()
        f.Mete("CAFE01", "CAFE MOLIDO 500G", 2, 116, "PZA")
        f.Mete("AZUC02", "AZUCAR ESTANDAR 1KG", 3, 35, "PZA")
        Control(Of ClassLibrary1.UserControl1)(f, "txtRerencia").Texto = "HOTEL SOL"
        Control(Of Button)(f, "btnContinuar").PerformClick()
        Assert.Equal(337.0, CDbl(Base.Escalar("SELECT TOTAL FROM CABEZAS WHERE OBSERVACIONES='HOTEL SOL'")), 2)
        Assert.Equal("AZUCAR ESTANDAR 1KG", CStr(Base.Escalar("SELECT DESCRIPCION FROM PARTIDAS WHERE CODIGO='AZUC02'")))
        Assert.Equal(0, Control(Of DataGridView)(f, "grid").Rows.Count)
    End Sub
    ' Pedidos (Punto de Venta › Pedidos, clsPOS.Pedidos) saves the order on Grabar and prints its sheet with each
    ' line's quantity right-aligned beside its description.
    <Fact>
    Public Sub Pedidos_LaHojaDelPedidoImprimeLasCantidades()
        Using Cn As New SqlClient.SqlConnection(Base.Cadena)
            Cn.Open()
            For Each Sql As String In {"INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN, DESCRIPCION, IMAGENSTR) VALUES ('BEBIDAS', 1, '', 'BEBIDAS', 'bebidas')",
                                       "INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, STATUS, TIPO, LINEA, TXTLIBRE1, TXTLIBRE2, TXTLIBRE3, TXTLIBRE4) VALUES ('AGUA1', 'AGUA 1L', 'PZA', 'A', 'P', 'BEBIDAS', '', '', '', '')",
                                       "INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, STATUS, TIPO, LINEA, TXTLIBRE1, TXTLIBRE2, TXTLIBRE3, TXTLIBRE4) VALUES ('REFR1', 'REFRESCO 600ML', 'PZA', 'A', 'P', 'BEBIDAS', '', '', '', '')"}
                Call New SqlClient.SqlCommand(Sql, Cn).ExecuteNonQuery()
            Next
        End Using
        IO.Directory.CreateDirectory(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen"))
        Using Bmp As New Bitmap(8, 8)
            Bmp.Save(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen", "none.png"), Imaging.ImageFormat.Png)
        End Using
        Call New Global.clsPOS.clsPOS().Pedidos()
        Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frmPedidos2)().Single()
        ' The sheet goes to the system's default printer, here the ticket queue.
        CType(f.GetType().GetProperty("PrintSysalor", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), Printing.PrintDocument).PrinterSettings.PrinterName = Cola
        f.Mete("AGUA1", "AGUA 1L", 12, "PZA", "", "", "")
        f.Mete("REFR1", "REFRESCO 600ML", 24, "PZA", "", "", "")
        Dim Texto As String
        ' The screen keyboard asks the customer's name, then the notes.
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each T As Form In Application.OpenForms.OfType(Of Global.clsPOS.frmTecladoPedidos2)().ToList()
                                           T.Controls.OfType(Of TextBox)().Single().Text = "HOTEL SOL"
                                           T.AcceptButton.PerformClick()
                                       Next
                                   End Sub
            Reloj.Start()
            Texto = TextoImpreso(Sub() Control(Of Button)(f, "btnCobrar").PerformClick())
        End Using
        Assert.Contains("AGUA 1L", Texto)
        Assert.Contains("12.00", Texto)
        Assert.Contains("24.00", Texto)
    End Sub
    ' Pedidos takes the typed code of a product that is not weighed (BOOLLIBRE1 off) as a line with its first unit
    ' (TXTLIBRE2).
    <Fact>
    Public Sub Pedidos_ElCodigoDeUnProductoNoPesadoEntraConSuUnidad()
        Using Cn As New SqlClient.SqlConnection(Base.Cadena)
            Cn.Open()
            For Each Sql As String In {"INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN, DESCRIPCION, IMAGENSTR) VALUES ('BEBIDAS', 1, '', 'BEBIDAS', 'bebidas')",
                                       "INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, STATUS, TIPO, LINEA, BOOLLIBRE1, TXTLIBRE1, TXTLIBRE2, TXTLIBRE3, TXTLIBRE4) VALUES ('AGUA1', 'AGUA 1L', 'PZA', 'A', 'P', 'BEBIDAS', 0, '', 'CJ', 'PZ', '')"}
                Call New SqlClient.SqlCommand(Sql, Cn).ExecuteNonQuery()
            Next
        End Using
        IO.Directory.CreateDirectory(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen"))
        Using Bmp As New Bitmap(8, 8)
            Bmp.Save(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen", "none.png"), Imaging.ImageFormat.Png)
        End Using
        Call New Global.clsPOS.clsPOS().Pedidos()
        Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frmPedidos2)().Single()
        Control(Of ClassLibrary1.UserControl1)(f, "txtCodigo").Texto = "AGUA1"
        f.GetType().GetMethod("txtCodigo_Avanza", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, Nothing)
        Dim Linea As DataGridViewRow = Control(Of DataGridView)(f, "grid").Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("CODIGO").Value) = "AGUA1")
        Assert.Equal("CJ", CStr(Linea.Cells("UMED").Value))
        Assert.Equal(1.0, CDbl(Linea.Cells("CANTIDAD").Value))
    End Sub
    ' A line coded SALIR shows salir.png beside the program on Pedidos' line bar.
    <Fact>
    Public Sub Pedidos_LaLineaSalirMuestraSuImagen()
        Base.Escalar("INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN, DESCRIPCION, IMAGENSTR) VALUES ('BEBIDAS', 1, '', 'BEBIDAS', 'bebidas')")
        Base.Escalar("INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN, DESCRIPCION, IMAGENSTR) VALUES ('SALIR', 2, '', 'SALIR', 'salir')")
        Using Bmp As New Bitmap(8, 8)
            Bmp.Save(IO.Path.Combine(BaseDePrueba.Carpeta, "salir.png"), Imaging.ImageFormat.Png)
        End Using
        Call New Global.clsPOS.clsPOS().Pedidos()
        Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frmPedidos2)().Single()
        Assert.NotNull(Control(Of Panel)(f, "panelTop").Controls.OfType(Of Button)().Single(Function(b) CStr(b.Tag) = "SALIR").Image)
    End Sub
    ' A line's picture Imagen/Lineas/<IMAGENSTR>bn.png shows on Pedidos' line bar.
    <Fact>
    Public Sub Pedidos_LaLineaMuestraSuImagen()
        Base.Escalar("INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN, DESCRIPCION, IMAGENSTR) VALUES ('BEBIDAS', 1, '', 'BEBIDAS', 'bebidas')")
        IO.Directory.CreateDirectory(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen", "Lineas"))
        Using Bmp As New Bitmap(8, 8)
            Bmp.Save(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen", "Lineas", "bebidasbn.png"), Imaging.ImageFormat.Png)
        End Using
        Call New Global.clsPOS.clsPOS().Pedidos()
        Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frmPedidos2)().Single()
        Assert.NotNull(Control(Of Panel)(f, "panelTop").Controls.OfType(Of Button)().Single(Function(b) CStr(b.Tag) = "BEBIDAS").Image)
    End Sub
    ' Gartevik (Punto de Venta › Gartevik, clsPOS.Gartevik) shows an area's active sellers with their pictures
    ' (VENDEDORES.IMAGEN, else Galeria\none.png beside the program).
    <Fact>
    Public Sub Gartevik_ElAreaMuestraSusVendedores()
        Using Cn As New SqlClient.SqlConnection(Base.Cadena)
            Cn.Open()
            Call New SqlClient.SqlCommand("INSERT INTO VENDEDORES (CLAVE, NOMBRE, EMPRESA, STATUS, IMAGEN) VALUES ('V01', 'ANA RUIZ', 'MESAS', 'A', '')", Cn).ExecuteNonQuery()
        End Using
        IO.Directory.CreateDirectory(IO.Path.Combine(BaseDePrueba.Carpeta, "Galeria"))
        Using Bmp As New Bitmap(8, 8)
            Bmp.Save(IO.Path.Combine(BaseDePrueba.Carpeta, "Galeria", "none.png"), Imaging.ImageFormat.Png)
        End Using
        Call New Global.clsPOS.clsPOS().Gartevik()
        Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frmEmpresa)().Single()
        Control(Of Button)(f, "btnEmpresa1").PerformClick()
        Dim Vendedor As Button = Control(Of Button)(f, "btnUsr1")
        Assert.Equal("V01", CStr(Vendedor.Tag))
        Assert.NotNull(Vendedor.Image)
    End Sub
    ' Gartevik's delivery screen (frmAlmacenTouch, from an area's seller and then the customer's event): with lines of
    ' 195 and 120 and the 120 deleted, Entregar saves 195 as the note's total, payment and TOTALPRECIO1.
    <Fact>
    Public Sub Gartevik_LaEntregaGrabaElTotalSinLaPartidaBorrada()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "IMPRIME2020", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CADAVENTA", "False")
        For Each Sql As String In {"INSERT INTO VENDEDORES (CLAVE, NOMBRE, EMPRESA, STATUS, IMAGEN) VALUES ('V01', 'ANA RUIZ', 'MESAS', 'A', '')",
                                   "INSERT INTO CLIENTES (CLAVE, NOMBRE, STATUS, IMAGEN) VALUES ('E01', 'BODA PEREZ', 'A', '')",
                                   "INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN, DESCRIPCION) VALUES ('CARNES', 1, '', 'CARNES')",
                                   "INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, STATUS, TIPO, LINEA, TXTLIBRE1) VALUES ('POLLO1', 'POLLO ENTERO', 'KG', 195, 'A', 'P', 'CARNES', '')",
                                   "INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, STATUS, TIPO, LINEA, TXTLIBRE1) VALUES ('RES1', 'BISTEC RES', 'KG', 120, 'A', 'P', 'CARNES', '')"}
            Base.Escalar(Sql)
        Next
        For Each Carpeta As String In {"Galeria", "Imagen"}
            IO.Directory.CreateDirectory(IO.Path.Combine(BaseDePrueba.Carpeta, Carpeta))
            Using Bmp As New Bitmap(8, 8)
                Bmp.Save(IO.Path.Combine(BaseDePrueba.Carpeta, Carpeta, "none.png"), Imaging.ImageFormat.Png)
            End Using
        Next
        Call New Global.clsPOS.clsPOS().Gartevik()
        Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frmEmpresa)().Single()
        Control(Of Button)(f, "btnEmpresa1").PerformClick()
        ' The seller's events window is modal: its first event opens the delivery screen, where the two lines go in,
        ' the last is deleted (Sí to the question, from a second timer) and Entregar saves and closes both windows.
        Dim Paso As Integer = 0
        Using Reloj As New Timer With {.Interval = 200}, Respuestas As New Timer With {.Interval = 200}
            AddHandler Respuestas.Tick, Sub()
                                            For Each M As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                If M.GetType().Name = "frmMensaje" AndAlso CObj(M).YesNO Then Control(Of Button)(M, "btnSi").PerformClick()
                                            Next
                                        End Sub
            AddHandler Reloj.Tick, Sub()
                                       If Paso = 0 AndAlso Application.OpenForms.OfType(Of Global.clsPOS.frmEvento)().Any() Then
                                           Paso = 1
                                           Control(Of Button)(Application.OpenForms.OfType(Of Global.clsPOS.frmEvento)().Single(), "btnE1").PerformClick()
                                       ElseIf Paso = 1 AndAlso Application.OpenForms.OfType(Of Global.clsPOS.frmAlmacenTouch)().Any() Then
                                           Paso = 2
                                           Dim a = Application.OpenForms.OfType(Of Global.clsPOS.frmAlmacenTouch)().Single()
                                           a.Mete("POLLO1", "POLLO ENTERO", 1, "", 195)
                                           a.Mete("RES1", "BISTEC RES", 1, "", 120)
                                           Control(Of Button)(a, "btnDelPartida").PerformClick()
                                           Control(Of Button)(a, "btnPagar").PerformClick()
                                       End If
                                   End Sub
            Reloj.Start()
            Respuestas.Start()
            Control(Of Button)(f, "btnUsr1").PerformClick()
        End Using
        Assert.Equal(195.0, CDbl(Base.Escalar("SELECT TOTAL FROM CABEZAS WHERE CLIENTE='E01'")), 2)
        Assert.Equal(195.0, CDbl(Base.Escalar("SELECT PAGO FROM CABEZAS WHERE CLIENTE='E01'")), 2)
        Assert.Equal(195.0, CDbl(Base.Escalar("SELECT TOTALPRECIO1 FROM CABEZAS WHERE CLIENTE='E01'")), 2)
    End Sub
    ' A table's comanda (Conf.ini COMANDA, frmMesas › frmComanda) is kept open on the table (STATUS M) and its
    ' lines with their notes go to the kitchen printer on Grabar.
    <Fact>
    Public Sub Comanda_GrabaLaMesaAbiertaEImprimeLaComanda()
        Using Cn As New SqlClient.SqlConnection(Base.Cadena)
            Cn.Open()
            For Each Sql As String In {"INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN, DESCRIPCION) VALUES ('BEBIDAS', 1, 'bebidas', 'BEBIDAS')",
                                       "INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, STATUS, TIPO, LINEA, TXTLIBRE1, TXTLIBRE3, TXTLIBRE4) VALUES ('CAFE01', 'CAFE AMERICANO', 'PZA', 35, 'A', 'P', 'BEBIDAS', '', '', '')"}
                Call New SqlClient.SqlCommand(Sql, Cn).ExecuteNonQuery()
            Next
        End Using
        IO.Directory.CreateDirectory(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen"))
        Using Bmp As New Bitmap(8, 8)
            Bmp.Save(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen", "none.png"), Imaging.ImageFormat.Png)
        End Using
        Dim f As New Global.clsPOS.frmComanda With {.Mesa = 1, .Tipo = "M", .Observaciones = "FAMILIA SOTO"}
        f.Show()
        f.Mete("CAFE01", "CAFE AMERICANO", 2, "SIN AZUCAR", 35, "")
        Dim Texto As String = TextoImpreso(Sub() Control(Of Button)(f, "btnGrabar").PerformClick())
        Assert.Equal("M", CStr(Base.Escalar("SELECT STATUS FROM CABEZAS WHERE OBSERVACIONES='FAMILIA SOTO'")))
        Assert.Contains("CAFE", Texto)
        Assert.Contains("SIN AZUCAR", Texto)
    End Sub
    ' The tables screen (frmMesas) marks the tables and bar seats with an open order, also those opened without
    ' notes (OBSERVACIONES NULL).
    <Fact>
    Public Sub Mesas_MarcaLaBarraAbiertaTrasUnaMesaSinNotas()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "COMANDAPAGAR", "False")
        Base.Escalar("INSERT INTO CABEZAS (STATUS, FORMA_PAGO, SUCURSAL) VALUES ('M', 'M', '3')")
        Base.Escalar("INSERT INTO CABEZAS (STATUS, FORMA_PAGO, SUCURSAL) VALUES ('M', 'B', '2')")
        Dim f As New Global.clsPOS.frmMesas
        f.Show()
        Assert.Same(Control(Of PictureBox)(f, "picBarraOcupada").Image, Control(Of Button)(f, "btnBarra2").Image)
    End Sub
    ' Paying a table's ticket reopened after later folios were issued leaves Folios.fol ahead, and the paid
    ' sale keeps its lines' total in TOTALPRECIO1.
    <Fact>
    Public Sub Comanda_PagarUnaMesaReabiertaNoRegresaElFolio()
        BaseDePrueba.EscribeIni("Folios.fol", "DATOS", "FOLIO", "3")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "COMANDAPAGAR", "True")
        For Each Sql As String In {"INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN, DESCRIPCION) VALUES ('BEBIDAS', 1, 'bebidas', 'BEBIDAS')",
                                   "INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, STATUS, TIPO, LINEA, TXTLIBRE1, TXTLIBRE3, TXTLIBRE4) VALUES ('CAFE01', 'CAFE AMERICANO', 'PZA', 35, 'A', 'P', 'BEBIDAS', '', '', '')",
                                   "INSERT INTO CABEZAS (TIPO, FECHA, FOLIO, STATUS, TOTAL, FORMA_PAGO, SUCURSAL, VENDEDOR) VALUES ('PUBLICO', '20260301', 1, 'M', 70, 'M', '1', '1')"}
            Base.Escalar(Sql)
        Next
        Dim Id As Long = CLng(Base.Escalar("SELECT ID FROM CABEZAS"))
        Base.Escalar("INSERT INTO PARTIDAS (IDVENTA, CODIGO, CANTIDAD, PRECIO_LISTA, OBSERVACIONES) VALUES (" & Id & ", 'CAFE01', 2, 35, '')")
        IO.Directory.CreateDirectory(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen"))
        Using Bmp As New Bitmap(8, 8)
            Bmp.Save(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen", "none.png"), Imaging.ImageFormat.Png)
        End Using
        ' The POS entry (clsPOS) reads the till and user the sale is saved under.
        Dim Pos As New Global.clsPOS.clsPOS()
        Dim f As New Global.clsPOS.frmComanda With {.Mesa = 1, .Tipo = "M", .Editar = True, .IDNota = Id}
        f.Show()
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each P As Form In Application.OpenForms.OfType(Of Global.clsPOS.frmPagoSysalor)().ToList()
                                           P.AcceptButton.PerformClick()
                                       Next
                                   End Sub
            Reloj.Start()
            Control(Of Button)(f, "btnPagar").PerformClick()
        End Using
        Dim Ini As New ClsIni With {.FileName = IO.Path.Combine(BaseDePrueba.Carpeta, "Folios.fol")}
        Assert.Equal("3", Ini.GetString("DATOS", "FOLIO", ""))
        Assert.Equal(70.0, CDbl(Base.Escalar("SELECT TOTALPRECIO1 FROM CABEZAS WHERE STATUS='A'")), 2)
    End Sub
    ' With COMANDA2, the lines chosen for the first printer in the printer setup (frmConfImpresoras, from the POS
    ' parameters) are the ones frmComanda2's Grabar prints on it.
    <Fact>
    Public Sub Comanda2_LasLineasDeLaConfiguracionSeImprimenEnSuImpresora()
        Using Cn As New SqlClient.SqlConnection(Base.Cadena)
            Cn.Open()
            For Each Sql As String In {"INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN, DESCRIPCION) VALUES ('BEBIDAS', 1, 'bebidas', 'BEBIDAS')",
                                       "INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN, DESCRIPCION) VALUES ('COCINA', 2, 'cocina', 'COCINA')",
                                       "INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, STATUS, TIPO, LINEA, TXTLIBRE1, TXTLIBRE3, TXTLIBRE4) VALUES ('CAFE01', 'CAFE AMERICANO', 'PZA', 35, 'A', 'P', 'BEBIDAS', '', '', '')",
                                       "INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, STATUS, TIPO, LINEA, TXTLIBRE1, TXTLIBRE3, TXTLIBRE4) VALUES ('TACO01', 'TACOS AL PASTOR', 'PZA', 60, 'A', 'P', 'COCINA', '', '', '')"}
                Call New SqlClient.SqlCommand(Sql, Cn).ExecuteNonQuery()
            Next
        End Using
        IO.Directory.CreateDirectory(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen"))
        Using Bmp As New Bitmap(8, 8)
            Bmp.Save(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen", "none.png"), Imaging.ImageFormat.Png)
        End Using
        Dim c As New Global.clsPOS.frmConfImpresoras
        c.Show()
        Control(Of ListBox)(c, "lstLineas1").SetSelected(0, True)
        Control(Of ListBox)(c, "lstLineas1").SetSelected(1, True)
        Dim Impresora As ComboBox = Control(Of ComboBox)(c, "cboImpresora")
        Impresora.SelectedIndex = Impresora.Items.IndexOf(Cola)
        CortesTests.Contestando(Sub() Control(Of Button)(c, "btnAceptar").PerformClick())
        Dim f As New Global.clsPOS.frmComanda2 With {.Mesa = 2, .Tipo = "M", .Observaciones = "FAMILIA RUIZ"}
        f.Show()
        f.Mete("CAFE01", "CAFE AMERICANO", 3, "SIN AZUCAR", 35, "")
        f.Mete("TACO01", "TACOS AL PASTOR", 2, "CON TODO", 60, "")
        Dim Texto As String = TextoImpreso(Sub() Control(Of Button)(f, "btnGrabar").PerformClick())
        Assert.Contains("CAFE", Texto)
        Assert.Contains("TACOS", Texto)
    End Sub
    ' Soldelin's Consultas/Abonar (frmConsultarAbonar) lists a route's open charges with up to three payments
    ' beside each and the balance left.
    <Fact>
    Public Sub ConsultarAbonar_MuestraCargosYAbonosDeLaRuta()
        Using Cn As New SqlClient.SqlConnection(Base.Cadena)
            Cn.Open()
            For Each Sql As String In {"INSERT INTO ZONA (ZONA) VALUES ('RUTA NORTE')",
                                       "INSERT INTO CLIENTES (CLAVE, NOMBRE) VALUES ('C001', 'JUAN PEREZ')",
                                       "INSERT INTO CXC (FECHA, VENDEDOR, CONCEPTO, CLIENTE, REFERENCIA, CARGO, MOVIMIENTO, TCARGO, SALDADO) VALUES ('20260301', '1', 'VENTA', 'C001', 'T-7', 500, 500, 1, 0)",
                                       "INSERT INTO CXC (FECHA, VENDEDOR, CONCEPTO, CLIENTE, REFERENCIA, ABONO, MOVIMIENTO, TABONO) VALUES ('20260305', '1', 'ABONO', 'C001', 'T-7', 200, -200, 1)"}
                Call New SqlClient.SqlCommand(Sql, Cn).ExecuteNonQuery()
            Next
        End Using
        Dim f As New Global.clsPOS.frmConsultarAbonar
        f.Show()
        Control(Of ComboBox)(f, "cboRuta").SelectedIndex = 1
        Control(Of Button)(f, "btnMostrar").PerformClick()
        Dim Grid As DataGridView = Control(Of DataGridView)(f, "Grid")
        Assert.Equal("JUAN PEREZ", CStr(Grid.Item("CLIENTE", 0).Value))
        Assert.Equal(200.0, CDbl(Grid.Item("ABONO1", 0).Value), 2)
        Assert.Equal(300.0, CDbl(Grid.Item("SALDO", 0).Value), 2)
    End Sub
    ' Two Selrolin sales saved in a row get folios 1 and 2, and the screen then shows 3.
    <Fact>
    Public Sub Selrolin_DosVentasTomanDosFolios()
        BaseDePrueba.EscribeIni("Folios.fol", "DATOS", "FOLIO", "1")
        Base.Escalar("INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN, DESCRIPCION) VALUES ('BEBIDAS', 1, '', 'BEBIDAS')")
        Call New Global.clsPOS.clsPOS().Selrolin()
        Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frmPOSSelrolin)().Single()
        ' Grabar asks the note's text on the screen keyboard first.
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each T As Form In Application.OpenForms.OfType(Of Global.clsPOS.frmTecladoComanda)().ToList()
                                           T.Controls.OfType(Of TextBox)().Single().Text = "MESA 4"
                                           T.AcceptButton.PerformClick()
                                       Next
                                   End Sub
            Reloj.Start()
            For Each Codigo As String In {"CAFE01", "TE01"}
                f.Mete(Codigo, Codigo, 1, "", 20, 1)
                Control(Of Button)(f, "btnGrabar").PerformClick()
            Next
        End Using
        Assert.Equal(1, CInt(Base.Escalar("SELECT FOLIO FROM CABEZAS WHERE ID=(SELECT MIN(ID) FROM CABEZAS)")))
        Assert.Equal(2, CInt(Base.Escalar("SELECT FOLIO FROM CABEZAS WHERE ID=(SELECT MAX(ID) FROM CABEZAS)")))
        Assert.Equal("3", Control(Of ClassLibrary1.UserControl1)(f, "txtFolio").Texto)
    End Sub
    ' The detail of a saved collection (frmVerDetalle, from the payments history) prints its lines also when a
    ' line has no second or third payment stored.
    <Fact>
    Public Sub VerDetalle_ImprimeUnaLineaSinSegundoAbono()
        Base.Escalar("INSERT INTO ABONOS_DET (IDABONO, CLAVE, CLIENTE, FECHA, REF, CARGO, ABONO1, ABONO2, ABONO3, SALDO, ABONO) VALUES (1, 'C001', 'JUAN PEREZ', '20260301', 'T-7', 500, 200, NULL, NULL, 300, 200)")
        Dim f As New Global.clsPOS.frmVerDetalle With {.ID = 1, .StrFecha = "01/03/2026"}
        f.Show()
        Dim Texto As String = TextoImpreso(Sub() Control(Of Button)(f, "btnImprimir").PerformClick())
        Assert.Contains("JUAN PEREZ", Texto)
        Assert.Contains("200.00", Texto)
    End Sub
    ' A code scanned on the 19 Hnos POS that only the alternates table (ALTERNOS) knows opens the quantity window with
    ' its product's description and prices, and the line goes on the ticket at the product's price. Paid, the sale
    ' saves that line, and one scanned by the product's second code (CODIGO2), under the product's own code.
    <Fact>
    Public Sub Bridaza_ElCodigoAlternoSeVendeComoSuProducto()
        Base.Escalar("INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN, DESCRIPCION) VALUES ('CARNES', 1, '', 'CARNES')")
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, CODIGO2, DESCRIPCION, UMEDIDA, PRECIO1, PRECIO2, STATUS, TIPO, LINEA, TXTLIBRE1) VALUES ('POLLO1', 'P1', 'POLLO ENTERO', 'KG', 195, 180, 'A', 'P', 'CARNES', '')")
        Base.Escalar("INSERT INTO ALTERNOS (CODIGO, CODALTERNO, EQUIVALENCIA) VALUES ('POLLO1', '7501234', 1)")
        IO.Directory.CreateDirectory(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen"))
        Using Bmp As New Bitmap(8, 8)
            Bmp.Save(IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen", "none.png"), Imaging.ImageFormat.Png)
        End Using
        Call New Global.clsPOS.clsPOS().Bridaza()
        Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frm19Hnos)().Single()
        Dim Descripcion As String = ""
        Dim Escanea = Sub(Codigo As String)
                          Control(Of ClassLibrary1.UserControl1)(f, "txtCodigo").Texto = Codigo
                          f.GetType().GetMethod("txtCodigo_Avanza", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, Nothing)
                      End Sub
        ' The quantity window: note the description it shows, 2, Aceptar (price 1); the payment window: 1000 cash, OK.
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each C As Form In Application.OpenForms.OfType(Of Global.clsPOS.frmCantTouch)().ToList()
                                           Descripcion = Control(Of Label)(C, "lblDescripcion").Text
                                           Control(Of TextBox)(C, "txtCantidad").Text = "2"
                                           Control(Of Button)(C, "btnAceptar").PerformClick()
                                       Next
                                       For Each P As Form In Application.OpenForms.OfType(Of Global.clsPOS.frmPago19Hnos)().ToList()
                                           Control(Of TextBox)(P, "txtEfectivo").Text = "1000"
                                           Control(Of Button)(P, "btnOkisPrint").PerformClick()
                                       Next
                                   End Sub
            Reloj.Start()
            Escanea("7501234")
            Assert.Equal("POLLO ENTERO", Descripcion)
            Assert.Equal(390.0, CDbl(Control(Of TextBox)(f, "txtTotal").Tag), 2)
            Escanea("P1")
            Control(Of Button)(f, "btnCobrar").PerformClick()
        End Using
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM PARTIDAS WHERE CODIGO='POLLO1'")))
    End Sub
    ' The order sheet that Imprimir prints from the sales look-up (frmConsultas2 with SYSALOR2) holds 20 lines in each
    ' of its two columns: an order of 45 lines goes on to a second page with lines 41 to 45.
    <Fact>
    Public Sub Consultas_LaHojaDelPedidoDe45LineasSigueEnOtraPagina()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "JALVIRO", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CXCPOS", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "IMPRIME2020", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "RENGLONESPEDIDO", "20")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "SYSALOR2", "True")
        Try
            Base.Escalar("INSERT INTO PEDIDOS (OBSERVACIONES, REFERENCIA, USUARIO, STATUS, TOTAL, FECHA, FOLIO) VALUES ('', 'HOTEL SOL', 'ADMIN', 'A', 450, '" & Format(Date.Today, "yyyyMMdd") & "', 1)")
            Base.Escalar("INSERT INTO CABEZAS (TIPO, FOLIO, FECHA, CAJA, USUARIO, CLIENTE, STATUS, TOTAL, FORMA_PAGO, OBSERVACIONES) VALUES ('PUBLICO', 1, '" & Format(Date.Today, "yyyyMMdd") & "', 1, 'ADMIN', 'MOSTR', 'A', 450, 'CONT', '')")
            For i As Integer = 1 To 45
                Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, STATUS, TIPO) VALUES ('P" & i & "', 'PRODUCTO" & i & "', 'PZA', 10, 'A', 'P')")
                Base.Escalar("INSERT INTO DETALLE_PEDIDOS (IDPEDIDO, CODIGO, CANTIDAD, UMED) VALUES (1, 'P" & i & "', 1, 'PZA')")
            Next
            Dim f As New Global.clsPOS.frmConsultas2
            f.Show()
            Control(Of ClassLibrary1.UserControl1)(f, "txtCaja").Texto = ""
            Control(Of ClassLibrary1.UserControl1)(f, "txtUsuario").Texto = ""
            Control(Of Button)(f, "btnMostrar").PerformClick()
            Dim Hoja = DirectCast(f.GetType().GetProperty("PrintSysalor", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), Printing.PrintDocument)
            Hoja.PrinterSettings.PrinterName = Impresora.Cola
            Dim Pdfs As List(Of String) = NuevosTrabajos(Sub() Control(Of Button)(f, "btnImprimir").PerformClick(), ".pdf")
            Dim Pagina = Function(Pdf As String, n As Integer) Ejecuta("pdftotext", "-raw -f " & n & " -l " & n & " """ & Pdf & """ -")
            ' The sheet goes out in two copies; the first is read.
            Dim Hoja1 As String = Pdfs.First(Function(d) Pagina(d, 1).Contains("HOTEL SOL"))
            Dim Pagina1 As String = Pagina(Hoja1, 1), Pagina2 As String = Pagina(Hoja1, 2)
            Assert.Contains("PRODUCTO20", Pagina1)
            For i As Integer = 41 To 45
                Assert.DoesNotContain("PRODUCTO" & i, Pagina1)
                Assert.Contains("PRODUCTO" & i, Pagina2)
            Next
        Finally
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "SYSALOR2", "False")
        End Try
    End Sub
    ' Selrolin's separator button (btnAñadir) puts a "---" line between two products; the note saves the three lines
    ' with the separator at quantity 0 and the total of the two products.
    <Fact>
    Public Sub Selrolin_ElSeparadorSeGrabaEntreDosProductos()
        BaseDePrueba.EscribeIni("Folios.fol", "DATOS", "FOLIO", "1")
        Base.Escalar("INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN, DESCRIPCION) VALUES ('BEBIDAS', 1, '', 'BEBIDAS')")
        Call New Global.clsPOS.clsPOS().Selrolin()
        Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frmPOSSelrolin)().Single()
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each T As Form In Application.OpenForms.OfType(Of Global.clsPOS.frmTecladoComanda)().ToList()
                                           T.Controls.OfType(Of TextBox)().Single().Text = "MESA 4"
                                           T.AcceptButton.PerformClick()
                                       Next
                                   End Sub
            Reloj.Start()
            f.Mete("CAFE01", "CAFE01", 1, "", 20, 1)
            Control(Of Button)(f, "btnAñadir").PerformClick()
            f.Mete("TE01", "TE01", 2, "", 15, 1)
            Control(Of Button)(f, "btnGrabar").PerformClick()
        End Using
        Assert.Equal(3, CInt(Base.Escalar("SELECT COUNT(*) FROM PARTIDAS")))
        Assert.Equal(0.0, CDbl(Base.Escalar("SELECT CANTIDAD FROM PARTIDAS WHERE CODIGO='---'")), 2)
        Assert.Equal(50.0, CDbl(Base.Escalar("SELECT TOTAL FROM CABEZAS")), 2)
    End Sub
    ' A saved Selrolin order opened again (Editar with its IDNota, as the form's callers set them) and saved with one
    ' more product replaces its note, though the reloaded line brings no pieces: one note with the reloaded line, the
    ' separator and the new line with its 2 pieces. A new order saved next on the same screen adds a note of its own.
    <Fact>
    Public Sub Selrolin_LaOrdenCargadaSeGrabaConSuNuevaLinea()
        BaseDePrueba.EscribeIni("Folios.fol", "DATOS", "FOLIO", "1")
        Base.Escalar("INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN, DESCRIPCION) VALUES ('BEBIDAS', 1, '', 'BEBIDAS')")
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, STATUS, TIPO) VALUES ('CAFE01', 'CAFE AMERICANO', 'PZA', 20, 'A', 'P')")
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, STATUS, TIPO) VALUES ('TE01', 'TE VERDE', 'PZA', 15, 'A', 'P')")
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each T As Form In Application.OpenForms.OfType(Of Global.clsPOS.frmTecladoComanda)().ToList()
                                           T.Controls.OfType(Of TextBox)().Single().Text = "MESA 4"
                                           T.AcceptButton.PerformClick()
                                       Next
                                   End Sub
            Reloj.Start()
            Call New Global.clsPOS.clsPOS().Selrolin()
            Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frmPOSSelrolin)().Single()
            f.Mete("CAFE01", "CAFE AMERICANO", 1, "", 20, 1)
            Control(Of Button)(f, "btnGrabar").PerformClick()
            f.Close()
            Dim g As New Global.clsPOS.frmPOSSelrolin With {.Editar = True, .IDNota = CLng(Base.Escalar("SELECT ID FROM CABEZAS"))}
            g.Show()
            g.Mete("TE01", "TE VERDE", 2, "", 15, 1)
            Control(Of Button)(g, "btnGrabar").PerformClick()
            g.Mete("CAFE01", "CAFE AMERICANO", 1, "", 20, 1)
            Control(Of Button)(g, "btnGrabar").PerformClick()
        End Using
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM CABEZAS")))
        Assert.Equal(4, CInt(Base.Escalar("SELECT COUNT(*) FROM PARTIDAS")))
        Assert.Equal(2.0, CDbl(Base.Escalar("SELECT PIEZAS FROM PARTIDAS WHERE CODIGO='TE01'")), 2)
    End Sub
End Class
