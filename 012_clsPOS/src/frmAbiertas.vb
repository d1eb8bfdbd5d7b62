''' <summary>
''' Shows the records with STATUS 'M' for one date and returns the one the user picks. TIPOCAJA
''' decides whether CABEZAS_PAGOS or CABEZAS is read. Load chooses the table and starts a timer, and
''' the first tick fills the date, user and register fields and loads the grid. Leaving the date
''' field reloads the grid for the new date. A double-click, Enter or the accept button calls Bajar,
''' which sets ID and ReferenciaJP, sets Ok and closes the form for the caller to read.
''' </summary>
Public Class frmAbiertas
    ''' <summary>
    ''' Stays False unless Bajar runs, so after the form closes the caller can tell a pick from a
    ''' dismissal.
    ''' </summary>
    Public Ok As Boolean = False
    Public ID As Long
    Public ReferenciaJP As String

    Private Tabla As String


    Private Sub frmAbiertas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Tabla must be set before the timer fires, because both queries put it straight into the
        ' table name.
        If (TIPOCAJA = "COBROS") Then
            Tabla = "CABEZAS_PAGOS"
        Else
            Tabla = "CABEZAS"
        End If


        ' The first load waits for the timer, whose tick turns it off again so it runs only once.
        tmrPosicionar.Enabled = True

    End Sub

    Private Sub grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick

    End Sub

    Private Sub grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellDoubleClick
        Call Bajar()
    End Sub

    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grid.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Marking the key handled keeps the grid from moving to the next row before Bajar
            ' reads the current one.
            e.Handled = True
            Call Bajar()
        End If
    End Sub

    Private Sub Bajar()

        ' With no rows there is no current row, so nothing is returned and Ok stays False.
        If grid.CurrentRow Is Nothing OrElse (grid.CurrentRow.Index < 0) Then
            Exit Sub
        End If

        ID = grid.Item(grid.Columns("ID").Index, grid.CurrentRow.Index).Value
        ' Convert.ToString turns a DBNull note into an empty string instead of failing.
        ReferenciaJP = Convert.ToString(grid.Item(grid.Columns("OBSERVACIONES").Index, grid.CurrentRow.Index).Value)

        Ok = True
        Me.Close()
    End Sub


    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Call Bajar()
    End Sub


    Private Sub txtFecha_Avanza() Handles txtFecha.Avanza
        Me.grid.Focus()
    End Sub

    Private Sub txtFecha_txtLostFocus() Handles txtFecha.txtLostFocus


        Dim Filtro As String = ""
        Dim tmpFecha As String
        Dim sSQL As String
        Dim oclsLog As clsNotas
        Dim tbl As DataTable
        ' The date becomes an eight-digit year-month-day string to match the stored FECHA text.
        tmpFecha = Format(txtFecha.Fecha, "yyyyMMdd")


        Filtro = " AND STATUS='M' "


        sSQL = "Select ID, FOLIO, TOTAL, OBSERVACIONES from " & Tabla & " where FECHA = '" & tmpFecha & "'" & Filtro

        oclsLog = New clsNotas
        tbl = New DataTable

        tbl = oclsLog.LeerSQL(sSQL)

        oclsLog = Nothing

        grid.DataSource = tbl
        grid.Refresh()
        ' The format is set after binding because the columns are created when the DataTable is
        ' assigned.
        grid.Columns("TOTAL").DefaultCellStyle.Format = "##,##0.00"
        grid.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
    End Sub

    Private Sub tmrPosicionar_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrPosicionar.Tick
        tmrPosicionar.Enabled = False

        txtFecha.Fecha = DameFechaPOS()
        txtUsuario.Texto = GlobalUsuario
        txtCaja.Text = GlobalCaja


        Dim Filtro As String = ""
        Dim tmpFecha As String

        Dim sSQL As String
        Dim oclsLog As clsNotas
        Dim tbl As DataTable

        tmpFecha = Format(txtFecha.Fecha, "yyyyMMdd")


        Filtro = " AND STATUS='M' "


        sSQL = "Select ID, FOLIO, TOTAL, OBSERVACIONES from " & Tabla & " where FECHA = '" & tmpFecha & "'" & Filtro

        oclsLog = New clsNotas
        tbl = New DataTable

        tbl = oclsLog.LeerSQL(sSQL)

        oclsLog = Nothing

        grid.DataSource = tbl
        grid.Refresh()
        grid.Columns("TOTAL").DefaultCellStyle.Format = "##,##0.00"
        grid.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' When no rows came back, Rows(0) throws, and the empty Catch leaves the grid with no
        ' selection.
        Try

            grid.Rows(0).Selected = True
            grid.CurrentCell = grid.Rows(0).Cells(0)

        Catch ex As Exception

        End Try
    End Sub
End Class
