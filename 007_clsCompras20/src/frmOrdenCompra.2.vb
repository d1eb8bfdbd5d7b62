' Sets up the purchase order form, either as a blank document ready for line entry or as a
' read-only view of a saved document. The load handler branches on Editar. When it is False,
' ColumnasGrid builds unbound grid columns and initial values. When it is True, the header is read
' from COMPRAS_CAB by Serie and Folio, and its lines from COMPRAS_PART by the header ID, and the
' grid is bound to them. PrecioSINImp splits a price that already includes IEPS and IVA into its
' net price and tax amounts.
Imports System.Data.SqlClient
Imports clsConexiones
Imports clsProveedores
Imports clsInventario
Imports clsMinv
Imports clsMensaje
Imports clsCalculos

Partial Public Class frmOrdenCompra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that Handles clauses can react to the grid's text editing control
    ''' once it is assigned.
    ''' </summary>
    Private WithEvents cellTextBox As DataGridViewTextBoxEditingControl

    ''' <summary>
    ''' Removes IEPS, then IVA, from a tax-inclusive price. IVA is charged on net plus IEPS.
    ''' Example: 125.28 with 8 and 16 percent gives 125.28/1.08/1.16 = 100, IEPS 8, and IVA
    ''' (100+8)*0.16 = 17.28, which adds back to 125.28.
    ''' </summary>
    Private Function PrecioSINImp(ByVal Precio As Double, ByVal PORC_IEPS As Double, ByVal PORC_IVA As Double) As DetalleImpuestos
        ' With on the function name fills the implicit return value, so the fields set here are
        ' what the caller receives.
        With PrecioSINImp
            .Precio = Precio / (1 + (PORC_IEPS / 100)) / (1 + (PORC_IVA / 100))

            .IEPS = .Precio * (PORC_IEPS / 100)

            ' With a zero or negative IVA rate, the IVA field is not assigned and keeps its
            ' default value.
            If PORC_IVA > 0 Then
                .IVA = (.Precio + .IEPS) * (PORC_IVA / 100)
            End If
        End With
    End Function

    Private Sub frmCompra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reads the NOCORTAR key of section DATOS from Conf.ini in the application folder, passing
        ' False as the last argument.
        NoCortar = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOCORTAR", False)

        txtUsuario.Texto = GlobalUsuario

        txtCantidad.Valor = 0
        ' Editar False means a new document. Otherwise an existing document is opened for viewing,
        ' with optional cancellation.
        If Editar = False Then
            ColumnasGrid()

            txtFecha.Fecha = DameFecha()
            txtFechaVencimiento.Fecha = DameFecha()

            txtUsuario.Texto = GlobalUsuario

            ' Columns must already exist from ColumnasGrid, or this lookup by name fails. The
            ' starting cell is CANTIDAD in row 0, and CargarConf runs only after that.
            Columna = Grid.Columns("CANTIDAD").Index
            Renglon = 0
            PV = True
            Call CargarConf()
        Else
            If Acceso.Acceso(1402, False) = False Then
                btnImprimir.Enabled = False
            End If
            If Cancelar = True Then
                btnCancelar.Visible = True
                btnCancelar.Enabled = Acceso.Acceso(803, False)
            End If

            ' A saved document cannot get new lines, so every line-entry input is disabled.
            lblCodigo.Enabled = False
            txtCodigo.Enabled = False

            lblCodigo.Enabled = False
            txtCodigo.Enabled = False

            lblCantidad.Enabled = False
            txtCantidad.Enabled = False

            lblCosto.Enabled = False
            txtCosto.Enabled = False

            lblPDescto.Enabled = False
            txtPDescto.Enabled = False

            CancelButton = btnCerrar

            btnAceptar.Enabled = False
            btnImprimir.Enabled = Acceso.Acceso(1402, False)
            btnNuevo.Visible = False
            txtDescuentoGeneral.Enabled = False
            btnProveedor.Enabled = True

            chkIVA.Enabled = False
            chkDescuento.Enabled = False

            'Cargamos el ENCABEZADO
            Dim cnn As New clsConexiones.clsConexiones
            Dim cn As New SqlClient.SqlConnection

            ' If no connection opens, the form stays with empty header fields and no lines.
            If cnn.Conexion(cn) = False Then
                Exit Sub
            End If
            Try

            ' Quotes in Serie are doubled before concatenation, while Folio is appended as is. The
            ' first returned row is used as the header.
            Dim Tabla As DataTable = cnn.LeerSQL("Select * from COMPRAS_CAB where Serie='" & Replace(Serie, "'", "''") & "' and folio=" & Folio, cn)

            Dim Docto As DataRow = Tabla(0)

            txtSerie.Texto = Serie
            txtFolio.Texto = Folio

            ' Status C marks a cancelled document. It shows the label and blocks cancelling it
            ' again.
            If Docto("STATUS") = "C" Then
                lblCancelado.Visible = True
                btnCancelar.Enabled = False
            End If

            ' ID is kept on the form and links the header to its lines in the COMPRAS_PART query
            ' below.
            strTipo = Docto("TIPO")
            ID = Docto("ID")

            Dim Concepto1 As New DataTable

            ' The document key is translated into its description, and the combo holds only that
            ' entry, locked.
            Concepto1 = cnn.LeerSQL("SELECT CONCEPTO FROM DEF_DOCTOS WHERE CLAVE='" & Docto("DOCUMENTO") & "'", cn)
            cboDocumento.Items.Clear()
            cboDocumento.Items.Add(Concepto1(0).Item(0))

            Concepto1 = Nothing

            cboDocumento.SelectedIndex = 0
            cboDocumento.Enabled = False

            Concepto = Docto("DOCUMENTO")

            txtFecha.Fecha = Docto("FECHA")
            txtFecha.Enabled = False

            txtFechaVencimiento.Fecha = Docto("FECHAV")
            txtFechaVencimiento.Enabled = False

            txtProveedor.Texto = Docto("PROVEEDOR")
            txtProveedor.Enabled = False

            txtDiasCredito.Visible = False
            lblDiasCredito.Visible = False

            txtUsuario.Texto = Docto("USUARIO")
            txtFolio.Texto = Docto("FOLIO")

            txtSubTotal.Valor = Docto("SUBTOTAL_ANTES_DESC")
            txtDescuento.Valor = Docto("DESCUENTO_MONTO")
            txtIVA.Valor = Docto("IVA")
            txtIEPS.Valor = Docto("IEPS")
            txtTotal.Valor = Docto("TOTAL")
            txtObservaciones.Text = Docto("OBSERVACIONES")
            txtObservaciones.Enabled = False

            txtUsuario.Texto = Docto("USUARIO")

            ' The CxP flag is stored on the form and shown only through the label's visibility.
            AfectaCxP = Docto("AFECTA_CxP")
            lblAfectoCxP.Visible = AfectaCxP

            Abonos = Docto("ABONOS")

            ' The join with INVENTARIO adds unit of measure and description. The aliases UMED,
            ' %IEPS and %IVA give the bound columns the names AjustaGrid and the quantity loop
            ' use.
            Dim Partidas As DataTable = cnn.LeerSQL("SELECT     dbo.COMPRAS_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS UMED, dbo.COMPRAS_PART.CANTIDAD, dbo.COMPRAS_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION, " & _
                                                    "  dbo.COMPRAS_PART.COSTO, dbo.COMPRAS_PART.DESCUENTO_PORC, dbo.COMPRAS_PART.IEPS_PORC AS [%IEPS], dbo.COMPRAS_PART.IVA_PORC [%IVA], " & _
                                                    "  dbo.COMPRAS_PART.SUBTOTAL_ANTES_DESC, dbo.COMPRAS_PART.DESCUENTO, dbo.COMPRAS_PART.IVA, dbo.COMPRAS_PART.IEPS, " & _
                                                    "  dbo.COMPRAS_PART.TOTAL" &
                                                    " FROM         dbo.COMPRAS_PART INNER JOIN " &
                                                    " dbo.INVENTARIO ON dbo.COMPRAS_PART.CODIGO = dbo.INVENTARIO.CODIGO " &
                                                    " WHERE(dbo.COMPRAS_PART.IDDOCTO = " & ID & ")", cn)
            ' The connection is released as soon as both reads are done; the Finally block closes
            ' it again on any exit path.
            cn.Close()
            With Grid
                ' Binding replaces the unbound columns with the query's columns. The grid is then
                ' made non-editable by the user, with whole-row selection.
                .DataSource = Partidas
                .Refresh()
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            End With

            AjustaGrid()

            txtPartidas.Texto = Grid.Rows.Count

            Dim Arts As Double = 0

            ' Val turns each quantity cell into a number, with non-numeric text counting as 0. For
            ' example, lines of 2 and 3.5 give 5.5 articles.
            For i As Integer = 0 To Grid.Rows.Count - 1
                Arts = Arts + Val(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value)
            Next

            txtArticulos.Texto = Arts



            ' The view mode uses LightBlue for alternate rows, while new documents use AliceBlue
            ' from ColumnasGrid.
            Grid.RowsDefaultCellStyle.BackColor = Color.White
            Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
            Finally
                cn.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds the unbound columns for a new document. CANTIDAD holds strings, and the cost,
    ''' percentage and amount columns hold doubles, each with a null display value so empty cells
    ''' show 0 or 0.00.
    ''' </summary>
    Private Sub ColumnasGrid()
        With Grid
            .Columns.Clear()
            .Columns.Add("RENGLON", "RENGLON")
            .Columns.Add("UMED", "UMED")

            Dim c2 As New DataGridViewTextBoxColumn
            c2.DefaultCellStyle.Format = "N2"
            c2.DefaultCellStyle.NullValue = "0.00"
            c2.HeaderText = "CANTIDAD"
            c2.Name = "CANTIDAD"
            c2.ValueType = Type.GetType("System.String")
            .Columns.Add(c2)


            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")

            Dim c6 As New DataGridViewTextBoxColumn
            ' Cost shows three decimals while amounts show two.
            c6.DefaultCellStyle.Format = "#,##0.000"
            c6.DefaultCellStyle.NullValue = "0.00"
            c6.HeaderText = "COSTO"
            c6.Name = "COSTO"
            c6.ValueType = Type.GetType("System.Double")
            .Columns.Add(c6)

            Dim c8 As New DataGridViewTextBoxColumn
            c8.DefaultCellStyle.NullValue = "0"
            c8.HeaderText = "%DESCTO"
            c8.Name = "%DESCTO"
            c8.ValueType = Type.GetType("System.Double")
            .Columns.Add(c8)

            Dim c10 As New DataGridViewTextBoxColumn
            c10.DefaultCellStyle.NullValue = "0"
            c10.HeaderText = "%IVA"
            c10.Name = "%IVA"
            c10.ValueType = Type.GetType("System.Double")
            .Columns.Add(c10)

            Dim c9 As New DataGridViewTextBoxColumn
            c9.DefaultCellStyle.NullValue = "0"
            c9.HeaderText = "%IEPS"
            c9.Name = "%IEPS"
            c9.ValueType = Type.GetType("System.Double")
            .Columns.Add(c9)

            Dim c11 As New DataGridViewTextBoxColumn
            c11.DefaultCellStyle.Format = "N2"
            c11.DefaultCellStyle.NullValue = "0.00"
            c11.HeaderText = "SUBTOTAL"
            c11.Name = "SUBTOTAL"
            c11.ValueType = Type.GetType("System.Double")
            .Columns.Add(c11)

            Dim c7 As New DataGridViewTextBoxColumn
            c7.DefaultCellStyle.Format = "N2"
            c7.DefaultCellStyle.NullValue = "0.00"
            c7.HeaderText = "DESCUENTO"
            c7.Name = "DESCUENTO"
            c7.ValueType = Type.GetType("System.Double")
            .Columns.Add(c7)


            Dim c12 As New DataGridViewTextBoxColumn
            c12.DefaultCellStyle.Format = "N2"
            c12.DefaultCellStyle.NullValue = "0.00"
            c12.HeaderText = "IEPS"
            c12.Name = "IEPS"
            c12.ValueType = Type.GetType("System.Double")
            .Columns.Add(c12)

            Dim c13 As New DataGridViewTextBoxColumn
            c13.DefaultCellStyle.Format = "N2"
            c13.DefaultCellStyle.NullValue = "0.00"
            c13.HeaderText = "IVA"
            c13.Name = "IVA"
            c13.ValueType = Type.GetType("System.Double")
            .Columns.Add(c13)

            Dim c16 As New DataGridViewTextBoxColumn
            c16.DefaultCellStyle.Format = "N2"
            c16.DefaultCellStyle.NullValue = "0.00"
            c16.HeaderText = "TOTAL"
            c16.Name = "TOTAL"
            c16.ValueType = Type.GetType("System.Double")
            .Columns.Add(c16)

            ' Only the narrow code and percentage columns get fixed widths here. AjustaGrid runs
            ' after all columns exist so it can find them by name.
            .Columns("RENGLON").Width = 20
            .Columns("UMED").Width = 35
            .Columns("%DESCTO").Width = 35
            .Columns("%IVA").Width = 35
            .Columns("%IEPS").Width = 35

            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue

            AjustaGrid()

            Dim Col As DataGridViewColumn
            ' Programmatic sort mode stops header clicks from reordering rows, so line order
            ' changes only through code.
            For Each Col In .Columns
                Col.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With
    End Sub
End Class
