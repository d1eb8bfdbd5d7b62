Imports Xunit

' The collection payments opened from the main menu (Punto de Venta › Rutas y cobranza), on a fresh company database
' holding two remissions on credit of JUAN PEREZ (500 and 300) of seller/route 1. A new company holds the
' receivable concepts EFE, CH and TRANS that these screens post.
Public Class CobranzaTests
    Implements IDisposable

    Private ReadOnly Base As New BaseDePrueba

    Public Sub New()
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "COBRADOR1")
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", "683,698,699")
        For Each Sql As String In {"INSERT INTO ZONA (ZONA) VALUES ('RUTA NORTE')",
                                   "INSERT INTO VENDEDORES (CLAVE, NOMBRE) VALUES ('1', 'PEDRO LOPEZ')",
                                   "INSERT INTO CLIENTES (CLAVE, NOMBRE, SALDO) VALUES ('C001', 'JUAN PEREZ', 800)",
                                   "INSERT INTO CXC (FECHA, VENDEDOR, CONCEPTO, CLIENTE, REFERENCIA, CARGO, MOVIMIENTO, SALDO, TCARGO, SALDADO, CABEZA, STATUS, TD) VALUES ('20260301', '1', 'REM', 'C001', 'R-7', 500, 500, 500, 1, 0, 1, 'A', 'R')",
                                   "INSERT INTO CXC (FECHA, VENDEDOR, CONCEPTO, CLIENTE, REFERENCIA, CARGO, MOVIMIENTO, SALDO, TCARGO, SALDADO, CABEZA, STATUS, TD) VALUES ('20260302', '1', 'REM', 'C001', 'R-8', 300, 300, 300, 1, 0, 1, 'A', 'R')"}
            Base.Escalar(Sql)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            F.Close()
        Next
    End Sub

    Private Shared Function Ctl(Of T As Control)(f As Form, nombre As String) As T
        Return DirectCast(f.Controls.Find(nombre, True)(0), T)
    End Function

    ' Clicks Punto de Venta › Rutas y cobranza › the entry named, and gives the form it opens.
    Private Shared Function DelMenu(entrada As String, forma As String) As Form
        Dim Principal As New RenreRo.net.frmMenuPrincipal
        Dim POS = Principal.Controls.OfType(Of MenuStrip).First().Items.OfType(Of ToolStripMenuItem).First(Function(m) m.Name = "mnuPOS")
        Dim Rutas = POS.DropDownItems.OfType(Of ToolStripMenuItem).First(Function(m) m.Name = "mnuPOSRutas")
        Rutas.DropDownItems.OfType(Of ToolStripMenuItem).First(Function(m) m.Name = entrada).PerformClick()
        Return Application.OpenForms.Cast(Of Form).Last(Function(f) f.Name = forma)
    End Function

    ' Types a payment in the ABONO cell of the charge whose reference is Ref, as the user does (its CellEndEdit runs).
    Private Shared Sub TecleaAbono(Grid As DataGridView, Ref As String, Texto As String)
        Grid.CurrentCell = Grid.Item("ABONO", Fila(Grid, Ref))
        Grid.BeginEdit(True)
        Grid.EditingControl.Text = Texto
        Grid.EndEdit()
    End Sub

    Private Shared Function Fila(Grid As DataGridView, Ref As String) As Integer
        Return Grid.Rows.Cast(Of DataGridViewRow).First(Function(R) CStr(R.Cells("REF").Value) = Ref).Index
    End Function

    ' Presses Aceptar, answering yes to each message and closing the results window.
    Private Shared Sub Acepta(f As Form)
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each M As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If M.Name = "frmMensaje" Then Ctl(Of Button)(M, "btnSi").PerformClick()
                                           If M.Modal AndAlso M.Visible Then M.Close()
                                       Next
                                   End Sub
            Reloj.Start()
            Ctl(Of Button)(f, "btnAceptar").PerformClick()
        End Using
    End Sub

    ' Asignación de cobranza hands a charge to a seller whose key is text; the assignment records that key.
    <Fact>
    Public Sub Asignacion_AsignaLaNotaAlVendedor()
        Base.Escalar("INSERT INTO VENDEDORES (CLAVE, NOMBRE) VALUES ('V02', 'RAUL DIAZ')")
        Dim f = DelMenu("mnuPOSAsignacion", "frmAsignación")
        Dim Cobrador = Ctl(Of ComboBox)(f, "cboCobrador")
        Cobrador.SelectedIndex = Cobrador.Items.IndexOf("RAUL DIAZ")
        Ctl(Of ClassLibrary1.UserControl1)(f, "txtID").Texto = "R-8"
        f.GetType().GetMethod("txtID_Avanza", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, Nothing)
        Acepta(f)
        Assert.Equal("V02", CStr(Base.Escalar("SELECT COBRADOR FROM ASIGNACIONES")))
        Assert.Equal("V02", CStr(Base.Escalar("SELECT VENDEDOR FROM CXC WHERE REFERENCIA='R-8'")))
    End Sub

    ' A note listed and then taken off with the Delete key leaves the assignment's charge.
    <Fact>
    Public Sub Asignacion_LaNotaQuitadaNoSeCarga()
        Dim f = DelMenu("mnuPOSAsignacion", "frmAsignación")
        Ctl(Of ComboBox)(f, "cboCobrador").SelectedIndex = 1
        For Each Ref As String In {"R-7", "R-8"}
            Ctl(Of ClassLibrary1.UserControl1)(f, "txtID").Texto = Ref
            f.GetType().GetMethod("txtID_Avanza", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, Nothing)
        Next
        Dim Grid = Ctl(Of DataGridView)(f, "Grid")
        Grid.CurrentCell = Grid.Item("REFERENCIA", 0)
        f.GetType().GetMethod("Grid_KeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {Grid, New KeyEventArgs(Keys.Delete)})
        Acepta(f)
        Assert.Equal(300.0, CDbl(Base.Escalar("SELECT CARGO FROM ASIGNACIONES")), 2)
    End Sub

    ' Cobranza por vendedor posts the payments typed on the seller's charges as cash (EFE); the second, with
    ' cents, is typed after the first has set its cell to 0.
    <Fact>
    Public Sub CobranzaPorVendedor_AbonaEnEfectivo()
        Dim f = DelMenu("mnuPOSReporteVendedor", "frmReporteVendedor")
        Ctl(Of ComboBox)(f, "cboCobrador").SelectedIndex = 1
        Ctl(Of Button)(f, "btnMostrar").PerformClick()
        Ctl(Of Button)(f, "btnAbonar").PerformClick()
        Dim Grid = Ctl(Of DataGridView)(f, "Grid")
        TecleaAbono(Grid, "R-7", "200")
        TecleaAbono(Grid, "R-8", "99.50")
        Acepta(f)
        Assert.Equal(299.5, CDbl(Base.Escalar("SELECT SUM(ABONO) FROM CXC WHERE CONCEPTO='EFE'")), 2)
        Assert.Equal(300.0, CDbl(Base.Escalar("SELECT SALDO FROM CXC WHERE CABEZA=1 AND REFERENCIA='R-7'")), 2)
        Assert.Equal(500.5, CDbl(Base.Escalar("SELECT SALDO FROM CLIENTES WHERE CLAVE='C001'")), 2)
    End Sub

    ' The posting's detail (ABONOS_DET) keeps the charge and balance of every charge listed, also of the
    ' customer's second charge, whose name cell is blank (800 = 500 + 300).
    <Fact>
    Public Sub CobranzaPorVendedor_ElDetalleGuardaElCargoDeCadaNota()
        Dim f = DelMenu("mnuPOSReporteVendedor", "frmReporteVendedor")
        Ctl(Of ComboBox)(f, "cboCobrador").SelectedIndex = 1
        Ctl(Of Button)(f, "btnMostrar").PerformClick()
        Ctl(Of Button)(f, "btnAbonar").PerformClick()
        TecleaAbono(Ctl(Of DataGridView)(f, "Grid"), "R-7", "200")
        Acepta(f)
        Assert.Equal(800.0, CDbl(Base.Escalar("SELECT SUM(CARGO) FROM ABONOS_DET")), 2)
        Assert.Equal(800.0, CDbl(Base.Escalar("SELECT SUM(SALDO) FROM ABONOS_DET")), 2)
    End Sub

    ' Soldelin's Consultas/Abonar posts each payment under the form chosen in its row, here a transfer (TRANS)
    ' and cash (EFE), books each as income, and both under the signed-in user.
    <Fact>
    Public Sub Soldelin_ConsultarAbonarPorFormaDePago()
        Ctl(Of Button)(DelMenu("mnuPOSSoldelin", "frmMenuSoldelin"), "Button1").PerformClick()
        Dim f = Application.OpenForms.Cast(Of Form).Last(Function(x) x.Name = "frmConsultarAbonar")
        Ctl(Of ComboBox)(f, "cboRuta").SelectedIndex = 1
        Ctl(Of Button)(f, "btnMostrar").PerformClick()
        Ctl(Of Button)(f, "btnAbonar").PerformClick()
        Dim Grid = Ctl(Of DataGridView)(f, "Grid")
        TecleaAbono(Grid, "R-7", "150")
        TecleaAbono(Grid, "R-8", "50.25")
        Grid.Item("FORMA", Fila(Grid, "R-7")).Value = "TRANS"
        Acepta(f)
        Assert.Equal(150.0, CDbl(Base.Escalar("SELECT ABONO FROM CXC WHERE CONCEPTO='TRANS' AND REFERENCIA='R-7'")), 2)
        Assert.Equal(249.75, CDbl(Base.Escalar("SELECT SALDO FROM CXC WHERE CABEZA=1 AND REFERENCIA='R-8'")), 2)
        Assert.Equal(50.25, CDbl(Base.Escalar("SELECT SUM(IMPORTE) FROM INGRESOS_EGRESOS WHERE CONCEPTO='EFE'")), 2)
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM CXC WHERE TABONO=1 AND USUARIO='COBRADOR1'")))
    End Sub

    ' The same detail of Soldelin's Consultas/Abonar keeps the charge and balance of every charge listed.
    <Fact>
    Public Sub Soldelin_ConsultarAbonar_ElDetalleGuardaElCargoDeCadaNota()
        Ctl(Of Button)(DelMenu("mnuPOSSoldelin", "frmMenuSoldelin"), "Button1").PerformClick()
        Dim f = Application.OpenForms.Cast(Of Form).Last(Function(x) x.Name = "frmConsultarAbonar")
        Ctl(Of ComboBox)(f, "cboRuta").SelectedIndex = 1
        Ctl(Of Button)(f, "btnMostrar").PerformClick()
        Ctl(Of Button)(f, "btnAbonar").PerformClick()
        TecleaAbono(Ctl(Of DataGridView)(f, "Grid"), "R-7", "150")
        Acepta(f)
        Assert.Equal(800.0, CDbl(Base.Escalar("SELECT SUM(CARGO) FROM ABONOS_DET")), 2)
        Assert.Equal(800.0, CDbl(Base.Escalar("SELECT SUM(SALDO) FROM ABONOS_DET")), 2)
    End Sub
End Class
