''' <summary>
''' The document list of the quick receipt (frmRapida20): CargarConf fills cboDocumento with the DEF_DOCTOS
''' documents of the family and selects its default (as 007 frmCompras does for purchases).
''' </summary>
Partial Class frmRapida20

    Private Sub CargarConf(ByVal Fam As String)
        Tipo = Fam
        Familia = Fam
        Dim cn As New clsConexiones.clsConexiones, cnn As New System.Data.SqlClient.SqlConnection
        If Not cn.Conexion(cnn) Then Exit Sub
        Dim Cmd As New System.Data.SqlClient.SqlCommand("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO=@TIPO AND FAMILIA=@FAMILIA ORDER BY CLAVE", cnn)
        Cmd.Parameters.AddWithValue("@TIPO", Tipo)
        Cmd.Parameters.AddWithValue("@FAMILIA", Familia)
        Dim Datos As New DataTable
        Datos.Load(Cmd.ExecuteReader())
        cboDocumento.Items.Clear()
        For Each dr As DataRow In Datos.Rows
            If cboDocumento.Items.Count > UBound(Doctos) Then Exit For
            Doctos(cboDocumento.Items.Count).Clave = dr(0)
            Doctos(cboDocumento.Items.Count).Descripcion = dr(1)
            cboDocumento.Items.Add(dr(1))
        Next
        Concepto = cn.BuscaDefault(Tipo, Familia, cnn)
        cnn.Close()
        For i As Integer = 0 To cboDocumento.Items.Count - 1
            If Doctos(i).Clave = Concepto Then cboDocumento.SelectedIndex = i
        Next
    End Sub

End Class
