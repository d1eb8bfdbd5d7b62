' Handles the load of a delivery-note form for creating or viewing a document, plus a helper that
' backs IEPS and IVA out of a tax-inclusive price. On load, settings are read from Conf.ini and
' the price-list and elaboration combos are filled. The Editar flag then picks the mode. New mode
' builds the grid columns, sets the date and user, and loads configuration. Edit mode locks the
' inputs and reads the header from REMISIONES_CAB by Serie and Folio, the concept from DEF_DOCTOS,
' and the lines joined with INVENTARIO into a read-only grid.
Imports clsFacturas.clsCalculos
Imports clsFacturas.clsConexiones
Imports clsFacturas.clsCrearTablas
Imports clsFacturas.clsProcedures
Imports clsFacturas.modFacturas
Imports System.Data.SqlClient
Imports System.Data.DataRow
Imports System.Xml.XPath
Imports System.Security.Cryptography

Partial Public Class frmRemisionesTapas

    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region "RECTANGULAR CONTROL DE TEXTO"

    ''Control de Texto
    Private WithEvents cellTextBox As System.Windows.Forms.DataGridViewTextBoxEditingControl

#End Region


    ''' <summary>
    ''' Removes IEPS and then IVA from a gross price, so IVA is charged on price plus IEPS. For
    ''' example, 125.28 with 8% IEPS and 16% IVA gives 125.28/1.08/1.16 = 100 net, IEPS 8, and IVA
    ''' 108*0.16 = 17.28, which add back to 125.28.
    ''' </summary>
    Private Function PrecioSINImp(ByVal Precio As Double, ByVal PORC_IEPS As Double, ByVal PORC_IVA As Double) As DetalleImpuestos

        Dim resultado As DetalleImpuestos
        resultado.Precio = (Precio) / (1 + (PORC_IEPS / 100)) / (1 + (PORC_IVA / 100))
        resultado.IEPS = resultado.Precio * (PORC_IEPS / 100)
        ' With a zero or negative IVA rate, the IVA field is not assigned here.
        If PORC_IVA > 0 Then
            resultado.IVA = (resultado.Precio + resultado.IEPS) * (PORC_IVA / 100)
        End If

        Return resultado

    End Function

    Private Sub frmRemisionesTapas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Each setting is read from the DATOS section of Conf.ini next to the application, with
        ' False passed as the default.
        NoCortar = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOCORTAR", False)
        imgSync.Visible = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "NUBE", False)
        VenderAbajo = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABAJO", False)
        PrecioPOS = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PRECIOCAPTURABLE", False)
        FormaPago = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FORMAPAGOFACT", False)
        txtUsuario.Texto = modFacturas.GlobalUsuario

#Region "LISTA DE PRECIOS Y ELABORACION"

        ' The eight entries keep index 0 to 7 matching PRECIO1 to PRECIO8, and index 0 is selected
        ' by default.
        With Me.cboPrecio
            .Items.Add("PRECIO1")
            .Items.Add("PRECIO2")
            .Items.Add("PRECIO3")
            .Items.Add("PRECIO4")
            .Items.Add("PRECIO5")
            .Items.Add("PRECIO6")
            .Items.Add("PRECIO7")
            .Items.Add("PRECIO8")
            .SelectedIndex = 0
        End With

        cboElaboracion.SelectedIndex = 0

#End Region

        ' The history button is shown only when an existing document is being viewed.
        Me.btnHistory.Visible = Editar
        txtCantidad.Texto = "1"

        If Editar = False Then
            ' The grid columns must exist before the CANTIDAD column index can be looked up below.
            Call ColumnasGrid()
            txtFecha.Fecha = DameFecha()
            txtUsuario.Texto = GlobalUsuario
            ' Columna and Renglon start at the CANTIDAD column of row 0.
            Columna = Grid.Columns.Item("CANTIDAD").Index
            Renglon = 0
            PV = True
            Call CargarConf()
        Else
            btnImprimir.Enabled = True
            ' Printing stays enabled only if this permission check passes.
            If Not Acceso.Acceso(1402, False, "") Then
                btnImprimir.Enabled = False
            End If
            ' The cancel button is shown only when Cancelar is set, and is enabled only if the
            ' user has the cancel permission.
            If Cancelar Then
                btnCancelar.Visible = True
                btnCancelar.Enabled = Acceso.Acceso(803, False, "")
            End If
            lblCodigo.Enabled = False
            txtCodigo.Enabled = False
            CancelButton = btnCerrar
            btnAceptar.Enabled = False
            btnNuevo.Visible = False
            txtDescuentoGeneral.Enabled = False
            btnCliente.Enabled = True
            cboPrecio.Enabled = False
            cboElaboracion.Enabled = False
            txtVendedor.Enabled = False
            Dim conn As New clsConexiones.clsConexiones
            Dim cnn As New SqlConnection
            ' If no connection can be opened, the form stays locked but shows no document data.
            If Not conn.Conexion(cnn) Then
                Exit Sub
            End If

            ' The Finally block closes the connection even when a read below throws.
            Try
            Dim tbl As DataTable
            Dim cmdCab As New SqlCommand("Select * from REMISIONES_CAB where Serie=@Serie and folio=@Folio", cnn)
            cmdCab.Parameters.AddWithValue("@Serie", Serie)
            cmdCab.Parameters.AddWithValue("@Folio", Folio)
            tbl = New DataTable
            Dim daCab As New SqlDataAdapter(cmdCab)
            daCab.Fill(tbl)
            ' Only the first matching header row is used; if no row matches, this indexing throws.
            Dim r As DataRow = tbl(0)
            txtSerie.Texto = Serie
            txtFolio.Texto = Folio
            ' A header with status "C" is shown as cancelled and cannot be cancelled again.
            If r.Item("STATUS") = "C" Then
                lblCancelado.Visible = True
                btnCancelar.Enabled = False
            End If
            strTipo = CStr(r.Item("TIPO"))
            ' ID is the header key used to select this document's lines in REMISIONES_PART.
            ID = r.Item("ID")
            Dim auxTabla As New DataTable
            Dim cmdDoc As New SqlCommand("SELECT CONCEPTO FROM DEF_DOCTOS WHERE CLAVE=@Clave", cnn)
            cmdDoc.Parameters.AddWithValue("@Clave", r.Item("DOCUMENTO"))
            Dim daDoc As New SqlDataAdapter(cmdDoc)
            daDoc.Fill(auxTabla)
            Me.cboDocumento.Items.Clear()
            ' The document combo holds only this document's concept, so it cannot be changed.
            Me.cboDocumento.Items.Add(auxTabla(0).Item(0))
            auxTabla = Nothing
            Me.cboDocumento.SelectedIndex = 0
            Me.cboDocumento.Enabled = False
            Concepto = CStr(r.Item("DOCUMENTO"))
            Me.cboPrecio.Items.Clear()
            ' The stored list number is prefixed with "PRECIO" so the text matches the form used
            ' by the combo's default items.
            Me.cboPrecio.Items.Add("PRECIO" & r.Item("LISTA_PRECIOS"))
            Me.cboPrecio.SelectedIndex = 0
            Me.cboPrecio.Enabled = False
            Me.txtFecha.Fecha = r.Item("FECHA")
            Me.txtFecha.Enabled = False
            Me.txtFechaVencimiento.Fecha = r.Item("FECHAV")
            Me.txtFechaVencimiento.Enabled = False
            Me.txtCliente.Texto = r.Item("CLIENTE")
            Me.txtCliente.Enabled = False
            Me.txtVendedor.Texto = r.Item("VENDEDOR")
            Me.txtVendedor.Enabled = False
            ' A counter-sale customer ("MOSTR") takes its name from TXTLIBRE1 instead of a
            ' customer lookup.
            If Me.txtCliente.Texto = "MOSTR" Then
                Me.txtNombreCliente.Texto = r.Item("TXTLIBRE1")
            Else
                Dim ClsProc As New clsProcedures.clsProcedures
                Dim Cl As DataRow = ClsProc.BuscaCliente(Me.txtCliente.Texto, "NOMBRE", "", "", "", "")
                Me.txtNombreCliente.Texto = Cl.Item("NOMBRE")
                ClsProc = Nothing
            End If
            Me.txtDiasCredito.Visible = False
            Me.lblDiasCredito.Visible = False
            Me.txtUsuario.Texto = r.Item("USUARIO")
            Me.txtFolio.Texto = r.Item("FOLIO")
            Me.txtSubTotal.Valor = r.Item("SUBTOTAL_ANTES_DESC")
            Me.txtDescuento.Valor = r.Item("DESCUENTO_MONTO")
            Me.txtIVA.Valor = r.Item("IVA")
            Me.txtIEPS.Valor = r.Item("IEPS")
            Me.txtTotal.Valor = r.Item("TOTAL")
            Me.txtObservaciones.Text = r.Item("OBSERVACIONES")
            Me.txtObservaciones.Enabled = False
            Me.txtUsuario.Texto = r.Item("USUARIO")
            AfectaCxC = r.Item("AFECTA_CXC")
            Me.lblAfectoCxC.Visible = AfectaCxC
            Abonos = r.Item("ABONOS")
            Me.lblContado.Text = r.Item("FORMA_PAGO")
            Dim ArtionD As DataTable
            ' The column aliases give the grid the column names that the rest of the code looks
            ' up, such as CANTIDAD. Ordering by line ID keeps the lines in insertion order.
            ArtionD = conn.LeerSQL("SELECT dbo.REMISIONES_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS [UMED], dbo.REMISIONES_PART.CANTIDAD, dbo.REMISIONES_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION, " & _
                  "  dbo.REMISIONES_PART.PRECIO_LISTA AS [PRECIO], dbo.REMISIONES_PART.DESCUENTO_PORC AS [%DESCTO], dbo.REMISIONES_PART.PRECIO_CON_DESC AS [PREC_DESC], " & _
                  " dbo.REMISIONES_PART.IVA_PORC AS [%IVA], dbo.REMISIONES_PART.IEPS_PORC AS [%IEPS],  " & _
                  " dbo.REMISIONES_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.REMISIONES_PART.DESCUENTO AS [DESCUENTO], dbo.REMISIONES_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC] " & _
                  " , dbo.REMISIONES_PART.IVA, dbo.REMISIONES_PART.IEPS,  " & _
                  " dbo.REMISIONES_PART.TOTAL FROM         dbo.REMISIONES_PART INNER JOIN " & _
                  " dbo.INVENTARIO ON dbo.REMISIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO " & _
                   " WHERE dbo.REMISIONES_PART.IDDOCTO = " & ID & " ORDER BY dbo.REMISIONES_PART.ID", cnn)
            ' The grid binds to the in-memory table, so the connection can be closed before
            ' binding.
            cnn.Close()
            With Grid
                .DataSource = ArtionD
                .Refresh()
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                ' No adding, no deleting and programmatic-only editing make the grid view-only for
                ' the user.
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            End With
            AjustaGrid()
            ' The line count is the number of grid rows, which is possible because adding rows is
            ' turned off.
            txtPartidas.Texto = Grid.Rows.Count
            Dim Suma As Double
            ' Val turns each quantity cell into a number, and a non-numeric cell adds 0 to the
            ' total.
            For i = 0 To Grid.Rows.Count - 1
                Suma += Val(Grid.Item(Me.Grid.Columns.Item("CANTIDAD").Index, i).Value)
            Next
            txtArticulos.Texto = Suma
            Grid.RowsDefaultCellStyle.BackColor = Color.White
            Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
            btnExportar.Enabled = True
            Finally
                cnn.Close()
            End Try
        End If
    End Sub
End Class
