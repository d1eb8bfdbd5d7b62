Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

' Receiving goods (frmRapida) as POS 2024 opens it (Recepción): a supplier, two codes with quantity and cost, saved
' on credit (Conf.ini AFECTARCXP, no cash payment): the stock goes up and the supplier gets a payable.
Public Class RecepcionTests
    Implements IDisposable

    Private ReadOnly Base As New BaseDePrueba

    Public Sub New()
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", CStr(Base.Escalar("SELECT ACCESOS FROM USUARIOS WHERE LOGIN='ADMIN'")))
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PROMOCIONES", "0")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "IMPRESORAPOS", "TICKETS")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AFECTARCXP", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CAPTURACOSTORAPIDA", "True")
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            Call New SqlCommand("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, P_IVA, P_IEPS, STATUS, EXISTENCIA, TIPO) VALUES ('CAFE01', 'CAFE MOLIDO 500G', 'PZA', 116, 16, 0, 'A', 50, 'P')", Cn).ExecuteNonQuery()
            Call New SqlCommand("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, P_IVA, P_IEPS, STATUS, EXISTENCIA, TIPO) VALUES ('AZUC02', 'AZUCAR ESTANDAR 1KG', 'PZA', 35, 0, 0, 'A', 80, 'P')", Cn).ExecuteNonQuery()
            Call New SqlCommand("INSERT INTO PROVEEDORES (CLAVE, NOMBRE, DIAS_CREDITO) VALUES ('PROV01', 'ABARROTES DEL NORTE', 15)", Cn).ExecuteNonQuery()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AFECTARCXP", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CAPTURACOSTORAPIDA", "False")
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            F.Close()
        Next
    End Sub

    Private Shared Function Control(Of T As Windows.Forms.Control)(ByVal f As Form, ByVal nombre As String) As T
        Return DirectCast(f.Controls.Find(nombre, True)(0), T)
    End Function

    Private Shared Sub Dispara(ByVal f As Form, ByVal Metodo As String, ParamArray Args() As Object)
        f.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Args)
    End Sub

    ' POS 2024's Recepción (frmRapida, or frmRapida20 with Conf.ini HASTAPRECIO above 1) with the supplier taken.
    Private Shared Function AbreRecepcion(Of T As Form)() As Form
        Dim POS As New Global.clsPOS.clsPOS
        BaseDePrueba.CerrandoMensajes(Sub() POS.Mostrar2018())
        Application.DoEvents()
        Dim P As Form = Application.OpenForms.OfType(Of Global.clsPOS.frmPOS2024)().Last()
        Dispara(P, "btnRapida_Click", P, EventArgs.Empty)
        Dim f As Form = Application.OpenForms.OfType(Of T)().Last()
        Control(Of ClassLibrary1.UserControl1)(f, "txtProveedor").Texto = "PROV01"
        Dispara(f, "txtProveedor_txtLostFocus")
        Return f
    End Function

    Private Shared Sub Captura(ByVal f As Form, ByVal Codigo As String, ByVal Cantidad As String, ByVal Costo As String)
        Control(Of BigText.UserControl1)(f, "txtCodigo").Texto = Codigo
        Dispara(f, "txtCodigo_Avanza")
        Control(Of BigText.UserControl1)(f, "txtCantidad").Texto = Cantidad
        Dispara(f, "txtCantidad_Avanza")
        Control(Of BigText.UserControl1)(f, "txtCosto").Texto = Costo
        Dispara(f, "txtCosto_Avanza")
    End Sub

    ' Runs Accion closing the dialogs it opens (notices answered, questions declined).
    Private Shared Sub CerrandoDialogos(ByVal Accion As Action)
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each Otra As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If Otra.Modal Then Otra.Close()
                                       Next
                                   End Sub
            Reloj.Start()
            Accion()
        End Using
    End Sub

    <Fact>
    Public Sub RecepcionACredito_DosPartidas_SubeExistenciaYCreaCxP()
        Dim f As Form = AbreRecepcion(Of Global.clsPOS.frmRapida)()
        Control(Of ClassLibrary1.UserControl1)(f, "txtRefProv").Texto = "FAC-778"
        Captura(f, "CAFE01", "10", "58")
        Captura(f, "AZUC02", "5", "20")
        ' The save's notices are answered: closed, so printing is declined.
        CerrandoDialogos(Sub() Control(Of Button)(f, "btnAceptar").PerformClick())

        Assert.Equal(60.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='CAFE01'")), 2)
        Assert.Equal(85.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='AZUC02'")), 2)
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM COMPRAS_PART")))
        Assert.Equal(680.0, CDbl(Base.Escalar("SELECT TOTAL FROM COMPRAS_CAB WHERE PROVEEDOR='PROV01' AND AFECTA_CXP=1")), 2)
        Assert.Equal(680.0, CDbl(Base.Escalar("SELECT SUM(CARGO) FROM CXP WHERE PROVEEDOR='PROV01' AND REFERENCIA='FAC-778'")), 2)
        Assert.False(Control(Of Button)(f, "btnAceptar").Enabled)
    End Sub

    ' Devolución turns the receipt into a return to the supplier, paid back in cash: the stock goes down, the
    ' return is saved and no purchase is.
    <Fact>
    Public Sub Devolucion_BajaExistenciaYGrabaLaDevolucion()
        Dim f As Form = AbreRecepcion(Of Global.clsPOS.frmRapida)()
        Control(Of Button)(f, "btnInvertir").PerformClick()
        Control(Of CheckBox)(f, "chkAfectar").Checked = True
        Captura(f, "CAFE01", "4", "58")
        CerrandoDialogos(Sub() Control(Of Button)(f, "btnAceptar").PerformClick())

        Assert.Equal(46.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='CAFE01'")), 2)
        Assert.Equal(232.0, CDbl(Base.Escalar("SELECT TOTAL FROM DEVOLUCIONESCMPA_CAB WHERE PROVEEDOR='PROV01'")), 2)
        Assert.Equal(0, CInt(Base.Escalar("SELECT COUNT(*) FROM COMPRAS_CAB")))
    End Sub

    ' The same code captured twice at a cost with more than two decimals: the merged line keeps the cost to 4
    ' decimals, as a new line does, so its total is 2 x 10.1234 (not 2 x 10.12).
    <Fact>
    Public Sub MismoCodigoDosVeces_ElRenglonConservaElCostoA4Decimales()
        Dim f As Form = AbreRecepcion(Of Global.clsPOS.frmRapida)()
        Captura(f, "CAFE01", "1", "10.1234")
        Captura(f, "CAFE01", "1", "10.1234")

        Dim Grid As DataGridView = Control(Of DataGridView)(f, "Grid")
        Assert.Equal(2.0, CDbl(Grid("CANTIDAD", 0).Value), 2)
        Assert.Equal(20.2468, CDbl(Grid("TOTAL", 0).Value), 4)
    End Sub

    ' The same merge in the receipt with price columns (frmRapida20, HASTAPRECIO 2).
    <Fact>
    Public Sub RecepcionConPrecios_MismoCodigoDosVeces_ElRenglonConservaElCostoA4Decimales()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "HASTAPRECIO", "2")
        Try
            Dim f As Form = AbreRecepcion(Of Global.clsPOS.frmRapida20)()
            Captura(f, "CAFE01", "1", "10.1234")
            Captura(f, "CAFE01", "1", "10.1234")

            Dim Grid As DataGridView = Control(Of DataGridView)(f, "Grid")
            Assert.Equal(2.0, CDbl(Grid("CANTIDAD", 0).Value), 2)
            Assert.Equal(20.2468, CDbl(Grid("TOTAL", 0).Value), 4)
        Finally
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "HASTAPRECIO", "1")
        End Try
    End Sub

    ' With the price columns (HASTAPRECIO 2) a line's prices are typed in the grid and F9 stores them in the
    ' product, where the next sale reads them.
    <Fact>
    Public Sub RecepcionConPrecios_F9_GuardaLosPreciosDelProducto()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "HASTAPRECIO", "2")
        Try
            Dim f As Form = AbreRecepcion(Of Global.clsPOS.frmRapida20)()
            Captura(f, "CAFE01", "10", "58")
            Dim Grid As DataGridView = Control(Of DataGridView)(f, "Grid")
            Grid("PRECIO1", 0).Value = 130.0
            Grid("PRECIO2", 0).Value = 125.0
            Grid.CurrentCell = Grid("PRECIO1", 0)
            CerrandoDialogos(Sub() Dispara(f, "Grid_KeyDown", Grid, New KeyEventArgs(Keys.F9)))

            Assert.Equal(130.0, CDbl(Base.Escalar("SELECT PRECIO1 FROM INVENTARIO WHERE CODIGO='CAFE01'")), 2)
            Assert.Equal(125.0, CDbl(Base.Escalar("SELECT PRECIO2 FROM INVENTARIO WHERE CODIGO='CAFE01'")), 2)
        Finally
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "HASTAPRECIO", "1")
        End Try
    End Sub
End Class
