' Tests the supplier catalogue, the supplier card, deletion and the supplier lookup against the
' fixture database. The constructor writes the connection string and a permission list into the
' ini files the forms read. Forms shown modelessly are driven directly through controls found by
' name with Ctl. Calls that block in a modal form, EditarProveedor and Mostrar, are answered from
' a timer tick that looks for the open form. Message boxes are dismissed by
' BaseDePrueba.CerrandoMensajes. Its nonzero result marks a refusal, and private handlers are
' reached by reflection.
Imports Xunit
Imports ClassLibrary1

Public Class ProveedoresTests
    Implements IClassFixture(Of BaseDePrueba)

    Private ReadOnly Base As BaseDePrueba

    Public Sub New(ByVal Base As BaseDePrueba)
        Me.Base = Base
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CADENACONEXION", Base.Cadena)
        ' The signed-in user holds the catalogue and card permissions and the report leaf.
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", "1211,1212,1213,1214,1215,1216,1217,1218,1219")
    End Sub

    Private Shared Function Ctl(Of T As Control)(ByVal F As Control, ByVal Nombre As String) As T
        ' Searches all nested children and takes the first match. It throws IndexOutOfRange if no
        ' control has that name, and InvalidCast if the control is of another type.
        Return DirectCast(F.Controls.Find(Nombre, True)(0), T)
    End Function

    Private Function Nombre(ByVal Clave As String) As Object
        ' Returns Object so that tests can assert Nothing for a key with no row. The key is
        ' spliced straight into the SQL text.
        Return Base.Escalar("SELECT NOMBRE FROM PROVEEDORES WHERE CLAVE='" & Clave & "'")
    End Function

    ' The catalogue lists VISTA_PROVEEDORES filtered on the chosen column and builds the
    ' reports tree from the MENUS rows of section PROV.
    <Fact>
    Public Sub Catalogo_FiltraPorNombreYMuestraElArbolDeReportes()
        Base.Escalar("INSERT INTO PROVEEDORES (CLAVE, NOMBRE) VALUES ('A1', 'ACEROS DEL NORTE')")
        ' Only A1 contains NORTE, so a working filter must leave a single row.
        Base.Escalar("INSERT INTO PROVEEDORES (CLAVE, NOMBRE) VALUES ('B1', 'BOLSAS DEL SUR')")
        Using F As New Global.clsProveedores.frmCatalogoProveedores
            F.Show()
            Ctl(Of ComboBox)(F, "cboFiltrarX").SelectedItem = "NOMBRE"
            Ctl(Of TextBox)(F, "txtFiltro").Text = "NORTE"
            Ctl(Of Button)(F, "btnMostrar").PerformClick()
            Dim Grid = Ctl(Of DataGridView)(F, "Grid")
            Assert.Equal(1, Grid.Rows.Count)
            Assert.Equal("A1", Grid.Rows(0).Cells("CLAVE").Value)
            ' First throws if the tree has no Reportes node. Single then requires exactly one
            ' report leaf, whose Tag must be GENERAL.
            Dim Reportes = Ctl(Of TreeView)(F, "TreeView1").Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Reportes")
            Assert.Equal("GENERAL", Reportes.Nodes.Cast(Of TreeNode).Single().Tag)
        End Using
    End Sub

    ' A new supplier is saved from the card; the facade opens it again on its key, the edit
    ' is saved over the same row and keeps the interior number.
    <Fact>
    Public Sub Tarjeta_DaDeAltaYEditaUnProveedor()
        Using F As New Global.clsProveedores.frmProveedores
            F.Show()
            Ctl(Of UserControl1)(F, "txtClave").Texto = "N1"
            Ctl(Of UserControl1)(F, "txtNombre").Texto = "NUEVO PROVEEDOR"
            Ctl(Of UserControl1)(F, "txtNoInt").Texto = "B"
            ' Saving may raise message boxes, which would block the test until CerrandoMensajes
            ' closes them.
            BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        End Using
        Assert.Equal("NUEVO PROVEEDOR", Nombre("N1"))

        Dim Cargado As String = Nothing
        ' EditarProveedor shows the card modally and only returns once it closes. Everything done
        ' on the card therefore has to happen inside the tick.
        Using Reloj As New Timer With {.Interval = 300}
            AddHandler Reloj.Tick, Sub()
                                       Dim F = Application.OpenForms.OfType(Of Global.clsProveedores.frmProveedores).FirstOrDefault()
                                       ' Ticks can fire before the card is created or shown, so
                                       ' they wait until it is visible.
                                       If F Is Nothing OrElse Not F.Visible Then Exit Sub
                                       Reloj.Stop()
                                       ' Reading the name before overwriting it proves that the
                                       ' facade loaded the N1 row into the card.
                                       Cargado = Ctl(Of UserControl1)(F, "txtNombre").Texto
                                       Ctl(Of UserControl1)(F, "txtNombre").Texto = "PROVEEDOR EDITADO"
                                       BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
                                       ' Closing the card after Accept ensures the modal returns
                                       ' even if saving leaves the card open.
                                       F.Close()
                                   End Sub
            Reloj.Start()
            Call New Global.clsProveedores.clsProveedores().EditarProveedor("N1", False)
        End Using
        Assert.Equal("NUEVO PROVEEDOR", Cargado)
        Assert.Equal("PROVEEDOR EDITADO", Nombre("N1"))
        ' The edit never touches txtNoInt, so the interior number written at creation must survive
        ' the second save.
        Assert.Equal("B", Base.Escalar("SELECT NO_INT FROM PROVEEDORES WHERE CLAVE='N1'"))
    End Sub

    ' The card refuses a supplier without a name and saves nothing.
    <Fact>
    Public Sub Tarjeta_SinNombreNoGraba()
        Using F As New Global.clsProveedores.frmProveedores
            F.Show()
            Ctl(Of UserControl1)(F, "txtClave").Texto = "SN1"
            ' A nonzero count means at least one message was raised and closed, which here is the
            ' refusal.
            Assert.NotEqual(0, BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick()))
        End Using
        Assert.Null(Nombre("SN1"))
    End Sub

    ' A supplier with purchases stays; one without is deleted.
    <Fact>
    Public Sub Eliminar_RechazaAlProveedorConComprasYBorraAlOtro()
        Base.Escalar("INSERT INTO PROVEEDORES (CLAVE, NOMBRE) VALUES ('E1', 'CON COMPRAS')")
        Base.Escalar("INSERT INTO PROVEEDORES (CLAVE, NOMBRE) VALUES ('E2', 'SIN COMPRAS')")
        ' A COMPRAS_CAB row pointing at E1 is what counts as a purchase that blocks deletion.
        Base.Escalar("INSERT INTO COMPRAS_CAB (FOLIO, PROVEEDOR, DOCUMENTO) VALUES (1, 'E1', 'COM')")
        ' Eliminar is a private instance method, looked up once and invoked on each new catalogue
        ' form.
        Dim Eliminar = GetType(Global.clsProveedores.frmCatalogoProveedores).GetMethod("Eliminar", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each Clave In {"E1", "E2"}
            Using F As New Global.clsProveedores.frmCatalogoProveedores
                F.Show()
                Ctl(Of ComboBox)(F, "cboFiltrarX").SelectedItem = "CLAVE"
                Ctl(Of TextBox)(F, "txtFiltro").Text = Clave
                Ctl(Of Button)(F, "btnMostrar").PerformClick()
                Dim Grid = Ctl(Of DataGridView)(F, "Grid")
                ' The current cell selects which row Eliminar acts on. The filter on the key
                ' leaves the intended supplier as row 0.
                Grid.CurrentCell = Grid.Rows(0).Cells(0)
                BaseDePrueba.CerrandoMensajes(Sub() Eliminar.Invoke(F, Nothing))
            End Using
        Next
        Assert.Equal("CON COMPRAS", Nombre("E1"))
        Assert.Null(Nombre("E2"))
    End Sub

    ' The lookup other parts open (AyudaProveedores) filters the suppliers and hands back
    ' the key of the chosen one.
    <Fact>
    Public Sub Ayuda_DevuelveLaClaveElegida()
        Base.Escalar("INSERT INTO PROVEEDORES (CLAVE, NOMBRE) VALUES ('H1', 'HERRAJES UNO')")
        Base.Escalar("INSERT INTO PROVEEDORES (CLAVE, NOMBRE) VALUES ('H2', 'HULES DOS')")
        Using Reloj As New Timer With {.Interval = 300}
            AddHandler Reloj.Tick, Sub()
                                       ' The lookup form is found by its name and visibility,
                                       ' since Mostrar opens it internally.
                                       Dim F = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Name = "frmAyudaProveedores" AndAlso x.Visible)
                                       If F Is Nothing Then Exit Sub
                                       Reloj.Stop()
                                       Ctl(Of ComboBox)(F, "cboFiltrarX").SelectedItem = "NOMBRE"
                                       Ctl(Of UserControl1)(F, "txtFiltro").Texto = "HULES"
                                       Ctl(Of Button)(F, "btnMostrar").PerformClick()
                                       Dim Grid = Ctl(Of DataGridView)(F, "Grid")
                                       ' Row 0 is HULES DOS, the only supplier matching HULES, so
                                       ' Accept should return H2.
                                       Grid.CurrentCell = Grid.Rows(0).Cells(0)
                                       Ctl(Of Button)(F, "btnAceptar").PerformClick()
                                   End Sub
            Reloj.Start()
            Dim Ayuda As New AyudaProveedores.clsAyudaProveedores
            ' Mostrar blocks until the lookup closes, so Ok and Clave are read only after the tick
            ' has accepted.
            Ayuda.Mostrar()
            Assert.True(Ayuda.Ok)
            Assert.Equal("H2", Ayuda.Clave)
        End Using
    End Sub

    ' Enter in the lookup's grid after a search that found nothing leaves it open, with no key.
    <Fact>
    Public Sub Ayuda_EnterSinResultadosNoTruena()
        Using F As New Global.clsProveedores.frmAyudaProveedores
            F.Show()
            Ctl(Of ComboBox)(F, "cboFiltrarX").SelectedItem = "NOMBRE"
            Ctl(Of UserControl1)(F, "txtFiltro").Texto = "NINGUNO"
            Ctl(Of Button)(F, "btnMostrar").PerformClick()
            Dim Grid = Ctl(Of DataGridView)(F, "Grid")
            Assert.Equal(0, Grid.Rows.Count)
            ' The handler is invoked directly with an Enter key event, because the grid has no
            ' current row to act on.
            F.GetType().GetMethod("Grid_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, {Grid, New KeyEventArgs(Keys.Enter)})
            Assert.False(F.Ok)
            ' The form staying visible with Ok False shows that Enter on an empty result neither
            ' closes it nor returns a key.
            Assert.True(F.Visible)
        End Using
    End Sub
End Class
