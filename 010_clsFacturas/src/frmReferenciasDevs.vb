''' <summary>
''' A dialog that lists one customer's invoices or delivery notes that still have items left to
''' return, so the caller can pick one as a reference. The caller sets Cliente before showing it,
''' and loading fills the grid from the database. Choosing a row, by the accept button or a
''' double-click, copies its DOCUMENTO, SERIE and FOLIO into the public fields, sets Ok and closes
''' the form. The refresh button re-runs the query with the current radio and checkbox choices.
''' </summary>
Public Class frmReferenciasDevs
    Public Cliente As String
    Public Referencia As String
    Public Documento As String
    Public Serie As String
    Public Folio As String
    ''' <summary>
    ''' Ok stays False unless a row was chosen, so callers should check it before reading Documento,
    ''' Serie and Folio.
    ''' </summary>
    Public Ok As Boolean = False
    
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Refrescada()
    End Sub

    Private Sub Refrescada()

        Dim DetallePedidos As New DataTable
        Dim Consulta As String
        Dim Conn As New SqlClient.SqlConnection
        Dim Conexiones As New clsConexiones.clsConexiones
        Dim Tabla As String
        Dim Saldadas As String
        '---------seleccion del documento a cargar -----------------------------
        If (radFacturas.Checked) Then
            Tabla = "FACTURAS"

        ElseIf (radRemisiones.Checked) Then
            Tabla = "REMISIONES"
        End If
        '---------FILTROS------------------------------------------------
        If Not (Me.chkSaldadas.Checked) Then
            Saldadas = " AND dbo." & Tabla & "_CAB.SALDADO = 0 "
        End If

        ' The join keeps documents with at least one line where DEVOLUCIONES is below CANTIDAD,
        ' and GROUP BY collapses that back to one row per header.
        Consulta = "SELECT TOP (100) PERCENT dbo." & Tabla & "_CAB.DOCUMENTO, dbo." & Tabla & "_CAB.SERIE, dbo." & Tabla & "_CAB.FOLIO, dbo." & Tabla & "_CAB.FECHA, " & _
                    " dbo." & Tabla & "_CAB.SUBTOTAL_DESP_DESC, dbo." & Tabla & "_CAB.IVA, dbo." & Tabla & "_CAB.TOTAL" & _
                    " FROM dbo." & Tabla & "_CAB INNER JOIN " & _
                    " dbo." & Tabla & "_PART ON dbo." & Tabla & "_CAB.ID = dbo." & Tabla & "_PART.IDDOCTO" & _
                    " WHERE " & _
                    " dbo." & Tabla & "_PART.DEVOLUCIONES < " & _
                    " dbo." & Tabla & "_PART.CANTIDAD AND dbo." & Tabla & "_CAB.CLIENTE = '" & Replace(Cliente, "'", "''") & "' " & Saldadas & " GROUP BY dbo." & Tabla & "_CAB.DOCUMENTO, dbo." & Tabla & "_CAB.SERIE, dbo." & Tabla & "_CAB.FOLIO, dbo." & Tabla & "_CAB.FECHA,  " & _
                    " dbo." & Tabla & "_CAB.SUBTOTAL_DESP_DESC, dbo." & Tabla & "_CAB.IVA, dbo." & Tabla & "_CAB.TOTAL, dbo." & Tabla & "_CAB.ID " & _
                    " ORDER BY dbo." & Tabla & "_CAB.ID"

        DetallePedidos = New DataTable
        Conexiones = New clsConexiones.clsConexiones
        Conn = New SqlClient.SqlConnection

        ' If no connection opens, the grid keeps its previous contents.
        If Not Conexiones.Conexion(Conn) Then
            Exit Sub
        End If

        DetallePedidos = Conexiones.LeerSQL(Consulta, Conn)

        Me.Grid.DataSource = DetallePedidos
        Me.Grid.Refresh()
        Conn.Close()
        'Damos formato de moneda a las columnas que lo requieren

        Grid.Columns("DOCUMENTO").ValueType = System.Type.GetType("System.String")
        Grid.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        Grid.Columns("SUBTOTAL_DESP_DESC").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("SUBTOTAL_DESP_DESC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("IVA").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


    End Sub
    Private Sub Regresar()
        ' With no current row, such as an empty grid, the fields and Ok stay unchanged.
        If Grid.CurrentRow Is Nothing OrElse Grid.CurrentRow.Index = -1 Then
            Exit Sub
        End If
        Documento = Grid.Item(Grid.Columns("DOCUMENTO").Index, Grid.CurrentRow.Index).Value
        Serie = Grid.Item(Grid.Columns("SERIE").Index, Grid.CurrentRow.Index).Value
        Folio = Grid.Item(Grid.Columns("FOLIO").Index, Grid.CurrentRow.Index).Value
        Ok = True
        Me.Close()
    End Sub
    Private Sub frmReferencias_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Cliente must be set before loading, since it feeds both this display and the query
        ' filter.
        txtCliente.Texto = Cliente
        Refrescada()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Regresar()
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        Regresar()
    End Sub
End Class
