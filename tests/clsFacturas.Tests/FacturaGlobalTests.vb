Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' Facturación global (frmFactGlobal, LIST "FACTURAPERIODO") on a new company database: the day's POS
''' tickets, active and paid (Conf.ini ACTIVOS and PAGADOS), loaded with Mostrar and saved with Aceptar.
''' </summary>
Public Class FacturaGlobalTests
    Implements IDisposable

    Private ReadOnly Base As New BaseDePrueba
    Private ReadOnly Hoy As String = Date.Today.ToString("yyyyMMdd")

    Public Sub New()
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "ACTIVOS", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PAGADOS", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "FACTURAMOSTRADOR", "FAC")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CFDIMOSTR", "FOLIO")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PAGADOS", "False")
    End Sub

    Private Sub Ejecuta(ByVal Sql As String)
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            Call New SqlCommand(Sql, Cn).ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>A ticket of today with one line per group: IVA %, IEPS %, subtotal before discount, discount, IVA, IEPS.</summary>
    Private Sub Ticket(ByVal Folio As Integer, ByVal Status As String, ParamArray Lineas As Double()())
        Dim N = Function(V As Double) V.ToString(Globalization.CultureInfo.InvariantCulture)
        Ejecuta("INSERT INTO CABEZAS (CAJA, FOLIO, FECHA, STATUS, TOTAL) VALUES (1, " & Folio & ", '" & Hoy & "', '" & Status & "', " & N(Lineas.Sum(Function(L) L(2) - L(3) + L(4) + L(5))) & ")")
        For Each L In Lineas
            Ejecuta("INSERT INTO PARTIDAS (IDVENTA, IVA_PORC, IEPS_PORC, SUBTOTAL_ANTES_DESC, DESCUENTO, SUBTOTAL_DESP_DESC, IVA, IEPS, TOTAL) VALUES " &
                    "((SELECT ID FROM CABEZAS WHERE FOLIO=" & Folio & "), " & String.Join(", ", {L(0), L(1), L(2), L(3), L(2) - L(3), L(4), L(5), L(2) - L(3) + L(4) + L(5)}.Select(N)) & ")")
        Next
    End Sub

    Private Shared Function Caja(ByVal F As Form, ByVal Nombre As String) As ClassLibrary1.UserControl1
        Return VentasTests.Control(Of ClassLibrary1.UserControl1)(F, Nombre)
    End Function

    ''' <summary>
    ''' A ticket with a discount on its 16% line, and one with an 8% IEPS line (0% IVA) and a 6% IEPS line (16% IVA):
    ''' the global invoice adds up to the tickets' own totals, the discount taken once and the VAT of the 6% group
    ''' on that group's IEPS only.
    ''' </summary>
    <Fact>
    Public Sub FacturaGlobal_TicketsConDescuentoEIEPS_SumaLosTotalesDeLosTickets()
        Ticket(501, "A", {16, 0, 100, 10, 14.4, 0})
        Ticket(502, "A", {0, 8, 100, 0, 0, 8}, {16, 6, 100, 0, 16.96, 6})
        Dim Ventas As New Global.clsFacturas.clsFacturas ' loads Conf.ini (ACTIVOS, PAGADOS) into the sales globals
        Dim Total, IVA As Double
        Dim Mensajes = Manejar(Of Global.clsFacturas.frmFactGlobal)(Sub() Call New Global.clsFacturas.frmFactGlobal().Show(),
            Sub(F)
                VentasTests.Control(Of Button)(F, "btnDia").PerformClick()
                Total = Caja(F, "txtTotal").Valor
                IVA = Caja(F, "txtIVA").Valor
                VentasTests.Control(Of Button)(F, "btnAceptar").PerformClick()
            End Sub)

        Assert.Equal(31.36, IVA, 2)
        Assert.Equal(335.36, Total, 2)
        Assert.Equal(335.36, CDbl(Base.Escalar("SELECT TOTAL FROM FACTURAS_CAB WHERE CLIENTE='MOSTR'")), 2)
    End Sub

    ''' <summary>
    ''' Active and paid tickets of the day, one of them taken out of the list with F8 before saving: the tickets
    ''' that the invoice holds, active or paid, are marked as invoiced, and the one taken out stays open.
    ''' </summary>
    <Fact>
    Public Sub FacturaGlobal_ActivasYPagadas_MarcaSoloLosTicketsDeLaLista()
        Ticket(601, "A", {16, 0, 100, 0, 16, 0})
        Ticket(602, "P", {16, 0, 200, 0, 32, 0})
        Ticket(603, "A", {0, 0, 50, 0, 0, 0})
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Dim Mensajes = Manejar(Of Global.clsFacturas.frmFactGlobal)(Sub() Call New Global.clsFacturas.frmFactGlobal().Show(),
            Sub(F)
                VentasTests.Control(Of Button)(F, "btnDia").PerformClick()
                Dim Grid = VentasTests.Control(Of DataGridView)(F, "Grid")
                Grid.CurrentCell = Grid("FOLIO", 2)
                VentasTests.Dispara(F, "Grid_KeyDown", Grid, New KeyEventArgs(Keys.F8))
                VentasTests.Control(Of Button)(F, "btnAceptar").PerformClick()
            End Sub)

        Dim Factura As String = "A-" & CStr(Base.Escalar("SELECT FOLIO FROM FACTURAS_CAB WHERE CLIENTE='MOSTR'"))
        Assert.Equal("F", CStr(Base.Escalar("SELECT STATUS FROM CABEZAS WHERE FOLIO=601")))
        Assert.Equal("F", CStr(Base.Escalar("SELECT STATUS FROM CABEZAS WHERE FOLIO=602")))
        Assert.Equal(Factura, CStr(Base.Escalar("SELECT FACTURA FROM CABEZAS WHERE FOLIO=602")))
        Assert.Equal("A", CStr(Base.Escalar("SELECT STATUS FROM CABEZAS WHERE FOLIO=603")))
    End Sub
End Class
