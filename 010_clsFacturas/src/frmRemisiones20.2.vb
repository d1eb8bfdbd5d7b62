' Works out pre-tax prices and loads the remission form in one of two modes. PrecioSINImp takes a
' tax-inclusive price, strips IEPS and then IVA from it, and returns the base and both tax amounts
' in a DetalleImpuestos. On load, the form applies settings from Conf.ini and the current user,
' then the Editar flag picks between an empty capture grid and a read-only view of a saved
' remission. For a saved remission, the REMISIONES_CAB row for Serie and Folio fills the header,
' and its ID selects the REMISIONES_PART lines bound to the grid, from which the line and article
' totals come.
Imports clsConexiones.clsConexiones
Imports clsFacturas.modFacturas
Imports clsProcedures.clsProcedures
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data

Partial Public Class frmRemisiones20
    Inherits System.Windows.Forms.Form

    Private Function PrecioSINImp(ByVal Precio As Double, ByVal PORC_IEPS As Double, ByVal PORC_IVA As Double) As DetalleImpuestos
        'LA FUNCION DEVULVE UN RENGLON COMPLETO CON LOS CALCULOS HECHOS, PRECIO SIN IMPUESTOS E IMPUESTOS
        Dim xDet As New DetalleImpuestos

        ' Both taxes are divided out, IEPS first and then IVA, because IVA is charged on price
        ' plus IEPS. For example, 125.28 with 8% IEPS and 16% IVA gives 125.28 / 1.08 = 116, then
        ' 116 / 1.16 = 100.
        xDet.Precio = Precio / (1 + (PORC_IEPS / 100)) / (1 + (PORC_IVA / 100))
        ' IEPS is a share of the base alone, so with a base of 100 at 8% it is 8.
        xDet.IEPS = xDet.Precio * (PORC_IEPS / 100)

        ' When the IVA rate is zero or negative, IVA is not assigned here. With a zero rate the
        ' base already equals the input price.
        If PORC_IVA > 0 Then
            ' IVA is charged on base plus IEPS: (100 + 8) * 0.16 = 17.28. The three parts add back
            ' to the input, 100 + 8 + 17.28 = 125.28.
            xDet.IVA = (xDet.Precio + xDet.IEPS) * (PORC_IVA / 100)
        End If

        Return xDet
    End Function


    Private Sub frmRemisiones20_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Conf.ini is found in the process's current working directory, not the executable's
        ' folder. Each setting falls back to False when it is not read.
        NoCortar = ObtenerDatosIni(System.IO.Directory.GetCurrentDirectory + "\Conf.ini", "DATOS", "NOCORTAR", False)
        imgSync.Visible = ObtenerDatosIni(System.IO.Directory.GetCurrentDirectory + "\Conf.ini", "DATOS", "NUBE", False)

        VenderAbajo = ObtenerDatosIni(System.IO.Directory.GetCurrentDirectory + "\Conf.ini", "DATOS", "ABAJO", False)
        PrecioPOS = ObtenerDatosIni(System.IO.Directory.GetCurrentDirectory + "\Conf.ini", "DATOS", "PRECIOCAPTURABLE", False)
        FormaPago = ObtenerDatosIni(System.IO.Directory.GetCurrentDirectory + "\Conf.ini", "DATOS", "FORMAPAGOFACT", False)
        txtUsuario.Texto = GlobalUsuario

        ' These eight names are the list-price choices. The edit branch later rebuilds this list
        ' from the stored LISTA_PRECIOS number.
        With cboPrecio.Items
            .Add("PRECIO1")
            .Add("PRECIO2")
            .Add("PRECIO3")
            .Add("PRECIO4")
            .Add("PRECIO5")
            .Add("PRECIO6")
            .Add("PRECIO7")
            .Add("PRECIO8")
        End With


        cboPrecio.SelectedIndex = 0
        cboElaboracion.SelectedIndex = 0 'PONE EN INMEDIATO POR DEFAULT

        btnHistory.Visible = Editar

        txtCantidad.Texto = "1"

        ' A new document starts with today's date. Its current cell is the CANTIDAD column of the
        ' first row.
        If Not Editar Then
            Call ColumnasGrid()
            txtFecha.Fecha = DameFecha()
            txtUsuario.Texto = GlobalUsuario
            Columna = Grid.Columns("CANTIDAD").Index
            Renglon = 0

            PV = True

            Call CargarConf()
        Else

            btnDevoluciones.Visible = True

            ' The cancel button is shown only when Cancelar is set, and it is enabled only if the
            ' Acceso.Acceso check with code 803 passes. A cancelled status found later overrides
            ' this and disables the button.
            If Cancelar Then
                btnCancelar.Visible = True
                btnCancelar.Enabled = Acceso.Acceso(803, False, "")
            End If

            lblCodigo.Enabled = False
            txtCodigo.Enabled = False

            lblCantidad.Enabled = False
            txtCantidad.Enabled = False


            lblPrecio.Enabled = False
            txtPrecio.Enabled = False


            Me.CancelButton = btnCerrar
            btnAceptar.Enabled = False

            btnImprimir.Enabled = True
            If Not Acceso.Acceso(1402, False, "") Then
                btnImprimir.Enabled = False
            End If
            btnNuevo.Visible = False

            txtDescuentoGeneral.Enabled = False

            btnCliente.Enabled = True
            cboPrecio.Enabled = False
            cboElaboracion.Enabled = False
            txtVendedor.Enabled = False

            Dim cFunciones1 As New clsConexiones.clsConexiones
            Dim cnn1 = New SqlClient.SqlConnection
            ' If no connection opens, the form stays with the capture controls already disabled
            ' and no data loaded.
            If Not cFunciones1.Conexion(cnn1) Then
                Exit Sub
            End If
            Try

            ' Single quotes in Serie are doubled so the value stays inside the SQL literal. The
            ' code assumes at least one row comes back and reads only the first.
            Dim dtSerie As DataTable = cFunciones1.LeerSQL("Select * from REMISIONES_CAB where Serie='" & Replace(Serie, "'", "''") & "' and folio=" & Folio, cnn1)

            Dim dRegistro As DataRow = dtSerie(0)

            txtSerie.Texto = Serie
            txtFolio.Texto = Folio

            ' A status of "C" marks the remission as cancelled, so cancelling again and returning
            ' goods are both blocked.
            If dRegistro("STATUS") = "C" Then
                lblCancelado.Visible = True

                btnCancelar.Enabled = False
                btnDevoluciones.Enabled = False
            End If

            strTipo = dRegistro("TIPO") 'V = VENTA, D = DEVOLUCION
            ID = dRegistro("ID")

            Dim tblConceptos As New DataTable
            ' The document key is turned into its concept text. The first column of the first
            ' returned row becomes the only, locked combo entry.
            tblConceptos = cFunciones1.LeerSQL("SELECT CONCEPTO FROM DEF_DOCTOS WHERE CLAVE='" & Replace(dRegistro("DOCUMENTO").ToString(), "'", "''") & "'", cnn1)
            cboDocumento.Items.Clear()
            cboDocumento.Items.Add(tblConceptos(0)(0))
            tblConceptos = Nothing
            cboDocumento.SelectedIndex = 0
            cboDocumento.Enabled = False
            Concepto = dRegistro("DOCUMENTO")

            cboPrecio.Items.Clear()
            ' Only the list stored with the remission is offered, so LISTA_PRECIOS 3 shows as
            ' "PRECIO3", matching the names added above.
            cboPrecio.Items.Add("PRECIO" & dRegistro("LISTA_PRECIOS"))
            cboPrecio.SelectedIndex = 0
            cboPrecio.Enabled = False
            txtFecha.Fecha = dRegistro("FECHA")
            txtFecha.Enabled = False

            txtFechaVencimiento.Fecha = dRegistro("FECHAV")

            txtFechaVencimiento.Enabled = False

            txtCliente.Texto = dRegistro("CLIENTE")
            txtCliente.Enabled = False

            txtVendedor.Texto = dRegistro("VENDEDOR")
            txtVendedor.Enabled = False

            ' For customer code "MOSTR" the name comes from the header's TXTLIBRE1 column, with no
            ' customer lookup.
            If txtCliente.Texto = "MOSTR" Then
                txtNombreCliente.Texto = dRegistro("TXTLIBRE1")
            Else
                Dim cCliente As New clsProcedures.clsProcedures
                Dim rClientes As DataRow = cCliente.BuscaCliente(txtCliente.Texto, "NOMBRE, FACTURARA", "", "", "", "")
                txtNombreCliente.Texto = rClientes("NOMBRE")

                ' FACTURARA is copied only when it is not null; otherwise the field keeps its
                ' current text.
                If Not rClientes("FACTURARA") Is DBNull.Value Then
                    txtFacturarA.Texto = rClientes("FACTURARA")
                End If

                cCliente = Nothing
            End If

            txtDiasCredito.Visible = False
            lblDiasCredito.Visible = False

            txtUsuario.Texto = dRegistro("USUARIO")
            txtFolio.Texto = dRegistro("FOLIO")

            txtSubTotal.Valor = dRegistro("SUBTOTAL_ANTES_DESC")
            txtDescuento.Valor = dRegistro("DESCUENTO_MONTO")
            txtIVA.Valor = dRegistro("IVA")
            txtIEPS.Valor = dRegistro("IEPS")

            txtTotal.Valor = dRegistro("TOTAL")

            txtObservaciones.Text = dRegistro("OBSERVACIONES")
            txtObservaciones.Enabled = False
            txtUsuario.Texto = dRegistro("USUARIO")

            AfectaCxC = dRegistro("AFECTA_CXC")

            lblAfectoCxC.Visible = AfectaCxC

            Abonos = dRegistro("ABONOS")

            lblContado.Text = dRegistro("FORMA_PAGO")


            ' CANTIDAD is shown net of returns, so 10 sold with 3 returned appears as 7. The raw
            ' DEVOLUCIONES column is loaded but hidden below.
            Dim dtPartidas As DataTable = cFunciones1.LeerSQL("SELECT  dbo.REMISIONES_PART.NUM_PARTIDA, " & _
                                                                    "dbo.INVENTARIO.UMEDIDA AS [UMED], dbo.REMISIONES_PART.CANTIDAD - REMISIONES_PART.DEVOLUCIONES AS [CANTIDAD], REMISIONES_PART.DEVOLUCIONES, " & _
                                                                    " dbo.REMISIONES_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,  " & _
                                                                    " dbo.REMISIONES_PART.PRECIO_LISTA AS [PRECIO], dbo.REMISIONES_PART.DESCUENTO_PORC AS [%DESCTO], " & _
                                                                    "dbo.REMISIONES_PART.PRECIO_CON_DESC AS [PREC_DESC], " & _
                                                                    " dbo.REMISIONES_PART.IVA_PORC AS [%IVA], dbo.REMISIONES_PART.IEPS_PORC AS [%IEPS],  " & _
                                                                    " dbo.REMISIONES_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.REMISIONES_PART.DESCUENTO AS [DESCUENTO], dbo.REMISIONES_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC]  " & _
                                                                    ", dbo.REMISIONES_PART.IVA, dbo.REMISIONES_PART.IEPS,  " & _
                                                                    " dbo.REMISIONES_PART.TOTAL, dbo.REMISIONES_PART.ID " & _
                                                                    "FROM         dbo.REMISIONES_PART INNER JOIN " & _
                                                                    " dbo.INVENTARIO ON dbo.REMISIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO  " & _
                                                                    "WHERE dbo.REMISIONES_PART.IDDOCTO = " & ID & " ORDER BY dbo.REMISIONES_PART.ID", cnn1)

            ' The rows are already in memory, so the connection can close before binding. The
            ' Finally block closes it again if an earlier step throws.
            cnn1.Close()

            With Grid
                .DataSource = dtPartidas
                .Refresh()

                ' Turning off the new-row placeholder keeps Rows.Count equal to the stored lines,
                ' which the partidas count below depends on.
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False

                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            End With

            Grid.Columns("DEVOLUCIONES").Visible = False

            Call AjustaGrid()

            Dim Ctd As Double

            txtPartidas.Texto = Grid.Rows.Count

            Dim X As Integer

            ' Val reads each net quantity, so the article total is the sum of units still sold,
            ' after returns.
            For X = 0 To Grid.Rows.Count - 1
                Ctd += Val(Grid.Item(Grid.Columns("CANTIDAD").Index, X).Value)
            Next

            txtArticulos.Texto = Ctd

            Grid.RowsDefaultCellStyle.BackColor = Color.White
            Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue

            btnExportar.Enabled = True
            Finally
                cnn1.Close()
            End Try
        End If

    End Sub

End Class
