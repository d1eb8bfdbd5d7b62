' Payment-entry dialog: the caller sets TotalaPagar and Referencia, shows the form, then reads Ok,
' Credito, dtIng, Pagado, Cambio and Comision once it is hidden or closed. Load fills the grid
' with incoming payment methods (TIPO 'I') from FORMAS_PAGO and adds an editable IMPORTE column.
' Each edit recomputes the total tendered, the change or amount still owed, and any commission.
' Pagar turns the non-zero rows into an INGRESOS table and adds a negative cash row for change.
' Grid column widths are saved to and restored from FPAGO.ini.
Imports System.Data.SqlClient

Public Class frmFPago

    ''' <summary>
    ''' TotalaPagar is an input and is rounded to two decimals in Load; Pagado, Cambio and Comision
    ''' are outputs refreshed on every cell edit.
    ''' </summary>
    Public TotalaPagar, Pagado, Cambio, Comision As Double
    ''' <summary>
    ''' Set to True only by Pagar, so closing the form or choosing credit leaves it False.
    ''' </summary>
    Public Ok As Boolean = False
    ''' <summary>
    ''' Built by Pagar with one row per payment method used plus an optional change row.
    ''' </summary>
    Public dtIng As DataTable
    ''' <summary>
    ''' Copied into the REFERENCIA column of every row Pagar builds.
    ''' </summary>
    Public Referencia As String
    ''' <summary>
    ''' Sum of IMPORTE times EQUIVALENCIA over all rows, rounded to two decimals; Pagar compares it
    ''' against TotalaPagar.
    ''' </summary>
    Private Total As Double
    Private TamFuente As Integer
    Private AltoRenglon As Integer
    ''' <summary>
    ''' When True, the query also returns %COMI and a computed COMISION column is added, which
    ''' shifts the IMPORTE column index.
    ''' </summary>
    Private CobrarComision As Boolean

    Public Credito As Boolean

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub frmFPago_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Enter anywhere on the form jumps to the accept button instead of being passed on.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            Me.btnAceptar.Focus()
        End If
    End Sub

    Private Sub frmFPago_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TamFuente = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TFUENTE", 15)
        AltoRenglon = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ALTORENGLON", 30)
        CobrarComision = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COBRARCOMISION", False))
        ' Font size and row height are applied together, so ALTORENGLON has no effect while
        ' TFUENTE is left at 15.
        If TamFuente <> 15 Then
            Grid.DefaultCellStyle.Font = New Font("Arial", TamFuente)
            Grid.RowTemplate.Height = AltoRenglon
        End If


        Dim ClsCnx As New clsConexiones.clsConexiones
        Dim Cnx As New SqlClient.SqlConnection
        ClsCnx.Conexion(Cnx)

        Dim dt As New DataTable
        If CobrarComision Then
            ' COMISION is stored as a whole percentage; dividing by 100 makes a stored 3 into
            ' 0.03, which the "P" format displays as 3.00 %.
            dt = ClsCnx.LeerSQL("SELECT CLAVE, DESCRIPCION, EQUIVALENCIA, COMISION/100 AS [%COMI] FROM FORMAS_PAGO WHERE TIPO='I' AND PRIORIDAD<>0 " & _
                                " ORDER BY PRIORIDAD", Cnx)
        Else
            dt = ClsCnx.LeerSQL("SELECT CLAVE, DESCRIPCION, EQUIVALENCIA FROM FORMAS_PAGO WHERE TIPO='I' AND PRIORIDAD<>0 " & _
                                " ORDER BY PRIORIDAD", Cnx)
        End If

        Cnx.Close()
        Me.Grid.DataSource = dt
        Me.Grid.Refresh()

        Me.Grid.DataSource = dt
        Me.Grid.Refresh()


        ' Unbound column added after binding, so with commission on the order is CLAVE,
        ' DESCRIPCION, EQUIVALENCIA, %COMI, IMPORTE, COMISION; without it IMPORTE is index 3.
        Grid.Columns.Add("IMPORTE", "IMPORTE")


        Grid.Columns.Item("IMPORTE").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns.Item("IMPORTE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Grid.Columns.Item("EQUIVALENCIA").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns.Item("EQUIVALENCIA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        If CobrarComision Then
            Grid.Columns.Add("COMISION", "COMISION")
            Grid.Columns.Item("COMISION").DefaultCellStyle.Format = "#,##0.00"
            Grid.Columns.Item("COMISION").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


            Grid.Columns.Item("%COMI").DefaultCellStyle.Format = "P"
            Grid.Columns.Item("%COMI").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End If

        TotalaPagar = Math.Round(TotalaPagar, 2)

        lblTotalpagar.Text = Format(TotalaPagar, "#,##0.00")
        ' Before anything is entered, the whole total is still owed, so the change label starts at
        ' TotalaPagar.
        lblCambio.Text = Format(TotalaPagar, "#,##0.00")

        For x As Integer = 0 To Grid.Columns.Count - 1
            Dim ColName As String = Grid.Columns(x).Name
            ' A width of -1 means the column has no saved entry in FPAGO.ini and keeps its default
            ' width.
            Dim Ancho As Integer = Val(ObtenerDatosIni(AppPath() & "\FPAGO.ini", "DATOS", ColName, "-1"))
            If Ancho <> -1 Then
                Grid.Columns(x).Width = Ancho
            End If
        Next

    End Sub

    Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        Dim colName As String = Grid.Columns(e.ColumnIndex).Name
        ' Only the amount column accepts typing; the description, equivalence and commission
        ' columns stay read-only.
        If colName <> "IMPORTE" Then
            e.Cancel = True
        End If
    End Sub

    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Total = 0.0
        Comision = 0.0

        For x As Integer = 0 To Grid.Rows.Count - 1
            Dim Equiv = Val(Grid.Item(Grid.Columns("EQUIVALENCIA").Index, x).Value)
            Dim Imp = Val(Grid.Item(Grid.Columns("IMPORTE").Index, x).Value)

            ' The entered amount is converted to base units; for example 2 units at equivalence 50
            ' count as 100.
            Imp = Imp * Equiv

            Total += Imp

            If CobrarComision Then
                If Val(Grid.Item(Grid.Columns("%COMI").Index, x).Value) > 0 Then
                    If Imp > 0 Then
                        ' Commission is charged only on rows with a positive rate and amount; for
                        ' example 100 at 0.03 gives 3. It is reported separately and not added to
                        ' Total.
                        Grid.Item(Grid.Columns("COMISION").Index, x).Value = Imp * Val(Grid.Item(Grid.Columns("%COMI").Index, x).Value)
                        Comision += Grid.Item(Grid.Columns("COMISION").Index, x).Value
                    End If
                End If
            End If

        Next

        Total = Math.Round(Total, 2)

        ' If TotalaPagar is 100 and 105 is tendered, the label reads Cambio in red and Cambio
        ' becomes 5; at exactly 100 the later check still enables the button.
        If Total > TotalaPagar Then
            btnAceptar.Enabled = True
            lblMCambio.Text = "Cambio"
            lblMCambio.ForeColor = Color.Red
            lblCambio.ForeColor = Color.Red
        Else
            btnAceptar.Enabled = False
            lblMCambio.Text = "Por Pagar"
            lblMCambio.ForeColor = Color.Black
            lblCambio.ForeColor = Color.Black

        End If

        Pagado = Total
        Cambio = (Total - TotalaPagar)
        If Total = TotalaPagar Then
            btnAceptar.Enabled = True
        End If

        lblTotal.Text = Format(Total, "#,##0.00")
        lblMontoComision.Text = Format(Comision, "#,##0.00")

        If Comision > 0 Then
            lblComision.Visible = True
            lblMontoComision.Visible = True
        Else
            lblComision.Visible = False
            lblMontoComision.Visible = False

        End If


        ' After Abs, Cambio holds either the change due or, when underpaid, the amount still owed,
        ' which is what lblCambio shows under "Por Pagar".
        Cambio = Math.Abs(Cambio)

        lblCambio.Text = Cambio.ToString("#,##0.00")

        If Cambio > 0 Then
            lblPiojo.Visible = False
        End If

        ' When the last row is edited and the total is covered, focus moves straight to accepting.
        If e.RowIndex = Grid.Rows.Count - 1 And Total >= TotalaPagar Then
            Me.btnAceptar.Focus()
        End If

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Timer1.Enabled = False

        ' Indices 4 and 3 are the IMPORTE column in the two column layouts, so the cursor lands on
        ' the first row's amount cell.
        If CobrarComision Then
            Grid.CurrentCell = Grid.Item(4, 0)
        Else
            Grid.CurrentCell = Grid.Item(3, 0)
        End If


    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Pagar()
    End Sub

    Private Sub Pagar()
        ' Guards against an underpayment; the warning label is shown and focus returns to the grid
        ' without building any rows.
        If Total < TotalaPagar Then
            lblPiojo.Visible = True
            Beep()
            Grid.Focus()
            Exit Sub
        Else
            lblPiojo.Visible = False
        End If

        dtIng = New DataTable("INGRESOS")

        dtIng.Columns.Add("TIPO")
        dtIng.Columns.Add("CONCEPTO")
        dtIng.Columns.Add("REFERENCIA")

        Dim ColCan As New DataColumn("CANTIDAD")
        ColCan.DataType = Type.GetType("System.Double")
        dtIng.Columns.Add(ColCan)

        Dim ColImp As New DataColumn("IMPORTE")
        ColImp.DataType = Type.GetType("System.Double")
        dtIng.Columns.Add(ColImp)

        dtIng.Columns.Add("STATUS")


        For i As Integer = 0 To Grid.Rows.Count - 1
            If Grid.Item(Grid.Columns("IMPORTE").Index, i).Value Is DBNull.Value Then
                ' Rows left blank or set to zero are skipped, so dtIng holds only the methods
                ' actually used.
                GoTo sgty
            End If

            Dim Imp = Val(Grid.Item(Grid.Columns("IMPORTE").Index, i).Value)

            If Imp = 0 Then
                GoTo sgty
            End If

            Dim Row As DataRow = dtIng.NewRow
            Row.Item("TIPO") = "I"
            Row.Item("REFERENCIA") = Referencia
            Row.Item("CONCEPTO") = Grid.Item(Grid.Columns("CLAVE").Index, i).Value
            ' CANTIDAD keeps the amount as entered, while IMPORTE is converted to base units with
            ' EQUIVALENCIA.
            Row.Item("CANTIDAD") = Imp
            Row.Item("IMPORTE") = Imp * Grid.Item(Grid.Columns("EQUIVALENCIA").Index, i).Value
            Row.Item("STATUS") = "A"
            dtIng.Rows.Add(Row)

sgty:
        Next

        ' Change is recorded as an outgoing EFECT row with negative quantity and amount;
        ' continuing the 105 against 100 example, it adds -5.
        If Cambio > 0 Then
            Dim Row As DataRow = dtIng.NewRow
            Row.Item("TIPO") = "E"
            Row.Item("REFERENCIA") = Referencia
            Row.Item("CONCEPTO") = "EFECT"
            Row.Item("CANTIDAD") = -Cambio
            Row.Item("IMPORTE") = -Cambio
            Row.Item("STATUS") = "A"
            dtIng.Rows.Add(Row)

        End If


        Ok = True
        ' The form is hidden rather than closed, so the caller can still read dtIng and the
        ' totals.
        Me.Hide()

    End Sub

    Private Sub tmrOculta_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrOculta.Tick
        tmrOculta.Enabled = False
        lblPiojo.Visible = False
    End Sub

    Private Sub Grid_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        ' Every width change is persisted under the column name, and Load reads it back on the
        ' next opening.
        EscribirDatosIni(AppPath() & "\FPAGO.ini", "DATOS", e.Column.Name, e.Column.Width)
    End Sub

    Private Sub Grid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid.KeyPress
        If e.KeyChar = Chr(13) Then
            ' Enter on the last row moves to accept only once the total covers the amount due.
            If Grid.CurrentRow.Index = Grid.Rows.Count - 1 And Total >= TotalaPagar Then
                Me.btnAceptar.Focus()
            End If
        End If
    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub lblMontoComision_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMontoComision.Click

    End Sub

    Private Sub lblComision_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblComision.Click

    End Sub

    Private Sub lblPiojo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPiojo.Click

    End Sub

    Private Sub lblCambio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCambio.Click

    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub lblTotalpagar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTotalpagar.Click

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub lblTotal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTotal.Click

    End Sub

    Private Sub lblMCambio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMCambio.Click

    End Sub

    Private Sub btnCredito_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCredito.Click
        ' Marks the sale as on credit and closes without building dtIng, leaving Ok False.
        Credito = True
        Me.Close()
    End Sub
End Class
