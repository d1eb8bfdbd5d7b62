' Lets the user pick, for one customer, active quotations that still have lines with more quantity
' than has been linked, and returns the selection to the caller through public fields. The caller
' sets Cliente before showing the form. Load copies Cliente into the customer box and locks the
' option on quotations. Refresh runs the query and rebuilds the grid. Accept then collects the
' checked IDs into strID, sets Ok and closes the form. Leaving the customer box looks up and shows
' the customer's name.
Imports System.Data.SqlClient

Public Class frmReferencias
    Public Cliente As String
    Public Referencia As String
    Public TD As String = "P"
    Public Documento As String
    Public Serie As String
    Public Folio As String
    ''' <summary>
    ''' Set to "COTIZACIONES" by Refrescada when the quotations option is checked.
    ''' </summary>
    Public strEnlace As String
    Public strID As String
    ''' <summary>
    ''' Becomes True only when Regresar finds at least one checked row, just before the form closes.
    ''' </summary>
    Public Ok As Boolean = False
    Public Cotizacion As Boolean = False

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Refrescada()
    End Sub

    Private Sub Refrescada()
        Dim strFiltro As String = Nothing
        Dim Dt As DataTable

        ' Load checks this option and disables it, so this branch is what builds the query;
        ' otherwise strFiltro would stay Nothing.
        If optCotizaciones.Checked Then
            ' The GROUP BY folds the header-to-line join into one row per quotation header that
            ' has any line with CANTIDAD above ENLAZADOS; single quotes in the customer key are
            ' doubled.
            strFiltro = "SELECT   dbo.COTIZACIONES_CAB.ID, " & _
            "  dbo.COTIZACIONES_CAB.DOCUMENTO, dbo.COTIZACIONES_CAB.SERIE, dbo.COTIZACIONES_CAB.FOLIO, dbo.COTIZACIONES_CAB.FECHA, " & _
            "dbo.COTIZACIONES_CAB.SUBTOTAL_DESP_DESC,  dbo.COTIZACIONES_CAB.IVA, dbo.COTIZACIONES_CAB.TOTAL FROM    " & _
            "dbo.COTIZACIONES_CAB INNER JOIN  dbo.COTIZACIONES_PART " & _
            "ON dbo.COTIZACIONES_CAB.ID = dbo.COTIZACIONES_PART.IDDOCTO  " & _
            "WHERE dbo.COTIZACIONES_PART.CANTIDAD > dbo.COTIZACIONES_PART.ENLAZADOS AND dbo.COTIZACIONES_CAB.CLIENTE = '" & Replace(txtCliente.Texto, "'", "''") & "' " & _
            " AND dbo.COTIZACIONES_CAB.STATUS='A' " & _
            " GROUP BY dbo.COTIZACIONES_CAB.ID, dbo.COTIZACIONES_CAB.DOCUMENTO, dbo.COTIZACIONES_CAB.SERIE, " & _
            "dbo.COTIZACIONES_CAB.FOLIO, dbo.COTIZACIONES_CAB.FECHA, " & _
            "dbo.COTIZACIONES_CAB.SUBTOTAL_DESP_DESC,  dbo.COTIZACIONES_CAB.IVA, dbo.COTIZACIONES_CAB.TOTAL"
            strEnlace = "COTIZACIONES"
        End If

        Dt = New DataTable
        Dim fn As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection
        ' If no connection can be opened, the grid keeps its previous contents.
        If Not fn.Conexion(cn) Then
            Exit Sub
        End If

        Dt = fn.LeerSQL(strFiltro, cn)

        cn.Close()
        ' Columns are cleared first so repeated refreshes do not pile up SEL checkbox columns.
        Grid.Columns.Clear()

        Dim t As New DataGridViewCheckBoxColumn
        Grid.Columns.Add(t)
        t.HeaderText = "SEL"
        t.Name = "SEL"

        Grid.DataSource = Dt
        Grid.Refresh()

        ' These names must match the query's column names, or the lookup by name fails.
        Grid.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        Grid.Columns("SUBTOTAL_DESP_DESC").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("SUBTOTAL_DESP_DESC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("IVA").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' ID is hidden but still read by Regresar to build strID.
        Grid.Columns("ID").Visible = False

    End Sub

    Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        Dim Columna As String

        Columna = Grid.Columns(e.ColumnIndex).Name
        ' Only the SEL checkbox can be edited; edits to any other column are cancelled.
        Select Case Columna
            Case "SEL"
            Case Else
                e.Cancel = True
        End Select
    End Sub

    Private Sub Regresar()
        Dim i As Integer

        Try

            ' These three values come from the current row, which need not be a checked one; with
            ' no current row the exception is reported by the Catch below.
            Documento = Grid.Item(Grid.Columns("DOCUMENTO").Index, Grid.CurrentRow.Index).Value
            Serie = Grid.Item(Grid.Columns("SERIE").Index, Grid.CurrentRow.Index).Value
            Folio = Grid.Item(Grid.Columns("FOLIO").Index, Grid.CurrentRow.Index).Value
            strID = ""
            For i = 0 To Grid.Rows.Count - 1
                If Grid.Item(Grid.Columns("SEL").Index, i).Value = Nothing Then
                Else
                    ' For example, checked rows with IDs 12 and 15 give "12,15,", which becomes
                    ' "12,15" after the trim below.
                    strID = strID & Grid.Item(Grid.Columns("ID").Index, i).Value & ","
                End If
            Next

            If Len(strID) = 0 Then
                modPOS.Mensaje.Mensaje("Debes seleccionar un documento por lo menos para la referencia.", "", True, False, True)
                Ok = False
            Else
                strID = Mid(strID, 1, Len(strID) - 1) 'quita la última coma
                Ok = True
                ' The form closes only on success, so the caller sees Ok as True together with a
                ' filled strID.
                Me.Close()
            End If

        Catch ex As Exception
            modPOS.Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub

    Private Sub frmReferencias_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtCliente.Texto = Cliente
        optCotizaciones.Enabled = False
        optCotizaciones.Checked = True
    End Sub


    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Regresar()
    End Sub


    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        ' Opens the customer picker and copies its key only when the picker reports OK.
        With New clsClientes.clsClientes
            .Mostrar()
            If .OK Then
                txtCliente.Texto = .Clave
            End If
        End With
        txtCliente.Enfoca()
    End Sub


    Private Sub DatosCliente()
        Dim fn As clsConexiones.clsConexiones
        Dim cn As SqlConnection = Nothing
        Dim Dt As DataTable
        Dim dr As DataRow

        Try

            ' An empty key exits without a query, leaving the name box as it was.
            If Len(txtCliente.Texto) = 0 Then
                txtCliente.Texto = ""
                Exit Sub
            End If

            fn = New clsConexiones.clsConexiones
            cn = New SqlConnection
            If Not fn.Conexion(cn) Then
                txtNombreCliente.Texto = ""
                Exit Sub
            End If

            ' Only NOMBRE from this row is used.
            Dt = fn.LeerSQL("SELECT NOMBRE, CREDITO, DIAS_CREDITO, DESCTO_CONTADO, SALDO, LIM_CREDITO, PRECIO FROM CLIENTES WHERE CLAVE='" & Replace(txtCliente.Texto, "'", "''") & "'", cn)

            If Dt.Rows.Count = 0 Then
                modPOS.Mensaje.Mensaje("El cliente con la clave " & txtCliente.Texto & " no se encontró.", "", True, False, True)
                txtNombreCliente.Texto = ""
            Else
                dr = Dt.Rows(0)
                txtNombreCliente.Texto = dr("NOMBRE")
            End If
        Catch ex As Exception
            txtNombreCliente.Texto = ""
            modPOS.Mensaje.Mensaje(ex.Message, "", True, False, True)
        Finally
            ' Runs on every exit path after the connection object exists, including a failed
            ' Conexion call.
            If cn IsNot Nothing Then
                cn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The name lookup runs each time the customer box loses focus.
    ''' </summary>
    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        DatosCliente()
    End Sub

    Private Sub txtCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCliente.Load

    End Sub
End Class
