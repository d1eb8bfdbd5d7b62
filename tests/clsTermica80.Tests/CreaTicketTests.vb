' Checks that a CreaTicket job that opens the drawer before printing reaches the test queue as two
' raw jobs: the pulse alone, then the ticket text ending in the cut bytes.
Imports Xunit

Public Class CreaTicketTests

    ' DRAWER (012 clsImpimir, text printers): the drawer pulse goes out as a job of its own, then the lines and the cut.
    <Fact>
    Public Sub AbreCajon_PulsoAlCajonYTicketCortado()
        Dim Raw As List(Of String) = NuevosTrabajos(Sub()
                                                        Dim Y As New LibPrintTicketMatriz.Class1.CreaTicket
                                                        Y.impresora = Cola
                                                        Y.AbreCajon()
                                                        Y.TextoIzquierda("VENTA 15")
                                                        Y.TextoIzquierda("TOTAL 350.00")
                                                        Y.CortaTicket()
                                                    End Sub, ".raw")
        ' NuevosTrabajos sorts the new .raw files by last write time, so index 0 is the pulse job
        ' and index 1 the ticket.
        Assert.Equal(2, Raw.Count)
        Assert.Equal(New Byte() {27, 112, 0, 25, 250}, IO.File.ReadAllBytes(Raw(0)))
        Dim Ticket() As Byte = IO.File.ReadAllBytes(Raw(1))
        ' Each TextoIzquierda line ends in a line feed, and the ticket starts at the first one.
        Assert.StartsWith("VENTA 15" & vbLf & "TOTAL 350.00" & vbLf, Text.Encoding.ASCII.GetString(Ticket))
        Assert.Equal(New Byte() {29, 86, 66, 0}, Ticket.Skip(Ticket.Length - 4).ToArray())
    End Sub
End Class
