Imports Xunit
Imports ClassLibrary1
Imports clsInventario

Public Class InventarioTests
    Implements IClassFixture(Of BaseDePrueba)

    Private ReadOnly Base As BaseDePrueba

    Public Sub New(ByVal Base As BaseDePrueba)
        Me.Base = Base
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CADENACONEXION", Base.Cadena)
        ' Not the touch screens: the catalogue opens frmInventario.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TOUCH", "0")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "POSTOUCH", "0")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "LOTES", "0")
        ' The signed-in user holds the catalogue, product card and report permissions.
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", "480,481,482,483,484,485,486,487,488,489,490,491,492,1711,1716,1723")
        ' What earlier tests left to the finalizer is finalized now, while no form is being laid out: a form
        ' finalized on Mono's finalizer thread during a layout here makes GDI+ fail.
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    Private Shared Function Ctl(Of T As Control)(ByVal F As Control, ByVal Nombre As String) As T
        Return DirectCast(F.Controls.Find(Nombre, True)(0), T)
    End Function

    Private Function Valor(ByVal Sql As String) As Object
        Return Base.Escalar(Sql)
    End Function

    ' Answers the dialogs a step opens, one after another: a Yes/No box gets Yes, an input box gets
    ' the text given, anything else (a notice) is closed.
    Private Shared Sub Contestando(ByVal Texto As String, ByVal Accion As Action)
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       Dim F As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Visible AndAlso Not TypeOf x Is frmInventario AndAlso Not TypeOf x Is frmCatalogoInventario)
                                       If F Is Nothing Then Exit Sub
                                       Dim Todos = New List(Of Control)
                                       Dim Pila As New Stack(Of Control)(F.Controls.Cast(Of Control))
                                       Do While Pila.Count > 0
                                           Dim Ctl = Pila.Pop()
                                           Todos.Add(Ctl)
                                           For Each Hijo As Control In Ctl.Controls
                                               Pila.Push(Hijo)
                                           Next
                                       Loop
                                       Dim Si = Todos.OfType(Of Button).FirstOrDefault(Function(b) b.Visible AndAlso (b.Text.Replace("&", "") = "Yes" OrElse b.Text.Replace("&", "") = "Sí" OrElse b.Name = "btnSi"))
                                       Dim Caja = Todos.OfType(Of TextBox).FirstOrDefault()
                                       If Si IsNot Nothing Then
                                           Si.PerformClick()
                                       ElseIf Caja IsNot Nothing AndAlso F.AcceptButton IsNot Nothing Then
                                           Caja.Text = Texto
                                           F.AcceptButton.PerformClick()
                                       Else
                                           F.Close()
                                       End If
                                   End Sub
            Reloj.Start()
            Accion()
        End Using
    End Sub

    ' Clicks a button of the card that sits on a tab page, once its page is the one shown.
    Private Shared Sub Pulsa(ByVal F As Form, ByVal Nombre As String)
        Dim Boton = Ctl(Of Button)(F, Nombre)
        Dim Pagina As Control = Boton.Parent
        Do Until TypeOf Pagina Is TabPage
            Pagina = Pagina.Parent
        Loop
        DirectCast(Pagina.Parent, TabControl).SelectedTab = DirectCast(Pagina, TabPage)
        Boton.PerformClick()
    End Sub

    ' Saves a new product from the card: code, description, two prices, the captured cost.
    Private Shared Sub Alta(ByVal Codigo As String, ByVal Descripcion As String, ByVal Precio1 As Double, ByVal Precio2 As Double)
        Using F As New frmInventario
            F.Show()
            Ctl(Of UserControl1)(F, "txtCodigo").Texto = Codigo
            Ctl(Of UserControl1)(F, "txtDescripcion").Texto = Descripcion
            Ctl(Of UserControl1)(F, "txtPrecio1").Valor = Precio1
            Ctl(Of UserControl1)(F, "txtPrecio2").Valor = Precio2
            Ctl(Of UserControl1)(F, "txtCodigo2").Texto = "750" & Codigo
            BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        End Using
    End Sub

    ' A product is added from the card with its prices and bar code, then opened again and
    ' edited: a price and an alternate code are saved over the same row.
    <Fact>
    Public Sub Producto_AltaConPreciosYCodigosYEdicion()
        Alta("P-100", "PINZA DE CORTE", 150, 140)
        Assert.Equal(150.0, CDbl(Valor("SELECT PRECIO1 FROM INVENTARIO WHERE CODIGO='P-100'")))
        Assert.Equal(140.0, CDbl(Valor("SELECT PRECIO2 FROM INVENTARIO WHERE CODIGO='P-100'")))
        Assert.Equal("750P-100", Valor("SELECT CODIGO2 FROM INVENTARIO WHERE CODIGO='P-100'"))

        Using F As New frmInventario
            F.Editar = True
            F.Codigo = "P-100"
            F.Show()
            Assert.Equal("PINZA DE CORTE", Ctl(Of UserControl1)(F, "txtDescripcion").Texto)
            Ctl(Of UserControl1)(F, "txtPrecio1").Valor = 155
            Dim Alternos = Ctl(Of DataGridView)(F, "gridAlternos")
            Alternos.Rows.Add("PC-1", 1)
            Alternos.CurrentCell = Alternos.Rows(0).Cells("CODALTERNO")
            Alternos.BeginEdit(False)
            Alternos.EndEdit()
            BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        End Using
        Assert.Equal(155.0, CDbl(Valor("SELECT PRECIO1 FROM INVENTARIO WHERE CODIGO='P-100'")))
        Assert.Equal("PC-1", Valor("SELECT CODALTERNO FROM ALTERNOS WHERE CODIGO='P-100'"))
    End Sub

    ' A product's presentation is removed by clearing its code and quantity and saving; the empty quantity
    ' boxes, compared with the loaded quantities, do not end the save.
    <Fact>
    Public Sub Presentaciones_QuitarLaUnicaPresentacion()
        Valor("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA) VALUES ('PR-1', 'REFRESCO', 'PZA')")
        Valor("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA) VALUES ('PR-6', 'REFRESCO SIX', 'PAQ')")
        Valor("INSERT INTO PRESENTACIONES (CODIGO, UMEDIDA, CODIGOCOMP, CONTENIDO) VALUES ('PR-6', 'PZA', 'PR-1', 6)")
        Using F As New frmPresentaciones With {.Codigo = "PR-6", .Descripcion = "REFRESCO SIX"}
            F.Show()
            Ctl(Of UserControl1)(F, "txtCodigoAlt1").Texto = ""
            Ctl(Of UserControl1)(F, "txtCantidad1").Texto = ""
            BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
            Assert.True(F.Ok)
        End Using
        Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM PRESENTACIONES WHERE CODIGO='PR-6'")))
    End Sub

    ' A save whose rows the table refuses (here another installation's PRESENTACIONES, with a branch column the
    ' program doesn't fill) keeps the product's saved presentation instead of leaving it with none.
    <Fact>
    Public Sub Presentaciones_LaQueNoSeGrabaConservaLasGuardadas()
        Dim Otra As New BaseDePrueba
        Otra.Escalar("DROP TABLE PRESENTACIONES")
        Otra.Escalar("CREATE TABLE PRESENTACIONES (ID INT IDENTITY(1,1) PRIMARY KEY, CODIGO VARCHAR(255), UMEDIDA VARCHAR(255), CODIGOCOMP VARCHAR(255), CONTENIDO FLOAT DEFAULT 0, SUCURSAL VARCHAR(10) NOT NULL)")
        Otra.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA) VALUES ('PR-1', 'REFRESCO', 'PZA')")
        Otra.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA) VALUES ('PR-6', 'REFRESCO SIX', 'PAQ')")
        Otra.Escalar("INSERT INTO PRESENTACIONES (CODIGO, UMEDIDA, CODIGOCOMP, CONTENIDO, SUCURSAL) VALUES ('PR-6', 'PZA', 'PR-1', 6, '01')")
        Using F As New frmPresentaciones With {.Codigo = "PR-6", .Descripcion = "REFRESCO SIX"}
            F.Show()
            Ctl(Of UserControl1)(F, "txtCantidad1").Texto = "12"
            BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        End Using
        Assert.Equal(6.0, CDbl(Otra.Escalar("SELECT CONTENIDO FROM PRESENTACIONES WHERE CODIGO='PR-6'")))
    End Sub

    ' A barcode another product holds as its second code is refused; the product's own one is not.
    <Fact>
    Public Sub Producto_CodigoDeBarrasDeOtroProducto()
        If CInt(Valor("SELECT COUNT(*) FROM INVENTARIO WHERE CODIGO='CB-2'")) = 0 Then
            Alta("CB-1", "BARRA UNO", 10, 9)
            Alta("CB-2", "BARRA DOS", 10, 9)
        End If
        Using F As New frmInventario With {.Editar = True, .Codigo = "CB-2"}
            F.Show()
            Dim Pierde = Function(Codigo As String)
                             Ctl(Of UserControl1)(F, "txtCodigo2").Texto = Codigo
                             Return BaseDePrueba.CerrandoMensajes(Sub() F.GetType().GetMethod("txtCodigo2_txtLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, Nothing))
                         End Function
            Assert.Equal(0, Pierde("750CB-2"))
            Assert.NotEqual(0, Pierde("750CB-1"))
        End Using
    End Sub

    ' The card refuses a product without a code and saves nothing.
    <Fact>
    Public Sub Producto_SinCodigoNoGraba()
        Dim Antes = CInt(Valor("SELECT COUNT(*) FROM INVENTARIO"))
        Using F As New frmInventario
            F.Show()
            Ctl(Of UserControl1)(F, "txtDescripcion").Texto = "SIN CODIGO"
            Assert.NotEqual(0, BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick()))
        End Using
        Assert.Equal(Antes, CInt(Valor("SELECT COUNT(*) FROM INVENTARIO")))
    End Sub

    ' The catalogue finds the products whose description holds the text, and builds the
    ' reports tree from the MENUS rows of section INVE.
    <Fact>
    Public Sub Catalogo_FiltraPorDescripcionYArmaElArbolDeReportes()
        Alta("M-1", "MARTILLO DE UÑA", 0, 0)
        Alta("S-1", "SERRUCHO", 0, 0)
        Using F As New frmCatalogoInventario
            modInventario.frmCatInventario = F
            F.Show()
            Ctl(Of ComboBox)(F, "cboFiltrarX").SelectedItem = "DESCRIPCION"
            Ctl(Of TextBox)(F, "txtFiltro").Text = "MARTILLO"
            Ctl(Of Button)(F, "btnMostrar").PerformClick()
            Dim Grid = Ctl(Of DataGridView)(F, "Grid")
            Assert.Equal(1, Grid.Rows.Count)
            Assert.Equal("M-1", Grid.Rows(0).Cells("CODIGO").Value)
            Dim Reportes = Ctl(Of TreeView)(F, "TreeView1").Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Reportes")
            Assert.Equal(12, Reportes.Nodes.Count)
            ' The expiry node opens the catalogue's own expiry report.
            Ctl(Of TreeView)(F, "TreeView1").SelectedNode = Reportes.Nodes.Cast(Of TreeNode).First(Function(n) CStr(n.Tag) = "CADUCIDAD")
            F.GetType().GetMethod("TreeView1_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, {F, EventArgs.Empty})
            Application.OpenForms.OfType(Of frmCaducidad).Single().Close()
        End Using
    End Sub

    ' Change of code: the product, its alternate codes and its movements take the new code.
    <Fact>
    Public Sub CambioCodigo_LlevaAlternosYMovimientosAlNuevoCodigo()
        Alta("V-1", "VALVULA", 0, 0)
        Base.Escalar("INSERT INTO ALTERNOS (CODIGO, CODALTERNO, EQUIVALENCIA) VALUES ('V-1', 'VAL', 1)")
        Base.Escalar("INSERT INTO MINV (TD, CODIGO, CANTIDAD, FECHA) VALUES ('ENT', 'V-1', 5, '2026-01-02')")
        Using F As New frmInventario
            F.Editar = True
            F.Codigo = "V-1"
            F.Show()
            Contestando("V-2", Sub() Pulsa(F, "btnCambioCodigo"))
            Assert.Equal("V-2", Ctl(Of UserControl1)(F, "txtCodigo").Texto)
        End Using
        Assert.Equal("VALVULA", Valor("SELECT DESCRIPCION FROM INVENTARIO WHERE CODIGO='V-2'"))
        Assert.Equal("V-2", Valor("SELECT CODIGO FROM ALTERNOS WHERE CODALTERNO='VAL'"))
        Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM MINV WHERE CODIGO='V-2'")))
    End Sub

    ' A code already taken by another product is refused, and nothing changes.
    <Fact>
    Public Sub CambioCodigo_AUnCodigoOcupadoNoCambia()
        Alta("K-1", "LLAVE", 0, 0)
        Alta("K-2", "LLAVE 2", 0, 0)
        Using F As New frmInventario
            F.Editar = True
            F.Codigo = "K-1"
            F.Show()
            Contestando("K-2", Sub() Pulsa(F, "btnCambioCodigo"))
        End Using
        Assert.Equal("LLAVE", Valor("SELECT DESCRIPCION FROM INVENTARIO WHERE CODIGO='K-1'"))
        Assert.Equal("LLAVE 2", Valor("SELECT DESCRIPCION FROM INVENTARIO WHERE CODIGO='K-2'"))
    End Sub

    ' Stock: the card shows the product's stock and lists its movements of the period in the kardex.
    <Fact>
    Public Sub Existencia_LaTarjetaMuestraLaExistenciaYElKardex()
        Alta("T-9", "TAQUETE", 0, 0)
        Base.Escalar("UPDATE INVENTARIO SET EXISTENCIA=70 WHERE CODIGO='T-9'")
        Base.Escalar("INSERT INTO MINV (TD, DOCUMENTO, CODIGO, CANTIDAD, FECHA) VALUES ('ENT', 'E-1', 'T-9', 100, '" & Today.ToString("yyyy-MM-dd") & "')")
        Base.Escalar("INSERT INTO MINV (TD, DOCUMENTO, CODIGO, CANTIDAD, FECHA) VALUES ('SAL', 'S-1', 'T-9', -30, '" & Today.ToString("yyyy-MM-dd") & "')")
        Using F As New frmInventario
            F.Editar = True
            F.Codigo = "T-9"
            F.Show()
            Assert.Equal(70.0, Ctl(Of UserControl1)(F, "txtExistencia").Valor)
            Dim Kardex = Ctl(Of DataGridView)(F, "gridKardex")
            Assert.Equal(2, Kardex.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        End Using
    End Sub

    ' A product without movements is deleted from the catalogue once the user confirms.
    <Fact>
    Public Sub Catalogo_EliminaUnProductoSinMovimientos()
        Alta("Z-1", "ZAPAPICO", 0, 0)
        Using F As New frmCatalogoInventario
            modInventario.frmCatInventario = F
            F.Show()
            Ctl(Of ComboBox)(F, "cboFiltrarX").SelectedItem = "CODIGO"
            Ctl(Of TextBox)(F, "txtFiltro").Text = "Z-1"
            Ctl(Of Button)(F, "btnMostrar").PerformClick()
            Dim Barra = Ctl(Of ToolBar)(F, "ToolBar1")
            Contestando("", Sub() F.GetType().GetMethod("ToolBar1_ButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                                  .Invoke(F, {Barra, New ToolBarButtonClickEventArgs(Barra.Buttons.Cast(Of ToolBarButton).First(Function(b) CStr(b.Tag) = "ELIMINAR"))}))
        End Using
        Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM INVENTARIO WHERE CODIGO='Z-1'")))
    End Sub

    ' The facade other parts call to look a product up: the code chosen in the look-up comes back.
    <Fact>
    Public Sub Fachada_MostrarDevuelveElCodigoElegido()
        Alta("B-7", "BROCA 7MM", 30, 28)
        Dim Inv As New Global.clsInventario.clsInventario
        Inv.TD = Global.clsInventario.clsInventario.TipoDocto.Compra
        Using Reloj As New Timer With {.Interval = 300}
            AddHandler Reloj.Tick, Sub()
                                       Dim F = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Name = "frmAyudaInventario" AndAlso x.Visible)
                                       If F Is Nothing Then Exit Sub
                                       Reloj.Stop()
                                       Ctl(Of Button)(F, "btnAceptar").PerformClick()
                                   End Sub
            Reloj.Start()
            Inv.Mostrar("BROCA")
        End Using
        Assert.True(Inv.OK)
        Assert.Equal("B-7", Inv.Codigo)
    End Sub
    ' The restaurant (comanda) and touch variants of the card save a product too.
    <Fact>
    Public Sub Variantes_ComandaYTouchDanDeAlta()
        For Each F As Form In {CType(New frmInventarioComanda, Form), New frmInventarioTouch}
            Using F
                F.Show()
                Ctl(Of UserControl1)(F, "txtCodigo").Texto = F.Name
                Ctl(Of UserControl1)(F, "txtDescripcion").Texto = "PLATILLO " & F.Name
                Ctl(Of UserControl1)(F, "txtPrecio1").Valor = 85
                BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
            End Using
        Next
        Assert.Equal(85.0, CDbl(Valor("SELECT PRECIO1 FROM INVENTARIO WHERE CODIGO='frmInventarioComanda'")))
        Assert.Equal(85.0, CDbl(Valor("SELECT PRECIO1 FROM INVENTARIO WHERE CODIGO='frmInventarioTouch'")))
    End Sub

    ' The classification combo of the comanda and touch cards stops taking keys at 16 characters of
    ' its own text, whatever the line combo holds.
    <Fact>
    Public Sub Variantes_ClasificacionTopaEnSuPropioLargo()
        For Each F As Form In {CType(New frmInventarioComanda, Form), New frmInventarioTouch}
            Using F
                F.Show()
                Dim Clasificacion = Ctl(Of ComboBox)(F, "cboClasificacion")
                Dim Tecla = Function(Linea As String, Texto As String)
                                Ctl(Of ComboBox)(F, "cboLinea").Text = Linea
                                Clasificacion.Text = Texto
                                Dim e As New KeyPressEventArgs("A"c)
                                GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Clasificacion, {e})
                                Return e.KeyChar
                            End Function
                Assert.Equal("A"c, Tecla(New String("L"c, 16), "CLAS"))
                Assert.Equal(ChrW(0), Tecla("", New String("C"c, 16)))
            End Using
        Next
    End Sub

    ' A lot button press on the touch card whose description has a lot but no expiry records nothing
    ' and does not end the click.
    <Fact>
    Public Sub Touch_LoteSinCaducidadNoGraba()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "LOTES", "1")
        Using F As New frmInventarioTouch
            F.Show()
            Ctl(Of UserControl1)(F, "txtCodigo").Texto = "LT-1"
            Ctl(Of UserControl1)(F, "txtDescripcion").Texto = "JARABE L-A12"
            Ctl(Of Button)(F, "btnLote").PerformClick()
        End Using
        Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM LOTES WHERE CODIGO='LT-1'")))
    End Sub

    ' A product line is added with its order, and the lines list shows it.
    <Fact>
    Public Sub Lineas_AltaYListado()
        Using F As New frmLinea
            F.Show()
            Ctl(Of UserControl1)(F, "txtLinea").Texto = "PLOMERIA"
            Ctl(Of UserControl1)(F, "txtOrden").Valor = 3
            Ctl(Of UserControl1)(F, "txtImagen").Texto = "plomeria.png"
            BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        End Using
        Using L As New frmLineas
            L.Show()
            Assert.Contains("PLOMERIA", Ctl(Of DataGridView)(L, "Grid").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("LINEA").Value)))
        End Using
    End Sub

    ' A product line without its image is refused: the warning is shown and nothing is written.
    <Fact>
    Public Sub Lineas_SinImagenNoSeGraba()
        Using F As New frmLinea
            F.Show()
            Ctl(Of UserControl1)(F, "txtLinea").Texto = "JARDINERIA"
            Ctl(Of UserControl1)(F, "txtOrden").Valor = 4
            BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
            Assert.False(F.Ok)
        End Using
        Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM LINEAS WHERE LINEA='JARDINERIA'")))
    End Sub

    ' A profit-margin scheme is defined with its margins per price, and the schemes list shows it.
    <Fact>
    Public Sub Esquemas_AltaYListado()
        Using F As New frmDefinirEsquemas
            F.Show()
            Ctl(Of UserControl1)(F, "txtEsquema").Texto = "MAYOREO"
            Ctl(Of UserControl1)(F, "txtUtil1").Valor = 30
            Ctl(Of UserControl1)(F, "txtUtil2").Valor = 20
            BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        End Using
        Assert.Equal(20.0, CDbl(Valor("SELECT PRECIO2 FROM ESQ_UTILIDADES WHERE ESQUEMA='MAYOREO'")))
        Using L As New frmVerEsquemas
            L.Show()
            Assert.Contains("MAYOREO", Ctl(Of DataGridView)(L, "Grid").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("ESQUEMA").Value)))
        End Using
    End Sub

    ' A scheme opened to edit and renamed keeps its row: the new name and margin land on it, the others stay.
    <Fact>
    Public Sub Esquemas_EditarConOtroNombre_ActualizaSuRenglon()
        Base.Escalar("INSERT INTO ESQ_UTILIDADES (ESQUEMA, PRECIO1) VALUES ('CAJA', 10)")
        Base.Escalar("INSERT INTO ESQ_UTILIDADES (ESQUEMA, PRECIO1) VALUES ('PIEZA', 50)")
        Dim Id = CLng(Valor("SELECT ID FROM ESQ_UTILIDADES WHERE ESQUEMA='CAJA'"))
        Using F As New frmDefinirEsquemas With {.Editar = True, .IDEsquema = Id}
            F.Show()
            Ctl(Of UserControl1)(F, "txtEsquema").Texto = "BULTO"
            Ctl(Of UserControl1)(F, "txtUtil1").Valor = 15
            BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        End Using
        Assert.Equal("BULTO", CStr(Valor("SELECT ESQUEMA FROM ESQ_UTILIDADES WHERE ID=" & Id)))
        Assert.Equal(15.0, CDbl(Valor("SELECT PRECIO1 FROM ESQ_UTILIDADES WHERE ID=" & Id)))
        Assert.Equal(50.0, CDbl(Valor("SELECT PRECIO1 FROM ESQ_UTILIDADES WHERE ESQUEMA='PIEZA'")))
    End Sub

    ' Catalogue update from the second database (here the same one): a product whose numeric cell
    ' is emptied in the grid does not stop the rows after it from being updated.
    <Fact>
    Public Sub ActualizaInve_CeldaNumericaVaciaNoDetieneLasDemasFilas()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CADENACONEXION2", Base.Cadena)
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, NUMLIBRE1) VALUES ('AI-1', 'UNO', 5)")
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION) VALUES ('AI-2', 'DOS')")
        Using F As New frmActualizaInve
            F.Show()
            Ctl(Of Button)(F, "btnCargar").PerformClick()
            Dim Tabla = DirectCast(Ctl(Of DataGridView)(F, "grid").DataSource, DataTable)
            Tabla.Select("CODIGO='AI-1'")(0)("NUMLIBRE1") = DBNull.Value
            Tabla.Select("CODIGO='AI-2'")(0)("PRECIO1") = 25
            BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        End Using
        Assert.Equal(25.0, CDbl(Valor("SELECT PRECIO1 FROM INVENTARIO WHERE CODIGO='AI-2'")))
    End Sub

    ' FIFO costing of one code: a sale of 10.5 takes the 10 of the older layer at 10 and 0.5 of
    ' the next at 20, so it costs (100 + 10) / 10.5 and the next layer keeps 9.5 pending.
    <Fact>
    Public Sub Peps_VentaFraccionariaConsumeLasCapasConDecimales()
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION) VALUES ('PE-1', 'CABLE POR METRO')")
        For Each Mov As String In {"'CM', 10, 10", "'CM', 10, 20", "'PUBLICO', -10.5, 0"}
            Base.Escalar("INSERT INTO MINV (TIPO_DOCTO, CANTIDAD, COSTO, CODIGO, FECHA) VALUES (" & Mov & ", 'PE-1', '2026-01-02')")
        Next
        Using F As New frmPeps
            F.Show()
            Ctl(Of RadioButton)(F, "rad1").Checked = True
            Ctl(Of TextBox)(F, "txtCodigo").Text = "PE-1"
            Contestando("", Sub() Ctl(Of Button)(F, "Button1").PerformClick())
        End Using
        Assert.Equal(10.48, CDbl(Valor("SELECT COSTO FROM MINV WHERE CODIGO='PE-1' AND TIPO_DOCTO='PUBLICO'")))
        Assert.Equal(9.5, CDbl(Valor("SELECT PENDXCOSTEAR FROM MINV WHERE CODIGO='PE-1' AND COSTO=20")))
    End Sub
End Class
