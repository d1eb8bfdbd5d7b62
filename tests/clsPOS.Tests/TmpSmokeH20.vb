Imports Xunit
Public Class TmpSmokeH20
    Private ReadOnly Base As New BaseDePrueba
    <Fact>
    Public Sub Abre()
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, PRECIO1, STATUS) VALUES ('X1','CAFE',10,'A')")
        For Each f As Form In New Form() {New Global.clsPOS.frmCorteFinal, New Global.clsPOS.frmHistoriaCorteZ, New Global.clsPOS.frmListadoCancelados, New Global.clsPOS.frmRepIngresosEgresos, New Global.clsPOS.frmAutoretiro, New Global.clsPOS.frmFondoCaja, New Global.clsPOS.frmNominales, New Global.clsPOS.frmFiltroVarios, New Global.clsPOS.frmCargar}
            f.Show() : Application.DoEvents()
            Dim b = DirectCast(f.Controls.Find("btnAceptar", True)(0), Button)
            If TypeOf f Is Global.clsPOS.frmAutoretiro OrElse TypeOf f Is Global.clsPOS.frmFondoCaja Then DirectCast(f.Controls.Find("txtMonto", True)(0), TextBox).Text = "50"
            If TypeOf f Is Global.clsPOS.frmFiltroVarios Then
                Dim g = DirectCast(f.Controls.Find("Grid", True)(0), DataGridView)
                Assert.Equal(1, g.Rows.Count) : g("CANTIDAD", 0).Value = 2
            End If
            b.PerformClick() : Application.DoEvents()
            f.Close()
        Next
        Console.WriteLine("IE: " & CStr(Base.Escalar("SELECT COUNT(*) FROM INGRESOS_EGRESOS")) & " CORTEZ: " & CStr(Base.Escalar("SELECT COUNT(*) FROM CORTEZ")))
    End Sub
End Class
