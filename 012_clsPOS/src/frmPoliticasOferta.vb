' Lists the saved offer policies in a grid and lets the user create, open, delete, export and
' import them from a toolbar, all through clsConexiones against the POLITICAS, POL_DOCTOS and
' POL_INVENTARIO tables. Exportar writes those tables plus their schema to a .Pol XML file, and
' Cargar reads such a file back to replace the stored policies. The table order written by
' Exportar is the order Cargar reads by position, so the two must change together. Every action
' that alters data ends by calling Refrescar so the grid shows the database again.
Option Explicit On
Imports System.Data.SqlClient

Public Class frmPoliticasOferta

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The button's Tag picks the action; a Tag of 4 or any other value not listed does nothing.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Dim Opt As Object

        Opt = e.Button.Tag

        Select Case Opt
            Case 0
                Me.Refrescar()
            Case 1
                ' After the new-policy dialog closes, the grid is reloaded so a policy saved there
                ' appears at once.
                Dim FrmPoliticas As New frmPoliticas2015
                FrmPoliticas.ShowDialog()
                FrmPoliticas = Nothing
                Me.Refrescar()
            Case 2
                Me.Ver()
            Case 3
                Me.Eliminar()
            Case 5
                Me.Exportar()
            Case 6
                Me.Cargar()
        End Select
    End Sub

    Private Sub Cargar()
        Dim open As New OpenFileDialog()

        open.Filter = "Importación de modelo documento Almácen (*.Pol)|*.Pol"
        open.CheckFileExists = True
        open.Title = "Selección del archivo"
        open.ShowDialog()

        If open.FileName <> "" Then
            Dim Archivo As String = open.FileName

            '--- leer el esquema
            Dim ds As New DataSet()
            ' The file carries its own schema (Exportar writes it with WriteSchema), so the tables
            ' come back typed and in export order: policies, their documents, then their
            ' inventory.
            ds.ReadXml(Archivo)

            '--- crear la lista control
            Dim dtDocumento As DataTable = ds.Tables(0)
            Dim dtDoctos As DataTable = ds.Tables(1)
            Dim dtTraspasos As DataTable = ds.Tables(2)
            ' The ID column is dropped from the document and inventory tables only, so those rows
            ' are inserted without the ID values stored in the file.
            dtDoctos.Columns.Remove("ID")
            dtTraspasos.Columns.Remove("ID")

            Dim Con As New clsConexiones.clsConexiones
            Dim cnn As New SqlConnection
            ' If no connection can be opened, the import stops without a message and nothing is
            ' deleted.
            If Con.Conexion(cnn) = False Then
                Exit Sub
            End If

            ' All three tables are emptied before any insert, so the file replaces the whole set
            ' rather than merging into it.
            ' One transaction: a file that fails to load leaves the saved policies as they were.
            Dim Trans As SqlTransaction = cnn.BeginTransaction()
            Try
                Con.EjecutaSQLAtomico("Delete from Politicas", cnn, Trans)
                Con.EjecutaSQLAtomico("Delete from Pol_Inventario", cnn, Trans)
                Con.EjecutaSQLAtomico("Delete from Pol_Doctos", cnn, Trans)

                ' Inserts start only after all three deletes have run inside the same transaction.
                Con.GrabarVariosAtomico("POLITICAS", dtDocumento, cnn, Trans)
                Con.GrabarVariosAtomico("POL_INVENTARIO", dtTraspasos, cnn, Trans)
                Con.GrabarVariosAtomico("POL_DOCTOS", dtDoctos, cnn, Trans)
                Trans.Commit()
            Catch ex As Exception
                Trans.Rollback()
                modPOS.Mensaje.Mensaje(ex.Message, "", True, False, True)
                Exit Sub
            Finally
                cnn.Close()
            End Try

            ' Reached only after a commit; on failure the catch has already shown the error and
            ' left.
            Refrescar()

            modPOS.Mensaje.Mensaje("Politicas de Oferta cargadas con éxito.", "", True, False, True)
        End If
    End Sub

    Public Sub Exportar()
        Dim save As New SaveFileDialog()
        save.Filter = "Exportación del archivo de Politicas de Oferta (*.Pol)|*.Pol"
        save.CheckFileExists = False
        save.Title = "Selección del archivo"
        save.ShowDialog()
        Dim Archivo As String

        ' A cancelled dialog leaves FileName empty, so the export stops before any connection is
        ' made.
        If save.FileName <> "" Then
            Archivo = save.FileName
        Else
            Exit Sub
        End If

        Dim Con As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        ' The result of Conexion is not checked here, unlike in the other methods.
        Con.Conexion(cnn)

        Dim ds As New DataSet
        Dim Da As SqlDataAdapter
        Dim Sql As String

        Dim IDDOCTO As Long

        ' The batch returns four result sets, which Fill loads as four tables in this order.
        Sql = "SELECT   * FROM  POLITICAS; SELECT * FROM POL_DOCTOS; SELECT * FROM POL_INVENTARIO"
        Sql += ";SELECT     dbo.DOCTOS_PART.*, dbo.INVENTARIO.*  " & _
        "FROM   dbo.DOCTOS_PART INNER JOIN  dbo.INVENTARIO ON dbo.DOCTOS_PART.CODIGO = dbo.INVENTARIO.CODIGO " & _
        " WHERE dbo.DOCTOS_PART.IDDOCTO = " & IDDOCTO

        Da = New SqlDataAdapter(Sql, cnn)
        Da.Fill(ds)

        ' These names are written into the file; the fourth table keeps the default name Fill
        ' gives it (Table3).
        ds.Tables(0).TableName = "CABEZA"
        ds.Tables(1).TableName = "DOCUMENTOS"
        ds.Tables(2).TableName = "INVENTARIO"

        cnn.Close()
        cnn = Nothing
        ds.WriteXml(Archivo, XmlWriteMode.WriteSchema)
        ds = Nothing

        modPOS.Mensaje.Mensaje("Archivo de politicas de oferta creádo con éxito.", "", True, False, True)
    End Sub

    Private Sub Refrescar()
        Me.Grid.RowsDefaultCellStyle.BackColor = Color.White
        Me.Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue

        Dim Dt As New DataTable

        Dim Con As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        If Con.Conexion(cnn) = False Then
            Exit Sub
        End If

        ' The grid shows only these four columns; CLAVE is the column Ver and Eliminar read to
        ' find the selected policy.
        Dt = Con.LeerSQL("Select CLAVE, DESCRIPCION, STATUS, TIPOOFERTA from POLITICAS order by CLAVE", cnn)
        cnn.Close()

        Me.Grid.DataSource = Dt
        Me.Grid.Refresh()

    End Sub

    Private Sub Ver()
        Try
            ' With no current row this throws, and the empty catch turns it into doing nothing.
            Dim id As String = CStr(Grid.Item(Grid.Columns("CLAVE").Index, Grid.CurrentRow.Index).Value)
            Dim FrmPoliticas As New frmPoliticas2015
            ' The dialog opens the existing policy for editing; the grid is not refreshed
            ' afterwards.
            FrmPoliticas.Editar = True
            FrmPoliticas.Clave = id
            FrmPoliticas.ShowDialog()
            FrmPoliticas = Nothing
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Eliminar()
        Try
            ' The key is read before asking for confirmation so it can appear in the question.
            Dim cve As String = CStr(Grid.Item(Grid.Columns("CLAVE").Index, Grid.CurrentRow.Index).Value)
            If Not modPOS.Mensaje.Mensaje("¿Deseas eliminar la politica " & cve & "?", "", False, True, True) Then
                Exit Sub
            End If

            Dim Con As New clsConexiones.clsConexiones
            Dim cnn As New SqlConnection
            If Con.Conexion(cnn) = False Then
                Exit Sub
            End If

            ' Single quotes are doubled for the SQL literal, so a key like A'1 is sent as 'A''1'.
            Dim cveSql As String = Replace(cve, "'", "''")
            Try
                ' Each delete runs on its own with no transaction, so if one throws, the deletes
                ' before it stay applied.
                Con.EjecutaSQL("Delete from Politicas where Clave = '" & cveSql & "'", cnn)
                Con.EjecutaSQL("Delete from Pol_Inventario where Clave ='" & cveSql & "'", cnn)
                Con.EjecutaSQL("Delete from Pol_Doctos where Clave_pol='" & cveSql & "'", cnn)
                Con.EjecutaSQL("Delete from Inventario where Codigo='" & cveSql & "'", cnn)
            Catch ex As Exception
                modPOS.Mensaje.Mensaje(ex.Message, "", True, False, True)
                Exit Sub
            Finally
                cnn.Close()
            End Try

            Refrescar()

            modPOS.Mensaje.Mensaje("Politica eliminada con éxito.", "", True, False, True)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmPoliticasOferta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Refrescar()
    End Sub

    ''' <summary>
    ''' Double-clicking any cell opens the current row's policy, the same as the Ver toolbar button.
    ''' </summary>
    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        Ver()
    End Sub
End Class
