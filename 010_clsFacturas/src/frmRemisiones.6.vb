' Supports the remissions form: it loads the active kit promotions valid on the POS date into
' PromoKitt, fills a detail grid row from a product lookup, and loads the document types the user
' may create and selects the default one. CargaPoliticasKitts runs only when PROMOCIONESFACT in
' Conf.ini is true. The database methods each open a connection through clsConexiones and close it
' when done. Their shared state is PromoKitt, Doctos, Tipo, Familia, Concepto and Editar, and
' CargarConf sets Tipo and Familia before it asks for the default document.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports clsFormasPago
Imports System.Data.OleDb
Imports clsTermica80

Partial Public Class frmRemisiones
    Inherits System.Windows.Forms.Form

    '-------------PERSONALIZACION JALRITO-----
    '-------------------------------------

    Private Sub CargaPoliticasKitts()
        Dim Conexion As New clsConexiones.clsConexiones
        Dim SQLConexion As New SqlConnection
        Dim DataRowPoliticas As DataRow
        Dim DataRowPolDoctos As DataRow
        Dim DataRowPolInventario As DataRow

        Dim DataTablePoliticas As New DataTable
        Dim DataTablePolInventario As New DataTable
        Dim DataTablePolDoctos As New DataTable
        Dim Sql As String
        Dim cn As Integer
        Dim SqlPolDoctos As String
        Dim i As Integer
        Dim b As Integer
        Dim FechaInicial As Date
        Dim FechaFinal As Date

        Dim FechaPOS As Date

        'PARA INDICARLE SI QUIERE LOS KITTS O NO EN LA FACTURA ELECTRONICA
        Dim PROMOCIONESFACT = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PROMOCIONESFACT", False))

        ' When the setting is off, the method returns before PromoKitt is resized, so any earlier
        ' contents of PromoKitt stay as they were.
        If PROMOCIONESFACT = False Then
            Return
        End If


        ' The connection is opened before the Try block, and the Finally block closes it on a
        ' normal exit and on an exception.
        Conexion.Conexion(SQLConexion)
        Try

        DataTablePoliticas = New DataTable
        DataTablePolInventario = New DataTable
        DataTablePolDoctos = New DataTable

        cn = 0
        ' Only KITTS-type policies with STATUS 'A' are read, and only those that have at least one
        ' POL_DOCTOS row.
        SqlPolDoctos = "SELECT     dbo.POLITICAS.CLAVE, dbo.POLITICAS.DESCRIPCION, dbo.POLITICAS.VIGENCIA, dbo.POLITICAS.FECHAI, dbo.POLITICAS.FECHAF, " & _
                       "  dbo.POLITICAS.CANTIDAD, dbo.POLITICAS.PRECIO_OFERTA " & _
                       " FROM         dbo.POLITICAS " & _
                       " WHERE EXISTS (SELECT * FROM dbo.POL_DOCTOS WHERE dbo.POLITICAS.CLAVE = dbo.POL_DOCTOS.CLAVE_POL) " & _
                       " AND dbo.POLITICAS.TIPOPOLITICA='KITTS' " & _
                       " AND dbo.POLITICAS.STATUS = 'A'"
        DataTablePoliticas = Conexion.LeerSQL(SqlPolDoctos, SQLConexion)
        ' PromoKitt is reset to one slot. Index 0 is never filled and promotions occupy 1..cn, so
        ' when no policy qualifies only the empty slot 0 is left.
        ReDim PromoKitt(0)
        cn = 0
        If DataTablePoliticas.Rows.Count > 0 Then
            For Each DataRowPoliticas In DataTablePoliticas.Rows

                ' Policies whose VIGENCIA is false are skipped entirely. They are not loaded as
                ' undated promotions.
                If DataRowPoliticas("VIGENCIA") = True Then

                    FechaInicial = DataRowPoliticas("FECHAI")
                    FechaFinal = DataRowPoliticas("FECHAF")

                    FechaPOS = DameFechaPOS()


                    ' Both ends of the range are inclusive, so a policy whose FECHAF equals the
                    ' POS date still loads.
                    If FechaInicial <= FechaPOS And FechaFinal >= FechaPOS Then

                        cn = cn + 1
                        ' Preserve keeps the earlier entries, and the array grows by one for each
                        ' qualifying policy. After three policies its bounds are 0..3.
                        ReDim Preserve PromoKitt(cn)
                        PromoKitt(cn).Clave = DataRowPoliticas("CLAVE")
                        'Despeja la politica y la mete en el arreglo PromoKitt
                        PromoKitt(cn).Vigencia = DataRowPoliticas("VIGENCIA")
                        PromoKitt(cn).FechaI = DataRowPoliticas("FECHAI")
                        PromoKitt(cn).FechaF = DataRowPoliticas("FECHAF")
                        PromoKitt(cn).PrecioOferta = DataRowPoliticas("PRECIO_OFERTA")

                        i = 0
                        ' Single quotes in the key are doubled so the key stays inside the SQL
                        ' string literal.
                        Sql = "SELECT CODIGO, CANTIDAD, PRECIO FROM POL_INVENTARIO WHERE CLAVE='" & Replace(DataRowPoliticas("CLAVE").ToString, "'", "''") & "'"
                        DataTablePolInventario = Conexion.LeerSQL(Sql, SQLConexion)
                        If DataTablePolInventario.Rows.Count > 0 Then
                            ' Sized to Rows.Count so the items fill 1..Count and slot 0 stays
                            ' unused. With no rows, Contenido is not resized here.
                            ReDim Preserve PromoKitt(cn).Contenido(DataTablePolInventario.Rows.Count)
                        End If

                        For Each DataRowPolInventario In DataTablePolInventario.Rows
                            ' Incrementing i before the assignment is what makes the first item
                            ' land at index 1.
                            i = i + 1
                            PromoKitt(cn).Contenido(i).Codigo = DataRowPolInventario("CODIGO")
                            PromoKitt(cn).Contenido(i).Cantidad = DataRowPolInventario("CANTIDAD")
                            PromoKitt(cn).Contenido(i).Precio = DataRowPolInventario("PRECIO")
                        Next

                        'Depliega los documentos segun la clave 
                        b = 0

                        ' The same quote doubling protects the key in the document lookup.
                        Sql = "SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='" & Replace(DataRowPoliticas("CLAVE").ToString, "'", "''") & "'"
                        'LEE QUE DOCUMENTOS SON .. 
                        'PARA EL QUESO SON FAC
                        'PARA KITS SON KIT
                        DataTablePolDoctos = Conexion.LeerSQL(Sql, SQLConexion)
                        If DataTablePolDoctos.Rows.Count > 0 Then
                            ' Doctos uses the same 1-based layout as Contenido. Three POL_DOCTOS
                            ' rows give indexes 1..3.
                            ReDim Preserve PromoKitt(cn).Doctos(DataTablePolDoctos.Rows.Count)
                        End If

                        For Each DataRowPolDoctos In DataTablePolDoctos.Rows
                            b = b + 1
                            PromoKitt(cn).Doctos(b) = DataRowPolDoctos("CLAVE_DOCTO")
                        Next
                    End If
                End If
            Next
        End If

        Finally
            SQLConexion.Close()
        End Try
    End Sub

    Private Sub cellTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cellTextBox.KeyPress
        Dim K As String
        K = e.KeyChar
        ' Each apostrophe keystroke in a grid cell editor is turned into a hyphen before it
        ' reaches the cell.
        If K = "'" Then
            e.KeyChar = "-"
        End If
    End Sub

    'Arma las columnas del Detalle
    Public Sub LLenaRenglon(ByVal Renglon As Integer, ByVal BuscaPrecio As Boolean)
        Dim mEAN As String
        Dim Conexion As New clsConexiones.clsConexiones
        Dim SQLConexionAux As New SqlConnection
        Dim DataRowAux As DataRow

        ' The row's CODIGO cell is the key for the product lookup.
        mEAN = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
        '**CONSULTA PRINCIPAL PARA OBTENER LOS VALORES DE LA TABLA
        If Conexion.Conexion(SQLConexionAux) = False Then Exit Sub
        ' The selected price list name in cboPrecio is appended as a column to fetch, so its text
        ' must match a column name for the price read below to work.
        DataRowAux = Conexion.BuscaCodigo(mEAN, "DESCRIPCION, ULT_COSTO, P_IVA, P_IEPS, UMEDIDA, " & cboPrecio.Text, SQLConexionAux)
        SQLConexionAux.Close()

        ' An unknown code shows up as a null first column. The description is cleared and Calculos
        ' is not run for that row.
        If IsDBNull(DataRowAux.Item(0)) = True Then
            Mensaje.Mensaje("Código desconocido", "", True, False, True)
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Exit Sub
        End If

        Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = DataRowAux.Item("DESCRIPCION")
        Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = DataRowAux.Item("P_IVA")
        ' The IEPS percentage is written as 0 for every row this method fills.
        Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0
        ' With BuscaPrecio false, the price already in the row is kept.
        If BuscaPrecio = True Then
            Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = DataRowAux.Item(cboPrecio.Text)
        End If
        Grid.Item(Grid.Columns("UMED").Index, Renglon).Value = DataRowAux.Item("UMEDIDA").ToString

        ' Calculos runs on the row only after all its cells are filled.
        Calculos(Renglon)
    End Sub

    Private Sub CargarConf()
        ' Tipo and Familia are set first because BuscaDefault uses them further down.
        Tipo = "VENTAS"
        Familia = "REMISIONES"
        Dim conexion As New clsConexiones.clsConexiones
        Dim SQLConexion As New SqlConnection
        Dim i As Integer
        Dim DataRowDoctos As DataRow
        Dim DataTableDef_Doctos As DataTable
        Dim c As Integer

        If conexion.Conexion(SQLConexion) = False Then Exit Sub

        DataTableDef_Doctos = New DataTable

        ' Documents are sorted by ID when DEF_DOCTOS has that column, and by CLAVE otherwise.
        If conexion.ExisteColumna("ID", "DEF_DOCTOS") = True Then
            DataTableDef_Doctos = conexion.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='VENTAS' AND FAMILIA='REMISIONES' ORDER BY ID", SQLConexion)
        Else
            DataTableDef_Doctos = conexion.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='VENTAS' AND FAMILIA='REMISIONES' ORDER BY CLAVE", SQLConexion)
        End If

        '********BUSCA SI TIENE PERMISO EL USUARIO PARA ABRIR ESTE DOCTO
        cboDocumento.Items.Clear()
        ' Permission numbers follow row order: the first document checks 807, the second 808, and
        ' so on. Changing the ORDER BY therefore changes which permission guards each document.
        c = 806
        For Each DataRowDoctos In DataTableDef_Doctos.Rows
            c = c + 1
            If Acceso.Acceso(c, False, "") = True Then
                cboDocumento.Items.Add(DataRowDoctos.Item(1))
                ' Only permitted documents are added, so each Doctos index matches its combo
                ' index.
                Doctos(cboDocumento.Items.Count - 1).Clave = DataRowDoctos.Item(0)
                Doctos(cboDocumento.Items.Count - 1).Descripcion = DataRowDoctos.Item(1)
            End If
        Next

        '-------------PERSONALIZACION JALRITO-----
        Concepto = ""
        ' In edit mode Concepto stays empty. The loop below then selects nothing, and the
        ' empty-default branch runs.
        If Editar = False Then
            Concepto = conexion.BuscaDefault(Tipo, Familia, SQLConexion)
        End If
        '-------------------------------------
        SQLConexion.Close()
        ' The method returns as soon as the default is found, so the checks after this loop run
        ' only when it is not found.
        For i = 0 To cboDocumento.Items.Count - 1
            If Doctos(i).Clave = Concepto Then
                cboDocumento.SelectedIndex = i
                Exit Sub
            End If
        Next
        ' An empty default disables Aceptar and returns. The no-documents check below is reached
        ' only when a default exists but is not among the permitted documents.
        If Concepto = "" Then
            Mensaje.Mensaje("No se especifico el documento por Default.", "", True, False, True)
            btnAceptar.Enabled = False
            Exit Sub

        End If
        ' No permitted documents disables every input and leaves focus on the document combo.
        If cboDocumento.Items.Count = 0 Then
            MsgBox("No se especificaron documentos para que los pueda elaborar el usuario.")
            btnAceptar.Enabled = False
            txtFecha.Enabled = False
            txtCliente.Enabled = False
            cboPrecio.Enabled = False
            cboElaboracion.Enabled = False
            Grid.Enabled = False
            txtVendedor.Enabled = False
            txtObservaciones.Enabled = False
            cboDocumento.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        If Editar = True Then
            ' The double-click acts only in edit mode and on a row with a valid index.
            If Grid.CurrentRow.Index < 0 Then Exit Sub
            Dim mEAN As String
            mEAN = Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value
        End If
    End Sub


End Class
