Imports Xunit

Public Class clsFiltroVistasTests
    ' A numeric field of a smart filter (013 frmSmartView): the range criterion shows the second
    ' box and hands back its text and both values; the blank criterion hides the boxes.
    <Fact>
    Public Sub FiltroNumerico_RangoDevuelveCriterioYDosValores()
        Dim u As New Global.clsFiltroVistas.UserControl1
        u.Campo = "EXISTENCIA"
        u.TipoCampo = Global.clsFiltroVistas.UserControl1.TCampo.tcNumerico
        Dim cbo = DirectCast(u.Controls.Find("cboFiltro", True)(0), ComboBox)
        Dim ini = DirectCast(u.Controls.Find("txtInicial", True)(0), ClassLibrary1.UserControl1)
        Dim fin = DirectCast(u.Controls.Find("txtFinal", True)(0), ClassLibrary1.UserControl1)
        ini.Texto = "10" : fin.Texto = "20"
        cbo.SelectedIndex = 6
        Assert.True(fin.Visible)
        Assert.Equal("En el rango de", u.Criterio)
        Assert.Equal("10", u.Valor)
        Assert.Equal("20", u.Valor2)
        cbo.SelectedIndex = 0
        Assert.False(ini.Visible)
        Assert.Equal("", u.Criterio)
    End Sub
End Class
