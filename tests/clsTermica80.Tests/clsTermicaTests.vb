Imports Xunit

''' <summary>
''' The ticket jobs of 019 through clsTermica as 007, 008, 010 and 012 call it, on rows inserted in a fresh company
''' database, printed on the stand-in queue (stubs/impresora); each PDF's text is read back in drawing order.
''' </summary>
Public Class clsTermicaTests
    Inherits BaseDePrueba

    Private Sub Inserta(ParamArray Sentencias() As String)
        For Each s As String In Sentencias
            Escalar(s)
        Next
    End Sub

    Public Sub New()
        Inserta("INSERT INTO USUARIOS (LOGIN, NOMBRE) VALUES ('CAJERO1', 'MARIA LOPEZ')",
                "INSERT INTO INVENTARIO (CODIGO, DESCRIPCION) VALUES ('M1', 'MARTILLO DE UNA')",
                "INSERT INTO INVENTARIO (CODIGO, DESCRIPCION) VALUES ('C1', 'CLAVOS 1 KG')")
    End Sub

    ' Two items and a 400 payment on a 350 sale by cashier CAJERO1.
    Private Function Venta(ByVal Folio As Integer) As Long
        Inserta("INSERT INTO CABEZAS (FOLIO, FECHA, HORA, USUARIO, CLIENTE, TOTAL, PAGO, CAMBIO) VALUES (" & Folio & ", '2024-03-05', '10:30', 'CAJERO1', 'MOSTR', 350, 400, 50)")
        Dim ID As Long = CLng(Escalar("SELECT MAX(ID) FROM CABEZAS"))
        Inserta("INSERT INTO PARTIDAS (IDVENTA, CODIGO, CANTIDAD, PRECIO_LISTA, TOTAL, OBSERVACIONES, AUX) VALUES (" & ID & ", 'M1', 1, 250, 250, 'SIN MANGO', '')",
                "INSERT INTO PARTIDAS (IDVENTA, CODIGO, CANTIDAD, PRECIO_LISTA, TOTAL, OBSERVACIONES, AUX) VALUES (" & ID & ", 'C1', 2, 50, 100, 'BIEN CERRADAS', '')")
        Return ID
    End Function

    ' The 80 mm sale ticket lists the time, both items, the cashier, the total in words, payment and change.
    <Fact>
    Public Sub Imprime_TicketDeVenta()
        Dim ID As Long = Venta(15)
        Dim Texto As String = TextoImpreso(Sub() Call New Global.clsTermica80.clsTermica().Imprime(ID))
        Assert.Contains("FOLIO: 15 USR: MARIA LOPEZ", Texto)
        Assert.Contains("10:30", Texto)
        Assert.Contains("MARTILLO DE UNA", Texto)
        Assert.Contains("CLAVOS 1 KG", Texto)
        Assert.Contains("350.00", Texto)
        Assert.Contains("Trescientos cincuenta pesos 00/100 M.N", Texto)
        Assert.Contains("CAMBIO", Texto)
    End Sub

    ' Layout 23: a second slogan opening with a word longer than a line prints.
    <Fact>
    Public Sub Imprime_EsloganConPalabraMasLargaQueElRenglon()
        Dim ID As Long = Venta(17)
        EscribeIni("DatosTicket.ini", "DATOS", "TIPO", "23")
        EscribeIni("DatosTicket.ini", "DATOS", "SSLOGAN", New String("X"c, 40) & " GRACIAS")
        Try
            Dim Texto As String = TextoImpreso(Sub() Call New Global.clsTermica80.clsTermica().Imprime(ID))
            Assert.Contains("GRACIAS", Texto)
        Finally
            EscribeIni("DatosTicket.ini", "DATOS", "TIPO", "1")
            EscribeIni("DatosTicket.ini", "DATOS", "SSLOGAN", "")
        End Try
    End Sub

    ' Layout 8 with COMODINPOS: a sale with a linked return lists the returned item too.
    <Fact>
    Public Sub Imprime_VentaConDevolucionEnModoComodin()
        Dim ID As Long = Venta(18)
        Dim Dev As Long = Venta(19)
        Inserta("UPDATE CABEZAS SET REFERENCIA='DEV-18' WHERE ID=" & Dev,
                "UPDATE PARTIDAS SET CANTIDAD=-1, TOTAL=-250, DESCRIPCION='MARTILLO DEVUELTO' WHERE IDVENTA=" & Dev & " AND CODIGO='M1'",
                "UPDATE PARTIDAS SET DESCRIPCION='' WHERE DESCRIPCION IS NULL",
                "INSERT INTO INGRESOS_EGRESOS (IDVENTA, REFERENCIA, OBSERVACIONES, TIPO) VALUES (" & ID & ", 'DEV-18', 'DEVOLUCION', 'E')")
        EscribeIni("DatosTicket.ini", "DATOS", "TIPO", "8")
        EscribeIni("Conf.ini", "DATOS", "COMODINPOS", "True")
        Try
            Dim Texto As String = TextoImpreso(Sub() Call New Global.clsTermica80.clsTermica().Imprime(ID))
            Assert.Contains("MARTILLO DEVUELTO", Texto)
        Finally
            EscribeIni("DatosTicket.ini", "DATOS", "TIPO", "1")
            EscribeIni("Conf.ini", "DATOS", "COMODINPOS", "False")
        End Try
    End Sub

    ' Without IMPRESORAPOS in Conf.ini the sale ticket stops at a message and prints nothing.
    <Fact>
    Public Sub Imprime_SinImpresoraSoloAvisa()
        Dim ID As Long = Venta(16)
        Dim Nombre As String = Cola
        EscribeIni("Conf.ini", "DATOS", "IMPRESORAPOS", "")
        Try
            Assert.Equal(1, CerrandoMensajes(Sub() Call New Global.clsTermica80.clsTermica().Imprime(ID)))
        Finally
            EscribeIni("Conf.ini", "DATOS", "IMPRESORAPOS", Nombre)
        End Try
    End Sub

    ' The test page reprints the latest ticket (highest ID), here the second of two sales.
    <Fact>
    Public Sub PruebaImpresion_ReimprimeElUltimoTicket()
        Venta(21)
        Venta(22)
        Dim Texto As String = TextoImpreso(Sub() Call New Global.clsTermica80.clsTermica().PruebaImpresion())
        Assert.Contains("FOLIO: 22 ", Texto)
        Assert.DoesNotContain("FOLIO: 21 ", Texto)
    End Sub

    ' A payment receipt for a customer with two open tickets prints the payment and the new balance.
    <Fact>
    Public Sub ImprimeAbono_ReciboConSaldoActual()
        Dim dt As New DataTable
        dt.Columns.Add("FECHA", GetType(Date)) : dt.Columns.Add("FOLIO", GetType(String))
        dt.Columns.Add("TOTAL", GetType(Double)) : dt.Columns.Add("SALDO", GetType(Double))
        dt.Rows.Add(#3/1/2024#, "T-101", 500.0, 200.0)
        dt.Rows.Add(#3/4/2024#, "T-107", 300.0, 300.0)
        Dim Texto As String = TextoImpreso(Sub() Call New Global.clsTermica80.clsTermica().ImprimeAbono(dt, "FERRETERIA LUNA", "[C01] JUAN PEREZ", 700, 200, "PAGO EN EFECTIVO"))
        Assert.Contains("[C01] JUAN PEREZ", Texto)
        Assert.Contains("Saldo anterior: 700.00", Texto)
        Assert.Contains("Abono: 200.00", Texto)
        Assert.Contains("T-107", Texto)
        Assert.Contains("actual: 500.00", Texto)
    End Sub

    ' A kitchen order lists the table and the items not yet sent, then marks them sent (a second order is empty).
    <Fact>
    Public Sub ImprimeComanda80_ComandaDeLaMesa()
        Dim ID As Long = Venta(30)
        Dim Texto As String = TextoImpreso(Sub() Call New Global.clsTermica80.clsTermica().ImprimeComanda80(ID, "7", "PARA LLEVAR"))
        Assert.Contains("MESA 7", Texto)
        Assert.Contains("PARA LLEVAR", Texto)
        Assert.Contains("MARTILLO DE UNA", Texto)
        Assert.Contains("BIEN CERRADAS", Texto)
        Assert.Equal(2, CInt(Escalar("SELECT COUNT(*) FROM PARTIDAS WHERE IDVENTA=" & ID & " AND AUX='X'")))
    End Sub

    ' Without IMPRESORAPOS no kitchen order is printed, so its items stay pending for the next one.
    <Fact>
    Public Sub ImprimeComanda80_SinImpresoraNoMarcaLasPartidas()
        Dim ID As Long = Venta(31)
        Dim Nombre As String = Cola
        EscribeIni("Conf.ini", "DATOS", "IMPRESORAPOS", "")
        Try
            Call New Global.clsTermica80.clsTermica().ImprimeComanda80(ID, "7", "")
        Finally
            EscribeIni("Conf.ini", "DATOS", "IMPRESORAPOS", Nombre)
        End Try
        Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM PARTIDAS WHERE IDVENTA=" & ID & " AND AUX='X'")))
    End Sub

    ' An order item without notes (NULL) still prints on the order ticket.
    <Fact>
    Public Sub ImprimePedido_PartidaSinObservaciones()
        Dim ID As Long = Venta(40)
        Inserta("UPDATE PARTIDAS SET OBSERVACIONES=NULL WHERE IDVENTA=" & ID)
        Dim Texto As String = TextoImpreso(Sub() Call New Global.clsTermica80.clsTermica().ImprimePedido(ID, ""))
        Assert.Contains("MARTILLO DE UNA", Texto)
    End Sub

    ' A slogan (DatosTicket.ini SSLOGAN) holding a word longer than the 35-character line still prints in full.
    <Fact>
    Public Sub Imprime_SloganConPalabraLarga()
        Dim ID As Long = Venta(17)
        EscribeIni("DatosTicket.ini", "DATOS", "SSLOGAN", "VISITE WWW.FERRETERIALUNAYSOLDELNORTE.COM.MX VUELVA PRONTO")
        Try
            Assert.Contains("VUELVA PRONTO", TextoImpreso(Sub() Call New Global.clsTermica80.clsTermica().Imprime(ID)))
        Finally
            EscribeIni("DatosTicket.ini", "DATOS", "SSLOGAN", "")
        End Try
    End Sub

    ' A purchase prints its supplier, items and totals on the ticket printer.
    <Fact>
    Public Sub ImprimeCompra_CompraEnTicket()
        Inserta("INSERT INTO PROVEEDORES (CLAVE, NOMBRE) VALUES ('P9', 'ACEROS DEL NORTE')",
                "INSERT INTO INVENTARIO (CODIGO, DESCRIPCION) VALUES ('V1', 'VARILLA 3/8')",
                "INSERT INTO COMPRAS_CAB (PROVEEDOR, SERIE, FOLIO, FECHA, SUBTOTAL_DESP_DESC, IVA, IEPS, TOTAL, OBSERVACIONES) VALUES ('P9', 'A', 41, '2024-03-05', 1000, 160, 0, 1160, '')")
        Dim ID As Long = CLng(Escalar("SELECT MAX(ID) FROM COMPRAS_CAB"))
        Inserta("INSERT INTO COMPRAS_PART (IDDOCTO, CODIGO, CANTIDAD, COSTO, SUBTOTAL_DESP_DESC, TOTAL) VALUES (" & ID & ", 'V1', 10, 100, 1000, 1160)")
        Dim Texto As String = TextoImpreso(Sub() Call New Global.clsTermica80.clsTermica().ImprimeCompra(ID))
        Assert.Contains("Folio: 41", Texto)
        Assert.Contains("ACEROS DEL NORTE", Texto)
        Assert.Contains("VARILLA 3/8", Texto)
        Assert.Contains("1,160.00", Texto)
    End Sub

    ' The sales concentrate of a period lists each product with its quantity (the amounts are not printed).
    <Fact>
    Public Sub ImprimeConcentrado_ConcentradoDelPeriodo()
        Dim dt As New DataTable
        dt.Columns.Add("CANTIDAD", GetType(Double)) : dt.Columns.Add("DESCRIPCION", GetType(String)) : dt.Columns.Add("TOTAL", GetType(Double))
        dt.Rows.Add(12.0, "MARTILLO DE UNA", 3000.0)
        dt.Rows.Add(4.5, "CLAVOS 1 KG", 225.0)
        Dim Texto As String = TextoImpreso(Sub() Call New Global.clsTermica80.clsTermica().ImprimeConcentrado(dt, "Del 01/mar/24 al 05/mar/24"))
        Assert.Contains("MARTILLO DE UNA", Texto)
        Assert.Contains("12.00", Texto)
        Assert.Contains("4.50", Texto)
    End Sub
End Class
