Imports Xunit

Public Class clsTermicaTests

    ' 019.2: a payment receipt for a customer with two open tickets prints the payment and the new balance.
    <Fact>
    Public Sub ImprimeAbono_ReciboConSaldoActual()
        Dim dt As New DataTable
        dt.Columns.Add("FECHA", GetType(Date)) : dt.Columns.Add("FOLIO", GetType(String))
        dt.Columns.Add("TOTAL", GetType(Double)) : dt.Columns.Add("SALDO", GetType(Double))
        dt.Rows.Add(#3/1/2024#, "T-101", 500.0, 200.0)
        dt.Rows.Add(#3/4/2024#, "T-107", 300.0, 300.0)
        Dim Texto As String = TextoImpreso(Sub() Call New Global.clsTermica80.clsTermica().ImprimeAbono(dt, "FERRETERIA LUNA", "[C01] JUAN PEREZ", 700, 200, "PAGO EN EFECTIVO"))
        Assert.Contains("RECIBO DE ABONO", Texto)
        Assert.Contains("[C01] JUAN PEREZ", Texto)
        Assert.Contains("Abono: 200.00", Texto)
        Assert.Contains("T-107", Texto)
        Assert.Contains("Saldo actual: 500.00", Texto)
    End Sub
End Class
