' Loads one worksheet of an Excel workbook into a preview grid, checks every product code against
' the Inventario table, and then copies quantity, code and optionally cost into the grid of
' FormaESAlmacen. btnRuta picks the file, and btnValidar checks the path and sheet name before
' calling ImportarArhivoDeExcel to fill Grid. btnValidar enables btnAceptar once rows exist.
' btnAceptar validates the column names, runs the inventory check, and copies rows only when
' TipoDocto is Almacen. Any missing code stops the import before anything is copied.
Imports clsConexiones.clsConexiones
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms

Public Class frmImportarExcel
    ''' <summary>
    ''' Members are numbered from 1, so a TipoDocto left at its default of 0 matches no member and
    ''' btnAceptar copies nothing.
    ''' </summary>
    Enum famCompras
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

    ''' <summary>
    ''' Set by the caller before the form is shown; btnAceptar reads it to choose where the rows go.
    ''' </summary>
    Public TipoDocto As famCompras
    Private Sub bntRuta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRuta.Click
        Dim objFs As IO.StreamReader = Nothing

        'Seleccionamos el archivo de Excel que cargara los datos
        DlgSeleccionarArchivo.Filter = "Archivos de Excel (*.xls;*.xlsx)|*.xls;*.xlsx"
        DlgSeleccionarArchivo.Title = "Seleccione el archivo de Excel"
        ' Clearing the name keeps the dialog from preselecting the previous file; if the dialog is
        ' cancelled, the existing path is kept.
        DlgSeleccionarArchivo.FileName = ""

        If DlgSeleccionarArchivo.ShowDialog = Windows.Forms.DialogResult.OK Then
            TxtRutaDelArchivo.Texto = DlgSeleccionarArchivo.FileName
        End If

    End Sub

    ''' <summary>
    ''' Opens the workbook through the ACE OLE DB provider and binds every row of the named sheet to
    ''' Grid. Any error is shown as a message, and Grid keeps whatever it showed before.
    ''' </summary>
    Private Sub ImportarArhivoDeExcel(ByVal ruta As String)
        Dim cn As OleDb.OleDbConnection = Nothing
        Dim cQuery As String
        Dim da As OleDb.OleDbDataAdapter
        Dim ds As DataSet
        Dim BindingSource1 As BindingSource
        Try
            cQuery = ""
            ' The path is wrapped in single quotes, so embedded quotes are doubled; for example,
            ' O'Brien.xlsx becomes O''Brien.xlsx.
            cn = New OleDb.OleDbConnection("provider=Microsoft.ACE.OLEDB.12.0;Data Source='" & Replace(ruta, "'", "''") & "';Extended Properties=Excel 12.0;")
            cn.Open()
            ' Excel OLE DB exposes a worksheet as its name plus "$", so a sheet typed as Hoja1 is
            ' queried as [Hoja1$].
            cQuery = "select * from [" & txtPestaña.Texto & "$]"

            da = New OleDb.OleDbDataAdapter(cQuery, cn)
            ds = New DataSet()

            BindingSource1 = New BindingSource
            ' The table name is only a key that must match the DataMember set below.
            da.Fill(ds, "Alumnos")
            BindingSource1.DataSource = ds
            BindingSource1.DataMember = "Alumnos"
            Grid.DataSource = BindingSource1
            cn.Close()
        Catch ex As Exception
            ' cn is still Nothing when the connection constructor itself throws.
            If cn IsNot Nothing Then cn.Close()
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim bDescargaUltCosto As Boolean

        ' Len of an empty string is 0, which equals Nothing for an Integer, so this rejects a
        ' blank column name.
        If Len(txtCantidad.Texto) = Nothing Then
            MsgBox("Debes especificar el nombre de la columna de CANTIDAD.")
            txtCantidad.Focus()
            Exit Sub
        End If
        If Len(txtCodigo.Texto) = Nothing Then
            MsgBox("Debes especificar el nombre de la columna de CODIGO.")
            txtCodigo.Focus()
            Exit Sub
        End If

        If optColCosto.Checked = True Then
            If Len(txtCosto.Texto) = Nothing Then
                MsgBox("Debes especificar el nombre de la columna de COSTO.")
                txtCosto.Focus()
                Exit Sub
            End If
        End If

        ' If neither option is checked, bDescargaUltCosto keeps its default of False.
        If optColCosto.Checked = True Then
            bDescargaUltCosto = False
        ElseIf optUltCosto.Checked = True Then
            bDescargaUltCosto = True
        End If

        Dim cn As New SqlConnection
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim CLL_ As String = txtCantidad.Texto
            Dim SKU_ As String = txtCodigo.Texto
            Dim COS_ As String = txtCosto.Texto

            ' The sheet's header row becomes the column names, and a lookup by a name that is not
            ' present returns Nothing.
            If Grid.Columns(CLL_) Is Nothing Then
                Mensaje.Mensaje("No se encontró la columna " & CLL_ & " en la Hoja de Microsoft Excel", "", True, False, True)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            If Grid.Columns(SKU_) Is Nothing Then
                Mensaje.Mensaje("No se encontró la columna " & SKU_ & " en la Hoja de Microsoft Excel", "", True, False, True)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            If optColCosto.Checked = True Then
                If Grid.Columns(COS_) Is Nothing Then
                    Mensaje.Mensaje("No se encontró la columna " & COS_ & " en la Hoja de Microsoft Excel", "", True, False, True)
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If

            ' When Conexion returns False, the method exits with no message of its own.
            Dim Conec As New clsConexiones.clsConexiones
            If Not Conec.Conexion(cn) Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            Dim dt As New DataTable
            Dim dr As DataRow
            Dim dtNohay As New DataTable
            dtNohay.Columns.Add("CODIGO")
            Dim bHayCodigosNoEnInventario As Boolean = False
            Dim var As String
            Dim frm As frmNoEncontrado
            ' Every row is queried before any decision is made, so the list shows all missing
            ' codes, repeated once per row when a code appears more than once.
            For i = 0 To Grid.RowCount - 1
                var = Grid.Item(Grid.Columns(SKU_).Index, i).Value
                dt = Conec.LeerSQL("Select Descripcion from Inventario where codigo='" & Replace(var, "'", "''") & "'", cn)
                If dt.Rows.Count = 0 Then
                    bHayCodigosNoEnInventario = True
                    dr = dtNohay.NewRow
                    dr("CODIGO") = var
                    dtNohay.Rows.Add(dr)
                End If
            Next
            ' The connection is closed before the dialog or the copy, so neither holds it open.
            cn.Close()
            ' A single unknown code cancels the whole import; frmNoEncontrado receives the list
            ' and the destination grid is left untouched.
            If bHayCodigosNoEnInventario = True Then
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Hay Códigos no registrados en el catálogo de Inventario.", "", True, False, True)
                frm = New frmNoEncontrado()
                frm.dtNohay = dtNohay
                frm.ShowDialog()
                Exit Sub
            End If

            If TipoDocto = famCompras.Compras Then
            ElseIf TipoDocto = famCompras.Almacen Then
                ' Rows are added and then written from the first added index, so existing rows
                ' in FormaESAlmacen.Grid are kept. Aceptar is enabled only when the
                ' preview has rows, so the count here is at least 1.
                Dim iIni As Integer = FormaESAlmacen.Grid.Rows.Add(Grid.Rows.Count) - Grid.Rows.Count + 1
                ' For example, with 3 existing rows and 5 preview rows, Rows.Add returns 7, the
                ' last new index, and iIni is 7 - 5 + 1 = 3, so rows 3 through 7 are written.
                For i = 0 To Grid.RowCount - 1
                    With FormaESAlmacen
                        .Grid.Item(.Grid.Columns("CANTIDAD").Index, iIni + i).Value = Grid.Item(Grid.Columns(CLL_).Index, i).Value
                        .Grid.Item(.Grid.Columns("CODIGO").Index, iIni + i).Value = Grid.Item(Grid.Columns(SKU_).Index, i).Value
                        If optColCosto.Checked = True Then .Grid.Item(.Grid.Columns("COSTO").Index, iIni + i).Value = Grid.Item(Grid.Columns(COS_).Index, i).Value
                        ' The cells are filled before this call, so it receives a row that already
                        ' holds quantity, code and any cost, plus the flag that chooses the last
                        ' cost.
                        .LLenaRenglon(iIni + i, bDescargaUltCosto)
                    End With
                Next
            End If
            ' Reached for every TipoDocto, including Compras, whose branch copies nothing.
            Me.Cursor = Cursors.Default
            Mensaje.Mensaje("Productos descargados con éxito.", "", True, False, True)
            Me.Close()
        Catch ex As Exception
            ' cn was created with New, so it is never Nothing here even when the failure came
            ' before Conexion.
            cn.Close()
            Me.Cursor = Cursors.Default
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub
    ''' <summary>
    ''' Both the path and the sheet name must be non-empty before the workbook is opened.
    ''' </summary>
    Private Sub btnValidar_Click(sender As Object, e As EventArgs) Handles btnValidar.Click

        If Len(TxtRutaDelArchivo.Texto) = Nothing Then
            Mensaje.Mensaje("No has especificado la ruta del archivo de Microsoft Excel donde se tomarán los datos.", "", True, False, True)
            TxtRutaDelArchivo.Enfoca()
            Exit Sub
        End If
        If Len(txtPestaña.Texto) = Nothing Then
            Mensaje.Mensaje("No has especificado el nombre de la pestaña del archivo de Microsoft Excel donde se tomarán los datos.", "", True, False, True)
            txtPestaña.Enfoca()
            Exit Sub
        End If
        ImportarArhivoDeExcel(TxtRutaDelArchivo.Texto)


        Grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Grid.Refresh()
        Grid.Visible = True
        ' btnAceptar is enabled only when the load produced at least one row; this method never
        ' disables it again.
        If Grid.Rows.Count > 0 Then btnAceptar.Enabled = True

    End Sub

    Private Sub frmImportaExcel_Load(sender As Object, e As EventArgs) Handles MyBase.Load



    End Sub

    ''' <summary>
    ''' Choosing the last cost removes the need for a cost column, so the name is cleared and cannot
    ''' be edited.
    ''' </summary>
    Private Sub optUltCosto_CheckedChanged(sender As Object, e As EventArgs) Handles optUltCosto.CheckedChanged
        txtCosto.Enabled = False
        txtCosto.Texto = ""

    End Sub

    ''' <summary>
    ''' Choosing a cost column restores the default column name COSTO, which the user may edit.
    ''' </summary>
    Private Sub optColCosto_CheckedChanged(sender As Object, e As EventArgs) Handles optColCosto.CheckedChanged
        txtCosto.Enabled = True
        txtCosto.Texto = "COSTO"
    End Sub

    ''' <summary>
    ''' Empty designer handlers from here to the end of the class; none of them changes the import.
    ''' </summary>
    Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click

    End Sub

    Private Sub txtPestaña_Load(sender As Object, e As EventArgs) Handles txtPestaña.Load

    End Sub

    Private Sub DlgSeleccionarArchivo_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles DlgSeleccionarArchivo.FileOk

    End Sub

    Private Sub Label30_Click(sender As Object, e As EventArgs) Handles Label30.Click

    End Sub

    Private Sub TxtRutaDelArchivo_Load(sender As Object, e As EventArgs) Handles TxtRutaDelArchivo.Load

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click

    End Sub

    Private Sub txtCodigo_Load(sender As Object, e As EventArgs) Handles txtCodigo.Load

    End Sub

    Private Sub txtCantidad_Load(sender As Object, e As EventArgs) Handles txtCantidad.Load

    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click

    End Sub

    Private Sub txtCosto_Load(sender As Object, e As EventArgs) Handles txtCosto.Load

    End Sub

    Private Sub Panel4_Paint(sender As Object, e As PaintEventArgs) Handles Panel4.Paint

    End Sub

End Class
