' Saves one warehouse document as an .Alm file. The header and its lines are read together into a
' DataSet, the tables are renamed CABEZA and PARTIDAS, and the set is written as XML with its
' schema to a file the user picks. It exits without writing if there is no connection or no
' matching header.
Imports System.Data.SqlClient

Public Class clsExportar
    Sub Exportar(ByVal Documento As String, ByVal Folio As Long)
        Dim Conectar As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection

        If Conectar.Conexion(cn) = False Then Exit Sub

        Dim dsDatos As New DataSet
        ' The two statements fill Tables(0) and Tables(1). The INNER JOIN drops lines whose CODIGO
        ' has no INVENTARIO row.
        Dim Cmd As New SqlCommand("SELECT * FROM DOCTOS_CAB WHERE DOCUMENTO = @DOCUMENTO AND FOLIO = @FOLIO;" & _
                                  "SELECT P.*, I.DESCRIPCION FROM DOCTOS_PART P INNER JOIN INVENTARIO I ON P.CODIGO = I.CODIGO " & _
                                  "WHERE P.IDDOCTO = (SELECT ID FROM DOCTOS_CAB WHERE DOCUMENTO = @DOCUMENTO AND FOLIO = @FOLIO)", cn)
        Cmd.Parameters.AddWithValue("@DOCUMENTO", Documento)
        Cmd.Parameters.AddWithValue("@FOLIO", Folio)
        Dim daDatos As New SqlDataAdapter(Cmd)
        ' Finally closes the connection even if Fill throws.
        Try
            daDatos.Fill(dsDatos)
        Finally
            cn.Close()
        End Try

        'Si no se encontró el documento se sale
        If dsDatos.Tables(0).Rows.Count = 0 Then Exit Sub

        'Se cambia el nombre a la tabla
        dsDatos.Tables(0).TableName = "CABEZA"
        dsDatos.Tables(1).TableName = "PARTIDAS"

        'Exportar el archivo del documento modelo, que lee frmDoctoNeutro.Importar
        Dim sfd As New SaveFileDialog
        Dim NombreArchivo As String = Nothing

        sfd.Filter = "Importación de modelo documento Almácen (*.Alm)|*.Alm"
        sfd.CheckFileExists = False
        sfd.Title = "Selección del archivo"
        sfd.ShowDialog()
        ' A cancelled dialog leaves FileName empty, so NombreArchivo stays Nothing and nothing is
        ' written.
        If Not sfd.FileName = "" Then NombreArchivo = sfd.FileName

        'Se guarda como un XML con esquema incluido
        If NombreArchivo <> "" Then dsDatos.WriteXml(NombreArchivo, XmlWriteMode.WriteSchema)
    End Sub
End Class
