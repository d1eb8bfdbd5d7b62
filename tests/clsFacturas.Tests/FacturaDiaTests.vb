Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' Factura del día (frmFacturaDia, menu Ventas › Factura del día through clsFacturas.FacturaDia) on a new
''' company database: the active delivery notes of one day invoiced to MOSTR as one line.
''' </summary>
Public Class FacturaDiaTests
    Implements IDisposable

    Private ReadOnly Base As New BaseDePrueba

    Public Sub New()
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            F.Close()
        Next
    End Sub

    Private Sub Ejecuta(ByVal Sql As String, ByVal Fecha As Date)
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            Dim Cmd As New SqlCommand(Sql, Cn)
            Cmd.Parameters.AddWithValue("@Fecha", Fecha)
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' The notes of yesterday are shown with Refresh, then the date is changed to today and the invoice generated:
    ''' it carries today's notes.
    ''' </summary>
    <Fact>
    Public Sub FacturaDia_FechaCambiadaTrasRefrescar_FacturaLasNotasDeLaNuevaFecha()
        Ejecuta("INSERT INTO REMISIONES_CAB (SERIE, FOLIO, FECHA, STATUS, SUBTOTAL_DESP_DESC, IVA, TOTAL) VALUES ('', 1, @Fecha, 'A', 50, 8, 58)", Date.Today.AddDays(-1))
        Ejecuta("INSERT INTO REMISIONES_CAB (SERIE, FOLIO, FECHA, STATUS, SUBTOTAL_DESP_DESC, IVA, TOTAL) VALUES ('', 2, @Fecha, 'A', 100, 16, 116)", Date.Today)
        Dim Ventas As New Global.clsFacturas.clsFacturas
        Dim Mensajes = Manejar(Of Global.clsFacturas.frmFacturaDia)(Sub() Ventas.FacturaDia(),
            Sub(F)
                Dim Fecha = VentasTests.Control(Of ClassLibrary1.UserControl1)(F, "txtFecha")
                Fecha.Fecha = Date.Today.AddDays(-1)
                VentasTests.Control(Of Button)(F, "btnRefresh").PerformClick()
                Fecha.Fecha = Date.Today
                Dim Documento = VentasTests.Control(Of ComboBox)(F, "cboDocumento")
                Documento.SelectedIndex = Documento.Items.IndexOf("FACTURA")
                VentasTests.Control(Of ClassLibrary1.UserControl1)(F, "txtObservaciones").Texto = "VENTAS DEL DIA"
                VentasTests.Control(Of Button)(F, "btnAceptar").PerformClick()
            End Sub)

        Assert.Equal(116.0, CDbl(Base.Escalar("SELECT TOTAL FROM FACTURAS_CAB WHERE CLIENTE='MOSTR'")), 2)
        Assert.Equal(Date.Today, CDate(Base.Escalar("SELECT FECHA FROM FACTURAS_CAB WHERE CLIENTE='MOSTR'")).Date)
    End Sub
End Class
