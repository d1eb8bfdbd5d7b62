' Saves query results to an XML file chosen through a save dialog, writing the schema with the
' data so column types survive a reload into a DataSet. Exportar2 writes a DataTable already in
' memory. Exportar builds one document's header and detail rows from the pair of tables named by
' the Tabla prefix, found by series and folio. Cancelling the dialog leaves FileName empty, and
' either method then ends without writing.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Public Class clsExportar
    Public Sub Exportar2(ByVal Tabla As DataTable)
        Dim Abrirgd As New SaveFileDialog
        Dim f As String
        Dim Ds As DataSet

        Abrirgd.Filter = "Archivos Modelo (*.modcv)|*.modcv"
        Abrirgd.CheckFileExists = False
        Abrirgd.Title = "Guardar Archivo Modelo"
        Abrirgd.ShowDialog()

        If Not Abrirgd.FileName = "" Then f = Abrirgd.FileName Else Exit Sub

        Ds = New DataSet
        ' Adding throws if the table already belongs to another DataSet, and it also renames the
        ' caller's table to TRASPASO.
        Ds.Tables.Add(Tabla)
        Ds.Tables(0).TableName = "TRASPASO"
        Ds.WriteXml(f, XmlWriteMode.WriteSchema)
    End Sub

    Public Sub Exportar(ByVal Tabla As String, ByVal Serie As String, ByVal Folio As Long)
        Dim Conn As clsConexiones.clsConexiones
        Dim Abrirgd As New SaveFileDialog
        Dim f As String
        Dim Ds As DataSet
        Dim da As SqlDataAdapter
        Dim rowDoc As DataRow
        Dim tblDocCabeza As DataTable
        Dim SQL As String
        Dim idDoc As Long

        Dim Cnn As New SqlClient.SqlConnection

        Abrirgd.Filter = "Archivos Modelo (*.mod)|*.mod"
        Abrirgd.CheckFileExists = False
        Abrirgd.Title = "Guardar Archivo Modelo"
        Abrirgd.ShowDialog()

        If Not Abrirgd.FileName = "" Then f = Abrirgd.FileName Else Exit Sub
        Conn = New clsConexiones.clsConexiones
        Cnn = New SqlClient.SqlConnection

        If Not Conn.Conexion(Cnn) Then Exit Sub

        Ds = New DataSet

        SQL = "SELECT     dbo." & Tabla & "_CAB.*, dbo.CLIENTES.NOMBRE  FROM dbo." & Tabla & "_CAB INNER JOIN " & _
        " dbo.CLIENTES ON dbo." & Tabla & "_CAB.CLIENTE = dbo.CLIENTES.CLAVE " & _
        " WHERE dbo." & Tabla & "_CAB.FOLIO = " + CStr(Folio) & " AND dbo." & Tabla & "_CAB.SERIE = '" & Replace(Serie, "'", "''") & "'"

        tblDocCabeza = New DataTable
        Try
        ' Serie has its single quotes doubled so it stays one string literal; Folio is numeric and
        ' is inserted directly.
        tblDocCabeza = Conn.LeerSQL("SELECT ID FROM " & Tabla & "_CAB WHERE FOLIO = " & CStr(Folio) & " AND " & _
                             "SERIE = '" & Replace(Serie, "'", "''") & "'", Cnn)
        ' Rows(0) throws when no document matches, skipping the export; the Finally still closes
        ' the connection.
        rowDoc = tblDocCabeza.Rows(0)
        idDoc = rowDoc("ID")
        tblDocCabeza = Nothing

        ' Both SELECTs run as one batch, so Fill creates two tables in statement order: header
        ' first, then lines joined by IDDOCTO.
        SQL = SQL & ";SELECT     dbo." & Tabla & "_PART.*, dbo.INVENTARIO.DESCRIPCION " & _
        " FROM   dbo." & Tabla & "_PART INNER JOIN " & _
        " dbo.INVENTARIO ON dbo." & Tabla & "_PART.CODIGO = dbo.INVENTARIO.CODIGO " & _
        " WHERE dbo." & Tabla & "_PART.IDDOCTO = " & idDoc

        da = New SqlDataAdapter(SQL, Cnn)
        da.Fill(Ds)
        Ds.Tables(0).TableName = "CABEZA"
        Ds.Tables(1).TableName = "PARTIDAS"

        Finally
            Cnn.Close()
        End Try

        Ds.WriteXml(f, XmlWriteMode.WriteSchema)
        Ds = Nothing
    End Sub

End Class
