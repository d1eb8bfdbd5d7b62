' Checks the three calculations of clsCalculos against hand-worked figures, with no database.
' Calculos applies cascaded discounts and then IEPS and VAT, CalculosPOS starts from a price that
' already includes VAT, and CalculosCompra starts from Costo.
Imports Xunit

Public Class CalculosTests

    <Fact>
    Public Sub Calculos_DescuentosEnCascadaIEPSyIVASobreIEPS()
        Dim C As New clsCalculos.clsCalculos With {.Precio = 100, .Cantidad = 2, .PDesc = 10, .PDesc2 = 5, .IEPS = 8, .IVA = 16}
        Dim R As clsCalculos.clsCalculos.Resultado = C.Calculos()
        Assert.Equal(200, R.Subtotal, 6)
        Assert.Equal(171, R.SubtotalDesc, 6)      ' 200 × 0.90 × 0.95
        ' 29 is 200 minus 171, and PrecioConDesc is 171 split over the 2 units, 85.5.
        Assert.Equal(29, R.Descuentos, 6)
        Assert.Equal(13.68, R.IEPS, 6)            ' 8 % of 171
        Assert.Equal(29.5488, R.IVA, 6)           ' 16 % of 171 + 13.68
        Assert.Equal(214.2288, R.Total, 6)
        Assert.Equal(85.5, R.PrecioConDesc, 6)
    End Sub

    <Fact>
    Public Sub CalculosPOS_ElPrecioYaTraeImpuestos()
        ' 116 without its 16% VAT is 100, so 3 units give 300; 10% off leaves 270, and its 16% is
        ' 43.2.
        Dim C As New clsCalculos.clsCalculos With {.Precio = 116, .Cantidad = 3, .PDesc = 10, .IVA = 16}
        Dim R As clsCalculos.clsCalculos.Resultado = C.CalculosPOS()
        Assert.Equal(300, R.Subtotal, 6)
        Assert.Equal(270, R.SubtotalDesc, 6)
        Assert.Equal(43.2, R.IVA, 6)
        Assert.Equal(313.2, R.Total, 6)           ' 3 × 116 × 0.90
        Assert.Equal(104.4, R.PrecioConDesc, 6)
    End Sub

    <Fact>
    Public Sub CalculosCompra_ParteDelCosto()
        ' Precio is set only to show it is ignored: 4 × 50 = 200, plus 16% gives 232.
        Dim C As New clsCalculos.clsCalculos With {.Costo = 50, .Precio = 999, .Cantidad = 4, .IVA = 16}
        Assert.Equal(232, C.CalculosCompra().Total, 6)
    End Sub
End Class
