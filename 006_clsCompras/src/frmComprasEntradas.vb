' Loads a purchase document into the form, either as a new capture or as a read-only view of a
' saved one. On load it reads on/off settings from Conf.ini in the application folder and fills
' the warehouse list. It then branches on Editar: a new document gets grid columns, today's dates
' and the current user, and CargarConf lists the document types the user may create; a saved one
' is read by Serie and Folio, its lines by the header ID, and nearly every control is locked.
' CargaComportamiento turns one document type's DEF_DOCTOS settings into form-level flags that
' decide which discount, credit and cancel controls appear. Each method that reads the database
' opens its own connection through clsConexiones and closes it itself.
Partial Public Class frmCompra
    Inherits System.Windows.Forms.Form

    Private Sub frmCompras_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each setting below comes from the DATOS section of Conf.ini and is turned into a Boolean
        ' with CType.
        btnExtras.Visible = CType(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "EXTRAS", False), Boolean)

        Bascula = CType(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BASCULA", False), Boolean)
        If Bascula = True Then
            ' The scale port is read only when the scale setting is on; otherwise Puerto keeps
            ' whatever value it already had.
            Puerto = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PUERTO", "")
        End If
        Dim Talvobex As Boolean
        ' Talvobex is kept local because the edit branch below needs it again to check the radio
        ' button that matches the saved TIPO.
        Talvobex = CType(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALVOBEX", False), Boolean)
        If Talvobex = True Then
            radDirecta.Visible = True
            radRelacionada.Visible = True
            radSinAfectacion.Visible = True
        End If
        NoCortar = CType(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOCORTAR", False), Boolean)

        VariosDescuentos = CType(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VARIOSDESCCOMPRAS", False), Boolean)
        If VariosDescuentos = True Then
            txtDescto2.Visible = True
            txtDescto3.Visible = True
        End If
        TallaColor = CType(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TALLASCOLORES", False), Boolean)
        Dim clsCnx As New clsConexiones.clsConexiones
        Dim CnSQL As New SqlClient.SqlConnection
        ' If the connection fails, the empty branch skips everything else, so the form shows only
        ' the settings-driven visibility.
        If Not clsCnx.Conexion(CnSQL) Then
        Else
            Try
            'Se obtienen las bodegas para seleccionar
            Dim Bodegas As New DataTable
            Dim BodRow As DataRow
            ' Rows come in ascending Prioridad order, so the warehouse with the lowest Prioridad
            ' becomes the default selection.
            Bodegas = clsCnx.LeerSQL("Select Bodega from Bodegas order by Prioridad", CnSQL)
            For Each BodRow In Bodegas.Rows
                cboBodega.Items.Add(BodRow(0))
            Next
            If Bodegas.Rows.Count > 0 Then
                cboBodega.SelectedIndex = 0
            End If
            ' DropDownList keeps the user from typing a warehouse name that is not in the list.
            cboBodega.DropDownStyle = ComboBoxStyle.DropDownList

            cboElaboracion.SelectedIndex = 0

            If Editar = False Then

                ColumnasGrid()
                txtFecha.Fecha = DameFecha()
                txtFechaVencimiento.Fecha = DameFecha()
                txtUsuario.Texto = GlobalUsuario
                ' The starting cell is set to the CANTIDAD column of row 0 before tmrPosicionar is
                ' enabled.
                Columna = Grid.Columns("CANTIDAD").Index
                Renglon = 0

                tmrPosicionar.Enabled = True
                Numerar()

                PV = True

                CargarConf()

                cboElaboracion.SelectedIndex = 0
                btnImportar.Enabled = True
            Else

                btnExtras.Enabled = True
                lblF9.Visible = True
                lblCalculadora.Visible = False
                btnExcel.Enabled = False

                If TallaColor = True Then
                    lblTallaColor.Visible = True
                End If

                btnImportar.Enabled = False
                btnProveedor.Enabled = True
                cboElaboracion.Enabled = False
                btnExportar.Enabled = False
                Me.CancelButton = btnCerrar
                btnAceptar.Enabled = False
                btnImprimir.Enabled = True
                btnNuevo.Visible = False
                txtDescuentoGeneral.Enabled = False

                Dim EntCapRow As DataRow
                Dim EntCab As New DataTable
                ' The quotes in Serie are doubled, and Folio is joined without quotes, so it has
                ' to be numeric; only the first header row is used.
                EntCab = clsCnx.LeerSQL("Select * from Compras_Cab where Serie='" & Replace(Serie, "'", "''") & "' and folio=" & Folio, CnSQL)
                EntCapRow = EntCab(0)

                ID = EntCapRow("ID")
                strTipo = EntCapRow("TIPO")

                txtFecha.Fecha = EntCapRow("FECHA")
                txtFecha.Enabled = False
                txtProveedor.Texto = EntCapRow("PROVEEDOR")
                txtProveedor.Enabled = False

                Dim bloq As New DataTable
                ' The stored document code is turned back into its description; if DEF_DOCTOS no
                ' longer has that code, cboDocumento stays empty.
                bloq = clsCnx.LeerSQL("SELECT CONCEPTO FROM DEF_DOCTOS WHERE CLAVE='" & EntCapRow("DOCUMENTO") & "'", CnSQL)

                Concepto = EntCapRow("DOCUMENTO")


                If bloq.Rows.Count > 0 Then
                    cboDocumento.Items.Add(bloq(0).Item(0))
                    cboDocumento.SelectedIndex = 0
                    cboDocumento.Enabled = False
                End If

                Dim Proveedor As New clsProcedures.clsProcedures
                ' The supplier is looked up again only to show its name.
                Dim Row As DataRow = Proveedor.BuscaProveedor(txtProveedor.Texto, "NOMBRE", "", "", "", "")
                txtNombreProveedor.Texto = Row("NOMBRE")
                Proveedor = Nothing

                Abonos = EntCapRow("ABONOS")

                txtFechaVencimiento.Fecha = EntCapRow("FECHAV")
                txtFechaVencimiento.Enabled = False
                txtDiasCredito.Visible = False
                lblDiasCredito.Visible = False

                txtUsuario.Texto = EntCapRow("USUARIO")
                txtFolio.Texto = EntCapRow("FOLIO")
                txtSubTotal.Valor = EntCapRow("SUBTOTAL_ANTES_DESC")
                txtDescuento.Valor = EntCapRow("DESCUENTO_MONTO")
                txtIVA.Valor = EntCapRow("IVA")
                txtIEPS.Valor = EntCapRow("IEPS")
                txtTotal.Valor = EntCapRow("TOTAL")
                If VariosDescuentos = True Then
                    txtDescto2.Valor = EntCapRow("DESCUENTO2")
                    txtDescto2.Enabled = False

                    txtDescto3.Valor = EntCapRow("DESCUENTO3")
                    txtDescto3.Enabled = False
                End If

                txtObservaciones.Text = EntCapRow("OBSERVACIONES")
                txtObservaciones.Enabled = False
                txtUsuario.Texto = EntCapRow("USUARIO")
                txtReferencia.Enabled = False
                txtReferencia.Texto = EntCapRow("REFERENCIA_PROV")
                ' The order matters here: the permission check (code 1003) runs first, and then a
                ' header STATUS of "C" always disables the button, even when permission was
                ' granted.
                If Cancelar = True Then
                    btnCancelar.Visible = True
                    btnCancelar.Enabled = Acceso.Acceso(1003, False, "")
                End If
                If EntCapRow("STATUS") = "C" Then
                    lblCancelado.Visible = True
                    btnCancelar.Enabled = False
                End If

                ' In edit mode AfectaCxP comes from the saved header, not from the document type
                ' as it does in CargaComportamiento.
                AfectaCxP = EntCapRow("AFECTA_CXP")
                lblAfectoCxP.Visible = AfectaCxP
                txtDescuentoGeneral.Valor = EntCapRow("DESCUENTO_PORC")

                If Talvobex = True Then
                    ' TIPO values D, R and S map to the three radio buttons; any other value
                    ' leaves none of them checked.
                    If EntCapRow("TIPO") = "D" Then
                        radDirecta.Checked = True
                    ElseIf EntCapRow("TIPO") = "R" Then
                        radRelacionada.Checked = True
                    ElseIf EntCapRow("TIPO") = "S" Then
                        radSinAfectacion.Checked = True
                    End If

                    radDirecta.Enabled = False
                    radRelacionada.Enabled = False
                    radSinAfectacion.Enabled = False
                End If

                Dim PartCap As New DataTable

                ' The inner join to INVENTARIO supplies the unit and description, and it also
                ' drops any line whose code is missing from INVENTARIO.
                PartCap = clsCnx.LeerSQL("SELECT     dbo.COMPRAS_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA, dbo.COMPRAS_PART.CANTIDAD, dbo.COMPRAS_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION, " & _
                                         "  dbo.COMPRAS_PART.COSTO, dbo.COMPRAS_PART.DESCUENTO_PORC, dbo.COMPRAS_PART.IVA_PORC, dbo.COMPRAS_PART.IEPS_PORC, " & _
                                         "  dbo.COMPRAS_PART.SUBTOTAL_ANTES_DESC, dbo.COMPRAS_PART.DESCUENTO, dbo.COMPRAS_PART.IVA, dbo.COMPRAS_PART.IEPS, " & _
                                         "  dbo.COMPRAS_PART.TOTAL FROM         dbo.COMPRAS_PART INNER JOIN " & _
                                         "  dbo.INVENTARIO ON dbo.COMPRAS_PART.CODIGO = dbo.INVENTARIO.CODIGO " & _
                                         " WHERE(dbo.COMPRAS_PART.IDDOCTO = " & ID & ")", CnSQL)

                With Grid
                    ' Binding makes the grid columns take the query's column names, which
                    ' Grid_CellDoubleClick relies on when it finds CODIGO and DESCRIPCION.
                    .DataSource = PartCap
                    .Refresh()

                    .AllowUserToAddRows = False
                    .AllowUserToDeleteRows = False

                    ' EditProgrammatically, together with the disabled add and delete, leaves the
                    ' saved lines view-only for the user.
                    .EditMode = DataGridViewEditMode.EditProgrammatically
                    .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    .AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#C48189")
                End With

                btnExportar.Enabled = True
                cboBodega.Enabled = False


            End If
            Finally
                ' Finally closes the connection even when a step above throws, because the Try has
                ' no Catch.
                CnSQL.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Swaps a typed apostrophe for a hyphen so a single quote never reaches the cell text; every
    ''' other key passes through unchanged.
    ''' </summary>
    Private Sub cellTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cellTextBox.KeyPress
        Select Case e.KeyChar
            Case "'"
                e.KeyChar = "-"
            Case Else
                'no hacer nada
        End Select
    End Sub

    Private Sub CargarConf()
        Dim i As Integer
        ' Tipo and Familia are both "COMPRAS", and these values are the ones passed to
        ' BuscaDefault below.
        Tipo = "COMPRAS"
        Familia = "COMPRAS"
        Dim clsCnx As New clsConexiones.clsConexiones
        Dim CnSQL As New SqlClient.SqlConnection
        If Not clsCnx.Conexion(CnSQL) Then
            Exit Sub
        End If
        Dim Rw As DataRow
        Dim bloq As New DataTable
        ' Documents are ordered by ID when that column exists, otherwise by CLAVE, and this order
        ' decides which permission code each document is checked against.
        If clsCnx.ExisteColumna("ID", "DEF_DOCTOS") Then
            bloq = clsCnx.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='COMPRAS' AND FAMILIA='COMPRAS' ORDER BY ID", CnSQL)
        Else
            bloq = clsCnx.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='COMPRAS' AND FAMILIA='COMPRAS' ORDER BY CLAVE", CnSQL)
        End If
        ' CR goes up before every check, so the first document row checks permission 1008, the
        ' second 1009, and so on; reordering DEF_DOCTOS shifts these permissions.
        Dim CR As Integer = 1007
        cboDocumento.Items.Clear()

        For Each Rw In bloq.Rows
            CR = CR + 1
            If Acceso.Acceso(CR, False, "") Then
                cboDocumento.Items.Add(Rw.Item(1))
                ' Doctos is filled in step with the combo, so Doctos(i) always describes combo
                ' item i, because rows without permission are added to neither.
                Doctos(cboDocumento.Items.Count - 1).Clave = Rw(0)
                Doctos(cboDocumento.Items.Count - 1).Descripcion = Rw(1)
            End If
        Next
        '***Localiza el concepto y lo selecciona por default
        Concepto = ""
        ' Only a new document looks up the default; otherwise Concepto stays empty and leads to
        ' the no-default message below.
        If Editar = False Then
            Concepto = clsCnx.BuscaDefault(Tipo, Familia, CnSQL)
        End If
        CnSQL.Close()
        ' The default is selected only if the user may create it; if it was filtered out, nothing
        ' is selected even though Concepto is not empty.
        For i = 0 To cboDocumento.Items.Count - 1
            If Doctos(i).Clave = Concepto Then
                cboDocumento.SelectedIndex = i
                Exit For
            End If
        Next
        ' With no default, only Aceptar is disabled; with a default but no permitted documents,
        ' the main inputs are locked as well.
        If Concepto = "" Then
            Mensaje.Mensaje("No se especifico el documento por Default.", "", True, False, True)
            btnAceptar.Enabled = False
        Else
            If cboDocumento.Items.Count = 0 Then
                MsgBox("No se especificaron documentos para que los pueda elaborar el usuario.")
                btnAceptar.Enabled = False
                txtFecha.Enabled = False
                txtProveedor.Enabled = False
                Grid.Enabled = False
                txtObservaciones.Enabled = False
                cboDocumento.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' An empty document code returns at once and leaves every flag and control as it was.
    ''' </summary>
    Private Sub CargaComportamiento(ByVal Concepto As String)
        If Concepto = "" Then
            Exit Sub
        End If
        Dim clsCnx As New clsConexiones.clsConexiones
        Dim CnSQL As New SqlClient.SqlConnection
        If Not clsCnx.Conexion(CnSQL) Then
            Exit Sub
        End If

        Dim cadena As String = ("SELECT  CONCEPTO, FOLIO, SERIE, CAPTURA_DESC_CAB, CAPTURA_DESC_PART, AFECTA_CXP, COSTO_PROMEDIO, ULTIMO_COSTO, " & _
                                "CONCEPTOCXCP, CAPTURA_IVA, CANCELABLE " & _
                                "FROM DEF_DOCTOS " & _
                                "WHERE CLAVE='" & Replace(Concepto, "'", "''") & "'")
        Dim bloq As DataTable = clsCnx.LeerSQL(cadena, CnSQL)

        ' A missing document type disables Aceptar and closes the connection before returning.
        If bloq.Rows.Count = 0 Then
            MsgBox("No se ha especificado el documento por Default para esta familia.", MsgBoxStyle.Information)
            btnAceptar.Enabled = False
            CnSQL.Close()
            Exit Sub
        End If
        txtUsuario.Texto = GlobalUsuario
        Dim Rw As DataRow = bloq.Rows.Item(0)
        ' The connection is closed as soon as the row is taken; everything after this reads only
        ' Rw.
        CnSQL.Close()
        'Cargamos el Tipo de Documento
        Me.Text = Rw("CONCEPTO")
        'Cargamos Serie
        txtSerie.Texto = Rw("SERIE")
        'Cargamos Folio Actual
        txtFolio.Texto = Rw("FOLIO")

        ' CType on these columns throws if a flag is NULL in DEF_DOCTOS.
        CapturarDesctoCabeza = CType(Rw("CAPTURA_DESC_CAB"), Boolean)
        CapturarDesctoPartidas = CType(Rw("CAPTURA_DESC_PART"), Boolean)
        AfectaCxP = CType(Rw("AFECTA_CXP"), Boolean)

        ' The four credit-term controls follow AfectaCxP, and auxAfectaCxP keeps a separate copy
        ' of the value.
        lblDiasCredito.Visible = AfectaCxP
        txtDiasCredito.Visible = AfectaCxP
        lblFechaVenc.Visible = AfectaCxP
        txtFechaVencimiento.Visible = AfectaCxP
        auxAfectaCxP = AfectaCxP
        AfectaCtoPromedio = CType(Rw("COSTO_PROMEDIO"), Boolean)
        AfectaUltCosto = CType(Rw("ULTIMO_COSTO"), Boolean)
        CapturaIVA = CType(Rw("CAPTURA_IVA"), Boolean)
        ' ConceptoCxP changes only when both the global setting and this document affect payables;
        ' otherwise the earlier value stays.
        If gloAfectarCxP = True Then
            If AfectaCxP = True Then
                ConceptoCxP = Rw("CONCEPTOCXCP")
            End If
        End If

        ' Whether a document can be cancelled comes straight from the CANCELABLE flag of its type.
        btnCancelar.Enabled = CType(Rw("CANCELABLE"), Boolean)

        lblDesctoCabeza.Visible = CapturarDesctoCabeza
        txtDescuentoGeneral.Visible = CapturarDesctoCabeza

    End Sub

    ''' <summary>
    ''' Works only on saved documents; it opens frmUtilidades for the selected line's code when both
    ''' code and description are non-empty, and each double-click opens another window that does not
    ''' block the form.
    ''' </summary>
    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        If Editar = True Then
            If Grid.CurrentRow.Index < 0 Then
                Exit Sub
            End If
            Dim Codigo As String = Grid.Item(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value
            Dim Descripcion As String = Grid.Item(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value
            If Len(Codigo) > 0 And Len(Descripcion) > 0 Then
                Dim Extras As New frmUtilidades
                Extras.Codigo = Codigo
                Extras.Editar = True
                Extras.Show()
            End If
        End If
    End Sub
End Class
