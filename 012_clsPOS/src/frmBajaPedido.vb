' Lets the user pick an agent and one of that agent's orders with status A, then returns the
' chosen order through the public fields. On load, the distinct users in the company's orders
' table fill the agent combo. Choosing an agent runs a query through the orders web service, which
' returns a JSON DataSet; its first table is bound to the grid. Accept reads the current grid row
' and closes the form.
Imports Newtonsoft.Json

Public Class frmBajaPedido
    ''' <summary>
    ''' Ok stays False unless Accept succeeds, so the caller should read ID, Observaciones and
    ''' Referencia only when Ok is True.
    ''' </summary>
    Public Ok As Boolean
    Public ID As Long
    Public Observaciones As String
    Public Referencia As String
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    Private Sub cboAgente_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAgente.SelectedIndexChanged
        Dim Empresa As String
        Dim Cmd As String
        Dim Stream As String
        Dim Ds As Data.DataSet
        Dim Dt As Data.DataTable
        'Obtener Numero de empresa
        Empresa = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "EMPRESA", "")
        If Empresa = "" Then
            Mensaje.Mensaje("No se ha configurado la empresa", "", True, False, True)
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim objPed As New ws.wsPedidosOff
        ' Single quotes in the agent name are doubled so it stays one SQL literal, e.g. O'Neil
        ' becomes O''Neil.
        Cmd = "SELECT FECHA, FOLIO, TOTAL, ID, OBSERVACIONES, REFERENCIA FROM " & Empresa & "_PEDIDOS  WHERE STATUS='" & "A" & "' AND " & _
              "USUARIO" & "='" & Replace(Me.cboAgente.Text, "'", "''") & "' ORDER BY FOLIO"
        Stream = objPed.LeerSQL(Cmd)
        Ds = JsonConvert.DeserializeObject(Of Data.DataSet)(Stream)
        Dt = Ds.Tables(0)
        Grid.DataSource = Dt
        Grid.Refresh()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub frmBajaPedido_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Empresa As String
        Dim Stream As String
        Dim row As DataRow
        Dim Ds As Data.DataSet
        Dim Dt As Data.DataTable
        'Obtener Numero de empresa
        Empresa = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "EMPRESA", "")
        Me.Cursor = Cursors.WaitCursor
        Dim objPed As New ws.wsPedidosOff
        ' Each distinct user becomes a combo item, and choosing one fires the selection handler
        ' that fills the grid.
        Stream = objPed.LeerSQL("SELECT DISTINCT(USUARIO) FROM " & Empresa & "_PEDIDOS ORDER BY USUARIO")
        Try
            Ds = JsonConvert.DeserializeObject(Of Data.DataSet)(Stream)
            Dt = Ds.Tables(0)
            'Llenar los agentes
            For Each row In Dt.Rows
                cboAgente.Items.Add(row(0))
            Next
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' If the agent list cannot be read, Accept is disabled, so the form can only close
            ' without a result.
            btnAceptar.Enabled = False
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Try
            ' With an empty grid, CurrentRow is Nothing; the exception is caught below and Ok
            ' stays False.
            ID = Grid.Item(Grid.Columns("ID").Index, Grid.CurrentRow.Index).Value

            ' DBNull cells become empty strings so callers always get a String.
            If Grid.Item("OBSERVACIONES", Grid.CurrentRow.Index).Value IsNot DBNull.Value Then
                Observaciones = Grid.Item(Grid.Columns("OBSERVACIONES").Index, Grid.CurrentRow.Index).Value
            Else
                Observaciones = ""
            End If

            If Grid.Item("REFERENCIA", Grid.CurrentRow.Index).Value IsNot DBNull.Value Then
                Referencia = Grid.Item(Grid.Columns("REFERENCIA").Index, Grid.CurrentRow.Index).Value
            Else
                Referencia = ""
            End If


            Ok = True
            Me.Close()
        Catch ex As Exception
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub
End Class
