''' <summary>
''' Collects inventory filter criteria (description, code range, supplier, brand and line) and acts
''' on them in one of two ways, chosen by Imprimir. When Imprimir is False, the raw box texts are
''' handed to modInventario.frmCatInventario.FiltroExterno, which applies the filter there.
''' Otherwise the form builds a parameterized query over INVENTARIO, fills a DataSet and closes
''' itself. On load, the code range boxes are preset to the lowest and highest CODIGO in the table,
''' so an untouched range spans every stored code. Each handler opens its own connection through
''' clsConexiones and closes it before finishing.
''' </summary>
Public Class frmFiltroInventario

    ''' <summary>
    ''' Selects the branch taken in btnAceptar_Click. Nothing in this class assigns it, so it stays
    ''' False, the filter path, unless it is set from outside.
    ''' </summary>
    Public Imprimir As Boolean

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        'Salir del formulario
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        Dim SQLCmd As SqlClient.SqlCommand
        Dim Conex As System.Data.SqlClient.SqlConnection
        Dim miDataAdapter As SqlClient.SqlDataAdapter
        Dim misDatos As DataSet
        Dim miTabla As DataTable
        Dim sqlCad As String
        Dim ClsConex As clsConexiones.clsConexiones

        If Imprimir = False Then
            'Enviar los datos al modulo del formulario para actualizar la cadena SQL y actualizar la vista 
            modInventario.frmCatInventario.FiltroExterno(txtDescripcion.Texto, txtCodInicial.Texto, txtCodFinal.Texto, txtProveedor.Texto, txtMarca.Texto, txtLinea.Texto)
            Exit Sub
        Else
            'Extraer la información de la DB para mandarla a un reporte RPT
            misDatos = New DataSet()
            miTabla = New DataTable()

            'Establecemos conexion
            Conex = New SqlClient.SqlConnection
            ClsConex = New clsConexiones.clsConexiones
            ' If no connection can be made, the handler leaves quietly and the form stays open.
            If ClsConex.Conexion(Conex) = False Then Exit Sub

            ' BETWEEN includes both ends. If CODIGO is a text column, the VarChar bounds compare
            ' as text, so "10" falls between "1" and "2".
            sqlCad = "Select * from INVENTARIO WHERE CODIGO BETWEEN @ClaveIni AND @ClaveFin "
            ' Description and brand match anywhere in the column, while supplier and line match
            ' only as a prefix: "ABC" finds "ABCD" but not "XABC". Each clause must be paired with
            ' the matching parameter added further down under the same Len test. A clause without
            ' its parameter makes the command fail on an undeclared variable.
            If Len(txtDescripcion.Texto) > 0 Then sqlCad += " AND DESCRIPCION LIKE '%' + @Descripcion + '%'"
            If Len(txtProveedor.Texto) > 0 Then sqlCad += " AND PROVEEDOR LIKE @Proveedor + '%'"
            If Len(txtMarca.Texto) > 0 Then sqlCad += " AND MARCA LIKE '%' + @Marca + '%'"
            If Len(txtLinea.Texto) > 0 Then sqlCad += " AND LINEA LIKE @Linea + '%'"

            'Abrimos un SqlCommand para ejecutar la consulta con los parametros para prevenir inyeccion SQL
            SQLCmd = New SqlClient.SqlCommand(sqlCad, Conex)
            SQLCmd.Parameters.Add("@ClaveIni", SqlDbType.VarChar)
            SQLCmd.Parameters("@ClaveIni").Value = txtCodInicial.Texto
            SQLCmd.Parameters.Add("@ClaveFin", SqlDbType.VarChar)
            SQLCmd.Parameters("@ClaveFin").Value = txtCodFinal.Texto
            If Len(txtDescripcion.Texto) > 0 Then
                SQLCmd.Parameters.Add("@Descripcion", SqlDbType.VarChar)
                SQLCmd.Parameters("@Descripcion").Value = txtDescripcion.Texto
            End If
            If Len(txtProveedor.Texto) > 0 Then
                SQLCmd.Parameters.Add("@Proveedor", SqlDbType.VarChar)
                SQLCmd.Parameters("@Proveedor").Value = txtProveedor.Texto
            End If
            If Len(txtMarca.Texto) > 0 Then
                SQLCmd.Parameters.Add("@Marca", SqlDbType.VarChar)
                SQLCmd.Parameters("@Marca").Value = txtMarca.Texto
            End If
            If Len(txtLinea.Texto) > 0 Then
                SQLCmd.Parameters.Add("@Linea", SqlDbType.VarChar)
                SQLCmd.Parameters("@Linea").Value = txtLinea.Texto
            End If

            'Abrimos un Adataper para recibir los datos del SqlCommand
            miDataAdapter = New SqlClient.SqlDataAdapter(SQLCmd)
            ' Fill puts the result into the first table of misDatos, which is renamed from its
            ' default name to INVENTARIO.
            miDataAdapter.Fill(misDatos)

            misDatos.Tables(0).TableName = "INVENTARIO"

            Conex.Close()
            Conex = Nothing
            Me.Close()
        End If
    End Sub

    Private Sub frmFiltroClientes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        'separar cada textbox por medio del ENTER
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmFiltroInventario_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Cargar los valores máximo y minimo a los parametros Inicial y final
        Dim Conex As System.Data.SqlClient.SqlConnection
        Dim ClsConex As clsConexiones.clsConexiones
        Dim sqlCad As String
        Dim miTabla As DataTable

        'Realizamos la conexión 
        ClsConex = New clsConexiones.clsConexiones
        Conex = New SqlClient.SqlConnection()
        ' On a failed connection the range boxes keep their designer values.
        If ClsConex.Conexion(Conex) = False Then Exit Sub

        sqlCad = "Select MIN(CODIGO) from INVENTARIO"
        ' Both queries return one row with one column, so Rows(0).Item(0) reads the single
        ' aggregate value.
        miTabla = ClsConex.LeerSQL(sqlCad, Conex)
        txtCodInicial.Texto = miTabla.Rows(0).Item(0).ToString()

        sqlCad = "Select MAX(CODIGO) from INVENTARIO"
        miTabla = ClsConex.LeerSQL(sqlCad, Conex)
        txtCodFinal.Texto = miTabla.Rows(0).Item(0).ToString()

        Conex.Close()

    End Sub
End Class
