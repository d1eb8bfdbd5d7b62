Imports System.Data.SqlClient

Public Class clsExportar
    Sub Exportar(ByVal Tabla As String, ByVal Serie As String, ByVal Folio As Long)

        'El nombre de la tabla solo puede contener letras, dígitos o guión bajo
        If Tabla Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(Tabla, "^\w+$") Then Exit Sub

        Dim Conectar As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection

        If Conectar.Conexion(cn) = False Then Exit Sub

        Dim sqlStatement As String
        Dim dsDatos As New DataSet
        Dim daDatos As SqlClient.SqlDataAdapter
        Dim SerieSQL As String = Replace(Serie, "'", "''")

        'Datos de la cabeza
        sqlStatement = "SELECT     dbo." & Tabla & "_CAB.*, dbo.CLIENTES.*  FROM         dbo." & Tabla & "_CAB INNER JOIN " & _
                       " dbo.CLIENTES ON dbo." & Tabla & "_CAB.CLIENTE = dbo.CLIENTES.CLAVE " & _
                       " WHERE     dbo." & Tabla & "_CAB.FOLIO = " & Folio & " AND dbo." & Tabla & "_CAB.SERIE = '" & SerieSQL & "'"

        Dim dtIDART As New DataTable
        'Leer el ID de la factura desde la tabla SQL
        dtIDART = Conectar.LeerSQL("SELECT ID FROM " & Tabla & "_CAB WHERE FOLIO = " & Folio & " AND SERIE = '" & SerieSQL & "'", cn)

        'Si no se encontró el ID se sale de la función
        Dim drIDREG As DataRow = dtIDART.AsEnumerable().ElementAtOrDefault(0)
        If drIDREG Is Nothing Then
            cn.Close()
            Exit Sub
        End If
        Dim IDART As Long = drIDREG.Item("ID")
        dtIDART = Nothing

        sqlStatement = sqlStatement & ";SELECT     dbo." & Tabla & "_PART.*, dbo.INVENTARIO.*  FROM         dbo." & Tabla & "_PART INNER JOIN dbo.INVENTARIO ON dbo." & Tabla & "_PART.CODIGO = dbo.INVENTARIO.CODIGO" & _
                        " WHERE     dbo." & Tabla & "_PART.IDDOCTO = " & IDART

        Try
            daDatos = New SqlClient.SqlDataAdapter(sqlStatement, cn)
            daDatos.Fill(dsDatos)

            'Se cambia el nombre a la tabla
            dsDatos.Tables(0).TableName = "CABEZA"
            dsDatos.Tables(1).TableName = "PARTIDAS"
        Finally
            cn.Close()
        End Try

        'Exportar el archivo para crear la factura
        Dim sfd As New SaveFileDialog
        Dim NombreArchivo As String = Nothing

        sfd.Filter = "Archivos Modelo (*.mod)|*.mod"
        sfd.CheckFileExists = False
        sfd.Title = "Selección del archivo"
        sfd.ShowDialog()
        If Not sfd.FileName = "" Then NombreArchivo = sfd.FileName

        'Se guarda como un XML con esquema incluido
        If NombreArchivo <> "" Then dsDatos.WriteXml(NombreArchivo, XmlWriteMode.WriteSchema)
    End Sub
End Class
