' Lets the user choose an Excel workbook and sheet, loads that sheet into the grid through the ACE
' OLE DB provider, then checks that every code in the sheet exists in the EXIS table before
' passing the rows on. The expected order is btnRuta to pick the path, btnValidar to load the grid
' and enable btnAceptar, then btnAceptar to validate and transfer. The column names typed by the
' user must match the sheet headers that become grid column names. Codes not found in EXIS are
' gathered into a one-column table shown in frmNoEncontrado, and then no rows are passed on. When
' TipoDocto is Almacen, each grid row is handed to the FormaESAlmacen20 form through LLenaRenglon.
Partial Public Class frmImportarExcel20
    ''' <summary>
    ''' Not assigned in this class; btnAceptar_Click reads it to decide what to do with the
    ''' validated rows.
    ''' </summary>
    Public TipoDocto As famCompras
    ''' <summary>
    ''' Values are numbered explicitly from 1 to 9; only Compras and Almacen are compared in this
    ''' class.
    ''' </summary>
    Public Enum famCompras
        OrdenesCompra = 1
        Compras = 2
        DevCompra = 3
        Facturas = 4
        Remisiones = 5
        Devoluciones = 6
        Pedidos = 7
        Cotizaciones = 8
        Almacen = 9
    End Enum

    Private Sub bntRuta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRuta.Click
        Dim Archivo As System.IO.StreamReader
        Archivo = Nothing

        ' The description and the patterns are separated by "|", and both extensions share a
        ' single filter entry.
        DlgSeleccionarArchivo.Filter = "Archivos de Excel (*.xls;*.xlsx)|*.xls;*.xlsx"
        DlgSeleccionarArchivo.Title = "Seleccione el archivo de Excel"
        ' Clearing FileName keeps the dialog from preselecting the file chosen last time.
        DlgSeleccionarArchivo.FileName = ""
        'Yo creo que no importa el filtro que tenga solo selecciona los archivos de excel
        If DlgSeleccionarArchivo.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Only the path is stored here; the workbook is read later, when btnValidar is
            ' clicked.
            TxtRutaDelArchivo.Texto = DlgSeleccionarArchivo.FileName
        End If

    End Sub


    Private Sub ImportarArhivoDeExcel(ByVal ruta As String)
        Dim oleDbConnection As System.Data.OleDb.OleDbConnection = Nothing
        Try
            Dim strConexionExcel As String = ""
            Dim consulta As String = ""

            ' The path is wrapped in single quotes, so any quote inside it is doubled; for example
            ' C:\O'Brien.xlsx becomes C:\O''Brien.xlsx.
            strConexionExcel = "provider=Microsoft.ACE.OLEDB.12.0;Data Source='" + Replace(ruta, "'", "''") + "';Extended Properties=Excel 12.0;"

            oleDbConnection = New System.Data.OleDb.OleDbConnection(strConexionExcel)
            oleDbConnection.Open()

            ' The sheet name gets a "$" suffix and is bracketed so names with spaces work; for
            ' example Hoja1 becomes select * from [Hoja1$]. The provider takes the first row as
            ' headers by default, and those headers become the grid column names.
            consulta = "select * from [" & txtPestaña.Texto & "$]"
            Dim adaptador As New System.Data.OleDb.OleDbDataAdapter(consulta, oleDbConnection)
            Dim dataSet As New System.Data.DataSet
            Dim bindingSource As New System.Windows.Forms.BindingSource

            ' The table name given here must match the DataMember set two lines below, or the grid
            ' binds to nothing.
            adaptador.Fill(dataSet, "Alumnos")
            bindingSource.DataSource = dataSet
            bindingSource.DataMember = "Alumnos"
            Grid.DataSource = bindingSource
            oleDbConnection.Close()

        Catch ex As Exception
            ' On any error the grid keeps whatever data it had before; btnValidar still runs its
            ' grid steps afterwards.
            Mensaje.Mensaje(ex.Message, "", True, False, True)

        Finally
            ' Closing an already closed OleDbConnection is allowed, so this covers both the
            ' success path and the error path.
            If oleDbConnection IsNot Nothing Then oleDbConnection.Close()
        End Try
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub


    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' The quantity and code columns are always required; the cost column is required only when
        ' optColCosto is selected.
        If Len(txtCantidad.Texto) = 0 Then
            MsgBox("Debes especificar el nombre de la columna de CANTIDAD.")
            txtCantidad.Focus()
            Exit Sub
        End If

        If Len(txtCodigo.Texto) = 0 Then
            MsgBox("Debes especificar el nombre de la columna de CODIGO.")
            txtCodigo.Focus()
            Exit Sub
        End If

        If optColCosto.Checked Then
            If Len(txtCosto.Texto) = 0 Then
                MsgBox("Debes especificar el nombre de la columna de COSTO.")
                txtCosto.Focus()
                Exit Sub
            End If
        End If

        ' True when optUltCosto is selected and False when optColCosto is; it is passed unchanged
        ' to LLenaRenglon for each row.
        Dim CostoInventario As Boolean
        If optColCosto.Checked Then
            CostoInventario = False
        ElseIf optUltCosto.Checked Then
            CostoInventario = True
        End If


        ' Every early exit below resets the cursor to Default before leaving.
        Me.Cursor = Cursors.WaitCursor

        Dim NomColQty As String = Me.txtCantidad.Texto
        Dim NomColCodigo As String = Me.txtCodigo.Texto
        Dim NomColCosto As String = Me.txtCosto.Texto

        'Validamos por su existencia las columnas
        'Los valores vacios no los validamos


        If Grid.Columns(NomColQty) Is Nothing Then
            ' Grid.Columns looks a column up by name and returns Nothing when the name is missing,
            ' so a typo or a header that differs from the text box value stops the import here.
            Mensaje.Mensaje("No se encontró la columna " & (NomColQty) & " en la Hoja de Microsoft Excel", "", True, False, True)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        If Grid.Columns(NomColCodigo) Is Nothing Then
            Mensaje.Mensaje("No se encontró la columna " & (NomColCodigo) & " en la Hoja de Microsoft Excel", "", True, False, True)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        If optColCosto.Checked Then
            If Grid.Columns(NomColCosto) Is Nothing Then
                Mensaje.Mensaje("No se encontró la columna " & (NomColCosto) & " en la Hoja de Microsoft Excel", "", True, False, True)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        End If

        'Ahora validamos que el codigo exista en el catalogo de inventario

        Dim ConexionLocal As clsConexiones.clsConexiones
        ConexionLocal = New clsConexiones.clsConexiones

        Dim cnxLocal As SqlClient.SqlConnection
        cnxLocal = New SqlClient.SqlConnection

        ' If Conexion reports failure, the method stops without touching the grid or any other
        ' form.
        If Not ConexionLocal.Conexion(cnxLocal) Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If


        Dim dtProd As New DataTable
        Dim dtNohay As New DataTable
        ' Each missing code becomes one row; a code repeated in the sheet appears once for every
        ' occurrence.
        dtNohay.Columns.Add("CODIGO")
        Dim Fila As DataRow
        Dim Nohay As Boolean = False
        Dim Codigo As String

        Try
        For I As Integer = 0 To Grid.RowCount - 1
            ' Convert.ToString turns an empty DBNull cell into an empty string, so such a row is
            ' looked up as code ''.
            Codigo = Convert.ToString(Grid.Item(Grid.Columns(NomColCodigo).Index, I).Value)
            ' One query runs per grid row, and quotes in the code are doubled to fit the quoted
            ' literal; a row is missing when the query returns zero rows.
            dtProd = ConexionLocal.LeerSQL("Select Descripcion from EXIS where codigo='" & Replace(Codigo, "'", "''") & "'", cnxLocal)
            If dtProd.Rows.Count = 0 Then
                Nohay = True
                Fila = dtNohay.NewRow
                Fila.Item("CODIGO") = Codigo
                dtNohay.Rows.Add(Fila)
            End If
        Next
        Finally
            ' The connection is closed even when a lookup throws partway through the loop.
            cnxLocal.Close()
        End Try

        cnxLocal = Nothing
        ' When any code is missing, nothing is transferred and this form stays open so the user
        ' can correct the sheet and validate again.
        If Nohay Then
            Me.Cursor = Cursors.Default
            Mensaje.Mensaje("Hay Códigos no registrados en el catálogo de Inventario.", "", True, False, True)
            Dim frma As New frmNoEncontrado
            frma.dtNohay = dtNohay
            frma.ShowDialog()

            Exit Sub
        End If

        If TipoDocto = famCompras.Compras Then
        ElseIf TipoDocto = famCompras.Almacen Then
            Dim Costo As Double
            Dim frma As frmESAlmacen20
            'Por ahora el QTY es número
            For I As Integer = 0 To Grid.RowCount - 1

                Costo = 0
                ' The form instance is fetched again on every row and released at the end of each
                ' pass.
                frma = FormaESAlmacen20
                If optColCosto.Checked Then
                    ' Cost stays 0 when the cost column is not in use or its cell is DBNull;
                    ' otherwise the cell value is implicitly converted to Double.
                    If Not IsDBNull(Grid.Item(Grid.Columns(NomColCosto).Index, I).Value) Then Costo = Grid.Item(Grid.Columns(NomColCosto).Index, I).Value
                End If

                frma.LLenaRenglon(Grid.Item(NomColCodigo, I).Value, Grid.Item(NomColQty, I).Value, I, Costo, CostoInventario)

                frma = Nothing
            Next
        End If

        Me.Cursor = Cursors.Default

        Mensaje.Mensaje("Productos descargados con éxito.", "", True, False, True)

        ' The form closes only after the success message, so every validation failure above leaves
        ' it open.
        Me.Close()
    End Sub

    Private Sub btnValidar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidar.Click

        ' Both the path and the sheet name must be filled in before the workbook is read.
        If Len(TxtRutaDelArchivo.Texto) = 0 Then
            Mensaje.Mensaje("No has especificado la ruta del archivo de Microsoft Excel donde se tomarán los datos.", "", True, False, True)
            TxtRutaDelArchivo.Enfoca()
            Exit Sub
        End If

        If Len(txtPestaña.Texto) = 0 Then
            Mensaje.Mensaje("No has especificado el nombre de la pestaña del archivo de Microsoft Excel donde se tomarán los datos.", "", True, False, True)
            txtPestaña.Enfoca()
            Exit Sub
        End If


        ImportarArhivoDeExcel(TxtRutaDelArchivo.Texto)

        ' Fill stretches the loaded columns across the grid width.
        Grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Grid.Refresh()
        Grid.Visible = True

        ' btnAceptar is only ever enabled here, so it stays enabled after a later load that
        ' returns no rows.
        If Grid.Rows.Count > 0 Then
            btnAceptar.Enabled = True
        End If
    End Sub

    Private Sub frmImportaExcel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub optUltCosto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUltCosto.CheckedChanged
        ' Choosing the last-cost option clears and disables the cost column name, so the check in
        ' btnAceptar is skipped.
        txtCosto.Enabled = False
        txtCosto.Texto = ""
    End Sub

    Private Sub optColCosto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optColCosto.CheckedChanged
        txtCosto.Enabled = True
        ' Prefills "COSTO" as the default header for the cost column, which the user can still
        ' edit.
        txtCosto.Texto = "COSTO"
    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub txtPestaña_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPestaña.Load

    End Sub

    Private Sub DlgSeleccionarArchivo_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles DlgSeleccionarArchivo.FileOk

    End Sub

    Private Sub Label30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label30.Click

    End Sub

    Private Sub TxtRutaDelArchivo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRutaDelArchivo.Load

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub

    Private Sub txtCodigo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodigo.Load

    End Sub

    Private Sub txtCantidad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCantidad.Load

    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

    End Sub

    Private Sub txtCosto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCosto.Load

    End Sub

    Private Sub Panel4_Paint(sender As Object, e As PaintEventArgs) Handles Panel4.Paint

    End Sub

End Class
