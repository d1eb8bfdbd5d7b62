Imports Xunit

Public Class clsCrearTablasTests
    ' Conf.ini [DATOS] CFDI33, read beside the library when the object is built, adds the SAT code
    ' columns to the product layout.
    <Fact>
    Public Sub TablaInventario_LlevaLasClavesSATSoloConCFDI33()
        Dim ini = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Global.clsCrearTablas.clsCrearTablas).Assembly.Location), "Conf.ini")
        Try
            IO.File.WriteAllLines(ini, {"[DATOS]", "CFDI33=True"})
            Dim t = New Global.clsCrearTablas.clsCrearTablas().TablaInventario()
            Assert.Contains("CLAVEPRODSERV", t.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
            t.Rows.Add(t.NewRow())
            Assert.Equal(0.0, t.Rows(0)("NUMLIBRE1"))
            IO.File.WriteAllLines(ini, {"[DATOS]", "CFDI33=False"})
            Assert.False(New Global.clsCrearTablas.clsCrearTablas().TablaInventario().Columns.Contains("CLAVEPRODSERV"))
        Finally
            IO.File.Delete(ini)
        End Try
    End Sub

    ' With several discounts and retention on, a new purchase or invoice header carries no third
    ' discount and no withheld VAT until the screen sets them.
    <Fact>
    Public Sub Cabezas_NuevaFilaSinTercerDescuentoNiRetencion()
        Dim ini = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Global.clsCrearTablas.clsCrearTablas).Assembly.Location), "Conf.ini")
        Try
            IO.File.WriteAllLines(ini, {"[DATOS]", "CFDI33=False", "LIBRES=False", "RETENCION=True"})
            Dim Tablas As New Global.clsCrearTablas.clsCrearTablas
            Dim Compra = Tablas.ComprasCabeza(True).NewRow()
            Dim Factura = Tablas.FacturasCabeza(True).NewRow()
            Assert.Equal({0.0, 0.0, 0.0}, {CDbl(Compra("DESCUENTO3")), CDbl(Factura("DESCUENTO3")), CDbl(Factura("RETENCIONIVA"))})
        Finally
            IO.File.Delete(ini)
        End Try
    End Sub
End Class
