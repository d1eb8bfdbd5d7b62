Imports Xunit

Public Class clsCryptoTests
    ' Folio 1234 + customer 5678 interleave to 18273645; each character then moves (its pattern
    ' position + 8 + its index) places along the patterns. A character outside them ("-") stays.
    <Fact>
    Public Sub VentaACredito_DaLaClaveDeAutorizacionDeFolioYCliente()
        Dim c As New Global.clsCrypto.clsCrypto
        Assert.Equal("1OR8DOQ8", c.VentaACredito("1234", "5678"))
        Assert.Equal("1V-Ñ1P", c.VentaACredito("A-10", "77"))
    End Sub
End Class
