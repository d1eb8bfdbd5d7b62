''' <summary>
''' Builds a filtered inventory query for a physical count and opens frmInventarioFisico with it. On
''' load, the code range is prefilled with the lowest and highest Codigo in the table. The refresh
''' buttons reload the distinct Marca and Linea values into their combos and keep the earlier choice
''' if it is still listed. Accepting passes each non-empty filter through MeteCondicion, which joins
''' them with AND in the shared Condicion field, and escapes quotes with Literal. It then closes
''' this form and shows the result form modally.
''' </summary>
Public Class frmFiltroInventarioFisico
    ''' <summary>
    ''' Starts as Nothing, and Len of Nothing is 0, so the first condition added gets no leading
    ''' AND.
    ''' </summary>
    Private Condicion As String

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnRefreshMarca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshMarca.Click
        Dim cnn As New SqlClient.SqlConnection
        Dim C As New clsConexiones.clsConexiones
        Dim RsAux As SqlClient.SqlDataReader
        Dim Cmd As SqlClient.SqlCommand
        Dim Anterior As String
        Dim Consulta As String

        If Not C.Conexion(cnn) Then
            MsgBox("No se pudo establecer conexión")
        Else
            C = Nothing

            Consulta = "SELECT DISTINCT(MARCA) FROM INVENTARIO ORDER BY MARCA"
            Cmd = New SqlClient.SqlCommand(Consulta, cnn)
            RsAux = Cmd.ExecuteReader

            ' The current text is saved before Clear so that BuscaEnCombo can reselect it
            ' afterwards; if it is no longer present, the first item stays selected.
            Anterior = cboMarca.Text
            cboMarca.Items.Clear()
            While RsAux.Read
                ' NULL brands are skipped, so the combo only lists real values.
                If RsAux(0) IsNot DBNull.Value Then
                    cboMarca.Items.Add(RsAux(0))
                    cboMarca.SelectedIndex = 0
                End If
            End While
            BuscaEnCombo(cboMarca, Anterior)

            RsAux.Close()
            cnn.Close()
        End If
    End Sub

    Private Sub btnRefreshLinea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshLinea.Click
        Dim cnn As New SqlClient.SqlConnection
        Dim C As New clsConexiones.clsConexiones
        Dim RsAux As SqlClient.SqlDataReader
        Dim Cmd As SqlClient.SqlCommand
        Dim Anterior As String
        Dim Consulta As String

        If Not C.Conexion(cnn) Then
            MsgBox("No se pudo establecer conexión")
        Else
            C = Nothing

            Consulta = "SELECT DISTINCT(LINEA) FROM INVENTARIO ORDER BY LINEA"
            Cmd = New SqlClient.SqlCommand(Consulta, cnn)
            RsAux = Cmd.ExecuteReader

            Anterior = cboLinea.Text
            cboLinea.Items.Clear()
            While RsAux.Read
                ' NULL lines are skipped, just as NULL brands are in the Marca refresh.
                If RsAux(0) IsNot DBNull.Value Then
                    cboLinea.Items.Add(RsAux(0))
                    cboLinea.SelectedIndex = 0
                End If
            End While
            BuscaEnCombo(cboLinea, Anterior)

            RsAux.Close()
            cnn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Walks the items in order and selects the first one equal to Buscar; if nothing matches, the
    ''' current selection is left as it was.
    ''' </summary>
    Sub BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String)
        Dim I As Integer
        For I = 0 To objCombo.Items.Count - 1
            If Buscar = objCombo.Items(I) Then
                objCombo.SelectedIndex = I
                Exit For
            End If
        Next
    End Sub

    Private Sub frmFiltroInvFisico_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim CC As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        Dim tS As DataTable
        Dim strSQL As String
        If CC.Conexion(Cnn) = False Then
            Exit Sub
        Else
            strSQL = "Select MIN(Codigo) from Inventario"
            tS = CC.LeerSQL(strSQL, Cnn)
            ' On an empty table MIN still returns one row holding NULL, so the IsNull check leaves
            ' the textbox untouched.
            If Not tS.Rows(0).IsNull(0) Then txtCodigoI.Texto = tS.Rows(0).Item(0).ToString()

            strSQL = "Select MAX(Codigo) from Inventario"
            tS = CC.LeerSQL(strSQL, Cnn)
            ' MAX behaves the same way, leaving the upper bound unchanged when the table is empty.
            If Not tS.Rows(0).IsNull(0) Then txtCodigoF.Texto = tS.Rows(0).Item(0).ToString()
            Cnn.Close()
        End If
    End Sub

    Private Sub btnAcepar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAcepar.Click
        Dim Consulta As String
        Dim FrmInvFis As frmInventarioFisico

        Consulta = "SELECT LINEA, CODIGO, DESCRIPCION, EXISTENCIA "
        Consulta += " FROM INVENTARIO"

        ' The range is applied only when both ends are filled in; a single bound on its own is
        ' ignored.
        If Len(txtCodigoI.Texto) > 0 And Len(txtCodigoF.Texto) > 0 Then
            MeteCondicion(" CODIGO BETWEEN '" & Literal(txtCodigoI.Texto) & "' AND '" & Literal(txtCodigoF.Texto) & "' ")
        End If
        If Len(cboLinea.Text) > 0 Then
            MeteCondicion(" LINEA = '" & Literal(cboLinea.Text) & "' ")
        End If
        If Len(cboMarca.Text) > 0 Then
            MeteCondicion(" MARCA = '" & Literal(cboMarca.Text) & "' ")
        End If
        If Len(txtProveedor.Texto) > 0 Then
            MeteCondicion(" PROVEEDOR = '" & Literal(txtProveedor.Texto) & "' ")
        End If
        If Len(txtResponsable.Texto) > 0 Then
            MeteCondicion(" RESPONSABLE = '" & Literal(txtResponsable.Texto) & "' ")
        End If

        ' For example, Linea A and Marca O'Neil give " WHERE  LINEA = 'A'  AND  MARCA = 'O''Neil'
        ' ".
        If Len(Condicion) > 0 Then
            Condicion = " WHERE " & Condicion
        End If

        Consulta += Condicion & "  ORDER BY CODIGO"
        FrmInvFis = New frmInventarioFisico()
        ' strSQL must be set before ShowDialog, because the result form receives its query only
        ' through this field.
        FrmInvFis.strSQL = Consulta
        Me.Close()
        FrmInvFis.ShowDialog()
    End Sub

    Private Sub MeteCondicion(ByVal Texto As String)
        ' AND is added only between conditions, never before the first one.
        If Len(Condicion) > 0 Then
            Condicion += " AND "
        End If
        Condicion += Texto
    End Sub

    Private Function Literal(ByVal Valor As String) As String
        ' Doubling each single quote keeps the value inside the SQL string literal, so ab'c
        ' becomes ab''c.
        Return Replace(Valor, "'", "''")
    End Function

End Class
