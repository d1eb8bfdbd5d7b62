' Two independent tests: frmFPago accepting a payment whose parts sum to the total only within
' floating-point error, and clsCargarNotas.SaldaDia marking the notes of a date range that pass a
' filter. The constructor sets the grid's font size, row height and commission flag in Conf.ini;
' Dispose closes the forms left open.
Imports System.Data.SqlClient
Imports Xunit

' The payment split of a sale (frmFPago) and the POS notes settled once invoiced (clsCargarNotas).
Public Class CobrosTests
    Implements IDisposable

    Private ReadOnly Base As New BaseDePrueba

    Public Sub New()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TFUENTE", "15")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "ALTORENGLON", "30")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "COBRARCOMISION", "False")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            F.Close()
        Next
    End Sub

    ''' <summary>
    ''' Types an amount the way the user does. The row's IMPORTE cell becomes current, and editing
    ''' starts so the grid creates its EditingControl. EndEdit then commits the text through the
    ''' grid's own parsing and events.
    ''' </summary>
    Private Shared Sub Capturar(ByVal g As DataGridView, ByVal Renglon As Integer, ByVal Importe As String)
        g.CurrentCell = g.Item(g.Columns("IMPORTE").Index, Renglon)
        g.BeginEdit(True)
        g.EditingControl.Text = Importe
        g.EndEdit()
    End Sub

    ' 100.40 paid exactly as 30.30 cash and 70.10 card (whose floating sum is 100.39999...) is accepted.
    <Fact>
    Public Sub FPago_PagoExactoEnDosFormas_SeAcepta()
        Using f As New Global.clsFacturas.frmFPago
            f.TotalaPagar = 100.4
            f.Show()
            ' DoEvents lets the messages queued by showing the form run before its grid is read.
            Application.DoEvents()
            Dim g As DataGridView = Control(Of DataGridView)(f, "Grid")
            Capturar(g, 0, "30.30")
            Capturar(g, 1, "70.10")
            ' In Double, 30.30 + 70.10 is just below 100.4, so a strict comparison would leave
            ' Aceptar disabled.
            Assert.True(Control(Of Button)(f, "btnAceptar").Enabled)
            Control(Of Button)(f, "btnAceptar").PerformClick()
            Assert.True(f.Ok)
            Assert.Equal(0.0, f.Cambio, 2)
        End Using
    End Sub

    ' The notes of the invoiced days that have the given status become F; the others stay as they were.
    <Fact>
    Public Sub SaldaDia_NotasDelPeriodo_QuedanFacturadas()
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            ' Folio 1 is in March and A; folio 2 is in March but C; folio 3 is A but in April.
            ' Only folio 1 meets both the range and the filter.
            For Each Nota In {New With {.Folio = 1, .Fecha = #3/10/2024#, .Status = "A"},
                              New With {.Folio = 2, .Fecha = #3/20/2024#, .Status = "C"},
                              New With {.Folio = 3, .Fecha = #4/10/2024#, .Status = "A"}}
                Dim Cmd As New SqlCommand("INSERT INTO CABEZAS (FOLIO, FECHA, STATUS, TOTAL) VALUES (@Folio, @Fecha, @Status, 10)", Cn)
                Cmd.Parameters.AddWithValue("@Folio", Nota.Folio)
                Cmd.Parameters.AddWithValue("@Fecha", Nota.Fecha)
                Cmd.Parameters.AddWithValue("@Status", Nota.Status)
                Cmd.ExecuteNonQuery()
            Next
        End Using
        Dim Notas As New Global.clsFacturas.clsCargarNotas
        Notas.strConexion = Base.Cadena

        ' The third argument is a SQL condition; the Long result is 1, for folio 1 alone.
        Assert.Equal(1L, Notas.SaldaDia(#3/1/2024#, #3/31/2024#, "STATUS='A'"))

        Assert.Equal("F", CStr(Base.Escalar("SELECT STATUS FROM CABEZAS WHERE FOLIO=1")))
        Assert.Equal("C", CStr(Base.Escalar("SELECT STATUS FROM CABEZAS WHERE FOLIO=2")))
        Assert.Equal("A", CStr(Base.Escalar("SELECT STATUS FROM CABEZAS WHERE FOLIO=3")))
    End Sub
End Class
