' Drives frmFinalizarReparto on a cancelled TRANSITO document, folio 7, which carries 5 TOR-01
' from a stock of 100. The first test answers frmDetalleReparto with 2 returned units and checks
' that they leave stock and appear as MERMA. The second adds an active folio 8 and checks that
' entering it empties the contents folio 7 loaded.
Imports System.Data.SqlClient
Imports Xunit

' Closing a delivery run: what came back on cancelled TRANSITO folio 7 is written off (MERMA).
Public Class RepartoTests
    Implements IDisposable

    Private ReadOnly Base As New BaseDePrueba

    Public Sub New()
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
        Ejecuta("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, P_IVA, P_IEPS, STATUS, EXISTENCIA, TIPO, CTO_PIVOTE, COSTO_PROM) VALUES ('TOR-01', 'TORNILLO 1/4', 'PZA', 2.5, 16, 0, 'A', 100, 'P', 1, 1)")
        Ejecuta("INSERT INTO DOCTOS_CAB (DOCUMENTO, FOLIO, STATUS) VALUES ('TRANSITO', 7, 'C')")
        ' INSERT ... SELECT takes every DOCTOS_CAB row, which here is folio 7 alone. The second
        ' test filters on FOLIO=8 so that folio 7 gets no second line.
        Ejecuta("INSERT INTO DOCTOS_PART (IDDOCTO, CODIGO, CANTIDAD) SELECT ID, 'TOR-01', 5 FROM DOCTOS_CAB")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            F.Close()
        Next
    End Sub

    Private Sub Ejecuta(ByVal Sql As String)
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            Call New SqlCommand(Sql, Cn).ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub Merma_DeLoQueRegreso_BajaExistenciaYSeSumaAlReparto()
        ' Aceptado lets the detail dialog be filled and accepted once, even if the handler sees it
        ' again while it is still visible.
        Dim Aceptado As Boolean = False
        ' A value of -1 tells a handler that never ran apart from an empty grid.
        Dim Mermas As Integer = -1
        Dim Mensajes = Manejar(Of Global.clsFacturas.frmFinalizarReparto)(
            Sub() Call New Global.clsFacturas.frmFinalizarReparto().Show(),
            Sub(f)
                Control(Of ClassLibrary1.UserControl1)(f, "txtSalida").Texto = "7"
                ' txtSalida_Avanza is raised by name, as the control does on advancing, so the
                ' form loads folio 7.
                VentasTests.Dispara(f, "txtSalida_Avanza")
                Control(Of Button)(f, "Button1").PerformClick()
                Mermas = Control(Of DataGridView)(f, "gridMerma").Rows.Count
            End Sub,
            Function(d)
                If TypeOf d Is Global.clsFacturas.frmDetalleReparto AndAlso d.Visible AndAlso Not Aceptado Then
                    Aceptado = True
                    Control(Of DataGridView)(d, "Grid")("CANTIDAD", 0).Value = 2
                    Control(Of Button)(d, "btnAceptar").PerformClick()
                End If
                ' Any frmDetalleReparto counts as handled, answered or not; other windows return
                ' False.
                Return TypeOf d Is Global.clsFacturas.frmDetalleReparto
            End Function)

        Assert.Empty(Mensajes)
        ' The 100 in stock less the 2 written off leaves 98. MINV holds the same 2 as a negative
        ' quantity under BOD_DESTINO T7, which is T plus the folio.
        Assert.Equal(98.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='TOR-01'")))
        Assert.Equal(-2.0, CDbl(Base.Escalar("SELECT CANTIDAD FROM MINV WHERE TIPO_DOCTO='MERMA' AND BOD_DESTINO='T7'")))
        Assert.Equal(1, Mermas)
    End Sub

    ' A folio that is no cancelled run, entered after one that is, clears the contents the first one
    ' loaded, so nothing is recorded from them under the second folio's reference.
    <Fact>
    Public Sub OtroFolioSinCancelar_VaciaElContenidoDelAnterior()
        Ejecuta("INSERT INTO DOCTOS_CAB (DOCUMENTO, FOLIO, STATUS) VALUES ('TRANSITO', 8, 'A')")
        Ejecuta("INSERT INTO DOCTOS_PART (IDDOCTO, CODIGO, CANTIDAD) SELECT ID, 'TOR-01', 3 FROM DOCTOS_CAB WHERE FOLIO=8")
        Dim Antes As Integer = -1, Despues As Integer = -1
        Manejar(Of Global.clsFacturas.frmFinalizarReparto)(
            Sub() Call New Global.clsFacturas.frmFinalizarReparto().Show(),
            Sub(f)
                Dim Salida = Control(Of ClassLibrary1.UserControl1)(f, "txtSalida")
                Salida.Texto = "7"
                VentasTests.Dispara(f, "txtSalida_Avanza")
                Antes = Control(Of DataGridView)(f, "GridContenido").Rows.Count
                Salida.Texto = "8"
                VentasTests.Dispara(f, "txtSalida_Avanza")
                Despues = Control(Of DataGridView)(f, "GridContenido").Rows.Count
            End Sub)

        ' Folio 7's single line shows as 1 row; after folio 8, which is not cancelled, none
        ' remain.
        Assert.Equal(1, Antes)
        Assert.Equal(0, Despues)
    End Sub
End Class
