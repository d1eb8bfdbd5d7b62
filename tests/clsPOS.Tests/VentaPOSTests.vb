Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

' The keyboard POS (frmPOS) as the main menu opens it (clsPOS.Mostrar), on a new company database: ADMIN with the
' shipped permissions, the counter customer and two products; the ticket goes to Conf.ini IMPRESORAPOS.
Public Class VentaPOSTests
    Implements IDisposable

    Private ReadOnly Base As New BaseDePrueba

    Public Sub New()
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", CStr(Base.Escalar("SELECT ACCESOS FROM USUARIOS WHERE LOGIN='ADMIN'")))
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PROMOCIONES", "0")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "IMPRESORAPOS", "TICKETS")
        Ejecuta("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, P_IVA, P_IEPS, STATUS, EXISTENCIA, TIPO) VALUES ('CAFE01', 'CAFE MOLIDO 500G', 'PZA', 116, 16, 0, 'A', 50, 'P')")
        Ejecuta("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, P_IVA, P_IEPS, STATUS, EXISTENCIA, TIPO) VALUES ('AZUC02', 'AZUCAR ESTANDAR 1KG', 'PZA', 35, 0, 0, 'A', 80, 'P')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            F.Close()
        Next
    End Sub

    Private Sub Ejecuta(ByVal Sql As String)
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            Call New SqlCommand(Sql, Cn).ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Function Control(Of T As Windows.Forms.Control)(ByVal f As Form, ByVal nombre As String) As T
        Return DirectCast(f.Controls.Find(nombre, True)(0), T)
    End Function

    Private Shared Sub Dispara(ByVal f As Form, ByVal Metodo As String, ParamArray Args() As Object)
        f.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Args)
    End Sub

    ' Opens the POS from clsPOS.Mostrar and types the lines: quantity, then the code, whose end of edit looks it up.
    Private Shared Function VentaAbierta(ParamArray Lineas() As Object) As Global.clsPOS.frmPOS
        Dim POS As New Global.clsPOS.clsPOS
        BaseDePrueba.CerrandoMensajes(Sub() POS.Mostrar())
        Application.DoEvents()
        Dim f As Global.clsPOS.frmPOS = Application.OpenForms.OfType(Of Global.clsPOS.frmPOS)().Last()
        Dim Grid As DataGridView = Control(Of DataGridView)(f, "Grid")
        For i As Integer = 0 To Lineas.Length - 1 Step 2
            Dim R As Integer = i \ 2
            If Grid.Rows(R).IsNewRow Then Grid.Rows.Add()
            Grid("CANTIDAD", R).Value = Lineas(i)
            Grid("CODIGO", R).Value = Lineas(i + 1)
            Dispara(f, "Grid_CellEndEdit", Grid, New DataGridViewCellEventArgs(Grid.Columns("CODIGO").Index, R))
        Next
        Dispara(f, "TerminaNota")
        Return f
    End Function

    <Fact>
    Public Sub VentaDeContado_VariasPartidas_GrabaNotaPartidasEIngreso()
        Dim f = VentaAbierta(2, "CAFE01", 3, "AZUC02")
        Assert.Equal(337.0, Control(Of ClassLibrary1.UserControl1)(f, "txtTotal").Valor, 2)
        Control(Of ClassLibrary1.UserControl1)(f, "txtPago").Valor = 500
        BaseDePrueba.CerrandoMensajes(Sub() Dispara(f, "txtPago_Avanza"))

        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM CABEZAS WHERE STATUS='A' AND FORMA_PAGO='CONT' AND PAGO=500 AND CAMBIO=163")))
        Assert.Equal(337.0, CDbl(Base.Escalar("SELECT TOTAL FROM CABEZAS")), 2)
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM PARTIDAS")))
        Assert.Equal(337.0, CDbl(Base.Escalar("SELECT SUM(IMPORTE) FROM INGRESOS_EGRESOS WHERE CONCEPTO='EFECT'")), 2)
        Assert.Equal(0.0, Control(Of ClassLibrary1.UserControl1)(f, "txtTotal").Valor)
    End Sub

    <Fact>
    Public Sub PagoMenorAlTotal_AvisaYNoGraba()
        Dim f = VentaAbierta(1, "CAFE01")
        Control(Of ClassLibrary1.UserControl1)(f, "txtPago").Valor = 100
        ' The message is closed together with the POS itself.
        Assert.True(BaseDePrueba.CerrandoMensajes(Sub() Dispara(f, "txtPago_Avanza")) >= 1)
        Assert.Equal(0, CInt(Base.Escalar("SELECT COUNT(*) FROM CABEZAS")))
    End Sub
End Class
