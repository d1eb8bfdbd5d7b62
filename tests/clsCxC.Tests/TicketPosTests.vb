Imports System.IO
Imports Xunit

' The ticket laid out by an INI layout (clsTicketPos), printed on the stand-in queue (stubs/impresora).
Public Class TicketPosTests
    Implements IClassFixture(Of BaseDePrueba), IDisposable

    Private ReadOnly Base As BaseDePrueba

    Public Sub New(ByVal Base As BaseDePrueba)
        Me.Base = Base
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CADENACONEXION", Base.Cadena)
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "IMPRESORAPOS", "TICKETS")
        BaseDePrueba.EscribeIni("Conf.ini", "IMPRESORA", "TIPO", "TEXTO")
        BaseDePrueba.EscribeIni("Ticket.ini", "TICKET", "CARACTERES", "40")
    End Sub

    ' the other classes of this project print nothing
    Public Sub Dispose() Implements IDisposable.Dispose
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "IMPRESORAPOS", "")
    End Sub

    ' A layout with no DETALLE1 lines prints each item by its DETALLE2 line (here the description centred on
    ' column 20) and the sale's total written by the ESCRIBETOTAL function.
    <Fact>
    Public Sub Imprime_SoloDetalle2YTotal()
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION) VALUES ('S1', 'SERRUCHO')")
        Base.Escalar("INSERT INTO CABEZAS (FOLIO, FECHA, TOTAL) VALUES (31, '2024-03-05', 123.45)")
        Dim ID As Long = CLng(Base.Escalar("SELECT MAX(ID) FROM CABEZAS"))
        Base.Escalar("INSERT INTO PARTIDAS (IDVENTA, NUM_PARTIDA, CODIGO, CANTIDAD) VALUES (" & ID & ", 1, 'S1', 1)")
        Dim Ruta As String = Path.Combine(BaseDePrueba.Carpeta, "TicketPos.ini")
        File.WriteAllLines(Ruta, {"[CABEZA]", "RENGLON1=FUNCION ESCRIBETOTAL#0", "[DETALLE2]", "RENGLON1=@INVENTARIO#DESCRIPCION#20"})
        Dim Ticket As New Global.clsCxC.clsTicketPos With {.Ruta = Ruta, .IDVenta = ID}
        Dim Texto As String = TextoImpreso(Sub() Ticket.Imprime("VENTAS"))
        Assert.Contains("123.45", Texto)
        Assert.Contains("SERRUCHO", Texto)
    End Sub
End Class
