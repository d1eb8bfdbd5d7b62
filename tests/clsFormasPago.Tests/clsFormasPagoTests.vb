' Drives the payment-methods form with a table of methods bound to its grid. Amounts are typed
' into the IMPORTE column and Aceptar is pressed, then the test checks the form's Ok flag, change
' and income rows.
Imports Xunit

Public Class clsFormasPagoTests
    ''' <summary>
    ''' Goes through the grid's editing control rather than the cell value, so the grid's edit
    ''' handling runs. EndEdit commits the typed text.
    ''' </summary>
    Private Shared Sub Capturar(g As DataGridView, renglon As Integer, importe As String)
        g.CurrentCell = g.Item(g.Columns("IMPORTE").Index, renglon)
        g.BeginEdit(True)
        g.EditingControl.Text = importe
        g.EndEdit()
    End Sub

    ' 100 to pay: 50 cash leaves it short (blocked); 3 dollars at 20 more make 110, so the income
    ' rows are the two amounts converted (50 and 60) plus a 10 change-back EFECT egress.
    <Fact>
    Public Sub FormasPago_VariasFormasDanIngresosYCambio()
        Dim formas As New DataTable
        formas.Columns.Add("CLAVE") : formas.Columns.Add("DESCRIPCION")
        formas.Columns.Add("EQUIVALENCIA", GetType(Double)) : formas.Columns.Add("IMPORTE", GetType(Double))
        formas.Rows.Add("EFECT", "EFECTIVO", 1, 0)
        formas.Rows.Add("USD", "DOLARES", 20, 0)
        Using frm As New Global.clsFormasPago.frmFormasPago
            frm.TotalaPagar = 100 : frm.Referencia = "A-7"
            frm.Show()
            Dim g = DirectCast(frm.Controls.Find("Grid", True)(0), DataGridView)
            ' Bound after Show, so the grid takes its columns from this table.
            g.DataSource = formas
            Dim aceptar = DirectCast(frm.Controls.Find("btnAceptar", True)(0), Button)
            Capturar(g, 0, "50")
            aceptar.PerformClick()
            Assert.False(frm.Ok)
            Capturar(g, 1, "3")
            aceptar.PerformClick()
            Assert.True(frm.Ok)
            Assert.Equal(10.0, frm.Cambio)
            ' Each row is joined as TIPO, CONCEPTO and IMPORTE, so the array comparison checks row
            ' order as well as values.
            Assert.Equal({"I EFECT 50", "I USD 60", "E EFECT -10"},
                         frm.dtIng.Rows.Cast(Of DataRow).Select(Function(r) r("TIPO") & " " & r("CONCEPTO") & " " & r("IMPORTE")).ToArray())
            Assert.Equal("A-7", frm.dtIng.Rows(0)("REFERENCIA"))
        End Using
    End Sub
End Class
