' Touch-friendly picker that lists one day's records with STATUS 'M' from CABEZAS_PAGOS or CABEZAS
' and hands the chosen row back through public fields. Load chooses the table from TIPOCAJA and
' starts a timer. The first tick fills the date, user and register fields and runs the first
' query. Leaving the date box runs the same query again for the new date. Double-click, Enter and
' the Accept button all go through Bajar, which sets ID, ReferenciaJP and Ok and then closes, so
' callers should check Ok before reading the other two.
Imports System.Data
Imports System.Data.SqlClient
Public Class frmAbiertasTouch
    ''' <summary>
    ''' This stays False when the form closes without a choice, and then ID and ReferenciaJP keep
    ''' whatever values they had.
    ''' </summary>
    Public Ok As Boolean = False
    Public ID As Long
    Public ReferenciaJP As String
    ''' <summary>
    ''' This is set once in Load. The query methods declare their own local Tabla, which hides this
    ''' field, so they must write Me.Tabla to reach it.
    ''' </summary>
    Dim Tabla As String
    Private Sub frmAbiertas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If TIPOCAJA = "COBROS" Then
            Tabla = "CABEZAS_PAGOS"
        Else
            Tabla = "CABEZAS"
        End If
        tmrPosicionar.Enabled = True
        grid.DefaultCellStyle.Font = New Font("Arial", 28)
        grid.RowTemplate.Height = 40

    End Sub

    Private Sub grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick

    End Sub

    Private Sub grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellDoubleClick
        Bajar()
    End Sub

    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grid.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Bajar()
        End If
    End Sub
    Private Sub Bajar()
        ' This guard keeps an empty grid from leaving a selection or closing the form.
        If grid.CurrentRow Is Nothing OrElse grid.CurrentRow.Index < 0 Then Exit Sub
        ID = grid.Item(grid.Columns("ID").Index, grid.CurrentRow.Index).Value
        ' Convert.ToString turns a DBNull in OBSERVACIONES into an empty string instead of
        ' failing.
        ReferenciaJP = Convert.ToString(grid.Item(grid.Columns("OBSERVACIONES").Index, grid.CurrentRow.Index).Value)
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Bajar()
    End Sub

    Private Sub txtFecha_Avanza() Handles txtFecha.Avanza
        grid.Focus()
    End Sub

    Private Sub txtFecha_txtLostFocus() Handles txtFecha.txtLostFocus
        Dim CADENA As String = ""
        Dim FECHAE As String
        ' The date is sent as eight digits, year then month then day, to match how FECHA is
        ' compared in the query.
        FECHAE = Format(txtFecha.Fecha, "yyyyMMdd")
        CADENA = " AND STATUS='M' "
        Dim SQL As String = "Select ID, FOLIO, TOTAL, OBSERVACIONES from  " & Me.Tabla & " where FECHA = '" & FECHAE & "'" & CADENA
        Dim Cabezas As New clsNotas
        Dim Tabla As New DataTable
        Tabla = Cabezas.LeerSQL(SQL)
        Cabezas = Nothing
        grid.DataSource = Tabla
        grid.Refresh()
        ' With this pattern, 1234.5 shows as 1,234.50.
        grid.Columns("TOTAL").DefaultCellStyle.Format = "##,##0.00"
        grid.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("FOLIO").Width = grid.Columns("FOLIO").Width * 1.5
        grid.Columns("TOTAL").Width = grid.Columns("TOTAL").Width * 2
        grid.Columns("OBSERVACIONES").Width = grid.Columns("OBSERVACIONES").Width * 3
    End Sub

    Private Sub tmrPosicionar_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrPosicionar.Tick
        ' The timer is switched off first so the initial load runs only once.
        tmrPosicionar.Enabled = False
        txtFecha.Fecha = DameFechaPOS()
        txtUsuario.Texto = GlobalUsuario
        txtCaja.Text = GlobalCaja

        Dim CADENA As String = ""
        Dim FECHAE As String
        FECHAE = Format(txtFecha.Fecha, "yyyyMMdd")
        CADENA = " AND STATUS='M' "
        Dim SQL As String = "Select ID, FOLIO, TOTAL, OBSERVACIONES" & _
                            " from " & _
                            Me.Tabla & " " & _
                            "where " & _
                            "FECHA = '" & FECHAE & "'" & CADENA
        Dim Cabezas As New clsNotas
        Dim Tabla As New DataTable
        Tabla = Cabezas.LeerSQL(SQL)
        Cabezas = Nothing
        grid.DataSource = Tabla
        grid.Refresh()
        grid.Columns("TOTAL").DefaultCellStyle.Format = "##,##0.00"
        grid.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        grid.Columns("FOLIO").Width = grid.Columns("FOLIO").Width * 1.5
        grid.Columns("TOTAL").Width = grid.Columns("TOTAL").Width * 2
        grid.Columns("OBSERVACIONES").Width = grid.Columns("OBSERVACIONES").Width * 3
        ' When the day has no rows, Rows(0) throws; the empty Catch leaves the grid with no
        ' selection.
        Try
            grid.Rows(0).Selected = True
            grid.CurrentCell = grid.Rows(0).Cells(0)
        Catch ex As Exception
        End Try

    End Sub
End Class
