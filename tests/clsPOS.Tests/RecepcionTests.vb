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

    <Fact>
    Public Sub RecepcionACredito_DosPartidas_SubeExistenciaYCreaCxP()
        Dim POS As New Global.clsPOS.clsPOS
        BaseDePrueba.CerrandoMensajes(Sub() POS.Mostrar2018())
        Application.DoEvents()
        Dim P As Form = Application.OpenForms.OfType(Of Global.clsPOS.frmPOS2024)().Last()
        Dispara(P, "btnRapida_Click", P, EventArgs.Empty)
        Dim f As Form = Application.OpenForms.OfType(Of Global.clsPOS.frmRapida)().Last()
        Control(Of ClassLibrary1.UserControl1)(f, "txtProveedor").Texto = "PROV01"
        Dispara(f, "txtProveedor_txtLostFocus")
        Control(Of ClassLibrary1.UserControl1)(f, "txtRefProv").Texto = "FAC-778"
        For Each Linea As String() In {New String() {"CAFE01", "10", "58"}, New String() {"AZUC02", "5", "20"}}
            Control(Of BigText.UserControl1)(f, "txtCodigo").Texto = Linea(0)
            Dispara(f, "txtCodigo_Avanza")
            Control(Of BigText.UserControl1)(f, "txtCantidad").Texto = Linea(1)
            Dispara(f, "txtCantidad_Avanza")
            Control(Of BigText.UserControl1)(f, "txtCosto").Texto = Linea(2)
            Dispara(f, "txtCosto_Avanza")
        Next
        ' The save's notices are answered: closed, so printing is declined.
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each Otra As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If Otra.Modal Then Otra.Close()
                                       Next
                                   End Sub
            Reloj.Start()
            Control(Of Button)(f, "btnAceptar").PerformClick()
        End Using

        Assert.Equal(60.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='CAFE01'")), 2)
        Assert.Equal(85.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='AZUC02'")), 2)
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM COMPRAS_PART")))
        Assert.Equal(680.0, CDbl(Base.Escalar("SELECT TOTAL FROM COMPRAS_CAB WHERE PROVEEDOR='PROV01' AND AFECTA_CXP=1")), 2)
        Assert.Equal(680.0, CDbl(Base.Escalar("SELECT SUM(CARGO) FROM CXP WHERE PROVEEDOR='PROV01' AND REFERENCIA='FAC-778'")), 2)
        Assert.False(Control(Of Button)(f, "btnAceptar").Enabled)
    End Sub
End Class
