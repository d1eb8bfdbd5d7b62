' Lets the user create or edit one document-type definition (sales, purchases or warehouse) in the
' DEF_DOCTOS table. The caller sets Editar and Docto before the form loads. In edit mode, Load
' reads the row whose CLAVE is Docto and copies its columns into the controls. Checkbox and
' option-button handlers then fire in cascade: checking a type refills cboFamilia, and the family
' change shows, hides, enables and pre-checks the dependent controls. btnAceptar validates the
' fields, builds a single row on the schema returned by clsCrearTablas.Doctos, and inserts it
' (Grabar) or updates it by CLAVE (Modificar). OK reports a successful insert back to the caller.
Imports ClassLibrary1
Public Class frmConfigurarDoctos
    ''' <summary>
    ''' Reset to False on every Load. It becomes True only after a new document is inserted, because
    ''' the edit path closes the form before reaching that assignment.
    ''' </summary>
    Public OK As Boolean
    ''' <summary>
    ''' CLAVE of the DEF_DOCTOS row that Load reads when Editar is True. Load does not read it
    ''' otherwise.
    ''' </summary>
    Public Docto As String
    ''' <summary>
    ''' Must be set before Load. True locks the document type and key and makes Aceptar call
    ''' Modificar. btnNuevo turns it back to False so the next Aceptar inserts.
    ''' </summary>
    Public Editar As Boolean

    ''' <summary>
    ''' Scans the items in order and selects the first one equal to Buscar, so duplicates resolve to
    ''' the earliest entry. If nothing matches, or the combo is empty, the current selection is left
    ''' untouched. Load depends on the combo already holding its items when this is called.
    ''' </summary>
    Public Sub BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String)
        Dim i As Integer
        For i = 0 To objCombo.Items.Count - 1
            If Buscar = objCombo.Items(i) Then
                objCombo.SelectedIndex = i
                Exit For
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Turns Enter into Tab. Marking the key handled keeps the Enter from being processed further,
    ''' and SendKeys then moves focus to the next control in tab order.
    ''' </summary>
    Private Sub frmConfigurarDoctos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub frmConfigurarDoctos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reset because choosing the POS family renames this label to "Prioridad".
        lblFolioventa.Text = "Folio"
        ' In edit mode Nuevo is hidden, so the form cannot switch itself into insert mode, and
        ' Escape closes it through btnCerrar.
        If Editar = True Then
            btnNuevo.Visible = False
            Me.CancelButton = btnCerrar
        End If
        ' The global flags decide whether CxC/CxP apply at all. The end of Load also unchecks
        ' whichever box is hidden here.
        chkAfectaCxC.Visible = gloAfectarCxC
        chkAfectaCxP.Visible = gloAfectarCxP
        OK = False
        cboPrecios.DropDownStyle = ComboBoxStyle.DropDownList
        ' Selects the first price list. This requires cboPrecios to already hold items, since
        ' index 0 on an empty combo throws.
        cboPrecios.SelectedIndex = 0
        cboFamilia.DropDownStyle = ComboBoxStyle.DropDownList
        ' Only the sales tab is left showing at start. The type option handlers switch tabs
        ' afterwards.
        TabControl.HideTabPage(tabCompras)
        TabControl.HideTabPage(tabAlmacen)
        Dim clsCnn As New clsConexiones.clsConexiones, cnn As New SqlClient.SqlConnection, rsDoctos As DataTable
        Dim Row As DataRow

        ' On a failed connection Load ends here. The series list stays empty, no row is loaded,
        ' and the closing adjustments for warehouse and CxC/CxP visibility are skipped.
        If clsCnn.Conexion(cnn) = False Then
            Exit Sub
        End If
        ' These series feed cboSerie, which is the series control shown only for the FACTURAS
        ' family.
        Dim rsSeries As DataTable = clsCnn.LeerSQL("SELECT SERIE FROM SERIES ORDER BY SERIE", cnn)
        For Each Row In rsSeries.Rows
            cboSerie.Items.Add(Row(0))
        Next
        If Editar = True Then
            ' The type cannot change while editing, because Modificar would overwrite the row with
            ' a different TIPO's columns.
            optVentas.Enabled = False
            optCompras.Enabled = False
            optAlmacen.Enabled = False
            rsDoctos = clsCnn.Leer("Def_Doctos", "CLAVE", Docto, cnn, "", "", "", "", "")
            ' Takes the first row returned for Docto. The code assumes the key exists.
            Row = rsDoctos.Rows(0)
            If Row("TIPO") = "VENTAS" Then
                ' Checking the option fires radVentas_CheckedChanged, which refills cboFamilia
                ' with the sales families. That must happen before BuscaEnCombo can find the
                ' stored FAMILIA. Selecting the family then fires cboFamilia_SelectedIndexChanged
                ' again, which resets the dependent controls before the stored values below
                ' overwrite them.
                optVentas.Checked = True
                BuscaEnCombo(cboFamilia, Row("FAMILIA"))
                cboFamilia.Enabled = False
                ' FACTURAS picks its series from the SERIES catalogue combo. Every other sales
                ' family types the series freely.
                If Row("FAMILIA") = "FACTURAS" Then
                    BuscaEnCombo(cboSerie, Row("SERIE"))
                Else
                    txtSerieVenta.Texto = Row("SERIE")
                End If

                txtFolioVenta.Texto = Row("FOLIO")
                ' Checking the box fires chkAfectaInveV_CheckedChanged, which defaults to Suma.
                ' The AFECTA_INV test that follows overrides it: 1 selects Suma and any other
                ' value selects Resta.
                If Row("AFECTA_INVENTARIO") = True Then
                    chkAfectaInveVenta.Checked = Row("AFECTA_INVENTARIO")
                    If Row("AFECTA_INV") = 1 Then
                        optVentasSuma.Checked = True
                    Else
                        optVentasResta.Checked = True
                    End If
                End If
                chkPrecios.Checked = Row("PRECIO_CABEZA")
                chkModificarPrecioPart.Checked = Row("MODIFICAR_PRECIOS")
                ' LISTA_PRECIOS is stored 1-based and the combo is 0-based. Stored list 3 selects
                ' index 2, and Aceptar writes SelectedIndex + 1 back, giving 3 again.
                cboPrecios.SelectedIndex = Row("LISTA_PRECIOS") - 1
                chkVendedorV.Checked = Row("CAPTURA_VENDEDOR")
                chkDesctoCabV.Checked = Row("CAPTURA_DESC_CAB")
                chkDesctoPartV.Checked = Row("CAPTURA_DESC_PART")
                chkIVAMod.Checked = Row("CAPTURA_IVA")
                chkCancelarV.Checked = Row("CANCELABLE")
            ElseIf Row("TIPO") = "COMPRAS" Then
                optCompras.Checked = True
                BuscaEnCombo(cboFamilia, Row("FAMILIA"))
                cboFamilia.Enabled = False
                txtSerieCompra.Texto = Row("SERIE")
                ' The purchase series cannot be changed once the document exists.
                txtSerieCompra.Enabled = False
                txtFolioCompra.Texto = Row("FOLIO")
                If Row("AFECTA_INVENTARIO") = True Then
                    chkAfectaInvCompra.Checked = Row("AFECTA_INVENTARIO")
                    If Row("AFECTA_INV") = 1 Then
                        optComprasSuma.Checked = True
                    Else
                        optComprasResta.Checked = True
                    End If
                End If
                chkCompraCtoProm.Checked = Row("COSTO_PROMEDIO")
                chkCompraUltCto.Checked = Row("ULTIMO_COSTO")
                chkIvaComp.Checked = Row("CAPTURA_IVA")
                chkDesctoCabComp.Checked = Row("CAPTURA_DESC_CAB")
                chkDesctoPartComp.Checked = Row("CAPTURA_DESC_PART")
                chkCancelarCompra.Checked = Row("CANCELABLE")
            Else
                ' Any TIPO other than VENTAS or COMPRAS is treated as warehouse. The inventory box
                ' is forced on. AFECTA_INV 1 or -1 picks the direction, and 0 leaves neither
                ' option checked.
                optAlmacen.Checked = True
                chkAfectaInveAlmacen.Checked = True
                If Row("AFECTA_INV") = 1 Then
                    optAlmacenSuma.Checked = True
                ElseIf Row("AFECTA_INV") = -1 Then
                    optAlmacenResta.Checked = True
                End If
                If Row("COSTO_PROMEDIO") = True Then
                    chkCtoPromES.Checked = True
                End If
                If Row("ULTIMO_COSTO") = True Then
                    chkUltCtoES.Checked = True
                End If
                txtFolioAlm.Texto = Row("Folio")
                chkCancelarES.Checked = Row("CANCELABLE")

            End If
            ' The key is locked because Modificar updates the row by this CLAVE.
            txtClave.Texto = Row("CLAVE")
            txtClave.Enabled = False
            txtDescripcion.Texto = Row("CONCEPTO")
            ' This block runs after txtClave is filled because CargaCxC and CargaCxP look up their
            ' concept by txtClave.Texto.
            If Row("TIPO") = "VENTAS" Then
                chkAfectaCxC.Checked = Row("AFECTA_CXC")
                If chkAfectaCxC.Checked = True Then
                    ' Checking chkAfectaCxC fires its handler, which shows Cargo/Abono and checks
                    ' one of them. The option handlers fill cboConceptoCxC, and only then can
                    ' BuscaEnCombo select the stored CONCEPTOCXCP.
                    CargaCxC()
                    BuscaEnCombo(cboConceptoCxC, Row("CONCEPTOCXCP"))
                End If
            ElseIf Row("TIPO") = "COMPRAS" Then
                chkAfectaCxP.Checked = Row("AFECTA_CXP")
                If chkAfectaCxP.Checked = True Then
                    CargaCxP()
                    BuscaEnCombo(cboConceptoCxP, Row("CONCEPTOCXCP"))
                End If
            End If
            chkDefault.Checked = Row("DEFAULT")
        End If
        ' Load's own connection closes here. CargaCxC and CargaCxP open and close their own
        ' connections.
        cnn.Close()
        If Editar = False Then
            ' For a new document the warehouse type is offered only when the global inventory flag
            ' is on. In that case its inventory box starts checked.
            If gloAfectarInventario = False Then
                optAlmacen.Enabled = False
            ElseIf gloAfectarInventario = True Then
                chkAfectaInveAlmacen.Checked = True
            End If
        End If

        ' A hidden CxC or CxP box is never left checked, so Aceptar cannot store AFECTA_CXC or
        ' AFECTA_CXP as True while the feature is off.
        If chkAfectaCxC.Visible = False Then
            chkAfectaCxC.Checked = False
        End If
        If chkAfectaCxP.Visible = False Then
            chkAfectaCxP.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Sets Cargo or Abono for sales from the CONCEPTOS_CXC row whose CONCEPTO equals the document
    ''' key. Single quotes are doubled for the SQL literal: a key of A'B becomes 'A''B'. Only the
    ''' first row's CARGO is read. With no row, both options keep their current state.
    ''' </summary>
    Private Sub CargaCxC()
        Dim clsCnn As New clsConexiones.clsConexiones, cnn As New SqlClient.SqlConnection, rsConceptos As DataTable
        Dim Row As DataRow
        If clsCnn.Conexion(cnn) = False Then
            Exit Sub
        End If
        rsConceptos = clsCnn.LeerSQL("SELECT * FROM CONCEPTOS_CXC WHERE CONCEPTO='" & Replace(txtClave.Texto, "'", "''") & "'" & "", cnn)
        ' The DataTable is already filled, so the connection can close before the rows are read.
        cnn.Close()
        If rsConceptos.Rows.Count > 0 Then
            Row = rsConceptos.Rows(0)
            If Row("CARGO") = True Then
                optCargoVentas.Checked = True
            Else
                optAbonoVentas.Checked = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same lookup as CargaCxC, but against CONCEPTOS_CXP and driving the purchase Cargo/Abono
    ''' options.
    ''' </summary>
    Private Sub CargaCxP()
        Dim clsCnn As New clsConexiones.clsConexiones, cnn As New SqlClient.SqlConnection, rsConceptos As DataTable
        Dim Row As DataRow
        If clsCnn.Conexion(cnn) = False Then
            Exit Sub
        End If
        rsConceptos = clsCnn.LeerSQL("SELECT * FROM CONCEPTOS_CXP WHERE CONCEPTO='" & Replace(txtClave.Texto, "'", "''") & "'" & "", cnn)
        cnn.Close()
        If rsConceptos.Rows.Count > 0 Then
            Row = rsConceptos.Rows(0)
            If Row("CARGO") = True Then
                optCargoCompra.Checked = True
            Else
                optAbonoCompra.Checked = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turning inventory on defaults to Suma. Turning it off clears and disables both options.
    ''' Aceptar reads the checkbox first and stores AFECTA_INV 0 when it is off.
    ''' </summary>
    Private Sub chkAfectaInveV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAfectaInveVenta.CheckedChanged
        If chkAfectaInveVenta.Checked = True Then
            optVentasSuma.Checked = True
        Else
            optVentasSuma.Checked = False
            optVentasResta.Checked = False
        End If
        optVentasSuma.Enabled = chkAfectaInveVenta.Checked
        optVentasResta.Enabled = chkAfectaInveVenta.Checked
    End Sub
    Private Sub radVentas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optVentas.CheckedChanged
        ' The handler acts only when this option becomes checked, not when it is unchecked.
        ' Setting SelectedIndex to 0 fires cboFamilia_SelectedIndexChanged, so the FACTURAS
        ' defaults are applied immediately.
        If optVentas.Checked = True Then
            cboFamilia.Items.Clear()
            cboFamilia.Items.Add("FACTURAS")
            cboFamilia.Items.Add("REMISIONES")
            cboFamilia.Items.Add("DEVOLUCIONES")
            cboFamilia.Items.Add("COTIZACIONES")
            cboFamilia.Items.Add("PEDIDOS")
            cboFamilia.Items.Add("POS")
            cboFamilia.SelectedIndex = 0
            lblFamilia.Visible = True
            cboFamilia.Visible = True
            chkDefault.Visible = True
            TabControl.HideTabPage(tabCompras)
            TabControl.HideTabPage(tabAlmacen)
            TabControl.ShowTabPage(tabVentas)
        End If
    End Sub
    Private Sub radCompras_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCompras.CheckedChanged
        ' Same pattern as the sales option. Index 0 selects COMPRAS and triggers the family
        ' handler's purchase branch.
        If optCompras.Checked = True Then
            cboFamilia.Items.Clear()
            cboFamilia.Items.Add("COMPRAS")
            cboFamilia.Items.Add("ORDEN DE COMPRA")
            cboFamilia.Items.Add("DEVOLUCION DE COMPRA")
            cboFamilia.SelectedIndex = 0
            lblFamilia.Visible = True
            cboFamilia.Visible = True
            chkDefault.Visible = True
            TabControl.HideTabPage(tabVentas)
            TabControl.HideTabPage(tabAlmacen)
            TabControl.ShowTabPage(tabCompras)
        End If
    End Sub
    ''' <summary>
    ''' This handler has no Checked test, so it runs both when optAlmacen is checked and when it is
    ''' unchecked. Warehouse documents have no family list, and Aceptar always stores FAMILIA as
    ''' "ALMACEN".
    ''' </summary>
    Private Sub radAlmacen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAlmacen.CheckedChanged
        lblFamilia.Visible = False
        cboFamilia.Visible = False
        TabControl.HideTabPage(tabCompras)
        TabControl.HideTabPage(tabVentas)
        TabControl.ShowTabPage(tabAlmacen)
        chkDefault.Visible = False
    End Sub
    Private Sub chkAfectaInvCompra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAfectaInvCompra.CheckedChanged
        ' Purchase counterpart of the sales inventory handler: on defaults to Suma, off clears
        ' both directions. Aceptar then stores 1, -1 or 0 accordingly.
        If chkAfectaInvCompra.Checked = True Then
            optComprasSuma.Checked = True
            optComprasSuma.Enabled = True
            optComprasResta.Enabled = True
        Else
            optComprasSuma.Checked = False
            optComprasResta.Checked = False
            optComprasSuma.Enabled = False
            optComprasResta.Enabled = False
        End If
        optComprasSuma.Enabled = chkAfectaInvCompra.Checked
        optComprasSuma.Enabled = chkAfectaInvCompra.Checked
    End Sub
    ''' <summary>
    ''' Closing leaves OK as it is, so the caller sees True only if an insert succeeded earlier in
    ''' this session.
    ''' </summary>
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        ' Validation runs in a fixed order: key, description, the serie/folio of the chosen type,
        ' the CxC/CxP concept, then the authorization password. The first failure shows a message,
        ' focuses the field and exits. The error marker is cleared after each check passes.
        If Len(txtClave.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la clave del documento.", "", True, False, True)
            ErrorProvider1.SetError(txtClave, "Debes especificar la clave del documento.")
            txtClave.Focus()
            Exit Sub
        End If
        ErrorProvider1.Clear()
        If Len(txtDescripcion.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la descripción del documento.", "", True, False, True)
            ErrorProvider1.SetError(txtDescripcion, "Debes especificar la descripción del documento.")
            txtDescripcion.Focus()
            Exit Sub
        End If
        ErrorProvider1.Clear()
        If optVentas.Checked = True Then
            ' For FACTURAS the series must be picked from cboSerie, and whether the handler exits
            ' depends on the value Mensaje returns. Other sales families check the free-text
            ' series only when it is visible.
            If cboSerie.Visible = True And cboSerie.SelectedIndex = -1 Then
                If Mensaje.Mensaje("Debes especificar la serie del documento de venta.", "", True, False, True) Then
                    ErrorProvider1.SetError(cboSerie, "Debes especificar la serie del documento de venta.")
                    cboSerie.Focus()
                    Exit Sub
                End If
            ElseIf Len(txtSerieVenta.Texto) = 0 And txtSerieVenta.Visible = True Then
                Mensaje.Mensaje("Debes especificar la serie del documento de venta.", "", True, False, True)
                ErrorProvider1.SetError(txtSerieVenta, "Debes especificar la serie del documento de venta.")
                txtSerieVenta.Focus()
                Exit Sub
            End If
            ' Val reads leading digits: "12A" gives 12 and passes, while "A12" or an empty folio
            ' gives 0 and fails. For FACTURAS the folio box is hidden, so this check is skipped.
            If Val(txtFolioVenta.Texto) <= 0 And txtFolioVenta.Visible = True Then
                Mensaje.Mensaje("Debes especificar el folio del documento de venta.", "", True, False, True)
                ErrorProvider1.SetError(txtFolioVenta, "Debes especificar el folio del documento de venta.")
                txtFolioVenta.Focus()
                Exit Sub
            End If
        ElseIf optCompras.Checked = True Then
            If Len(txtSerieCompra.Texto) = 0 Then
                Mensaje.Mensaje("Debes especificar la serie del documento de compra.", "", True, False, True)
                ErrorProvider1.SetError(txtSerieCompra, "Debes especificar la serie del documento de compra.")
                txtSerieCompra.Focus()
                Exit Sub
            End If
            If Val(txtFolioCompra.Texto) <= 0 Then
                Mensaje.Mensaje("Debes especificar el folio del documento compra.", "", True, False, True)
                ErrorProvider1.SetError(txtFolioCompra, "Debes especificar el folio del documento de compra.")
                txtFolioCompra.Focus()
                Exit Sub
            End If
        ElseIf optAlmacen.Checked = True Then
            If Val(txtFolioAlm.Texto) <= 0 Then
                Mensaje.Mensaje("Debes especificar el folio del documento.", "", True, False, True)
                ErrorProvider1.SetError(txtFolioAlm, "Debes especificar el folio del documento")
                txtFolioAlm.Focus()
                Exit Sub
            End If
        End If
        ' A checked CxC or CxP box needs a concept typed or picked in its combo.
        If chkAfectaCxC.Checked = True And cboConceptoCxC.Text = "" Then
            Mensaje.Mensaje("Debes especificar el concepto de Cargo/Abono de CxC para el documento.", "", True, False, True)
            cboConceptoCxC.Focus()
            Exit Sub
        End If

        If chkAfectaCxP.Checked = True And cboConceptoCxP.Text = "" Then
            Mensaje.Mensaje("Debes especificar el concepto de Cargo/Abono de CxP para el documento.", "", True, False, True)
            cboConceptoCxP.Focus()
            Exit Sub
        End If

        ' The password box is visible only while chkAutorizacion is checked, and that checkbox is
        ' shown only for FACTURAS.
        If txtPassword.Visible = True And Len(txtPassword.Texto) = 0 Then
            txtPassword.Focus()
            Mensaje.Mensaje("Debes especificar la clave de autorización para la elaboración de este documento.", "", True, False, True)
            Exit Sub
        End If

        ErrorProvider1.Clear()
        Dim clsCnn As New clsConexiones.clsConexiones, cnn As New SqlClient.SqlConnection
        Dim objDef As clsCrearTablas.clsCrearTablas, rsDefDoctos As DataTable, Row As DataRow, Res As Integer
        If clsCnn.Conexion(cnn) = False Then
            Exit Sub
        End If
        objDef = New clsCrearTablas.clsCrearTablas
        ' Doctos supplies the DEF_DOCTOS column layout. Exactly one new row is built from the form
        ' and added to it.
        rsDefDoctos = objDef.Doctos()
        objDef = Nothing
        ' Clears DEFAULT on every document of the same family before saving. This one then becomes
        ' the only default for that family.
        If chkDefault.Checked = True Then
            clsCnn.EjecutaSQL("Update Def_Doctos set [DEFAULT]=0 where FAMILIA='" & Replace(cboFamilia.Text, "'", "''") & "'", cnn)
        End If
        Row = rsDefDoctos.NewRow
        Row("CLAVE") = txtClave.Texto
        Row("CONCEPTO") = txtDescripcion.Texto
        ' Preset so warehouse rows, which have no IVA checkbox, still get a value. The sales and
        ' purchase branches overwrite it.
        Row("CAPTURA_IVA") = False
        If optVentas.Checked = True Then
            Row("TIPO") = "VENTAS"
            Row("FAMILIA") = cboFamilia.Text
            If cboSerie.Visible = True Then
                Row("SERIE") = cboSerie.Text
            Else
                Row("SERIE") = txtSerieVenta.Texto
            End If
            ' Sales folio uses Val. For POS this field holds the priority typed under the
            ' "Prioridad" label. Purchase and warehouse folios use CInt, which they reached only
            ' after Val confirmed a positive number.
            Row("FOLIO") = Val(txtFolioVenta.Texto)
            Row("CAPTURA_IVA") = chkIVAMod.Checked
            Row("CANCELABLE") = chkCancelarV.Checked
        ElseIf optCompras.Checked = True Then
            Row("TIPO") = "COMPRAS"
            Row("FAMILIA") = cboFamilia.Text
            Row("SERIE") = txtSerieCompra.Texto
            Row("FOLIO") = CInt(txtFolioCompra.Texto)
            Row("COSTO_PROMEDIO") = chkCompraCtoProm.Checked
            Row("ULTIMO_COSTO") = chkCompraUltCto.Checked
            Row("CAPTURA_IVA") = chkIvaComp.Checked
            Row("CANCELABLE") = chkCancelarCompra.Checked
        ElseIf optAlmacen.Checked = True Then
            Row("TIPO") = "ALMACEN"
            Row("FAMILIA") = "ALMACEN"
            Row("SERIE") = ""
            Row("FOLIO") = CInt(txtFolioAlm.Texto)
            Row("COSTO_PROMEDIO") = chkCtoPromES.Checked
            Row("ULTIMO_COSTO") = chkUltCtoES.Checked
            Row("CANCELABLE") = chkCancelarES.Checked
        End If
        ' Inventory is encoded twice: AFECTA_INVENTARIO as the on/off flag, and AFECTA_INV as
        ' direction 1 (Suma), -1 (Resta) or 0 (none). Load decodes these the same way.
        If optVentas.Checked = True Then
            If chkAfectaInveVenta.Checked = True Then
                Row("AFECTA_INVENTARIO") = True
                If optVentasSuma.Checked = True Then
                    Row("AFECTA_INV") = 1
                Else
                    Row("AFECTA_INV") = -1
                End If
            Else
                Row("AFECTA_INVENTARIO") = False
                Row("AFECTA_INV") = 0
            End If
            Row("PRECIO_CABEZA") = chkPrecios.Checked
            Row("MODIFICAR_PRECIOS") = chkModificarPrecioPart.Checked
            Row("LISTA_PRECIOS") = cboPrecios.SelectedIndex + 1
            Row("CAPTURA_VENDEDOR") = chkVendedorV.Checked
            Row("CAPTURA_DESC_CAB") = chkDesctoCabV.Checked
            Row("CAPTURA_DESC_PART") = chkDesctoPartV.Checked
        ElseIf optCompras.Checked = True Then
            If chkAfectaInvCompra.Checked = True Then
                Row("AFECTA_INVENTARIO") = True
                If optComprasSuma.Checked = True Then
                    Row("AFECTA_INV") = 1
                Else
                    Row("AFECTA_INV") = -1
                End If
            Else
                Row("AFECTA_INVENTARIO") = False
                Row("AFECTA_INV") = 0
            End If
            ' The purchase discount columns end up holding the purchase-tab checkboxes, because
            ' those assignments come last.
            Row("CAPTURA_DESC_CAB") = chkDesctoCabV.Checked
            Row("CAPTURA_DESC_PART") = chkDesctoPartV.Checked
            Row("CAPTURA_DESC_CAB") = chkDesctoCabComp.Checked
            Row("CAPTURA_DESC_PART") = chkDesctoPartComp.Checked
        ElseIf optAlmacen.Checked = True Then
            ' A warehouse document with inventory on but neither direction chosen stores
            ' AFECTA_INV 0.
            Row("AFECTA_INVENTARIO") = chkAfectaInveAlmacen.Checked
            If optAlmacenSuma.Checked = True Then
                Row("AFECTA_INV") = 1
            ElseIf optAlmacenResta.Checked = True Then
                Row("AFECTA_INV") = -1
            Else
                Row("AFECTA_INV") = 0
            End If
        End If
        ' CONCEPTOCXCP is a single column shared by both directions. It holds the CxP concept for
        ' purchases and the CxC concept for sales. Warehouse rows set neither flag.
        If optCompras.Checked = True Then
            If chkAfectaCxP.Checked = True Then
                Row("AFECTA_CXP") = True
                Row("CONCEPTOCXCP") = cboConceptoCxP.Text
            Else
                Row("AFECTA_CXP") = False
            End If
        ElseIf optVentas.Checked = True Then
            If chkAfectaCxC.Checked = True Then
                Row("AFECTA_CXC") = True
                Row("CONCEPTOCXCP") = cboConceptoCxC.Text
            Else
                Row("AFECTA_CXC") = False
            End If
        End If
        Row("[DEFAULT]") = chkDefault.Checked
        rsDefDoctos.Rows.Add(Row)
        ' A result of 1 means success. Modificar is keyed on CLAVE, which is locked in edit mode,
        ' so it targets the loaded row.
        If Editar = False Then
            Res = clsCnn.Grabar("DEF_DOCTOS", rsDefDoctos, cnn)
        Else
            Res = clsCnn.Modificar(rsDefDoctos, "DEF_DOCTOS", "CLAVE", txtClave.Texto, cnn, True, True)
        End If
        cnn.Close()
        If Res = 1 Then
            ' After an insert, Aceptar is disabled and Nuevo enabled, so a second click cannot
            ' insert the same key again. The edit path closes and exits without setting OK.
            If Editar = False Then
                Mensaje.Mensaje("Documento Registrado con éxito.", "", True, False, True)
                btnNuevo.Enabled = True
                btnAceptar.Enabled = False
                ' A new POS family document requires the users to be reconfigured afterwards.
                If cboFamilia.Text = "POS" Then
                    Mensaje.Mensaje("Despues de crear un nuevo tipo de Nota debes re-configurar los usarios.", "", True, False, True)
                End If
            Else
                Mensaje.Mensaje("Documento Editado con éxito.", "", True, False, True)
                Me.Close()
                Exit Sub
            End If
            OK = True
        Else
            Mensaje.Mensaje("Error al registrar el documento.", "", True, False, True)
        End If
    End Sub
    ''' <summary>
    ''' Puts the form back into insert mode for another document of the same type and family. Only
    ''' the key, description, series, folios and the listed checkboxes are reset. Default is set on.
    ''' </summary>
    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        btnNuevo.Enabled = False
        btnAceptar.Enabled = True
        txtClave.Enabled = True
        txtClave.Texto = ""
        txtDescripcion.Enabled = True
        txtDescripcion.Texto = ""
        Editar = False
        With Me
            .txtFolioCompra.Texto = ""
            .txtFolioVenta.Texto = ""
            .txtSerieCompra.Texto = ""
            .txtSerieVenta.Texto = ""
            .cboSerie.SelectedIndex = -1
            .chkAfectaCxC.Checked = False
            .chkDefault.Checked = True
            .chkCancelarES.Checked = False
            .chkCancelarV.Checked = False
            .chkCompraCtoProm.Checked = False
            .chkAfectaCxP.Checked = False
            .chkCompraUltCto.Checked = False
            .chkCtoPromES.Checked = False
        End With
        txtClave.Focus()
    End Sub
    ''' <summary>
    ''' Runs when the key field loses focus. An empty key is just normalised. Otherwise BuscaEnCombo
    ''' is not involved: BuscaCampo looks up CONCEPTO for this CLAVE in DEF_DOCTOS.
    ''' </summary>
    Private Sub txtClave_txtLostFocus() Handles txtClave.txtLostFocus
        If Len(txtClave.Texto) = 0 Then
            txtClave.Texto = ""
            Exit Sub
        End If
        Dim Clase As New clsProcedures.clsProcedures, Campo As DataRow
        Campo = Clase.BuscaCampo("DEF_DOCTOS", "CLAVE", txtClave.Texto, "CONCEPTO", "", "", "", "")
        ' A non-empty CONCEPTO means the key is already used. Aceptar is disabled until the user
        ' enters a free key, which re-enables it.
        If Len(Campo("CONCEPTO")) > 0 Then
            MsgBox("El documento con la clave  " & txtClave.Texto & " ya existe en el catálogo y pertenece a " & Campo("CONCEPTO"), MsgBoxStyle.Critical)
            ErrorProvider1.SetError(txtClave, "El documento con la clave  " & txtClave.Texto & " ya existe en el catálogo y pertenece a " & Campo("CONCEPTO"))
            btnAceptar.Enabled = False
        Else
            ErrorProvider1.Clear()
            btnAceptar.Enabled = True
        End If
        Clase = Nothing
    End Sub
    Private Sub chkComprasCxP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAfectaCxP.CheckedChanged
        ' Showing the options and checking Cargo fires optCargoCompra_CheckedChanged, which loads
        ' the CxP concept list for COMPRAS or DEVOLUCION DE COMPRA.
        If chkAfectaCxP.Checked = True Then
            optCargoCompra.Visible = True
            optCargoCompra.Checked = True
            optAbonoCompra.Visible = True
        Else
            optCargoCompra.Visible = False
            optAbonoCompra.Visible = False
        End If
        cboConceptoCxP.Visible = chkAfectaCxP.Checked
    End Sub
    Private Sub chkAfectaCxC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAfectaCxC.CheckedChanged
        ' The family handler enables only Cargo for FACTURAS and only Abono for DEVOLUCIONES. This
        ' picks whichever option is enabled, and checking it fires that option's handler, which
        ' fills cboConceptoCxC.
        If chkAfectaCxC.Checked = True Then
            optCargoVentas.Visible = True
            optAbonoVentas.Visible = True
            If optCargoVentas.Enabled = True Then
                optCargoVentas.Checked = True
            ElseIf optAbonoVentas.Enabled = True Then
                optAbonoVentas.Checked = True
            End If
        Else
            optCargoVentas.Visible = False
            optAbonoVentas.Visible = False
        End If
        cboConceptoCxC.Visible = chkAfectaCxC.Checked
    End Sub
    ''' <summary>
    ''' Works in three passes on the selected family. The first adjusts purchase inventory, cost and
    ''' CxP controls, and blocks inventory and CxC for COTIZACIONES. The second resets authorization
    ''' and the vendedor label, then sets Cargo/Abono, CxC and inventory per sales family. The third
    ''' chooses the serie and folio controls. Example: FACTURAS shows the series combo and hides the
    ''' folio, POS hides the series and relabels the folio "Prioridad", and every other family shows
    ''' the series text box and folio.
    ''' </summary>
    Private Sub cboFamilia_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFamilia.SelectedIndexChanged
        If cboFamilia.Text = "COMPRAS" Or cboFamilia.Text = "DEVOLUCION DE COMPRA" Then
            chkAfectaCxP.Enabled = True
            chkAfectaCxC.Checked = False
            chkCompraCtoProm.Enabled = True
            chkCompraUltCto.Enabled = True
            If gloAfectarInventario = True Then
                chkAfectaInvCompra.Checked = True
            End If
        ElseIf cboFamilia.Text = "ORDEN DE COMPRA" Then
            ' An order of purchase never affects inventory, cost or CxP. The boxes are both
            ' cleared and disabled so the user cannot turn them back on.
            chkAfectaInvCompra.Checked = False
            chkAfectaInvCompra.Enabled = False
            chkCompraCtoProm.Checked = False
            chkCompraCtoProm.Enabled = False
            chkCompraUltCto.Checked = False
            chkCompraUltCto.Enabled = False
            chkAfectaCxP.Checked = False
            chkAfectaCxP.Enabled = False
            If gloAfectarInventario = True Then
                chkAfectaInvCompra.Checked = False
            End If
        ElseIf cboFamilia.Text = "COTIZACIONES" Then
            chkAfectaInveVenta.Enabled = False
            chkAfectaInveVenta.Checked = False
            optVentasSuma.Checked = False
            optVentasResta.Checked = False
            chkAfectaCxC.Enabled = False
            chkAfectaCxC.Checked = False
            optCargoVentas.Checked = False
            optAbonoVentas.Checked = False
        ElseIf cboFamilia.Text = "FACTURAS" Or cboFamilia.Text = "DEVOLUCIONES" Then

        End If

        ' Authorization is turned off for every family and shown again only for FACTURAS.
        ' Unchecking it also hides the password box through its handler.
        chkAutorizacion.Visible = False
        chkAutorizacion.Checked = False
        chkVendedorV.Text = "Capturar Vendedor"
        If cboFamilia.Text = "FACTURAS" Then
            optCargoVentas.Enabled = True
            optCargoVentas.Checked = False
            optAbonoVentas.Enabled = False
            optAbonoVentas.Checked = False
            ' The concept list is emptied on a family change. It is refilled when a Cargo or Abono
            ' option next changes.
            cboConceptoCxC.Items.Clear()
            chkAfectaCxC.Enabled = gloAfectarCxC
            chkAfectaCxC.Checked = False
            chkAutorizacion.Visible = True
            If gloAfectarInventario = True Then
                chkAfectaInveVenta.Checked = True
            End If
        ElseIf cboFamilia.Text = "DEVOLUCIONES" Then
            optCargoVentas.Enabled = False
            optCargoVentas.Checked = False
            optAbonoVentas.Enabled = True
            optAbonoVentas.Checked = False
            cboConceptoCxC.Items.Clear()
            chkAfectaCxC.Checked = False
            chkAfectaCxC.Enabled = gloAfectarCxC
            If gloAfectarInventario = True Then
                chkAfectaInveVenta.Checked = True
            End If
        ElseIf cboFamilia.Text = "PEDIDOS" Or cboFamilia.Text = "COTIZACIONES" Then
            chkAfectaCxC.Checked = False
            chkAfectaInveVenta.Enabled = False
            If gloAfectarInventario = True Then
                chkAfectaInveVenta.Checked = False
            End If
        ElseIf cboFamilia.Text = "REMISIONES" Then
            If gloAfectarInventario = True Then
                chkAfectaInveVenta.Checked = True
            End If
            chkAfectaCxC.Enabled = gloAfectarCxC
            chkAfectaCxC.Checked = False
        ElseIf cboFamilia.Text = "POS" Then
            If gloAfectarInventario = True Then
                chkAfectaInveVenta.Checked = True
            End If
            ' For POS, whether CxC applies comes from the CXCPOS entry under DATOS in Conf.ini
            ' beside the executable. The default "False" converts to False.
            chkAfectaCxC.Enabled = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CXCPOS ", CStr(False)))
            chkAfectaCxC.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CXCPOS ", CStr(False)))
            chkVendedorV.Text = "Capturar Cliente"
        End If
        lblFolioventa.Text = "Folio"

        If cboFamilia.Text = "FACTURAS" Then
            lblSerieVenta.Visible = True
            cboSerie.Visible = True
            txtSerieVenta.Visible = False
            lblFolioventa.Visible = False
            txtFolioVenta.Visible = False
        ElseIf cboFamilia.Text = "POS" Then
            lblFolioventa.Text = "Prioridad"
            txtSerieVenta.Visible = False
            cboSerie.Visible = False
            lblSerieVenta.Visible = False
            lblFolioventa.Visible = True
            txtFolioVenta.Visible = True
        Else
            lblSerieVenta.Visible = True
            cboSerie.Visible = False
            txtSerieVenta.Visible = True
            lblFolioventa.Visible = True
            txtFolioVenta.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Writes a CONCEPTOS_CXP row keyed by the document key. Its DESCRIPCION is taken from the
    ''' description and its CARGO/ABONO from the purchase option, always with REQUIERE_PREVIO False.
    ''' It calls Modificar when editing and Grabar otherwise.
    ''' </summary>
    Private Sub ConceptoCxP()
        Dim clsCnn As New clsConexiones.clsConexiones, cnn As New SqlClient.SqlConnection, objConceptos As clsCrearTablas.clsCrearTablas
        Dim rsConceptosCxP As DataTable
        Dim Row As DataRow
        Dim Res As Integer
        If clsCnn.Conexion(cnn) = False Then
            Exit Sub
        End If
        objConceptos = New clsCrearTablas.clsCrearTablas
        rsConceptosCxP = objConceptos.ConceptosCxP

        Row = rsConceptosCxP.NewRow
        Row("CONCEPTO") = txtClave.Texto
        Row("DESCRIPCION") = txtDescripcion.Texto
        If optCargoCompra.Checked = True Then
            Row("CARGO") = True
            Row("ABONO") = False
        Else
            Row("CARGO") = False
            Row("ABONO") = True
        End If
        Row("REQUIERE_PREVIO") = False
        rsConceptosCxP.Rows.Add(Row)
        If Editar = True Then
            Res = clsCnn.Modificar(rsConceptosCxP, "CONCEPTOS_CXP", "CONCEPTO", txtClave.Texto, cnn, True, False)
        Else
            Res = clsCnn.Grabar("CONCEPTOS_CXP", rsConceptosCxP, cnn)
        End If
        cnn.Close()
    End Sub
    ''' <summary>
    ''' Refills the CxC concept list for the sales families that use one. FACTURAS, REMISIONES and
    ''' POS list generated cargo concepts. DEVOLUCIONES lists generated abono concepts that require
    ''' a previous document. The handler has no Checked test, so it re-queries on both check and
    ''' uncheck.
    ''' </summary>
    Private Sub optCargoVentas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCargoVentas.CheckedChanged
        If cboFamilia.Text = "FACTURAS" Or cboFamilia.Text = "DEVOLUCIONES" Or _
            cboFamilia.Text = "REMISIONES" Or cboFamilia.Text = "POS" Then

            Dim clsCnn As New clsConexiones.clsConexiones, cnn As New SqlClient.SqlConnection, rsSerie As DataTable
            Dim Row As DataRow
            If clsCnn.Conexion(cnn) = False Then
                Exit Sub
            End If
            rsSerie = New DataTable
            If cboFamilia.Text = "FACTURAS" Or cboFamilia.Text = "REMISIONES" Or cboFamilia.Text = "POS" Then
                rsSerie = clsCnn.LeerSQL("SELECT * FROM CONCEPTOS_CXC WHERE SE_GENERA=1 AND CARGO=1", cnn)
            ElseIf cboFamilia.Text = "DEVOLUCIONES" Then
                rsSerie = clsCnn.LeerSQL("SELECT * FROM CONCEPTOS_CXC WHERE REQUIERE_PREVIO=1 AND ABONO=1 AND SE_GENERA=1", cnn)
            End If
            cboConceptoCxC.Items.Clear()
            For Each Row In rsSerie.Rows
                cboConceptoCxC.Items.Add(Row("CONCEPTO"))
            Next
            rsSerie = Nothing
            cnn.Close()
        End If

    End Sub
    Private Sub optAbonoVentas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAbonoVentas.CheckedChanged
        ' Covers only FACTURAS and DEVOLUCIONES, using the same two queries as the Cargo handler.
        ' The list follows the family rather than which option is checked.
        If cboFamilia.Text = "FACTURAS" Or cboFamilia.Text = "DEVOLUCIONES" Then
            Dim clsCnn As New clsConexiones.clsConexiones, cnn As New SqlClient.SqlConnection, rsSerie As DataTable
            Dim Row As DataRow
            If clsCnn.Conexion(cnn) = False Then
                Exit Sub
            End If
            rsSerie = New DataTable
            If cboFamilia.Text = "FACTURAS" Then
                rsSerie = clsCnn.LeerSQL("SELECT * FROM CONCEPTOS_CXC WHERE SE_GENERA=1 AND CARGO=1", cnn)
            ElseIf cboFamilia.Text = "DEVOLUCIONES" Then
                rsSerie = clsCnn.LeerSQL("SELECT * FROM CONCEPTOS_CXC WHERE REQUIERE_PREVIO=1 AND ABONO=1 AND SE_GENERA=1", cnn)
            End If
            cnn.Close()
            cboConceptoCxC.Items.Clear()
            For Each Row In rsSerie.Rows
                cboConceptoCxC.Items.Add(Row("CONCEPTO"))
            Next
            rsSerie = Nothing
        End If
    End Sub
    ''' <summary>
    ''' The password box shows while the checkbox is checked. Aceptar uses that visibility to decide
    ''' whether the password is required.
    ''' </summary>
    Private Sub chkAutorizacion_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutorizacion.CheckedChanged
        lblPassword.Visible = chkAutorizacion.Checked
        txtPassword.Visible = chkAutorizacion.Checked
    End Sub
    Private Sub optCargoCompra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCargoCompra.CheckedChanged
        ' Refills the CxP concept list. COMPRAS lists generated cargo concepts, and DEVOLUCION DE
        ' COMPRA lists generated abono concepts that require a previous document. Any other family
        ' leaves the list as it is.
        If cboFamilia.Text = "COMPRAS" Or cboFamilia.Text = "DEVOLUCION DE COMPRA" Then
            Dim clsCnn As New clsConexiones.clsConexiones, cnn As New SqlClient.SqlConnection, rsSerie As DataTable
            Dim Row As DataRow
            If clsCnn.Conexion(cnn) = False Then
                Exit Sub
            End If
            rsSerie = New DataTable
            If cboFamilia.Text = "COMPRAS" Then
                rsSerie = clsCnn.LeerSQL("SELECT * FROM CONCEPTOS_CXP WHERE SE_GENERA=1 AND CARGO=1", cnn)
            ElseIf cboFamilia.Text = "DEVOLUCION DE COMPRA" Then
                rsSerie = clsCnn.LeerSQL("SELECT * FROM CONCEPTOS_CXP WHERE REQUIERE_PREVIO=1 AND ABONO=1 AND SE_GENERA=1", cnn)
            End If
            cnn.Close()
            cboConceptoCxP.Items.Clear()
            For Each Row In rsSerie.Rows
                cboConceptoCxP.Items.Add(Row("CONCEPTO"))
            Next
            rsSerie = Nothing
        End If
    End Sub
    Private Sub optAbonoCompra_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAbonoCompra.CheckedChanged
        ' Mirrors the Cargo purchase handler. The query again depends only on the family.
        If cboFamilia.Text = "COMPRAS" Or cboFamilia.Text = "DEVOLUCION DE COMPRA" Then
            Dim clsCnn As New clsConexiones.clsConexiones, cnn As New SqlClient.SqlConnection, rsSerie As DataTable
            Dim Row As DataRow
            If clsCnn.Conexion(cnn) = False Then
                Exit Sub
            End If
            rsSerie = New DataTable
            If cboFamilia.Text = "COMPRAS" Then
                rsSerie = clsCnn.LeerSQL("SELECT * FROM CONCEPTOS_CXP WHERE SE_GENERA=1 AND CARGO=1", cnn)
            ElseIf cboFamilia.Text = "DEVOLUCION DE COMPRA" Then
                rsSerie = clsCnn.LeerSQL("SELECT * FROM CONCEPTOS_CXP WHERE REQUIERE_PREVIO=1 AND ABONO=1 AND SE_GENERA=1", cnn)
            End If
            cnn.Close()
            cboConceptoCxP.Items.Clear()
            For Each Row In rsSerie.Rows
                cboConceptoCxP.Items.Add(Row("CONCEPTO"))
            Next
            rsSerie = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Only an entry (Suma) movement may update average or last cost.
    ''' </summary>
    Private Sub optAlmacenSuma_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAlmacenSuma.CheckedChanged
        chkCtoPromES.Enabled = True
        chkUltCtoES.Enabled = True
    End Sub
    Private Sub optAlmacenResta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAlmacenResta.CheckedChanged
        ' A Resta movement clears and disables both cost options, so it is saved with
        ' COSTO_PROMEDIO and ULTIMO_COSTO False.
        chkCtoPromES.Enabled = False
        chkUltCtoES.Enabled = False
        chkCtoPromES.Checked = False
        chkUltCtoES.Checked = False
    End Sub
    Private Sub chkAfectaInveAlmacen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAfectaInveAlmacen.CheckedChanged
        ' Turning warehouse inventory off clears and disables both directions, which makes Aceptar
        ' store AFECTA_INV 0.
        If chkAfectaInveAlmacen.Checked = False Then
            optAlmacenResta.Checked = False
            optAlmacenResta.Enabled = False
            optAlmacenSuma.Checked = False
            optAlmacenSuma.Enabled = False
        Else
            optAlmacenResta.Enabled = True
            optAlmacenSuma.Enabled = True
        End If
    End Sub
End Class
