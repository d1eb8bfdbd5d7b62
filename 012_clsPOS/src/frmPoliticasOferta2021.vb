' Lists offer promotions in a grid and lets the user open, delete, export or import offer
' policies. Every action opens its own SqlConnection through clsConexiones and closes it when
' done, and each change to the data ends with Refrescar so the grid shows what is now stored.
' Exportar and Cargar share a .Pol XML format: the policy, document and inventory tables are
' written in that order, and Cargar reads them back by position. The toolbar and a double-click on
' the grid send the user to these routines.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Public Class frmPoliticasOferta2021


    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Picks the action from the button's Tag. Tags 0, 1, 2, 3, 5 and 6 are handled, and any other
    ''' tag does nothing. After the new-policy dialog closes, the grid is reloaded so that a policy
    ''' saved there appears.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        Select Case e.Button.Tag
            Case 0
                Refrescar()
            Case 1
                Dim Frm As frmPoliticas2021
                Frm = New frmPoliticas2021()
                Frm.ShowDialog()
                Frm = Nothing
                Refrescar()
            Case 2
                Ver()
            Case 3
                Eliminar()
            Case 5
                Exportar()
            Case 6
                Cargar()
        End Select

    End Sub
    ''' <summary>
    ''' Replaces all stored policies with the contents of a .Pol file chosen by the user, inside one
    ''' transaction.
    ''' </summary>
    Private Sub Cargar()
        Dim Dialogo As New System.Windows.Forms.OpenFileDialog
        Dim Ruta As String
        Dim dsDatos As DataSet
        Dim dtPolitica As DataTable
        Dim dtInventario As DataTable
        Dim dtDoctos As DataTable

        Dialogo.Filter = "Importación de modelo documento Almácen (*.Pol)|*.Pol"
        Dialogo.CheckFileExists = True
        Dialogo.Title = "Selección del archivo"
        Dialogo.ShowDialog()
        ' A cancelled dialog leaves FileName empty, so nothing is read or deleted.
        If Dialogo.FileName <> "" Then
            Ruta = Dialogo.FileName
        Else
            Exit Sub
        End If
        dsDatos = New DataSet
        dsDatos.ReadXml(Ruta)
        ' Tables are taken by position, in the order Exportar writes them: 0 is the policy header,
        ' 1 is the documents and 2 is the inventory.
        dtPolitica = dsDatos.Tables(0)
        dtDoctos = dsDatos.Tables(1)
        ' The document and inventory rows are saved without the ID column from the file.
        dtDoctos.Columns.Remove("ID")
        dtInventario = dsDatos.Tables(2)
        dtInventario.Columns.Remove("ID")

        Dim Cnn As New clsConexiones.clsConexiones
        Dim Conexion As SqlConnection

        Conexion = New SqlConnection
        ' If the connection fails, the routine ends quietly and the database is not touched.
        If Not Cnn.Conexion(Conexion) Then
            Exit Sub
        Else
            ' Importing replaces every policy in this database rather than merging.
            ' One transaction: a file that fails to load leaves the saved policies as they were.
            Dim Trans As SqlTransaction = Conexion.BeginTransaction()
            Try
                Cnn.EjecutaSQLAtomico("Delete from Politicas", Conexion, Trans)
                Cnn.EjecutaSQLAtomico("Delete from Pol_Inventario", Conexion, Trans)
                Cnn.EjecutaSQLAtomico("Delete from Pol_Doctos", Conexion, Trans)


                ' The inserts run after all three deletes in the same transaction. A failing
                ' insert therefore also rolls back the deletes.
                Cnn.GrabarVariosAtomico("POLITICAS", dtPolitica, Conexion, Trans)
                Cnn.GrabarVariosAtomico("POL_INVENTARIO", dtInventario, Conexion, Trans)
                Cnn.GrabarVariosAtomico("POL_DOCTOS", dtDoctos, Conexion, Trans)
                Trans.Commit()
            Catch ex As Exception
                Trans.Rollback()
                Mensaje.Mensaje(ex.Message, "", True, False, True)
                Exit Sub
            Finally
                Conexion.Close()
            End Try

            ' This is reached only when the commit succeeds, because the Catch block exits first,
            ' and the Finally block has closed the connection by then.
            Refrescar()
            Mensaje.Mensaje("Politicas de Oferta cargadas con éxito.", "", True, False, True)
        End If

    End Sub

    ''' <summary>
    ''' Writes the policy tables to a .Pol XML file that Cargar can load again.
    ''' </summary>
    Public Sub Exportar()
        Dim Dialogo As New System.Windows.Forms.SaveFileDialog
        Dim Ruta As String

        Dialogo.Filter = "Exportación del archivo de Politicas de Oferta (*.Pol)|*.Pol"
        Dialogo.CheckFileExists = False
        Dialogo.Title = "Selección del archivo"
        Dialogo.ShowDialog()
        If (Dialogo.FileName <> "") Then
            Ruta = Dialogo.FileName
        Else
            Exit Sub
        End If

        Dim Cnn As New clsConexiones.clsConexiones
        Dim Conexion As New SqlConnection
        Dim Sql As String
        Cnn.Conexion(Conexion)
        Dim DS As New DataSet
        Dim DA As SqlDataAdapter
        Dim IDDocto As Long
        ' The batch returns four result sets. Fill names them Table, Table1, Table2 and Table3.
        ' Only the first three are renamed below, so the joined document-and-inventory set keeps
        ' the name Table3.
        Sql = "SELECT   * FROM  POLITICAS; SELECT * FROM POL_DOCTOS; SELECT * FROM POL_INVENTARIO"
        Sql += ";SELECT     dbo.DOCTOS_PART.*, dbo.INVENTARIO.* " & _
            " FROM   dbo.DOCTOS_PART INNER JOIN " & _
            " dbo.INVENTARIO ON dbo.DOCTOS_PART.CODIGO = dbo.INVENTARIO.CODIGO  " & _
            "WHERE dbo.DOCTOS_PART.IDDOCTO = " & IDDocto

        DA = New SqlDataAdapter(Sql, Conexion)
        DA.Fill(DS)
        DS.Tables(0).TableName = "CABEZA"
        DS.Tables(1).TableName = "DOCUMENTOS"
        DS.Tables(2).TableName = "INVENTARIO"
        Conexion.Close()
        Conexion = Nothing
        ' WriteSchema stores the table structure in the file, so ReadXml in Cargar rebuilds the
        ' same columns and types.
        DS.WriteXml(Ruta, XmlWriteMode.WriteSchema)
        DS = Nothing
        Mensaje.Mensaje("Archivo de politicas de oferta creádo con éxito.", "", True, False, True)
    End Sub

    ''' <summary>
    ''' Reloads the grid from PROMOS with the newest ID first and sets white and light-blue
    ''' alternating row colours. A failed connection leaves the grid unchanged.
    ''' </summary>
    Private Sub Refrescar()
        Dim Tabla As DataTable
        Dim Cnn As clsConexiones.clsConexiones
        Dim Conexion As SqlConnection

        Grid.RowsDefaultCellStyle.BackColor = Color.White
        Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue

        Tabla = New DataTable
        Cnn = New clsConexiones.clsConexiones
        Conexion = New SqlConnection
        If Not Cnn.Conexion(Conexion) Then
            Exit Sub
        Else
            Tabla = Cnn.LeerSQL("Select ID, CLAVE, PROMO AS DESCRIPCION, STATUS, VIGENCIA, FECHAI, FECHAF from PROMOS order by ID DESC", Conexion)
            Conexion.Close()
            Me.Grid.DataSource = Tabla
            Me.Grid.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Opens the policy editor in edit mode for the CLAVE of the current row. Any error, such as
    ''' having no current row, is ignored and nothing opens.
    ''' </summary>
    Private Sub Ver()
        Try
            Dim Clave As String
            Clave = Me.Grid.Item("CLAVE", Me.Grid.CurrentRow.Index).Value
            Dim frm As New frmPoliticas2021
            frm.Editar = True
            frm.ClaveP = Clave
            frm.ShowDialog()
            frm = Nothing
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected promotion after the user confirms, along with the policies linked to
    ''' it.
    ''' </summary>
    Private Sub Eliminar()
        Try
            Dim Clave, Descr As String
            Dim Procede As Boolean

            ' The grid's ID value is the key. Policies are linked to a promotion when their LINEA
            ' equals this ID.
            Clave = Me.Grid.Item("ID", Me.Grid.CurrentRow.Index).Value
            Descr = Me.Grid.Item("DESCRIPCION", Me.Grid.CurrentRow.Index).Value

            Procede = Mensaje.Mensaje("¿Deseas eliminar las politica del agrupador " & Descr & "?", "", False, True, True)

            If Not Procede Then
                Exit Sub
            Else
                Dim cnn As New clsConexiones.clsConexiones
                Dim Conexion As SqlConnection

                Conexion = New SqlConnection
                If Not cnn.Conexion(Conexion) Then
                    Exit Sub
                End If
                Dim Tabla As DataTable

                Tabla = New DataTable
                Try
                    Tabla = cnn.LeerSQL("SELECT * FROM POLITICAS WHERE LINEA='" & Replace(Clave, "'", "''") & "'", Conexion)
                    ' For each linked policy, its inventory rows (matched on Clave) and its
                    ' document rows (matched on Clave_pol) are deleted first. These statements run
                    ' one by one and are not wrapped in a transaction.
                    For Each Dr As DataRow In Tabla.Rows
                        cnn.EjecutaSQL("Delete from Pol_Inventario where Clave ='" & Replace(Dr("CLAVE").ToString(), "'", "''") & "'", Conexion)
                        cnn.EjecutaSQL("Delete from Pol_Doctos where Clave_pol='" & Replace(Dr("Clave").ToString(), "'", "''") & "'", Conexion)
                    Next
                    ' Val turns the ID text into a number, so text that is not numeric gives 0.
                    cnn.EjecutaSQL("Delete from Promos where ID = " & Val(Clave), Conexion)
                    cnn.EjecutaSQL("Delete from Politicas where LINEA = '" & Replace(Clave, "'", "''") & "'", Conexion)
                Catch ex As Exception
                    Mensaje.Mensaje(ex.Message, "", True, False, True)
                    Exit Sub
                Finally
                    Conexion.Close()
                End Try

                Refrescar()

                Mensaje.Mensaje("Politica eliminada con éxito.", "", True, False, True)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmPoliticasOferta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Refrescar()
    End Sub


    ''' <summary>
    ''' Double-clicking any cell opens the editor for the current row, the same as the toolbar's
    ''' view button.
    ''' </summary>
    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        Call Ver()
    End Sub

End Class
