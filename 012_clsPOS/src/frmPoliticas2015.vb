' Edits a sales policy (a discount, a price level, a promotional price or a kit) and saves it to
' POLITICAS, along with the POS documents it applies to (POL_DOCTOS) and the products it covers
' (POL_INVENTARIO). The caller sets Editar and Clave before showing the form. Load fills the
' combos and the document list, and in edit mode reads the stored policy back into the controls.
' The document, item (partidas) and kit radio buttons switch tab pages and enable the matching
' inputs, while grid and gridKitt collect product codes through lookups when a cell edit ends and
' through help dialogs. btnAceptar validates, builds DataTables from clsCrearTablas and writes
' them through clsConexiones on one connection; a new policy key is also created as an INVENTARIO
' product when no product has that code.
Imports clsConexiones.clsConexiones
Imports clsProcedures.clsProcedures
Imports clsCrearTablas.clsCrearTablas
Public Class frmPoliticas2015
    ''' <summary>
    ''' One entry per POS document shown in lstDoctos: Clave is the DEF_DOCTOS key and Descripcion
    ''' is the concept text displayed in the list.
    ''' </summary>
    Public Structure Documentos
        Dim Clave As String
        Dim Descripcion As String
    End Structure
    ''' <summary>
    ''' Row and column of the cell that tmrPosicionar makes current in gridKitt; the CellEndEdit
    ''' handlers store the target here because the grid's current cell can't be moved from inside
    ''' that event.
    ''' </summary>
    Dim Renglon, Columna As Integer
    ''' <summary>
    ''' Target cell in grid for tmrPosicionarPartidas; grid_CellEndEdit sets RenglonPart to the row
    ''' after the one it has just filled.
    ''' </summary>
    Dim RenglonPart, ColumnaPart As Integer
    ''' <summary>
    ''' When set, tmrPosicionarPartidas opens its target cell for editing once and then clears the
    ''' flag.
    ''' </summary>
    Dim IniciarEdicion As Boolean
    ''' <summary>
    ''' Editar and Clave are set by the caller before the form loads. With Editar True, Load reads
    ''' the policy whose key is Clave, and btnAceptar updates that policy instead of inserting a new
    ''' one. Limpiar sets Editar back to False.
    ''' </summary>
    Public Editar As Boolean
    Public Clave As String
    ''' <summary>
    ''' Becomes True after a successful save, so the caller can tell that something was written.
    ''' </summary>
    Public Ok As Boolean = False
    ''' <summary>
    ''' Indexed in step with lstDoctos: entry i holds the key of list item i. btnAceptar uses it to
    ''' turn selected indices into document keys, and Load uses it to turn stored keys back into
    ''' selections. Slots 0 to 100 are available.
    ''' </summary>
    Dim Doctos(100) As Documentos
    ''' <summary>
    ''' WHERE clause that MeteCondicion builds for btnAplicar; it is reset to empty at the start of
    ''' each click.
    ''' </summary>
    Dim Condicion As String

    ''' <summary>
    ''' Set in Grid_EditingControlShowing to the text box editing the current grid cell, so the two
    ''' handlers below receive its key events.
    ''' </summary>
    Private WithEvents cellTextBox As DataGridViewTextBoxEditingControl
    Private Sub cellTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cellTextBox.KeyPress
        ' Turns a typed apostrophe into a hyphen, which keeps single quotes (the delimiters of the
        ' SQL literals this form builds) out of codes typed into grid.
        Select Case e.KeyChar
            Case "'"
                e.KeyChar = "-"
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' F2 while editing a grid cell opens the inventory help. On a pick, the code is written into
    ''' the CODIGO cell of the row that was current, one row is appended, and editing restarts at
    ''' column 0 of that same row; ending that edit raises CellEndEdit, which looks the code up.
    ''' e.Handled stops further processing of F2 whether or not a product was picked.
    ''' </summary>
    Private Sub cellTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cellTextBox.KeyDown
        Dim v As AyudaInventario.clsAyudaInventario
        Dim Index As Integer
        If e.KeyCode = Keys.F2 Then
            v = New AyudaInventario.clsAyudaInventario
            v.TD = 1
            v.Mostrar("", False)
            If v.Ok Then
                Try
                    Index = grid.CurrentRow.Index
                    grid.Rows.Add()
                    grid.Item(grid.Columns("CODIGO").Index, Index).Value = v.Codigo
                    grid.CurrentCell = grid.Item(0, Index)
                    grid.BeginEdit(True)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
            v = Nothing
            e.Handled = True
        End If
    End Sub
    Private Function HelpInventario(ByVal Buscar As String) As String
        Dim Temp As String = ""

        If grid.Columns("CODIGO").Index = grid.CurrentCell.ColumnIndex Then
            Temp = Temp
        Else

        End If

        Return Temp

    End Function

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal; for example,
    ''' AB'C becomes AB''C. Every key and text typed by the user that this form concatenates into
    ''' SQL passes through here.
    ''' </summary>
    Private Function SqlTexto(ByVal Valor As String) As String
        Return Replace(Valor, "'", "''")
    End Function

    ''' <summary>
    ''' Enter moves focus to the next control as Tab would; marking the key handled stops Enter from
    ''' acting any further.
    ''' </summary>
    Private Sub frmPolitica2015_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' Selects the first item equal to Buscar and stops. With no match the selection is left as it
    ''' was, so callers that preselect index 0 keep the first item. Used to restore the earlier text
    ''' after a combo is refilled.
    ''' </summary>
    Public Sub BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String)
        For i As Integer = 0 To objCombo.Items.Count - 1
            If Buscar = objCombo.Items(i) Then
                objCombo.SelectedIndex = i
                Exit Sub
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Refills cboLinea with the distinct non-null LINEA values from INVENTARIO, then tries to
    ''' reselect whatever was shown before the refresh.
    ''' </summary>
    Private Sub btnRefreshLinea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshLinea.Click
        Dim Conn As New SqlClient.SqlConnection
        Dim Cnn As New clsConexiones.clsConexiones
        Dim Comm As SqlClient.SqlCommand
        Dim SQL, Temp As String
        Dim DR As SqlClient.SqlDataReader

        ' If the connection fails, the combo keeps its old items. The clsConexiones instance is
        ' released once the SqlConnection is open, since only the connection is used after that.
        If Not Cnn.Conexion(Conn) Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        Else
            Cnn = Nothing
        End If
        SQL = "SELECT DISTINCT(LINEA) FROM INVENTARIO ORDER BY LINEA"
        Comm = New SqlClient.SqlCommand(SQL, Conn)
        DR = Comm.ExecuteReader

        ' The current text is captured before Clear, because clearing the items loses the
        ' selection.
        Temp = Me.cboLinea.Text
        cboLinea.Items.Clear()

        Do While DR.Read
            If Not (DR(0) Is DBNull.Value) Then
                cboLinea.Items.Add(DR(0))
                ' Selecting index 0 on every add leaves the first line selected after the loop,
                ' and that choice stands when BuscaEnCombo finds no match. For example, if the
                ' earlier text was a line no longer in INVENTARIO, the list shows its first line.
                cboLinea.SelectedIndex = 0
            End If
        Loop

        BuscaEnCombo(cboLinea, Temp)
        DR.Close()
        Conn.Close()

    End Sub
    ''' <summary>
    ''' Same refresh as btnRefreshLinea, applied to the MARCA column and cboMarca.
    ''' </summary>
    Private Sub btnRefreshMarca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshMarca.Click
        Dim Conn As New SqlClient.SqlConnection
        Dim Cnn As New clsConexiones.clsConexiones
        Dim Comm As SqlClient.SqlCommand
        Dim SQL, Temp As String
        Dim DR As SqlClient.SqlDataReader

        If Not Cnn.Conexion(Conn) Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        Else
            Cnn = Nothing
        End If
        SQL = "SELECT DISTINCT(MARCA) FROM INVENTARIO ORDER BY MARCA"
        Comm = New SqlClient.SqlCommand(SQL, Conn)
        DR = Comm.ExecuteReader

        Temp = Me.cboMarca.Text
        cboMarca.Items.Clear()

        Do While DR.Read
            If Not (DR(0) Is DBNull.Value) Then
                cboMarca.Items.Add(DR(0))
                cboMarca.SelectedIndex = 0
            End If
        Loop

        BuscaEnCombo(cboMarca, Temp)
        DR.Close()
        Conn.Close()

    End Sub
    ''' <summary>
    ''' Opens the supplier help and copies the chosen key into txtProveedor; focus returns to that
    ''' box whether or not a supplier was picked.
    ''' </summary>
    Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick
        Dim objAyudaProveedores As New AyudaProveedores.clsAyudaProveedores
        With objAyudaProveedores
            .Mostrar()
            If .Ok Then
                Me.txtProveedor.Texto = .Clave
            End If
        End With

        objAyudaProveedores = Nothing
        Me.txtProveedor.Enfoca()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the policy. It validates the form, builds the POLITICAS row, the POL_DOCTOS rows and
    ''' the POL_INVENTARIO rows in memory, then writes them on one connection. The header is written
    ''' first, so a failed header write exits before any child rows are touched.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim DRD As System.Data.DataRow
        Dim DRP As System.Data.DataRow
        Dim DRM As System.Data.DataRow
        Dim TBL As System.Data.DataTable
        Dim TBLD As System.Data.DataTable
        Dim Articulos As System.Data.DataTable

        Dim Conn As clsConexiones.clsConexiones
        Dim myConn As SqlClient.SqlConnection
        Dim Tablas As clsCrearTablas.clsCrearTablas
        Dim Columnas As System.Data.DataColumn
        Dim Rs As Integer
        Dim TBLK As System.Data.DataTable
        Dim precio As Double

        ' Key, description and at least one selected document are required for every policy type.
        ' Each failed check focuses the offending control and exits before any connection is
        ' opened.
        If Len(Me.txtClave.Texto) = 0 Then
            Call MsgBox("Debes especificar la clave de la politica.", MsgBoxStyle.Information)
            Me.txtClave.Enfoca()
            Exit Sub
        End If

        If Len(Me.txtDescripcion.Texto) = 0 Then
            Call MsgBox("Debes especificar la descripción de la politica.", MsgBoxStyle.Information)
            Me.txtDescripcion.Enfoca()
            Exit Sub
        End If

        If Me.lstDoctos.SelectedIndex = -1 Then
            Call MsgBox("Debes especificar el documento para la politica.", MsgBoxStyle.Information)
            Me.lstDoctos.Focus()
            Exit Sub
        End If

        ' Document policies need a non-zero discount or a chosen price level, depending on which
        ' offer option is checked. Kit policies pass no checks beyond the three above.
        If Me.radDocumento.Checked Then
            If Me.optDescuento.Checked Then
                If Me.txtPorcDescto.Valor = 0 Then
                    Mensaje.Mensaje("Debes especificar el porcentaje de descuento a aplicar en el documento.", "", True, False, True)
                    Me.txtPorcDescto.Enfoca()
                    Exit Sub
                End If
            ElseIf Me.optPrecio.Checked Then
                If Me.cboPrecio.SelectedIndex = -1 Then
                    Mensaje.Mensaje("Debes especificar el precio para aplicar al documento.", "", True, False, True)
                    Me.cboPrecio.Focus()
                    Exit Sub
                End If
            End If
        Else
            If Me.radPartidas.Checked Then
                ' These checks run for Siempre, Por cada and Igual o Mayor a.
                If Me.optSiempre.Checked Or Me.optMinimoPzas.Checked Or Me.optMayor.Checked Then
                    ' Except for optSiempre, the piece-count options need a non-zero txtMinPzas;
                    ' optSiempre is later stored with CANTIDAD 1.
                    If Not Me.optSiempre.Checked Then
                        If Me.txtMinPzas.Valor = 0 Then
                            Mensaje.Mensaje("Debes especificar la cantidad de piezas para cumplir la política.", "", True, False, True)
                            Me.txtMinPzas.Enfoca()
                            Exit Sub
                        End If
                    End If

                    ' Only the checked offer kind is validated: a non-zero discount, a chosen
                    ' price level, or a non-zero promotional price.
                    If radDescuentoPartidas.Checked Then
                        If Me.txtDescuentoPartida.Valor = 0 Then
                            Mensaje.Mensaje("No has especificado el porcentaje de descuento para la política.", "", True, False, True)
                            txtDescuentoPartida.Enfoca()
                            Exit Sub
                        End If
                    ElseIf radPrecioPartidas.Checked Then
                        If Me.cboPrecioPartida.SelectedIndex = -1 Then
                            Mensaje.Mensaje("No has especificado el precio de venta para la política.", "", True, False, True)
                            cboPrecioPartida.Focus()
                            Exit Sub
                        End If
                    ElseIf radPromocionPartidas.Checked Then
                        If Me.txtPrecioOferta.Valor = 0 Then
                            Mensaje.Mensaje("No has especificado el precio de venta para la promoción", "", True, False, True)
                            txtPrecioOferta.Enfoca()
                            Exit Sub
                        End If
                    End If

                    ' A count of 1 means the grid holds only its last, empty row, so there are no
                    ' product codes; the save loop below skips that same last row.
                    If Me.grid.Rows.Count = 1 Then
                        Mensaje.Mensaje("No has especificado los códigos de los productos partipantes en la política.", "", True, False, True)
                        grid.Focus()
                        Exit Sub
                    End If
                End If
            End If
        End If

        TBLD = New DataTable

        Conn = New clsConexiones.clsConexiones
        myConn = New SqlClient.SqlConnection
        ' A failed connection exits without a message, even though validation has passed.
        If Not Conn.Conexion(myConn) Then
            Exit Sub
        Else
            Tablas = New clsCrearTablas.clsCrearTablas
        End If

        ' TablaPoliticas supplies an empty table with the POLITICAS layout. The new row starts
        ' with every numeric field at 0, so only the fields belonging to the chosen type receive
        ' real values.
        TBL = Tablas.TablaPoliticas
        DRM = TBL.NewRow
        DRM.Item("CLAVE") = Me.txtClave.Texto
        DRM.Item("DESCRIPCION") = Me.txtDescripcion.Texto
        ' STATUS stores the first letter of the combo text: ACTIVA gives A, CANCELADA gives C and
        ' PENDIENTE gives P, which Load maps back to indices 0, 1 and 2.
        DRM.Item("STATUS") = Mid(Me.cboStatus.Text, 1, 1)
        DRM.Item("PORC_DESCTO") = 0
        DRM.Item("PRECIO") = 0
        DRM.Item("PRECIO_OFERTA") = 0
        DRM.Item("CUANTO") = 0
        DRM.Item("CANTIDAD") = 0
        If radDocumento.Checked Then
            DRM.Item("TIPOPOLITICA") = "DOCUMENTO"
            If optDescuento.Checked Then
                DRM.Item("TIPOOFERTA") = "DESCUENTO"
                DRM.Item("PORC_DESCTO") = Me.txtPorcDescto.Valor
            ElseIf optPrecio.Checked Then
                DRM.Item("TIPOOFERTA") = "PRECIO"
                ' Price levels are stored as 1 to 8. For example, the combo item PRECIO 3 sits at
                ' index 2 and is saved as 3; Load subtracts 1 to reselect it.
                DRM.Item("PRECIO") = cboPrecio.SelectedIndex + 1
            End If
        ElseIf radKitts.Checked Then
            DRM.Item("TIPOPOLITICA") = "KITTS"
            ' The kit price is the txtPrecioKitt total, which Totales keeps equal to the sum of
            ' the kit's PRECIO column.
            DRM.Item("PRECIO_OFERTA") = txtPrecioKitt.Valor
            DRM.Item("TIPOOFERTA") = "KITTS"
            DRM.Item("SEAPLICA") = "KITTS"
        Else
            If radPartidas.Checked Then
                DRM.Item("TIPOPOLITICA") = "PARTIDAS"
                ' SEAPLICA records which piece option triggers the policy; CANTIDAD carries the
                ' count typed in txtMinPzas, or 1 for SIEMPRE.
                If optSiempre.Checked Then
                    DRM.Item("SEAPLICA") = "SIEMPRE"
                    DRM.Item("CANTIDAD") = 1
                ElseIf optMinimoPzas.Checked Then
                    DRM.Item("SEAPLICA") = "MINPZAS"
                    DRM.Item("CANTIDAD") = Me.txtMinPzas.Valor
                ElseIf optMayor.Checked Then
                    DRM.Item("SEAPLICA") = "MAYOR"
                    DRM.Item("CANTIDAD") = Me.txtMinPzas.Valor
                End If
                If radDescuentoPartidas.Checked Then
                    DRM.Item("TIPOOFERTA") = "DESCUENTO"
                    DRM.Item("PORC_DESCTO") = Me.txtDescuentoPartida.Valor
                ElseIf radPrecioPartidas.Checked Then
                    DRM.Item("TIPOOFERTA") = "PRECIO"
                    DRM.Item("PRECIO") = cboPrecioPartida.SelectedIndex + 1
                ElseIf radPromocionPartidas.Checked Then
                    DRM.Item("TIPOOFERTA") = "PRECIOOFERTA"
                    DRM.Item("PRECIO_OFERTA") = txtPrecioOferta.Valor
                End If
            End If
        End If
        ' Without a validity period, both date columns are still filled with DameFechaPOS; Load
        ' reads the dates back only when VIGENCIA is True.
        If Me.chkVigencia.Checked Then
            DRM.Item("VIGENCIA") = True
            DRM.Item("FECHAI") = Me.txtFechaI.Fecha
            DRM.Item("FECHAF") = Me.txtFechaF.Fecha
        Else
            DRM.Item("VIGENCIA") = False
            DRM.Item("FECHAI") = DameFechaPOS()
            DRM.Item("FECHAF") = DameFechaPOS()
        End If
        If optAcumulativa.Checked Then
            DRM.Item("ACUMULATIVA") = True
            DRM.Item("SUSTITUTIVA") = False
        Else
            DRM.Item("ACUMULATIVA") = False
            DRM.Item("SUSTITUTIVA") = True
        End If
        If chkTotaldePiezas.Checked Then
            DRM.Item("ACUMULATIVA") = False
            DRM.Item("SUSTITUTIVA") = True
        Else
            DRM.Item("ACUMULATIVA") = True
            DRM.Item("SUSTITUTIVA") = False
        End If
        TBL.Rows.Add(DRM)

        ' One POL_DOCTOS row is written per selected list item, with Doctos mapping the list index
        ' to the document key; for example, selected item 2 saves Doctos(2).Clave.
        TBLD = Tablas.TablaPoliticasDoctos
        For i As Integer = 0 To Me.lstDoctos.Items.Count - 1
            If Me.lstDoctos.GetSelected(i) Then
                DRD = TBLD.NewRow
                DRD.Item("CLAVE_POL") = Me.txtClave.Texto
                DRD.Item("CLAVE_DOCTO") = Doctos(i).Clave
                TBLD.Rows.Add(DRD)
            End If
        Next

        ' POL_INVENTARIO rows are built in a local table whose PRECIO and CANTIDAD are Double
        ' columns defaulting to 0; item policies also set both to 0 explicitly.
        TBLK = New DataTable("POL_INVENTARIO")
        TBLK.Columns.Add("CLAVE")
        TBLK.Columns.Add("CODIGO")
        Columnas = New DataColumn("PRECIO")
        Columnas.DataType = System.Type.GetType("System.Double")
        Columnas.DefaultValue = 0
        TBLK.Columns.Add(Columnas)
        Columnas = New DataColumn("CANTIDAD")
        Columnas.DataType = System.Type.GetType("System.Double")
        Columnas.DefaultValue = 0
        TBLK.Columns.Add(Columnas)

        ' An existing policy is updated in place by its key. Its document and product rows are
        ' then deleted, so the rows built above replace them rather than pile up. Any Rs other
        ' than 1 is treated as a failure.
        If Editar Then
            Rs = Conn.Modificar(TBL, "POLITICAS", "CLAVE", Me.txtClave.Texto, myConn, True, False)
            If Rs <> 1 Then
                myConn.Close()
                Mensaje.Mensaje("No se pudo grabar la politica.", "", True, False, True)
                Exit Sub
            End If
            Conn.EjecutaSQL("DELETE FROM POL_DOCTOS WHERE CLAVE_POL='" & SqlTexto(Me.txtClave.Texto) & "'", myConn)
            Conn.EjecutaSQL("DELETE FROM POL_INVENTARIO WHERE CLAVE='" & SqlTexto(Me.txtClave.Texto) & "'", myConn)
            ' The inventory product that shares the policy key receives the new description.
            Conn.EjecutaSQL("UPDATE INVENTARIO SET DESCRIPCION='" & SqlTexto(Me.txtDescripcion.Texto) & "' WHERE CODIGO='" & SqlTexto(Me.txtClave.Texto) & "'", myConn)
        Else
            ' For a new policy, the header is inserted, then an INVENTARIO product under the same
            ' key is checked for. If no product has that code, one is created with type P, unit NA
            ' and status A, and all eight price columns are set to txtPrecioKitt's value; this
            ' happens for every policy type. An existing product only gets the new description.
            Rs = Conn.Grabar("POLITICAS", TBL, myConn)
            If Rs <> 1 Then
                myConn.Close()
                Mensaje.Mensaje("No se pudo grabar la politica.", "", True, False, True)
                Exit Sub
            End If
            Articulos = New DataTable
            Articulos = Conn.LeerSQL("SELECT CODIGO FROM INVENTARIO WHERE CODIGO='" & SqlTexto(Me.txtClave.Texto) & "'", myConn)
            If Articulos.Rows.Count = 0 Then
                precio = Me.txtPrecioKitt.Valor
                Conn.EjecutaSQL("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, TIPO, UMEDIDA, STATUS) VALUES ('" & SqlTexto(Me.txtClave.Texto) & "','" & SqlTexto(Me.txtDescripcion.Texto) & "','P','NA','A')", myConn)
                Conn.EjecutaSQL("UPDATE INVENTARIO SET PRECIO1=" & precio & ", PRECIO2=" & precio & ", PRECIO3=" & precio & ",PRECIO4=" & precio & ", PRECIO5=" & precio & ", PRECIO6=" & precio & ", PRECIO7=" & precio & ", PRECIO8=" & precio & " where CODIGO='" & SqlTexto(Me.txtClave.Texto) & "'", myConn)
            Else
                Conn.EjecutaSQL("UPDATE INVENTARIO SET DESCRIPCION='" & SqlTexto(Me.txtDescripcion.Texto) & "' WHERE CODIGO='" & SqlTexto(Me.txtClave.Texto) & "'", myConn)
            End If
        End If
        ' Document rows are written in both modes, always after the header.
        Conn.GrabarVarios("POL_DOCTOS", TBLD, myConn)

        ' For item policies, every grid row except the last becomes a product row with CANTIDAD
        ' and PRECIO of 0, so only the code is kept. Kit rows instead take the quantity and price
        ' from each gridKitt row. Each table is written only when at least one row was built.
        If radPartidas.Checked Then
            For i As Integer = 0 To grid.Rows.Count - 2
                DRP = TBLK.NewRow
                DRP.Item("CLAVE") = txtClave.Texto
                DRP.Item("CODIGO") = grid.Item(grid.Columns("CODIGO").Index, i).Value
                DRP.Item("CANTIDAD") = 0
                DRP.Item("PRECIO") = 0
                TBLK.Rows.Add(DRP)
            Next
            If TBLK.Rows.Count > 0 Then
                Conn.GrabarVarios("POL_INVENTARIO", TBLK, myConn)
            End If
        ElseIf radKitts.Checked Then
            For i As Integer = 0 To gridKitt.Rows.Count - 2
                DRP = TBLK.NewRow
                DRP.Item("CLAVE") = txtClave.Texto
                DRP.Item("CODIGO") = gridKitt.Item(gridKitt.Columns("CODIGO").Index, i).Value
                DRP.Item("CANTIDAD") = gridKitt.Item(gridKitt.Columns("CANTIDAD").Index, i).Value
                DRP.Item("PRECIO") = gridKitt.Item(gridKitt.Columns("PRECIO").Index, i).Value
                TBLK.Rows.Add(DRP)
            Next
            If TBLK.Rows.Count > 0 Then
                Conn.GrabarVarios("POL_INVENTARIO", TBLK, myConn)
            End If
        End If

        myConn.Close()

        ' Every path that reaches this point has Rs equal to 1. Disabling Aceptar and enabling
        ' Nuevo prevents a second save of the same data until Limpiar resets the form.
        If Rs = 1 Then
            If Not Editar Then
                Mensaje.Mensaje("Politica registrada con éxito.", "", True, False, True)
            Else
                Mensaje.Mensaje("Politica editada con éxito.", "", True, False, True)
            End If
            btnAceptar.Enabled = False
            btnNuevo.Enabled = True

            Ok = True
        End If
    End Sub

    ''' <summary>
    ''' Prepares the form. It fills the fixed combos, loads the POS sale documents other than DEVPOS
    ''' into lstDoctos and Doctos, and adds grid's two columns. It then either restores a stored
    ''' policy (Editar) or sets up an empty document policy with hand-built gridKitt columns.
    ''' </summary>
    Private Sub frmPoliticas2015_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Conn As clsConexiones.clsConexiones
        Dim myConn As SqlClient.SqlConnection
        Dim DRD As System.Data.DataRow
        Dim TBLD As System.Data.DataTable
        Dim i As Integer
        Dim SQL As String
        Dim Direcc As Integer
        Dim Temporal As DataRow
        Dim Column1 As DataGridViewTextBoxColumn
        Dim Column2 As DataGridViewTextBoxColumn
        Me.cboStatus.Items.Add("ACTIVA")
        Me.cboStatus.Items.Add("CANCELADA")
        Me.cboStatus.Items.Add("PENDIENTE")
        Me.cboStatus.SelectedIndex = 0
        ' Item order matters here: the saved PRECIO is the index plus 1, so PRECIO n must stay at
        ' index n-1 in both price combos.
        Me.cboPrecio.Items.Add("PRECIO 1")
        Me.cboPrecio.Items.Add("PRECIO 2")
        Me.cboPrecio.Items.Add("PRECIO 3")
        Me.cboPrecio.Items.Add("PRECIO 4")
        Me.cboPrecio.Items.Add("PRECIO 5")
        Me.cboPrecio.Items.Add("PRECIO 6")
        Me.cboPrecio.Items.Add("PRECIO 7")
        Me.cboPrecio.Items.Add("PRECIO 8")

        Me.cboPrecioPartida.Items.Add("PRECIO 1")
        Me.cboPrecioPartida.Items.Add("PRECIO 2")
        Me.cboPrecioPartida.Items.Add("PRECIO 3")
        Me.cboPrecioPartida.Items.Add("PRECIO 4")
        Me.cboPrecioPartida.Items.Add("PRECIO 5")
        Me.cboPrecioPartida.Items.Add("PRECIO 6")
        Me.cboPrecioPartida.Items.Add("PRECIO 7")
        Me.cboPrecioPartida.Items.Add("PRECIO 8")

        ' Priorities run from 1 to 20; index 0 selects 1.
        For i = 1 To 20
            Me.cboPrioridad.Items.Add(i)
        Next
        Me.cboPrioridad.SelectedIndex = 0

        Me.txtFechaI.Fecha = DameFechaPOS()
        Me.txtFechaF.Fecha = DameFechaPOS()

        Conn = New clsConexiones.clsConexiones
        myConn = New SqlClient.SqlConnection
        If Not Conn.Conexion(myConn) Then Exit Sub

        TBLD = New DataTable

        TBLD = Conn.LeerSQL("SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='VENTAS' AND FAMILIA='POS' AND CLAVE<>'DEVPOS' ORDER BY CLAVE", myConn)
        Me.lstDoctos.Items.Clear()
        ' Each list item is added before its Doctos entry is written, so Items.Count - 1 is the
        ' index of the item just added and the two stay in step.
        For Each Temporal In TBLD.Rows
            lstDoctos.Items.Add(Temporal(1))
            Doctos(Me.lstDoctos.Items.Count - 1).Clave = Temporal(0)
            Doctos(Me.lstDoctos.Items.Count - 1).Descripcion = Temporal(1)
        Next

        gridKitt.RowsDefaultCellStyle.BackColor = Color.White
        gridKitt.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue

        ' CODIGO and DESCRIPCION are the column names that the handlers and btnAceptar look up, so
        ' anything that replaces grid's columns must keep them.
        Me.grid.Columns.Add("CODIGO", "CODIGO")
        Me.grid.Columns.Add("DESCRIPCION", "DESCRIPCION")

        If Editar Then
            Me.CancelButton = Me.btnCerrar
            ' Restores the stored policy. Checking the radio buttons raises their CheckedChanged
            ' handlers, which show the matching tab and enable inputs before the stored values are
            ' written into them.
            SQL = "SELECT * FROM POLITICAS WHERE CLAVE='" + SqlTexto(Me.Clave) + "'"
            TBLD = Conn.LeerSQL(SQL, myConn)

            Temporal = TBLD.Rows(0)

            If Temporal("TIPOPOLITICA") = "DOCUMENTO" Then
                Me.radDocumento.Checked = True
                If Temporal("TIPOOFERTA") = "DESCUENTO" Then
                    Me.optDescuento.Checked = True
                    Me.txtPorcDescto.Valor = Temporal("PORC_DESCTO")
                ElseIf Temporal("TIPOOFERTA") = "PRECIO" Then
                    Me.optPrecio.Checked = True
                    Me.cboPrecio.SelectedIndex = Temporal("PRECIO") - 1
                End If
            ElseIf Temporal("TIPOPOLITICA") = "KITTS" Then
                Me.radKitts.Checked = True
            ElseIf Temporal("TIPOPOLITICA") = "PARTIDAS" Then
                Me.radPartidas.Checked = True
                If Temporal("SEAPLICA") = "SIEMPRE" Then
                    Me.optSiempre.Checked = True
                ElseIf Temporal("SEAPLICA") = "MINPZAS" Then
                    Me.optMinimoPzas.Checked = True
                    Me.txtMinPzas.Valor = Temporal("CANTIDAD")
                ElseIf Temporal("SEAPLICA") = "MAYOR" Then
                    Me.optMayor.Checked = True
                    Me.txtMinPzas.Valor = Temporal("CANTIDAD")
                End If
                If Temporal("TIPOOFERTA") = "DESCUENTO" Then
                    Me.radDescuentoPartidas.Checked = True
                    Me.txtDescuentoPartida.Valor = Temporal("PORC_DESCTO")
                ElseIf Temporal("TIPOOFERTA") = "PRECIO" Then
                    Me.radPrecioPartidas.Checked = True
                    Me.cboPrecioPartida.SelectedIndex = Temporal("PRECIO") - 1
                ElseIf Temporal("TIPOOFERTA") = "PRECIOOFERTA" Then
                    Me.radPromocionPartidas.Checked = True
                    Me.txtPrecioOferta.Valor = Temporal("PRECIO_OFERTA")
                End If
            End If

            ' Reverses the first-letter mapping used when saving.
            If Temporal("STATUS") = "A" Then
                Me.cboStatus.SelectedIndex = 0
            ElseIf Temporal("STATUS") = "C" Then
                Me.cboStatus.SelectedIndex = 1
            ElseIf Temporal("STATUS") = "P" Then
                Me.cboStatus.SelectedIndex = 2
            End If

            Me.txtClave.Texto = Temporal("CLAVE")
            ' The key can't be changed while editing, because the update and the child-row deletes
            ' all match on it.
            Me.txtClave.Enabled = False
            Me.txtDescripcion.Texto = Temporal("DESCRIPCION")

            ' Without a validity period, the stored dates are not loaded and the date boxes are
            ' disabled.
            If Temporal("VIGENCIA") = True Then
                Me.chkVigencia.Checked = True
                Me.txtFechaI.Fecha = Temporal("FECHAI")
                Me.txtFechaF.Fecha = Temporal("FECHAF")
            Else
                Me.chkVigencia.Checked = False
                Me.txtFechaI.Enabled = False
                Me.txtFechaF.Enabled = False
            End If

            If Temporal("ACUMULATIVA") = True Then
                Me.optAcumulativa.Checked = True
            Else
                Me.optSustitutiva.Checked = True
            End If

            If Temporal("SUSTITUTIVA") = True Then
                Me.chkTotaldePiezas.Checked = True
            End If

            ' Each stored document key is matched against Doctos to reselect its list item; a key
            ' not found in the list selects nothing.
            SQL = "SELECT * FROM POL_DOCTOS WHERE CLAVE_POL='" + SqlTexto(Me.Clave) + "'"
            TBLD = Conn.LeerSQL(SQL, myConn)

            For Each Temporal In TBLD.Rows
                For Direcc = 0 To Me.lstDoctos.Items.Count - 1
                    If Me.Doctos(Direcc).Clave = Temporal("CLAVE_DOCTO") Then
                        Me.lstDoctos.SetSelected(Direcc, True)
                    End If
                Next
            Next

            ' Product codes are joined to INVENTARIO to get their descriptions, so a code with no
            ' inventory row is not shown. The rows are added in one call and then filled in query
            ' order, with i tracking the grid row.
            If Me.radPartidas.Checked Then
                SQL = "SELECT     TOP (100) PERCENT dbo.POL_INVENTARIO.CODIGO, dbo.INVENTARIO.DESCRIPCION " & _
                    " FROM         dbo.POL_INVENTARIO INNER JOIN " & _
                    " dbo.INVENTARIO ON dbo.POL_INVENTARIO.CODIGO = dbo.INVENTARIO.CODIGO " & _
                    " WHERE dbo.POL_INVENTARIO.CLAVE = '" & SqlTexto(Clave) & "' " & _
                    " ORDER BY dbo.POL_INVENTARIO.CODIGO"

                TBLD = Conn.LeerSQL(SQL, myConn)
                If TBLD.Rows.Count > 0 Then
                    Me.grid.Rows.Add(TBLD.Rows.Count)
                End If
                i = 0
                For Each Temporal In TBLD.Rows
                    Me.grid.Item(Me.grid.Columns("CODIGO").Index, i).Value = Temporal("CODIGO")
                    Me.grid.Item(Me.grid.Columns("DESCRIPCION").Index, i).Value = Temporal("DESCRIPCION")
                    i = i + 1
                Next
            ElseIf radKitts.Checked Then
                ' The kit grid is bound directly to the query result. Its column names (CODIGO,
                ' DESCRIPCION, CANTIDAD and PRECIO) match the names the kit handlers use, and
                ' Totales then recomputes the kit price.
                SQL = "SELECT     TOP (100) PERCENT dbo.POL_INVENTARIO.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.POL_INVENTARIO.CANTIDAD, " & _
                    "dbo.POL_INVENTARIO.PRECIO " & _
                    " FROM         dbo.POL_INVENTARIO INNER JOIN " & _
                    " dbo.INVENTARIO ON dbo.POL_INVENTARIO.CODIGO = dbo.INVENTARIO.CODIGO " & _
                    " WHERE dbo.POL_INVENTARIO.CLAVE = '" & SqlTexto(Clave) & "' " & _
                    " ORDER BY dbo.POL_INVENTARIO.CODIGO"
                TBLD = Conn.LeerSQL(SQL, myConn)
                gridKitt.DataSource = TBLD
                gridKitt.Refresh()
                Totales()
            End If
        Else
            Me.radDocumento.Checked = True
            Me.radDocumento.Checked = True
            ' A new policy builds gridKitt's columns by hand, using the same names as the bound
            ' query. CANTIDAD and PRECIO are Double columns that show 0 and 0.00 when empty, and
            ' PRECIO is displayed with thousands separators.
            Me.gridKitt.Columns.Add("CODIGO", "CODIGO")
            Me.gridKitt.Columns.Add("DESCRIPCION", "DESCRIPCION")
            Column1 = New DataGridViewTextBoxColumn()
            Column1.DefaultCellStyle.NullValue = "0"
            Column1.HeaderText = "CANTIDAD"
            Column1.Name = "CANTIDAD"
            Column1.ValueType = System.Type.GetType("System.Double")

            Me.gridKitt.Columns.Add(Column1)

            Column2 = New DataGridViewTextBoxColumn()
            Column2.DefaultCellStyle.NullValue = "0.00"
            Column2.HeaderText = "PRECIO KITT"
            Column2.Name = "PRECIO"
            Column2.ValueType = System.Type.GetType("System.Double")
            Me.gridKitt.Columns.Add(Column2)
            Me.gridKitt.Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
            Me.gridKitt.Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End If

        myConn.Close()
    End Sub

    ''' <summary>
    ''' Discount and price level are alternatives for document policies, so only the input of the
    ''' checked option is enabled.
    ''' </summary>
    Private Sub optDescuento_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDescuento.CheckedChanged
        Me.txtPorcDescto.Enabled = True
        Me.cboPrecio.Enabled = False
    End Sub

    Private Sub optPrecio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPrecio.CheckedChanged
        Me.txtPorcDescto.Enabled = False
        Me.cboPrecio.Enabled = True
    End Sub

    ''' <summary>
    ''' optSiempre needs no piece count, so the count box is disabled and the label reads as a unit
    ''' price. The total-pieces check is hidden and cleared, and the promotional price is reset to
    ''' 0.
    ''' </summary>
    Private Sub optSiempre_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSiempre.CheckedChanged
        Me.txtCmpaMinima.Enabled = False
        Me.txtMinPzas.Enabled = False
        lblPrecioTotal.Text = "Precio Promoción Unit"
        chkTotaldePiezas.Visible = False
        chkTotaldePiezas.Checked = False
        txtPrecioOferta.Valor = 0
    End Sub

    ''' <summary>
    ''' Moves txtMinPzas and lblPiezas to the Y position of the option just chosen while keeping
    ''' their X, so the count box sits on the same line as its option; for example, an option at Y
    ''' 120 puts both controls at Y 120.
    ''' </summary>
    Private Sub optMayor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optMayor.CheckedChanged
        Dim optLocation, txtLocation, lblLocation As Point
        Me.txtCmpaMinima.Enabled = False
        Me.txtMinPzas.Enabled = True
        lblPrecioTotal.Text = "Precio Promoción Unit"

        optLocation = Me.optMayor.Location
        txtLocation = Me.txtMinPzas.Location
        lblLocation = Me.lblPiezas.Location

        Me.txtMinPzas.Location = New Point(txtLocation.X, optLocation.Y)
        Me.lblPiezas.Location = New Point(lblLocation.X, optLocation.Y)

        ' The total-pieces check is offered only when this option is combined with a price-level
        ' offer; radPrecioPartidas_CheckedChanged applies the same rule from the other side.
        If radPrecioPartidas.Checked Then
            chkTotaldePiezas.Visible = True
        End If

        Me.txtMinPzas.Enfoca()
    End Sub

    ''' <summary>
    ''' Repositions the count box as optMayor does. Here the promotional price is read as the total
    ''' for the n pieces, and the total-pieces check is hidden and cleared.
    ''' </summary>
    Private Sub optMinimoPzas_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optMinimoPzas.CheckedChanged
        Dim optLocation, txtLocation, lblLocation As Point

        Me.txtCmpaMinima.Enabled = False
        Me.txtMinPzas.Enabled = True
        lblPrecioTotal.Text = "Precio Total de las n Piezas"

        optLocation = Me.optMinimoPzas.Location
        txtLocation = Me.txtMinPzas.Location
        lblLocation = Me.lblPiezas.Location

        Me.txtMinPzas.Location = New Point(txtLocation.X, optLocation.Y)
        Me.lblPiezas.Location = New Point(lblLocation.X, optLocation.Y)

        chkTotaldePiezas.Visible = False
        chkTotaldePiezas.Checked = False

        Me.txtMinPzas.Enfoca()
    End Sub

    ''' <summary>
    ''' All four controls follow the check box, so the dates can be edited only when a validity
    ''' period is set.
    ''' </summary>
    Private Sub chkVigencia_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVigencia.CheckedChanged
        Me.lblDel.Enabled = Me.chkVigencia.Checked
        Me.lblAl.Enabled = Me.chkVigencia.Checked
        Me.txtFechaI.Enabled = Me.chkVigencia.Checked
        Me.txtFechaF.Enabled = Me.chkVigencia.Checked
    End Sub

    ''' <summary>
    ''' Runs when the key box loses focus. A key already in POLITICAS disables Aceptar. An inventory
    ''' product with the same code only raises a warning and an error marker, since saving a new
    ''' policy reuses that product.
    ''' </summary>
    Private Sub txtClave_txtLostFocus() Handles txtClave.txtLostFocus
        Dim objProc As clsProcedures.clsProcedures
        Dim Conn As clsConexiones.clsConexiones
        Dim myConn As SqlClient.SqlConnection
        Dim Registro As DataRow
        Dim TBLD As DataTable

        ' An empty key is not checked at all.
        If Len(Me.txtClave.Texto) = 0 Then
            Me.txtClave.Texto = ""
            Exit Sub
        End If

        Conn = New clsConexiones.clsConexiones
        myConn = New SqlClient.SqlConnection
        If Not Conn.Conexion(myConn) Then Exit Sub

        TBLD = New DataTable
        TBLD = Conn.LeerSQL("SELECT CLAVE FROM POLITICAS WHERE CLAVE='" & SqlTexto(Me.txtClave.Texto) & "'", myConn)
        myConn.Close()
        If TBLD.Rows.Count > 0 Then
            Mensaje.Mensaje("La clave de la politica " & Me.txtClave.Texto & " ya existe en el catálogo.", "", True, False, True)
            btnAceptar.Enabled = False
        Else
            Me.ErrorProvider1.Clear()
            btnAceptar.Enabled = True
        End If
        Conn = Nothing

        objProc = New clsProcedures.clsProcedures
        ' The code treats a non-empty DESCRIPCION in the returned row as an existing product and
        ' names that product in the warning.
        Registro = objProc.BuscaCodigo(Me.txtClave.Texto, "DESCRIPCION", "", "", "", "")
        If Len(Registro.Item("DESCRIPCION")) > 0 Then
            MsgBox("La Clave " & Me.txtClave.Texto & " para la politica ya había sido de alta en catálogo y pertenece a " & Registro.Item("DESCRIPCION"), MsgBoxStyle.Critical)
            Me.ErrorProvider1.SetError(Me.txtClave, "La Clave " & Me.txtClave.Texto & " para la politica ya había sido de alta en catálogo y pertenece a " & Registro.Item("DESCRIPCION"))
        Else
            Me.ErrorProvider1.Clear()
            ' Aceptar is re-enabled here only when the key is also free in POLITICAS, so the first
            ' check still decides.
            If TBLD.Rows.Count = 0 Then btnAceptar.Enabled = True
        End If
        objProc = Nothing
    End Sub

    ''' <summary>
    ''' Opens the inventory help and puts the chosen code in the lower bound of the code range;
    ''' txtHasta_btnClick below does the same for the upper bound.
    ''' </summary>
    Private Sub txtDesde_btnClick() Handles txtDesde.btnClick
        Dim objAyudaInv As New AyudaInventario.clsAyudaInventario
        objAyudaInv.Mostrar("", False)
        If objAyudaInv.Ok Then
            txtDesde.Texto = objAyudaInv.Codigo
        End If
        txtDesde.Enfoca()
    End Sub

    Private Sub txtHasta_btnClick() Handles txtHasta.btnClick
        Dim objAyudaInv As New AyudaInventario.clsAyudaInventario
        objAyudaInv.Mostrar("", False)
        If objAyudaInv.Ok Then
            txtHasta.Texto = objAyudaInv.Codigo
        End If
        txtHasta.Enfoca()
    End Sub


    ''' <summary>
    ''' Fills grid with the inventory products that match the line, brand, supplier and code-range
    ''' filters. Filters left blank are not applied, and with no filters at all every product is
    ''' listed.
    ''' </summary>
    Private Sub btnAplicar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAplicar.Click
        Dim Conn As New clsConexiones.clsConexiones
        Dim myConn As New SqlClient.SqlConnection
        Dim dtInve As DataTable
        Dim SQL As String
        Condicion = ""
        If Len(cboLinea.Text) > 0 Then
            MeteCondicion("LINEA = '" & SqlTexto(cboLinea.Text) & "'")
        End If
        If Len(cboMarca.Text) > 0 Then
            MeteCondicion("MARCA = '" & SqlTexto(cboMarca.Text) & "'")
        End If
        If Len(txtProveedor.Texto) > 0 Then
            MeteCondicion("PROVEEDOR = '" & SqlTexto(txtProveedor.Texto) & "'")
        End If
        ' The code range needs both ends; if only one is given, the search stops with a message.
        If Len(txtDesde.Texto) > 0 And Len(txtHasta.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar el código Final.", "", True, False, True)
            txtHasta.Enfoca()
            Exit Sub
        End If
        If Len(txtDesde.Texto) = 0 And Len(txtHasta.Texto) > 0 Then
            Mensaje.Mensaje("Debes especificar el código Inicial.", "", True, False, True)
            txtDesde.Enfoca()
            Exit Sub
        End If
        ' BETWEEN includes both end codes.
        If Len(txtDesde.Texto) > 0 And Len(txtHasta.Texto) > 0 Then
            MeteCondicion("CODIGO BETWEEN '" & SqlTexto(txtDesde.Texto) & "' AND '" & SqlTexto(txtHasta.Texto) & "'")
        End If
        SQL = "SELECT CODIGO, DESCRIPCION FROM INVENTARIO " & Condicion
        If Not Conn.Conexion(myConn) Then Exit Sub
        dtInve = New DataTable
        dtInve = Conn.LeerSQL(SQL, myConn)
        myConn.Close()
        ' Unbinding and clearing the columns first drops the hand-added CODIGO and DESCRIPCION
        ' columns; the bound table brings its own columns with the same names, which btnAceptar
        ' and the cell handlers rely on. Binding also replaces any codes typed in earlier.
        grid.DataSource = Nothing
        grid.Columns.Clear()
        grid.DataSource = dtInve
        grid.Refresh()
    End Sub
    ''' <summary>
    ''' Appends one condition: the first call starts the clause with WHERE, and later calls join
    ''' with AND. For example, a line X and a brand Y give " WHERE LINEA = 'X' AND MARCA = 'Y'".
    ''' </summary>
    Private Sub MeteCondicion(ByVal Texto As String)
        If Len(Condicion) > 0 Then
            Condicion = Condicion & " AND "
        Else
            Condicion = " WHERE "
        End If
        Condicion = Condicion & Texto
    End Sub
    ''' <summary>
    ''' DESCRIPCION is filled from the inventory lookup and can't be edited by hand;
    ''' gridKitt_CellBeginEdit keeps the same rule.
    ''' </summary>
    Private Sub grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grid.CellBeginEdit
        Dim Temp As String

        Temp = grid.Columns(e.ColumnIndex).Name
        Select Case Temp
            Case "DESCRIPCION"
                e.Cancel = True
        End Select
    End Sub
    ''' <summary>
    ''' After a cell edit ends, the typed code is uppercased and looked up; on a match, the stored
    ''' code and description are written back into the row.
    ''' </summary>
    Private Sub grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellEndEdit
        Dim Dato As String
        Dim Conn As clsConexiones.clsConexiones
        Dim myConn As SqlClient.SqlConnection
        Dim DRR As DataRow
        Try
            Dato = CType(grid.Item(e.ColumnIndex, e.RowIndex).Value, String)
            If Dato = "" Then
                Exit Sub
            End If
            Dato = Dato.ToUpper
            grid.Item(e.ColumnIndex, e.RowIndex).Value = Dato
            Conn = New clsConexiones.clsConexiones
            myConn = New SqlClient.SqlConnection
            If Not Conn.Conexion(myConn) Then Exit Sub
            DRR = Conn.BuscaCodigo(Dato, "CODIGO, DESCRIPCION", myConn)
            myConn.Close()
            ' An unknown code leaves the typed text, uppercased, with no description. Any
            ' exception in this handler is swallowed, leaving the cell as it stands.
            If DRR(0) Is DBNull.Value Then
            Else
                grid.Item(grid.Columns("CODIGO").Index, e.RowIndex).Value = DRR("CODIGO")
                grid.Item(grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = DRR("DESCRIPCION")
                RenglonPart = e.RowIndex + 1
                Columna = grid.Columns("CODIGO").Index
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' F8 deletes the current row unless it is the only one left. F2 opens the inventory help, as
    ''' cellTextBox_KeyDown does, for when the grid itself has focus. Errors are reported in a
    ''' message box.
    ''' </summary>
    Private Sub grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grid.KeyDown
        Try
            If e.KeyCode = Keys.F8 Then
                If Me.grid.Rows.Count > 1 Then
                    Me.grid.Rows.Remove(Me.grid.CurrentRow)
                End If
            ElseIf e.KeyCode = Keys.F2 Then
                Dim objAyudaInv As New AyudaInventario.clsAyudaInventario
                objAyudaInv.TD = 1
                objAyudaInv.Mostrar("", False)
                If objAyudaInv.Ok Then
                    Dim rowIndex As Int32 = Me.grid.CurrentRow.Index
                    Me.grid.Rows.Add()
                    Me.grid.Item(Me.grid.Columns("CODIGO").Index, rowIndex).Value = objAyudaInv.Codigo
                    Me.grid.CurrentCell = Me.grid.Item(0, rowIndex)
                    Me.grid.BeginEdit(True)
                End If
                objAyudaInv = Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Resets the form for a new policy. It clears the inputs, rebuilds grid's two empty columns,
    ''' leaves edit mode and reopens the key box, and re-enables the Aceptar button that a save
    ''' disabled.
    ''' </summary>
    Private Sub Limpiar()
        Me.txtClave.Texto = ""
        Me.txtDescripcion.Texto = ""
        Me.chkVigencia.Checked = False
        Me.optSiempre.Checked = True
        Me.txtFechaI.Fecha = DameFechaPOS()
        Me.txtFechaF.Fecha = DameFechaPOS()
        Me.txtCmpaMinima.Valor = 0
        Me.txtMinPzas.Valor = 0
        Me.txtCmpaMinima.Valor = 0
        Me.optDescuento.Checked = True
        Me.txtPrecioOferta.Valor = 0
        Me.cboLinea.Items.Clear()
        Me.cboMarca.Items.Clear()
        Me.txtProveedor.Texto = ""
        Me.txtDesde.Texto = ""
        Me.txtHasta.Texto = ""
        Me.grid.DataSource = Nothing
        Me.grid.Columns.Clear()
        Me.grid.Columns.Add("CODIGO", "CODIGO")
        Me.grid.Columns.Add("DESCRIPCION", "DESCRIPCION")
        Editar = False
        txtClave.Enabled = True
        txtClave.Enfoca()
        btnNuevo.Enabled = False
        btnAceptar.Enabled = True
    End Sub

    ''' <summary>
    ''' Switches to a document policy. Only the Documentos tab is shown, every product filter and
    ''' piece-count input is cleared and disabled, the promotional price is hidden, and the offer is
    ''' reset to discount.
    ''' </summary>
    Private Sub radDocumento_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDocumento.CheckedChanged
        TabControl.HideTabPage(tabKitts)
        TabControl.HideTabPage(tabPartidas)
        TabControl.ShowTabPage(tabDocumentos)
        lblLinea.Enabled = False
        cboLinea.Enabled = False
        cboLinea.SelectedIndex = -1
        btnRefreshLinea.Enabled = False
        lblMarca.Enabled = False
        cboMarca.Enabled = False
        cboMarca.SelectedIndex = -1
        btnRefreshMarca.Enabled = False
        lblProveedor.Enabled = False
        txtProveedor.Enabled = False
        txtProveedor.Texto = ""
        lblDesde.Enabled = False
        txtDesde.Enabled = False
        txtDesde.Texto = ""
        lblHasta.Enabled = False
        txtHasta.Enabled = False
        txtHasta.Texto = ""
        optSiempre.Enabled = False
        optSiempre.Checked = True
        optMayor.Enabled = False
        optMinimoPzas.Enabled = False
        txtCmpaMinima.Enabled = False
        txtCmpaMinima.Valor = 0
        txtMinPzas.Enabled = False
        txtMinPzas.Valor = 0
        grid.Enabled = False

        radPromocionPartidas.Checked = False
        radPromocionPartidas.Visible = False
        txtPrecioOferta.Visible = False
        optDescuento.Checked = True

        panelInventario.Visible = False
    End Sub

    ''' <summary>
    ''' Switches to an item policy. The Partidas tab is shown and the filters, piece options and
    ''' product grid are re-enabled; optSiempre is selected, so the piece count starts disabled at
    ''' 0.
    ''' </summary>
    Private Sub radPartidas_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radPartidas.CheckedChanged
        TabControl.HideTabPage(tabKitts)
        TabControl.ShowTabPage(tabPartidas)
        TabControl.HideTabPage(tabDocumentos)
        lblLinea.Enabled = True
        cboLinea.Enabled = True
        btnRefreshLinea.Enabled = True
        lblMarca.Enabled = True
        cboMarca.Enabled = True
        btnRefreshMarca.Enabled = True
        lblProveedor.Enabled = True
        txtProveedor.Enabled = True
        lblDesde.Enabled = True
        txtDesde.Enabled = True
        lblHasta.Enabled = True
        txtHasta.Enabled = True
        optSiempre.Enabled = True
        optSiempre.Checked = True
        optMayor.Enabled = True
        optMinimoPzas.Enabled = True
        txtCmpaMinima.Enabled = True
        txtMinPzas.Enabled = False
        txtMinPzas.Valor = 0
        grid.Enabled = True

        radPromocionPartidas.Visible = True
        txtPrecioOferta.Visible = True
        panelInventario.Visible = True
    End Sub
    ''' <summary>
    ''' Selects a promotional price offer, enabling only txtPrecioOferta. Its label reads as a unit
    ''' price for optSiempre and optMayor, and as the total for n pieces otherwise.
    ''' </summary>
    Private Sub optPrecioOferta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radPromocionPartidas.CheckedChanged
        txtDescuentoPartida.Enabled = False
        cboPrecioPartida.Enabled = False
        txtPrecioOferta.Enabled = True
        lblPrecioTotal.Visible = True
        If optSiempre.Checked Or optMayor.Checked Then
            lblPrecioTotal.Text = "Precio Promoción Unit"
        Else
            lblPrecioTotal.Text = "Precio total de las n Piezas"
        End If
        chkTotaldePiezas.Visible = False
        chkTotaldePiezas.Checked = False
        txtPrecioOferta.Enfoca()
    End Sub

    Private Sub radKitts_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radKitts.CheckedChanged
        'Politica por kitt de productos
        TabControl.ShowTabPage(tabKitts)
        TabControl.HideTabPage(tabPartidas)
        TabControl.HideTabPage(tabDocumentos)
    End Sub

    Private Sub frmPoliticas2015_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub panelInventario_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles panelInventario.Paint

    End Sub

    ''' <summary>
    ''' Selects a price-level offer, enabling only the level combo; the total-pieces check appears
    ''' when optMayor is also checked.
    ''' </summary>
    Private Sub radPrecioPartidas_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radPrecioPartidas.CheckedChanged
        txtDescuentoPartida.Enabled = False
        cboPrecioPartida.Enabled = True
        txtPrecioOferta.Enabled = False
        lblPrecioTotal.Visible = False
        If optMayor.Checked Then
            chkTotaldePiezas.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Selects a discount offer, enabling only the percentage box; the total-pieces check is hidden
    ''' and cleared.
    ''' </summary>
    Private Sub radDescuentoPartidas_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDescuentoPartidas.CheckedChanged
        txtDescuentoPartida.Enabled = True
        cboPrecioPartida.Enabled = False
        txtPrecioOferta.Enabled = False
        lblPrecioTotal.Visible = False
        chkTotaldePiezas.Visible = False
        chkTotaldePiezas.Checked = False
    End Sub

    Private Sub gridKitt_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles gridKitt.CellBeginEdit
        Dim Temp As String

        Temp = gridKitt.Columns(e.ColumnIndex).Name
        Select Case Temp
            Case "DESCRIPCION"
                e.Cancel = True
        End Select
    End Sub

    Private Sub gridKitt_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridKitt.CellContentClick

    End Sub

    ''' <summary>
    ''' Drives kit entry. After each edit it stores the next cell to visit in Renglon and Columna
    ''' and starts tmrPosicionar, because the current cell can't be moved from inside this event,
    ''' then refreshes the kit total.
    ''' </summary>
    Private Sub gridKitt_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridKitt.CellEndEdit
        Dim Codigo As String
        Dim Conn As clsConexiones.clsConexiones
        Dim myConn As SqlClient.SqlConnection
        Dim DRR As DataRow

        ' A found code brings in its description and PRECIO1 as the kit price, sets the quantity
        ' to 1 and sends the cursor to the price cell. An unknown code records the code cell but
        ' does not start the timer, so the cursor is not moved.
        If Me.gridKitt.Columns(e.ColumnIndex).Name = "CODIGO" Then
            Codigo = CType(gridKitt.Item(e.ColumnIndex, e.RowIndex).Value, String)
            If Codigo = "" Then Exit Sub
            Codigo = Codigo.ToUpper
            gridKitt.Item(e.ColumnIndex, e.RowIndex).Value = Codigo
            Conn = New clsConexiones.clsConexiones
            myConn = New SqlClient.SqlConnection
            If Not Conn.Conexion(myConn) Then Exit Sub
            DRR = Conn.BuscaCodigo(Codigo, "DESCRIPCION, PRECIO1 ", myConn)
            myConn.Close()
            If DRR(0) Is DBNull.Value Then
                Renglon = e.RowIndex
                Columna = e.ColumnIndex
            Else
                gridKitt.Item(gridKitt.Columns("DESCRIPCION").Index, e.RowIndex).Value = DRR("DESCRIPCION")
                gridKitt.Item(gridKitt.Columns("PRECIO").Index, e.RowIndex).Value = DRR("PRECIO1")
                gridKitt.Item(gridKitt.Columns("CANTIDAD").Index, e.RowIndex).Value = 1
                Renglon = e.RowIndex
                Columna = gridKitt.Columns("PRECIO").Index
                Totales()
                tmrPosicionar.Enabled = True
            End If
        ElseIf Me.gridKitt.Columns(e.ColumnIndex).Name = "CANTIDAD" Then
            Renglon = e.RowIndex
            Columna = e.ColumnIndex + 1
            tmrPosicionar.Enabled = True
            Totales()
        ElseIf Me.gridKitt.Columns(e.ColumnIndex).Name = "PRECIO" Then
            Renglon = e.RowIndex + 1
            Columna = 0
            tmrPosicionar.Enabled = True
            Totales()
        End If
    End Sub
    ''' <summary>
    ''' Sums the PRECIO column of every kit row into txtPrecioKitt, rounded to 2 decimals, without
    ''' multiplying by quantities; for example, prices of 10, 15.5 and 4.25 give 29.75. DBNull
    ''' cells, such as those in rows of the bound table, are skipped.
    ''' </summary>
    Private Sub Totales()
        Dim Sumita As Double
        For i As Integer = 0 To Me.gridKitt.Rows.Count - 1
            If gridKitt.Item(gridKitt.Columns("PRECIO").Index, i).Value Is System.DBNull.Value Then
            Else
                Sumita = Sumita + Val(gridKitt.Item(gridKitt.Columns("PRECIO").Index, i).Value)
            End If
        Next
        Sumita = Math.Round(Sumita, 2)
        txtPrecioKitt.Valor = Sumita
    End Sub


    ''' <summary>
    ''' Runs once per start: the timer turns itself off, then makes the stored cell current, outside
    ''' the CellEndEdit that requested the move.
    ''' </summary>
    Private Sub tmrPosicionar_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPosicionar.Tick
        tmrPosicionar.Enabled = False
        gridKitt.CurrentCell = gridKitt.Item(Columna, Renglon)
    End Sub

    Private Sub txtDesde_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDesde.Load
    End Sub

    ''' <summary>
    ''' F8 removes the current kit row unless it is the only one. F9 and F2 both open the inventory
    ''' help, put the chosen code into the current row, then start editing that row's first cell.
    ''' Errors are reported in a message box.
    ''' </summary>
    Private Sub gridKitt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gridKitt.KeyDown
        Try
            If e.KeyCode = Keys.F8 Then
                If Me.gridKitt.Rows.Count > 1 Then
                    Me.gridKitt.Rows.Remove(Me.gridKitt.CurrentRow)
                End If
            ElseIf e.KeyCode = Keys.F9 Then
                Dim objAyudaInv As New AyudaInventario.clsAyudaInventario
                objAyudaInv.TD = 1
                objAyudaInv.Mostrar("", False)
                If objAyudaInv.Ok Then
                    Dim rowIndex As Int32 = Me.gridKitt.CurrentRow.Index
                    Me.gridKitt.Rows.Add()
                    Me.gridKitt.Item(Me.grid.Columns("CODIGO").Index, rowIndex).Value = objAyudaInv.Codigo
                    Me.gridKitt.CurrentCell = Me.gridKitt.Item(0, rowIndex)
                    Me.gridKitt.BeginEdit(True)
                End If
                objAyudaInv = Nothing
            ElseIf e.KeyCode = Keys.F2 Then
                Dim objAyudaInv As New AyudaInventario.clsAyudaInventario
                objAyudaInv.TD = 1
                objAyudaInv.Mostrar("", False)
                If objAyudaInv.Ok Then
                    Dim rowIndex As Int32 = Me.gridKitt.CurrentRow.Index
                    Me.gridKitt.Rows.Add()
                    Me.gridKitt.Item(Me.grid.Columns("CODIGO").Index, rowIndex).Value = objAyudaInv.Codigo
                    Me.gridKitt.CurrentCell = Me.gridKitt.Item(0, rowIndex)
                    Me.gridKitt.BeginEdit(True)
                End If
                objAyudaInv = Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs each time a grid cell starts editing. It hooks validar_Keypress and the cellTextBox
    ''' handlers to the editing text box, and styles the cell being edited in bold white text on
    ''' red.
    ''' </summary>
    Private Sub Grid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles grid.EditingControlShowing
        'references the current datagridview cell's editing control
        Dim dataGridView As System.Windows.Forms.TextBox = _
                CType(e.Control, TextBox)

        ' The grid reuses its editing control from cell to cell, so the handler is removed before
        ' being added, which keeps it attached only once.
        RemoveHandler dataGridView.KeyPress, AddressOf validar_Keypress
        AddHandler dataGridView.KeyPress, AddressOf validar_Keypress

        ' references the textbox on the current cell, the editing control
        cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)

        Dim txtBox As TextBox = DirectCast(e.Control, TextBox)
        Dim aStyle As DataGridViewCellStyle = e.CellStyle

        With aStyle
            ' Because it is Static, the bold font is created on the first call and reused
            ' afterwards.
            Static Negrita As New Font(aStyle.Font.FontFamily, 10, FontStyle.Bold)
            .Font = Negrita
            .BackColor = Color.Red
            .ForeColor = Color.White
        End With
    End Sub


    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        'limites de columnas
        Dim NCol As Integer = grid.CurrentCell.ColumnIndex
    End Sub

    ''' <summary>
    ''' Performs a deferred move in grid: it makes the RenglonPart/ColumnaPart cell current and,
    ''' when IniciarEdicion is set, opens that cell for editing. The flag is cleared on every tick.
    ''' </summary>
    Private Sub tmrPosicionarPartidas_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPosicionarPartidas.Tick
        tmrPosicionar.Enabled = False
        If grid.Rows.Count - 1 < Renglon Then Exit Sub
        grid.CurrentCell = grid.Item(ColumnaPart, RenglonPart)
        If IniciarEdicion Then
            grid.BeginEdit(True)
        End If
        IniciarEdicion = False
    End Sub

    Private Sub grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick

    End Sub

    Private Sub tabDocumentos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabDocumentos.Click

    End Sub
End Class
