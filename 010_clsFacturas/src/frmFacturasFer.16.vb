' Implements the bonus-note, receivables, export, model-import, repricing, sorting and
' price-picker actions of the invoice form, all working on the main Grid and the header text
' boxes. The discount boxes record their value on gaining focus and call CambiaPrecios on losing
' it only if it changed; CambiaPrecios then recomputes each row through Calculos. Cursor moves are
' done by setting Renglon and Columna and enabling tmrPosicionar. The price picker runs in a fixed
' order: tmrPosicionarPrecios records the row in RengloPrecios and loads the panel through
' CargarPrecios, and RegresaPrecio writes the chosen price back into that same row.
Imports clsConexiones.clsConexiones
Imports clsClientes
Imports clsCalculos
Imports clsInventario.clsInventario
Imports clsMensaje
Imports clsDocto
Imports clsSyncRenreRo
Imports clsFiltroVistas
Imports clsMinv
Imports clsFormasPago.clsFormasPago
Imports clase = clsFacturas
Imports clsCFDI
Imports clsCrypto
Imports ReportesImpresiones
Imports clsCxC.clsCxC
Imports clsTermica80
Imports System.Windows.Forms.AxHost
Imports Newtonsoft.Json

Partial Public Class frmFacturasFer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens frmNCDirecta as a modal dialog, prefilled with this invoice's client and amounts. The
    ''' reference joins series and folio with a dash, so series "A" and folio "15" give "A-15".
    ''' </summary>
    Private Sub btnBonificacion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBonificacion.Click
        Dim frmD As New frmNCDirecta
        frmD.txtReferencia.Texto = txtSerie.Texto & "-" & txtFolio.Texto
        frmD.txtCliente.Texto = txtCliente.Texto
        frmD.txtNombreCliente.Texto = txtNombreCliente.Texto
        frmD.txtIVA.Valor = txtIVA.Valor
        frmD.txtSubTotal.Valor = txtSubTotal.Valor
        frmD.txtTotal.Valor = txtTotal.Valor
        frmD.ShowDialog()
        frmD = Nothing
    End Sub

    Private Sub btnAnalisisCxC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAnalisisCxC.Click
        ' Tardio's result is held As Object, so DetalleAnalisis is a late-bound call resolved at
        ' run time.
        Dim clase As Object = Tardio("clsReportesCxC.clsReportesCxC")
        clase.DetalleAnalisis(txtCliente.Texto, txtNombreCliente.Texto)
        clase = Nothing
    End Sub

    ''' <summary>
    ''' Copies the grid into a typed DataTable for clsExportar. CANTIDAD and COSTO_PRECIO are Double
    ''' and P_IVA is Int32, each defaulting to 0.
    ''' </summary>
    Private Sub btnExportar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExportar.Click
        Dim dt As New DataTable
        dt.Columns.Add("CODIGO")
        dt.Columns.Add("DESCRIPCION")
        Dim CL_C = New DataColumn("CANTIDAD")
        CL_C.DataType = System.Type.GetType("System.Double")
        CL_C.DefaultValue = 0
        dt.Columns.Add(CL_C)
        Dim CL_P_IVA = New DataColumn("P_IVA")
        CL_P_IVA.DataType = System.Type.GetType("System.Int32")
        CL_P_IVA.DefaultValue = 0
        dt.Columns.Add(CL_P_IVA)
        Dim CL_PRECIO = New DataColumn("COSTO_PRECIO")
        CL_PRECIO.DataType = System.Type.GetType("System.Double")
        CL_PRECIO.DefaultValue = 0
        dt.Columns.Add(CL_PRECIO)
        For X As Integer = 0 To Grid.Rows.Count - 1
            Dim rw As DataRow = dt.NewRow
            rw("CODIGO") = Grid(Grid.Columns("CODIGO").Index, X).Value
            rw("DESCRIPCION") = Grid(Grid.Columns("DESCRIPCION").Index, X).Value
            rw("CANTIDAD") = Grid(Grid.Columns("CANTIDAD").Index, X).Value
            rw("P_IVA") = Grid(Grid.Columns("%IVA").Index, X).Value
            ' The price column is PRECIO when the grid has one, and COSTO otherwise. Importar
            ' builds its grid with COSTO and no PRECIO, so after an import the cost column is
            ' exported.
            rw("COSTO_PRECIO") = Grid(Grid.Columns(If(Grid.Columns.Contains("PRECIO"), "PRECIO", "COSTO")).Index, X).Value
            dt.Rows.Add(rw)
        Next
        Dim clase As New clsExportar
        clase.Exportar2(dt)
        clase = Nothing
    End Sub

    Private Sub btnWS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWS.Click
        SaldoNube()

    End Sub
    Private Sub SaldoNube()

    End Sub
    ''' <summary>
    ''' CheckFileExists is False, so the dialog accepts any name. A cancelled dialog leaves FileName
    ''' empty and nothing is imported.
    ''' </summary>
    Private Sub btnImportar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImportar.Click
        Dim Dialog As New OpenFileDialog

        Dialog.Filter = "Archivos Modelo (*.mod)|*.mod"
        Dialog.CheckFileExists = False
        Dialog.Title = "Selección del archivo"
        Dialog.ShowDialog()

        If Dialog.FileName <> "" Then
            Dim strArchivo As String = Dialog.FileName

            Importar(strArchivo)
            ' Export is enabled only after a model has been loaded into the grid.
            btnExportar.Enabled = True

        End If
    End Sub
    ''' <summary>
    ''' Loads a model document (.mod, read as a DataSet XML file) into the form as a read-only view.
    ''' Table 0 supplies the header from its first row, and table 1 supplies one grid line per row.
    ''' Every header field read below must be present in the file.
    ''' </summary>
    Private Sub Importar(ByVal Archivo As String)
        Dim tabla2 As DataTable
        Dim tabla As New DataSet()

        Dim rw As DataRow
        Dim rw2 As DataRow
        Dim rw3 As DataRow
        Dim row As DataTable
        Dim row2 As DataTable
        CancelButton = btnCerrar

        txtFolio.Enabled = False
        txtTotal.Enabled = False

        ' ReadXml builds the tables from the file, so the header must be the first table and the
        ' lines the second.
        tabla.ReadXml(Archivo)


        row = tabla.Tables(0)


        row2 = tabla.Tables(1)


        rw = row(0)
        ' The series comes from the form's Serie value, not from the file.
        txtSerie.Texto = Serie

        tabla2 = New DataTable

        cboDocumento.SelectedIndex = 0
        cboDocumento.Enabled = False
        Concepto = rw("DOCUMENTO")
        cboPrecio.Items.Clear()
        ' The price list combo is reduced to one entry built from the file, so LISTA_PRECIOS 2
        ' gives "PRECIO2", and it is then locked.
        cboPrecio.Items.Add("PRECIO" & rw("LISTA_PRECIOS"))
        cboPrecio.SelectedIndex = 0
        cboPrecio.Enabled = False

        Dim Dtb As DataGridView

        ' Status "C" marks the document as cancelled, which shows the label and stops it from
        ' being cancelled again or sent for CFDI.
        If rw("STATUS") = "C" Then
            lblCancelado.Visible = True
            btnCancelar.Enabled = False
            btnCFDI.Visible = False
        End If

        lblContado.Text = rw("FORMA_PAGO")
        lblContado.Visible = True

        strTipo = rw("TIPO")
        ID = rw("ID")

        txtFecha.Fecha = rw("FECHA")
        txtFecha.Enabled = False
        txtCliente.Texto = rw("CLIENTE")
        txtCliente.Enabled = False
        txtVendedor.Texto = rw("VENDEDOR")
        txtVendedor.Enabled = False

        Dim clase As clsProcedures.clsProcedures = New clsProcedures.clsProcedures
        ' The client's name is not in the file and is looked up by client code; only the NOMBRE
        ' column is requested.
        rw3 = clase.BuscaCliente(txtCliente.Texto, "NOMBRE", "", "", "", "")
        txtNombreCliente.Texto = rw3("NOMBRE")

        clase = Nothing

        txtFechaVencimiento.Fecha = rw("FECHAV")
        txtFechaVencimiento.Enabled = False

        txtDiasCredito.Visible = False
        lblDiasCredito.Visible = False

        txtUsuario.Texto = rw("USUARIO")
        txtFolio.Texto = rw("FOLIO")

        txtSubTotal.Valor = rw("SUBTOTAL_ANTES_DESC")
        txtDescuento.Valor = rw("DESCUENTO_MONTO")
        txtIVA.Valor = rw("IVA")
        txtIEPS.Valor = rw("IEPS")
        txtTotal.Valor = rw("TOTAL")
        txtObservaciones.Text = rw("OBSERVACIONES")

        txtObservaciones.Enabled = False
        txtUsuario.Texto = rw("USUARIO")
        AfectaCxC = rw("AFECTA_CXC")
        Abonos = rw("ABONOS")


        ' With CFDI33 off the CFDI button is hidden. With it on, a document already stamped gets
        ' the CFDI print label, and an unstamped one gets the CFDI button enabled.
        If CFDI33 Then
            If rw("CFDI") = True Then
                btnImprimir.Text = "&Imp CFDI"
                lblCFDI.Visible = True
            Else
                btnCFDI.Enabled = True
            End If
        Else
            btnCFDI.Visible = False
        End If

        lblContado.Text = rw("FORMA_PAGO")
        lblContado.Visible = True


        Dim Renglon As DataRow
        Dim Nuevo As DataTable = New DataTable



        ' Grid columns are added without types, so every value is held as text. The names match
        ' those the other methods look up, such as %DESCTO and %IVA.
        With Nuevo

            .Columns.Add("RENGLON")
            .Columns.Add("UMED")
            .Columns.Add("CANTIDAD")
            .Columns.Add("CODIGO")
            .Columns.Add("DESCRIPCION")
            .Columns.Add("COSTO")
            .Columns.Add("%DESCTO")
            .Columns.Add("%IEPS")
            .Columns.Add("%IVA")
            .Columns.Add("SUBTOTAL")
            .Columns.Add("DESCUENTO")
            .Columns.Add("IEPS")
            .Columns.Add("IVA")
            .Columns.Add("TOTAL")

        End With

        ' Maps each file column onto the grid's naming, for example DESCUENTO_PORC to %DESCTO and
        ' SUBTOTAL_ANTES_DESC to SUBTOTAL.
        For Each Renglon2 As DataRow In row2.Rows

            Renglon = Nuevo.NewRow()

            Renglon("UMED") = Renglon2("UMEDIDA")
            Renglon("CANTIDAD") = Renglon2("CANTIDAD")
            Renglon("CODIGO") = Renglon2("CODIGO")
            Renglon("DESCRIPCION") = Renglon2("DESCRIPCION")
            Renglon("COSTO") = Renglon2("COSTO")
            Renglon("%DESCTO") = Renglon2("DESCUENTO_PORC")
            Renglon("%IEPS") = Renglon2("IEPS_PORC")
            Renglon("%IVA") = Renglon2("IVA_PORC")
            Renglon("SUBTOTAL") = Renglon2("SUBTOTAL_ANTES_DESC")
            Renglon("DESCUENTO") = Renglon2("DESCUENTO")
            Renglon("IEPS") = Renglon2("IEPS")
            Renglon("IVA") = Renglon2("IVA")
            Renglon("TOTAL") = Renglon2("TOTAL")

            Nuevo.Rows.Add(Renglon)

        Next

        Dtb = Grid
        With Dtb

            ' The DataSource is cleared and the columns removed first, so the grid takes only the
            ' columns of Nuevo rather than keeping the earlier layout.
            .DataSource = Nothing
            .Columns.Clear()
            .DataSource = Nuevo

            .Refresh()
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False

            ' EditProgrammatically keeps the imported lines from being edited by the user.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

        End With

        btnCancelar.Visible = Cancelar

        With Grid
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
        End With

        Mensaje.Mensaje("Documento modelo cargado con éxito.", "", True, False, True)
    End Sub

    Private Sub btnExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcel.Click
        ' Opens the Excel import form late-bound, passing the Facturas member of its famCompras
        ' enumeration as the document type.
        Dim Frm As Object = Tardio("clsProcesosAlmacen.frmImportarExcel")

        Frm.TipoDocto = TardioEnum("clsProcesosAlmacen.frmImportarExcel+famCompras", "Facturas")

        Frm.ShowDialog()

        Frm = Nothing

    End Sub

    Private Sub txtID_Avanza() Handles txtID.Avanza
        MeteTicket()
    End Sub
    ''' <summary>
    ''' Rereads each row's price from the inventory list named in cboPrecio, for example "PRECIO2",
    ''' and recomputes the row. With CambiarDescto True it also copies the general discount, and the
    ''' second and third discounts when VariosDescuentos is set, into every row. NoCambiarPrecios
    ''' turns the whole method off.
    ''' </summary>
    Private Sub CambiaPrecios(Optional ByVal CambiarDescto As Boolean = False)
        If NoCambiarPrecios Then Exit Sub
        ' Any failure while repricing ends it with a message, and rows already processed keep
        ' their new prices.
        Dim Conx As SqlClient.SqlConnection = New SqlClient.SqlConnection
        Try
            Dim Clase As New clsConexiones.clsConexiones
            Dim Codigo As String
            Dim rw As DataRow
            Dim n As Integer
            Dim Precio As Double

            ' If no connection can be opened the method returns at once; Finally still closes the
            ' connection.
            If Not Clase.Conexion(Conx) Then Exit Sub
            For n = 0 To Grid.Rows.Count - 1
                ' A row whose CANTIDAD is DBNull is taken as the end of the captured lines, and
                ' the rows after it are left alone.
                If Grid(Grid.Columns("CANTIDAD").Index, n).Value Is DBNull.Value Then Exit For
                Codigo = Grid(Grid.Columns("CODIGO").Index, n).Value
                If Codigo Is Nothing Then Exit Sub


                rw = Clase.BuscaCodigo(Codigo, cboPrecio.Text & ", P_IVA", Conx)
                Precio = rw(0)
                ' When chkIVA is visible the list price is treated as including IVA and is reduced
                ' to its net value: 116 with P_IVA 16 gives 116 / 1.16 = 100.
                If chkIVA.Visible = True Then Precio = rw(0) / (1 + (rw("P_IVA") / 100))
                Grid(Grid.Columns("PRECIO").Index, n).Value = Precio
                If CambiarDescto Then
                    Grid(Grid.Columns("%DESCTO").Index, n).Value = txtDescuentoGeneral.Valor
                    If VariosDescuentos Then
                        Grid(Grid.Columns("%DESCTO2").Index, n).Value = txtDescto2.Valor
                        Grid(Grid.Columns("%DESCTO3").Index, n).Value = txtDescto3.Valor
                    End If
                End If

                ' Calculos recomputes the row's amounts from the new price and discounts.
                Calculos(n)
            Next
            Conx.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Conx.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Moves on after the general discount to the first visible field of the chain Descto2,
    ''' DiasCredito, Vendedor. If none is visible, it sends the cursor to the CANTIDAD cell of the
    ''' first grid row.
    ''' </summary>
    Private Sub txtDescuentoGeneral_Avanza() Handles txtDescuentoGeneral.Avanza
        If txtDescto2.Visible Then
            txtDescto2.Enfoca()
        Else
            If txtDiasCredito.Visible Then
                txtDiasCredito.Enfoca()
            Else
                If txtVendedor.Visible Then
                    txtVendedor.Enfoca()
                Else
                    ' Renglon and Columna are set before tmrPosicionar is enabled.
                    ' txtDescto3_Avanza and RegresaPrecio set the same pair in the same way.
                    Renglon = 0
                    Columna = Grid.Columns("CANTIDAD").Index
                    Grid.Focus()
                    tmrPosicionar.Enabled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The value on entry is kept so that txtLostFocus reprices only when the discount actually
    ''' changed. The second and third discounts work the same way.
    ''' </summary>
    Private Sub txtDescuentoGeneral_txtGotFocus() Handles txtDescuentoGeneral.txtGotFocus
        DesctoAnterior = txtDescuentoGeneral.Valor
    End Sub
    Private Sub txtDescto2_txtGotFocus() Handles txtDescto2.txtGotFocus
        DesctoAnterior2 = txtDescto2.Valor
    End Sub
    Private Sub txtDescto3_txtGotFocus() Handles txtDescto3.txtGotFocus
        DesctoAnterior3 = txtDescto3.Valor
    End Sub

    Private Sub txtDescuentoGeneral_txtLostFocus() Handles txtDescuentoGeneral.txtLostFocus
        If txtDescuentoGeneral.Valor <> DesctoAnterior Then
            CambiaPrecios(True)
        End If
    End Sub

    Private Sub txtDescto2_Avanza() Handles txtDescto2.Avanza
        txtDescto3.Enfoca()
    End Sub

    Private Sub txtDescto3_Avanza() Handles txtDescto3.Avanza
        If txtDiasCredito.Visible Then
            txtDiasCredito.Enfoca()
        Else
            If txtVendedor.Visible Then
                txtVendedor.Enfoca()
            Else
                Renglon = 0
                Columna = Grid.Columns("CANTIDAD").Index
                Grid.Focus()
                tmrPosicionar.Enabled = True
            End If
        End If
    End Sub

    Private Sub txtDescuentoGeneral_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescuentoGeneral.Load

    End Sub

    Private Sub txtDescto2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescto2.Load

    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub txtDescto3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescto3.Load

    End Sub

    Private Sub txtDescto2_txtLostFocus() Handles txtDescto2.txtLostFocus
        If txtDescto2.Valor <> DesctoAnterior2 Then
            CambiaPrecios(True)
        End If
    End Sub

    Private Sub txtDescto3_txtLostFocus() Handles txtDescto3.txtLostFocus
        If txtDescto3.Valor <> DesctoAnterior3 Then
            CambiaPrecios(True)
        End If
    End Sub

    ''' <summary>
    ''' Reorders the grid rows by the key chosen in frmSort and rebuilds the grid in that order.
    ''' Nothing changes unless the dialog returns Ok.
    ''' </summary>
    Private Sub btnSort_Click(sender As Object, e As System.EventArgs) Handles btnSort.Click
        Dim frm As New frmSort

        frm.ShowDialog()
        If Not frm.Ok Then Exit Sub

        Dim Clase As clsConexiones.clsConexiones
        Dim Conx As SqlClient.SqlConnection

        Dim Codigo As String
        Dim Renglones As Integer

        Dim c() As Arreglo, v As Arreglo

        Dim Comp() As String
        Dim sql As String
        Dim Para As Integer

        Dim Dt4 As DataTable

        ' The upper index Rows.Count - 2 leaves out the grid's last row, so a grid with 6 rows
        ' gives indices 0 to 4.
        Renglones = Grid.Rows.Count - 2
        For X As Integer = 0 To Renglones
            ' ReDim Preserve grows the array by one element on each pass and keeps the rows
            ' already copied.
            ReDim Preserve c(X)

            c(X).Codigo = Grid(Grid.Columns("CODIGO").Index, X).Value
            c(X).Descripcion = Grid(Grid.Columns("DESCRIPCION").Index, X).Value
            c(X).Cantidad = Grid(Grid.Columns("CANTIDAD").Index, X).Value
            c(X).UMed = Grid(Grid.Columns("UMED").Index, X).Value
            c(X).PDesc = Grid(Grid.Columns("%DESCTO").Index, X).Value
            c(X).Precio = Grid(Grid.Columns("PRECIO").Index, X).Value
            c(X).PrecioLista = Grid(Grid.Columns("PRECIO_LISTA").Index, X).Value
            c(X).PIEPS = Grid(Grid.Columns("%IEPS").Index, X).Value
            c(X).PIVA = Grid(Grid.Columns("%IVA").Index, X).Value
            ' ID and REF are read only when the grid has those columns; otherwise those fields
            ' stay at their defaults.
            If ExisteColumna("ID") Then
                c(X).ID = Grid(Grid.Columns("ID").Index, X).Value
            End If
            If ExisteColumna("REF") Then
                c(X).Ref = Grid(Grid.Columns("REF").Index, X).Value
            End If

            c(X).Tipo = Grid(Grid.Columns("TIPO").Index, X).Value

        Next

        Clase = New clsConexiones.clsConexiones
        Conx = New SqlClient.SqlConnection
        Dt4 = New DataTable

        Clase.Conexion(Conx)
        For X As Integer = 0 To Renglones
            ' Runs one query per row to get the line and location used as sort keys. Single quotes
            ' in the code are doubled so the code stays inside the SQL string literal.
            Dt4 = Clase.LeerSQL("SELECT LINEA, UBICACION FROM INVENTARIO WHERE CODIGO='" & Replace(c(X).Codigo, "'", "''") & "'", Conx)
            c(X).Linea = Dt4(0)("LINEA")
            ' A null location becomes an empty string, so those rows sort before any row that has
            ' a location.
            If Dt4(0)("UBICACION") IsNot DBNull.Value Then
                c(X).Ubicacion = Dt4(0)("UBICACION")
            Else
                c(X).Ubicacion = ""
            End If
        Next
        Conx.Close()
        ' Exchange sort: each position X is compared with every later position y and swapped when
        ' out of order, so after each pass the smallest remaining row sits at X. OrdenadoX selects
        ' the key: 1 is code, 2 is description, 3 and 4 are line then code or description, and 5
        ' and 6 are location then code or description.
        For X As Integer = 0 To Renglones - 1
            For y As Integer = X + 1 To Renglones
                v.Codigo = c(X).Codigo : v.Cantidad = c(X).Cantidad : v.Descripcion = c(X).Descripcion

                Select Case OrdenadoX

                    Case 1
                        If c(X).Codigo > c(y).Codigo Then v = c(y) : c(y) = c(X) : c(X) = v

                    Case 2
                        If c(X).Descripcion > c(y).Descripcion Then v = c(y) : c(y) = c(X) : c(X) = v

                    Case 3
                        ' With cases 3 to 6 the first key decides, and the second only breaks
                        ' ties.
                        If c(X).Linea > c(y).Linea Or (c(X).Linea = c(y).Linea And c(X).Codigo > c(y).Codigo) Then v = c(y) : c(y) = c(X) : c(X) = v

                    Case 4
                        If c(X).Linea > c(y).Linea Or (c(X).Linea = c(y).Linea And c(X).Descripcion > c(y).Descripcion) Then v = c(y) : c(y) = c(X) : c(X) = v

                    Case 5
                        If c(X).Ubicacion > c(y).Ubicacion Or (c(X).Ubicacion = c(y).Ubicacion And c(X).Codigo > c(y).Codigo) Then v = c(y) : c(y) = c(X) : c(X) = v

                    Case 6
                        If c(X).Ubicacion > c(y).Ubicacion Or (c(X).Ubicacion = c(y).Ubicacion And c(X).Descripcion > c(y).Descripcion) Then v = c(y) : c(y) = c(X) : c(X) = v
                End Select
            Next
        Next
        Dim n As Integer

        ' The grid is cleared and refilled with Rows.Count - 1 blank rows, so 6 rows become 5
        ' empty rows before the sorted values are written back.
        n = Grid.Rows.Count - 1

        Grid.Rows.Clear()
        If n > 0 Then Grid.Rows.Add(n)

        Dim ID As Long
        Dim Codigo2 As String
        Dim Ok As String
        Dim Cantidad As Double

        Dim Precio As Double
        Dim PrecioLista As Double
        Dim Pdesc As Double
        Dim PIEPS As Double
        Dim PIVA As Double
        Dim UMed As String
        Dim Ref As String

        Dim Descrip As String
        Dim x2 As Integer
        Ok = ""
        Ref = ""
        n = 0
        For X As Integer = 0 To Renglones
            ID = c(X).ID
            Codigo2 = c(X).Codigo
            Cantidad = c(X).Cantidad

            Precio = c(X).Precio
            PrecioLista = c(X).PrecioLista
            Pdesc = c(X).PDesc
            Descrip = c(X).Descripcion
            PIEPS = c(X).PIEPS
            PIVA = c(X).PIVA
            UMed = c(X).UMed
            Tipo = c(X).Tipo
            ' Fills grid row n with the values of the sorted entry X, so grid order follows array
            ' order.
            LLenaRenglonReferenciado(Ref, ID, n, Cantidad, Codigo2, Descrip, UMed, Precio, PrecioLista, Pdesc, PIEPS, PIVA, Tipo)
            n += 1
        Next

    End Sub

    Private Sub txtDoctoReferencia_Load(sender As System.Object, e As System.EventArgs) Handles txtDoctoReferencia.Load

    End Sub

    ''' <summary>
    ''' Both timers are disabled first so the picker opens only once. The current row is saved in
    ''' RengloPrecios for RegresaPrecio, and the panel is drawn over the current cell by adding the
    ''' grid's own position to the cell rectangle.
    ''' </summary>
    Private Sub tmrPosicionarPrecios_Tick(sender As System.Object, e As System.EventArgs) Handles tmrPosicionarPrecios.Tick
        tmrPosicionar.Enabled = False
        tmrPosicionarPrecios.Enabled = False
        RengloPrecios = Grid.CurrentRow.Index
        CargarPrecios(strCodigoPrecios)
        Dim Localizacion As Rectangle = Grid.GetCellDisplayRectangle(Grid.CurrentCell.ColumnIndex, Grid.CurrentCell.RowIndex, False)
        panelPrecios.Location = New Point(Localizacion.Location.X + Grid.Location.X, Localizacion.Location.Y + Grid.Location.Y)
        panelPrecios.Visible = True
        gridPrecios.Focus()
        gridPrecios.CurrentCell = gridPrecios(0, 0)
    End Sub
    ''' <summary>
    ''' Shows the five prices of one inventory code as five rows of a single Precio column, in the
    ''' order PRECIO1 to PRECIO5. The code has to exist, because row 0 of the result is read.
    ''' </summary>
    Private Sub CargarPrecios(ByVal Codigo As String)

        Dim Clase As New clsConexiones.clsConexiones
        Dim Conx As SqlClient.SqlConnection
        Dim DT3 As DataTable
        Dim rw As DataRow

        DT3 = New DataTable
        Conx = New SqlClient.SqlConnection

        Clase.Conexion(Conx)
        DT3 = Clase.LeerSQL("Select Precio1, Precio2, Precio3, Precio4, Precio5 from Inventario where codigo='" & Replace(Codigo, "'", "''") & "'", Conx)
        Conx.Close()

        rw = DT3.Rows(0)

        With gridPrecios

            .Columns.Clear()
            .Rows.Clear()

            .Columns.Add("Precio", "Precio")
            .Rows.Add(rw(0))
            .Rows.Add(rw(1))
            .Rows.Add(rw(2))
            .Rows.Add(rw(3))
            .Rows.Add(rw(4))

            .Refresh()

            .Focus()

        End With

    End Sub

    ''' <summary>
    ''' Enter is marked handled so the grid does not move to the next row, then the chosen price is
    ''' returned and the cursor is moved again through tmrPosicionar.
    ''' </summary>
    Private Sub gridPrecios_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles gridPrecios.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            RegresaPrecio()
            tmrPosicionar.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Leaving the price grid closes the picker without changing the line.
    ''' </summary>
    Private Sub gridPrecios_LostFocus(sender As Object, e As System.EventArgs) Handles gridPrecios.LostFocus
        panelPrecios.Visible = False
    End Sub

    Private Sub gridPrecios_DoubleClick(sender As Object, e As System.EventArgs) Handles gridPrecios.DoubleClick
        RegresaPrecio()
    End Sub

    ''' <summary>
    ''' Writes the selected price into the row saved in RengloPrecios, recomputes that row and then
    ''' the totals. If CapturarDesctoPartidas is set, the cursor goes to %DESCTO of the same row in
    ''' edit mode. Otherwise it goes to CANTIDAD of the next row, so RengloPrecios 2 leads to
    ''' Renglon 3.
    ''' </summary>
    Private Sub RegresaPrecio()
        Dim Precio As Double = gridPrecios(gridPrecios.Columns("PRECIO").Index, gridPrecios.CurrentRow.Index).Value
        Grid(Grid.Columns("PRECIO").Index, RengloPrecios).Value = Precio
        panelPrecios.Visible = False
        Calculos(RengloPrecios)
        Grid.Enabled = True
        Grid.Focus()
        If CapturarDesctoPartidas = True Then
            Columna = Grid.Columns("%DESCTO").Index
            IniciarEdicion = True
            tmrPosicionar.Enabled = True

        Else
            Renglon = RengloPrecios + 1
            Columna = Grid.Columns("CANTIDAD").Index
            tmrPosicionar.Enabled = True
        End If
        Totales()
    End Sub

End Class
