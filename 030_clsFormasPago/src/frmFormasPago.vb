''' <summary>
''' Collects how a sale total is paid across several payment types and turns the payment into a
''' table of income rows. The caller fills TotalaPagar, Referencia and the grid. The user types
''' amounts only in the IMPORTE column, and each finished edit recomputes Total as the sum of
''' IMPORTE times EQUIVALENCIA, then shows either what is still owed or the change. Pagar refuses to
''' accept while Total is short; otherwise it builds dtIng, sets Ok and hides the form, leaving
''' dtIng, Pagado, Cambio and Ok as the results.
''' </summary>
Public Class frmFormasPago

    Public TotalaPagar As Double
    Public Pagado As Double
    Public Cambio As Double
    Public Ok As Boolean = False
    Public dtIng As DataTable
    Public Referencia As String
    ''' <summary>
    ''' Sum of the grid after conversion, set only in Grid_CellEndEdit; it stays 0 until the first
    ''' edit, so Pagar rejects any positive TotalaPagar before then.
    ''' </summary>
    Private Total As Double
    Private TamFuente As Integer
    Private AltoRenglon As Integer
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    Private Sub frmFormasPago_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Enter pressed anywhere on the form moves focus to the accept button instead of being
        ' processed further.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            btnAceptar.Focus()
        End If

    End Sub

    Private Sub frmFormasPago_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Settings come from Conf.ini beside the assembly; a font size of 15 and a row height of
        ' 30 are used when the keys are missing.
        TamFuente = CInt(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TFUENTE", 15))
        AltoRenglon = CInt(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ALTORENGLON", 30))
        ' At the default size the designer's grid font and row height are kept; any other size
        ' also applies the row height read from ALTORENGLON.
        If TamFuente = 15 Then
            'Normal
        Else
            Grid.DefaultCellStyle.Font = New Font("Arial", TamFuente)
            Grid.RowTemplate.Height = AltoRenglon
        End If
    End Sub

    Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        Dim strColumna As String
        strColumna = Grid.Columns(e.ColumnIndex).Name
        ' Only the IMPORTE column may be edited; the user cannot change any other column.
        If strColumna <> "IMPORTE" Then
            e.Cancel = True
        End If
    End Sub

    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Dim Parcial, Imp, Equi As Double
        Dim I As Integer
        Total = 0
        ' Every row is summed, not just the edited one; e.g. IMPORTE 50 at EQUIVALENCIA 1 plus 5
        ' at 17.5 gives 137.5.
        For I = 0 To Grid.Rows.Count - 1
            Equi = Val(Grid.Item(Grid.Columns("EQUIVALENCIA").Index, I).Value)
            Imp = Val(Grid.Item(Grid.Columns("IMPORTE").Index, I).Value)
            Parcial = Imp * Equi
            Total = Total + Parcial
        Next
        ' Rounding to cents stops floating-point residue from making an exact payment look short
        ' or over.
        Total = Math.Round(Total, 2)
        ' With TotalaPagar 100 and Total 137.5 the label reads CAMBIO and 37.50 shows in red; with
        ' Total 80 it reads POR PAGAR and shows 20.00.
        If Total > TotalaPagar Then
            lblMCambio.Text = "CAMBIO"
            lblMCambio.ForeColor = Color.Red
            lblCambio.ForeColor = Color.Red
        Else
            lblMCambio.Text = "POR PAGAR"
            lblMCambio.ForeColor = Color.Black
            lblCambio.ForeColor = Color.Black
        End If
        Pagado = Total
        Cambio = Total - Me.TotalaPagar

        lblTotal.Text = Format(Total, "#,##0.00")
        ' From here on Cambio is the absolute difference, which equals the change whenever Pagar
        ' accepts, since Pagar requires Total to be at least TotalaPagar.
        Cambio = Math.Abs(Cambio)
        lblCambio.Text = Cambio.ToString("#,##0.00")
        ' The underpayment warning is hidden once the amount is covered, including an exact
        ' payment.
        If Total >= Me.TotalaPagar Then
            Me.lblPiojo.Visible = False
        End If

        ' Ending an edit on the last row with the bill covered moves focus to the accept button.
        If e.RowIndex = Grid.Rows.Count - 1 And Total >= Me.TotalaPagar Then
            btnAceptar.Focus()
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Timer1.Enabled = False
        ' Selects the cell at column index 3 of the first row; it runs once, because the timer
        ' disables itself first.
        Me.Grid.CurrentCell = Me.Grid.Item(3, 0)
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Pagar()
    End Sub

    Private Sub Pagar()
        Dim Importe As Double
        Dim Reng As DataRow
        ' Compares against the Total from the last edit; a short payment shows the warning, beeps
        ' and returns focus to the grid.
        If Total < TotalaPagar Then
            Me.lblPiojo.Visible = True
            Beep()
            Me.Grid.Focus()
        Else
            Me.lblPiojo.Visible = False
            ' A fresh table is built on every accepted payment; CANTIDAD and IMPORTE are typed
            ' Double, and the other columns default to String.
            dtIng = New DataTable("INGRESOS")
            dtIng.Columns.Add("TIPO")
            dtIng.Columns.Add("CONCEPTO")
            dtIng.Columns.Add("REFERENCIA")
            Dim col As DataColumn
            col = New DataColumn("CANTIDAD")
            col.DataType = System.Type.GetType("System.Double")
            dtIng.Columns.Add(col)
            Dim col2 As DataColumn
            col2 = New DataColumn("IMPORTE")
            col2.DataType = System.Type.GetType("System.Double")
            dtIng.Columns.Add(col2)
            dtIng.Columns.Add("STATUS")
            Dim I As Integer
            For I = 0 To Grid.Rows.Count - 1
                ' Empty or zero amounts produce no row, so only the payment types actually used
                ' appear.
                If Me.Grid.Item(Grid.Columns("IMPORTE").Index, I).Value Is DBNull.Value Then
                    GoTo Siguiente
                End If
                Importe = Val(Me.Grid.Item(Grid.Columns("IMPORTE").Index, I).Value)

                If Importe = 0 Then GoTo Siguiente
                Reng = dtIng.NewRow
                Reng("TIPO") = "I"
                Reng("REFERENCIA") = Referencia
                Reng("CONCEPTO") = Me.Grid.Item(Grid.Columns("CLAVE").Index, I).Value
                ' CANTIDAD holds the amount as entered; IMPORTE holds it after the exchange rate is applied.
                Reng("CANTIDAD") = Importe
                Reng("IMPORTE") = Importe * Val(Me.Grid.Item(Grid.Columns("EQUIVALENCIA").Index, I).Value)

                Reng("STATUS") = "A"
                dtIng.Rows.Add(Reng)
Siguiente:
            Next
            ' Overpayment adds one E row with CONCEPTO EFECT that carries the change as a negative
            ' amount, e.g. -37.5 for 137.5 paid on 100.
            If Cambio > 0 Then
                Reng = dtIng.NewRow
                Reng("TIPO") = "E"
                Reng("REFERENCIA") = Referencia
                Reng("CONCEPTO") = "EFECT"
                Reng("CANTIDAD") = -Cambio
                Reng("IMPORTE") = -Cambio
                Reng("STATUS") = "A"
                dtIng.Rows.Add(Reng)
            End If
            ' Ok is set only here; closing with btnCerrar leaves it False.
            Ok = True
            Me.Hide()
        End If
    End Sub


    Private Sub tmrOculta_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrOculta.Tick
        tmrOculta.Enabled = False
        lblPiojo.Visible = False
    End Sub

    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        ' Each column's new width is saved to FPAGO.ini under the column's name.
        EscribirDatosIni(AppPath() & "\FPAGO.ini", "DATOS", e.Column.Name, e.Column.Width)
    End Sub

    Private Sub Grid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid.KeyPress
        If e.KeyChar = Chr(13) Then
            ' Same rule as in Grid_CellEndEdit, applied when Enter is pressed without an edit.
            If Me.Grid.CurrentRow.Index = Grid.Rows.Count - 1 And Total >= Me.TotalaPagar Then
                btnAceptar.Focus()
            End If
        End If
    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub
End Class
