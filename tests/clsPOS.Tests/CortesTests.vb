Imports System.Data.SqlClient
Imports Xunit

' The default cash cut (clsPOS.CorteZ with neither QUANOLIA nor ALTALIX) and a cash withdrawal, on a new company
' database, till 1, user ADMIN.
Public Class CortesTests
    Implements IDisposable

    Private ReadOnly Base As New BaseDePrueba
    Private ReadOnly Hoy As String = Format(Date.Today, "yyyyMMdd")

    Public Sub New()
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CAJA", "1")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "QUANOLIA", "0")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "ALTALIX", "0")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            F.Close()
        Next
    End Sub

    Private Shared Function Control(Of T As Windows.Forms.Control)(ByVal f As Form, ByVal nombre As String) As T
        Return DirectCast(f.Controls.Find(nombre, True)(0), T)
    End Function

    <Fact>
    Public Sub CorteZ_GrabaCorteConVentasYRetirosYMarcaLasNotas()
        Base.Escalar("INSERT INTO CABEZAS (FOLIO, FECHA, CAJA, STATUS, TOTAL, IDCORTEZ) VALUES (7, '" & Hoy & "', 1, 'A', 300, 0)")
        Base.Escalar("INSERT INTO CABEZAS (FOLIO, FECHA, CAJA, STATUS, TOTAL, IDCORTEZ) VALUES (8, '" & Hoy & "', 1, 'A', 200, 0)")
        Base.Escalar("INSERT INTO CABEZAS (FOLIO, FECHA, CAJA, STATUS, TOTAL, IDCORTEZ) VALUES (9, '" & Hoy & "', 1, 'C', 999, 0)")
        Base.Escalar("INSERT INTO INGRESOS_EGRESOS (TIPO, CONCEPTO, IMPORTE, FECHA, CAJA, STATUS, IDCORTEZ) VALUES ('E', 'RETIRO', 120, '" & Hoy & "', 1, 'A', 0)")

        Call New Global.clsPOS.clsPOS().CorteZ(True)
        Application.DoEvents()
        Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frmCorteZ)().Last()
        Assert.Equal(Format(380.0, "#,##0.00"), Control(Of Label)(f, "lblTotal").Text)
        Control(Of Button)(f, "btnAceptar").PerformClick()

        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM CORTEZ WHERE TIPO='Z' AND CAJA=1 AND FOLIOINI=7 AND FOLIOFIN=8 AND MONTO=380")))
        Dim IDCorte As Integer = CInt(Base.Escalar("SELECT ID FROM CORTEZ"))
        Assert.Equal(0, CInt(Base.Escalar("SELECT COUNT(*) FROM CABEZAS WHERE STATUS='A' AND IDCORTEZ<>" & IDCorte)))
        Assert.Equal(IDCorte, CInt(Base.Escalar("SELECT IDCORTEZ FROM INGRESOS_EGRESOS")))
        Assert.False(New Global.clsCorte().ValidaStatusCorte(Date.Today))
    End Sub

    <Fact>
    Public Sub RetiroDeEfectivo_GrabaEgresoDeLaCaja()
        Dim f As New Global.clsPOS.frmIngresosEgresos
        f.Show()
        Control(Of ComboBox)(f, "cboTipo").SelectedIndex = 1
        Control(Of TextBox)(f, "txtConcepto").Text = "pago proveedor"
        Control(Of TextBox)(f, "txtMonto").Text = "150.5"
        Control(Of Button)(f, "btnAceptar").PerformClick()

        Assert.True(f.Ok)
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM INGRESOS_EGRESOS WHERE TIPO='E' AND CONCEPTO='PAGO PROVEEDOR' AND IMPORTE=150.5 AND USUARIO='ADMIN' AND CAJA=1 AND IDCORTEZ=0")))
    End Sub

End Class
