' Builds the line items of a purchase return in a grid. Each row holds a code, description,
' quantity, cost and discount/IVA/IEPS percentages, and only the DEVOLUCION column can be edited;
' finished edits and dialog changes call Totales to recompute amounts. Lines come in two ways: one
' at a time from the capture fields, which go to Meter with partida ID 0 when the discount field
' advances, or all at once from a chosen purchase document, which go to Meter with their source ID
' and then lock the capture fields. Several events write directly to INVENTARIO for the product
' code held in lblDescripcion.Tag, and each opens and closes its own connection.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.PowerPacks
Imports clsMNP.clsMNP
Imports System.Data.Common
Imports System.IO
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports clases


Partial Public Class frmDevCompra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pairs a key with a description.
    ''' </summary>
    Public Structure Documentos
        Dim Clave As String
        Dim Descripcion As String

    End Structure

    ''' <summary>
    ''' Typed snapshot of one grid row, filled by Variables after blank cells have been normalised.
    ''' </summary>
    Private Structure RenglonLLeno
        Dim Codigo As String
        Dim Precio As Double
        Dim Cantidad As Double
        Dim PDescto As Double
        Dim PIVA As Double
        Dim PIEPS As Double
        Dim Descripcion As String
    End Structure
    ''' <summary>
    ''' Copies the row's percentages, quantity, cost and description into a modal frmPartida, with
    ''' Consulta taken from the form's Editar state. If the dialog reports Ok, it writes back
    ''' everything except the description and recalculates totals.
    ''' </summary>
    Private Sub EditarPartida(ByVal Renglon As Integer)

        Try
            Dim New_frmPartida As New frmPartida
            New_frmPartida.PDescto = Grid.Item("%DESCTO", Renglon).Value
            New_frmPartida.PIVA = Grid.Item("%IVA", Renglon).Value
            New_frmPartida.PIEPS = Grid.Item("%IEPS", Renglon).Value
            New_frmPartida.Cantidad = Grid.Item("CANTIDAD", Renglon).Value
            New_frmPartida.Costo = Grid.Item("COSTO", Renglon).Value
            New_frmPartida.Descripcion = Grid.Item("DESCRIPCION", Renglon).Value
            New_frmPartida.Consulta = Me.Editar
            New_frmPartida.ShowDialog()
            If New_frmPartida.Ok = True Then
                Grid.Item("%DESCTO", Renglon).Value = New_frmPartida.PDescto
                Grid.Item("%IVA", Renglon).Value = New_frmPartida.PIVA
                Grid.Item("%IEPS", Renglon).Value = New_frmPartida.PIEPS
                Grid.Item("CANTIDAD", Renglon).Value = New_frmPartida.Cantidad
                Grid.Item("COSTO", Renglon).Value = New_frmPartida.Costo
                Totales()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        EditarPartida(Grid.CurrentRow.Index)
    End Sub

    ''' <summary>
    ''' Every added row renumbers the whole grid, so column 0 stays a 1-based sequence; after a
    ''' third row is added, the cells read 1, 2, 3.
    ''' </summary>
    Private Sub Grid_RowsAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles Grid.RowsAdded
        Numerar()
    End Sub
    Private Sub Numerar()
        Dim renglon As Integer
        For renglon = 0 To Grid.Rows.Count - 1
            Grid.Item(0, renglon).Value = renglon + 1
        Next
    End Sub

    ''' <summary>
    ''' One-shot timer: it disables itself first, so the code field is cleared once per Enabled =
    ''' True.
    ''' </summary>
    Private Sub tmrLimpiar_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrLimpiar.Tick
        tmrLimpiar.Enabled = False
        txtCodigo.Texto = ""
    End Sub
    ''' <summary>
    ''' Reads each of seven columns for the given row. A cell that is Nothing or DBNull is replaced
    ''' in the grid itself (0 for numbers, "" for text), so the call also repairs the row. Numeric
    ''' cells pass through Val, which keeps only a leading number: "12.5kg" gives 12.5 and "abc"
    ''' gives 0. The result is returned by assigning to the function name.
    ''' </summary>
    Private Function Variables(ByVal Renglon As Integer) As RenglonLLeno
        Dim Cantidad As Double
        Dim Codigo As String
        Dim PDescto As Double
        Dim Precio As Double
        Dim PIEPS As Double
        Dim PIVA As Double
        Dim Descripcion As String

        ' Nothing and DBNull need separate checks, because an unbound new cell holds Nothing while
        ' a bound row from a DataTable holds DBNull.
        If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            Cantidad = 0
        ElseIf Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            Cantidad = 0
        Else
            Cantidad = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value)
        End If


        If Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = 0
            Precio = 0
        ElseIf Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = 0
            Precio = 0
        Else
            Precio = Val(Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value)
        End If

        If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            PDescto = 0
        ElseIf Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            PDescto = 0
        Else
            PDescto = Val(Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value)
        End If

        If Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = ""
            Codigo = ""
        ElseIf Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = ""
            Codigo = ""
        Else
            ' Text columns are taken as they are, without Val, so a code such as "007A" keeps its
            ' leading zeros.
            Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
        End If

        If Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Descripcion = ""
        ElseIf Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Descripcion = ""
        Else
            Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value
        End If

        If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = 0
            PIVA = 0
        ElseIf Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = 0
            PIVA = 0
        Else
            PIVA = Val(Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value)
        End If

        If Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is Nothing Then
            Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0
            PIEPS = 0
        ElseIf Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value Is DBNull.Value Then
            Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = 0
            PIEPS = 0
        Else
            PIEPS = Val(Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value)
        End If

        ' Assigning fields of the function name builds the returned structure directly.
        Variables.Cantidad = Cantidad
        Variables.Codigo = Codigo
        Variables.PDescto = PDescto
        Variables.Precio = Precio
        Variables.PIEPS = PIEPS
        Variables.PIVA = PIVA
        Variables.Descripcion = Descripcion


    End Function



    ''' <summary>
    ''' Marking Enter as handled stops the grid's own handling of the key and sends the user back to
    ''' the code field to capture the next item.
    ''' </summary>
    Private Sub Grid_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            txtCodigo.Enfoca()
        End If
    End Sub
    ''' <summary>
    ''' Any apostrophe typed into a cell editor is replaced with a hyphen before it reaches the cell
    ''' text.
    ''' </summary>
    Private Sub cellTextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles cellTextBox.KeyPress
        Dim xDato As Char
        xDato = e.KeyChar
        If xDato = "'" Then
            e.KeyChar = "-"
        End If
    End Sub
    ''' <summary>
    ''' The grid reuses one editing control across edits, so the handler is removed before it is
    ''' added to keep it attached once. DirectCast assumes the editable column uses a text box cell.
    ''' </summary>
    Private Sub Grid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Grid.EditingControlShowing
        Dim Validar As TextBox = DirectCast(e.Control, TextBox)
        RemoveHandler Validar.KeyPress, AddressOf Me.validar_Keypress
        AddHandler Validar.KeyPress, AddressOf Me.validar_Keypress

        Me.cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)
        Dim vTextBox As TextBox = DirectCast(e.Control, TextBox)
        Dim estilo As DataGridViewCellStyle = e.CellStyle

        ' This style applies only while the cell is being edited: bold 10 pt white text on red
        ' makes the active cell stand out.
        With estilo
            .Font = New System.Drawing.Font(estilo.Font.FontFamily, 10, FontStyle.Bold)
            .BackColor = Color.Red
            .ForeColor = Color.White
        End With


    End Sub

    ''' <summary>
    ''' Filters typing only in the DEVOLUCION column: it lets through digits, backspace and a first
    ''' decimal point. Because And binds tighter than Or, a "." is accepted only when the text has
    ''' none yet, so with "12.5" a second dot is rejected. Other columns are not filtered.
    ''' </summary>
    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim columna As Integer = Grid.CurrentCell.ColumnIndex

        If columna = Grid.Columns("DEVOLUCION").Index Then
            Dim key = e.KeyChar
            Dim txt = CType(sender, TextBox)
            If Char.IsNumber(key) Or key = ChrW(Keys.Back) Or key = "." And Not txt.Text.Contains(".") Then
                e.Handled = False

            Else
                e.Handled = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' PV is set at the start of every edit attempt, including ones cancelled below; all columns
    ''' except DEVOLUCION are made read-only this way.
    ''' </summary>
    Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        PV = True
        Try
            Dim NOMBRE As String = Me.Grid.Columns(e.ColumnIndex).Name 'guarda el nombre del comumn donde se dio click en este evento antes de modificar 

            If NOMBRE <> "DEVOLUCION" Then e.Cancel = True 'cancela la edicion las demas columnas

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Every committed cell edit recomputes the document totals.
    ''' </summary>
    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Totales()
    End Sub

    Private Sub txtDiasCredito_Avanza() Handles txtDiasCredito.Avanza
        txtCodigo.Enfoca()
    End Sub
    ''' <summary>
    ''' Index 0 shows the reference panel; any other choice hides it and clears the reference. Once
    ''' a reference is loaded, the combo is disabled, and the early exit ignores index changes made
    ''' by code while it is disabled.
    ''' </summary>
    Private Sub cboElaboracion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboElaboracion.SelectedIndexChanged
        If cboElaboracion.Enabled = False Then Exit Sub
        If cboElaboracion.SelectedIndex = 0 Then
            panelReferencia.Visible = True
        Else
            panelReferencia.Visible = False
            txtDoctoReferencia.Texto = ""
        End If

    End Sub

    ''' <summary>
    ''' A supplier must be chosen first, because the picker lists that supplier's documents. On Ok,
    ''' the grid switches to its bound column layout, the chosen document's lines are loaded, and
    ''' the manual capture fields and reference controls are disabled, so manual lines cannot be
    ''' mixed with document lines.
    ''' </summary>
    Private Sub txtDoctoReferencia_btnClick() Handles txtDoctoReferencia.btnClick
        If Len(txtNombreProveedor.Texto) = 0 Then
            MsgBox("Primero debes especificar el proveedor .", MsgBoxStyle.Information)
            txtProveedor.Enfoca()
            Exit Sub
        End If
        Dim New_frmReferencias As New frmReferenciasDevsCompra
        Dim Conn As New clsConexiones.clsConexiones
        Dim SQLConn As New SqlConnection
        Dim Row As DataRow
        Dim DatosDocumento As DataTable
        New_frmReferencias.Proveedor = txtProveedor.Texto
        New_frmReferencias.txtNombreProveedor.Texto = txtNombreProveedor.Texto
        New_frmReferencias.ShowDialog()
        If New_frmReferencias.Ok = True Then

            ColumnasGridEnlazada()

            Me.meDocumento = New_frmReferencias.Documento
            Me.meFolio = New_frmReferencias.Folio
            Me.meSerie = New_frmReferencias.Serie
            If Conn.Conexion(SQLConn) = False Then Exit Sub
            DatosDocumento = New DataTable

            ' The user sees serie-folio, while Referencia stores documento-folio.
            txtDoctoReferencia.Texto = meSerie & "-" & meFolio
            Referencia = meDocumento & "-" & meFolio


            ' CANTIDAD is the quantity still returnable: purchased minus already returned, so 10
            ' bought with 3 returned gives 7. Text criteria double their apostrophes, and the
            ' folio goes through Val to become a number.
            DatosDocumento = Conn.LeerSQL("SELECT dbo.COMPRAS_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS [UMED], dbo.COMPRAS_PART.CANTIDAD-dbo.COMPRAS_PART.DEVOLUCIONES AS [CANTIDAD], dbo.COMPRAS_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION, " _
            & "  dbo.COMPRAS_PART.COSTO, dbo.COMPRAS_PART.DESCUENTO_PORC AS [%DESCTO], dbo.COMPRAS_PART.IVA_PORC AS [%IVA], dbo.COMPRAS_PART.IEPS_PORC AS [%IEPS],  " _
               & " dbo.COMPRAS_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.COMPRAS_PART.DESCUENTO, dbo.COMPRAS_PART.IVA AS [IVA], dbo.COMPRAS_PART.IEPS AS [IEPS],  " _
              & "  dbo.COMPRAS_PART.TOTAL, dbo.COMPRAS_PART.ID FROM  " _
               & " dbo.COMPRAS_CAB INNER JOIN " _
                & " dbo.COMPRAS_PART ON dbo.COMPRAS_CAB.ID = dbo.COMPRAS_PART.IDDOCTO INNER JOIN " _
                 & " dbo.INVENTARIO ON dbo.COMPRAS_PART.CODIGO = dbo.INVENTARIO.CODIGO " _
                  & " WHERE dbo.COMPRAS_CAB.DOCUMENTO='" & Replace(meDocumento, "'", "''") & "' AND dbo.COMPRAS_CAB.FOLIO=" & Val(meFolio) & " AND dbo.COMPRAS_CAB.SERIE='" & Replace(meSerie, "'", "''") & "'", SQLConn)


            For Each Row In DatosDocumento.Rows
                ' Each line passes its COMPRAS_PART ID, linking the return line to its source
                ' line; manual lines pass 0. DataRow column lookup ignores case, so "%iEPS"
                ' matches [%IEPS].
                Meter(Row("CODIGO"), Row("DESCRIPCION"), Row("UMED"), Row("CANTIDAD"), Row("COSTO"), Row("%iEPS"), Row("%IVA"), Row("%DESCTO"), Row("ID"))

            Next


            lblCodigo.Enabled = False
            txtCodigo.Enabled = False
            lblCantidad.Enabled = False
            txtCantidad.Enabled = False
            lblCosto.Enabled = False
            txtCosto.Enabled = False
            lblPDescto.Enabled = False
            txtPDescto.Enabled = False
            SQLConn.Close()
            txtDoctoReferencia.Enabled = False
            cboElaboracion.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Blank or non-numeric credit days become "0", and the due date is the document date plus that
    ''' many days; for example, 30 days after the 1st gives the 31st.
    ''' </summary>
    Private Sub txtDiasCredito_txtLostFocus() Handles txtDiasCredito.txtLostFocus
        If Val(txtDiasCredito.Texto) = 0 Then txtDiasCredito.Texto = "0"
        txtFechaVencimiento.Fecha = IncrementaFecha(txtFecha.Fecha, txtDiasCredito.Texto)
    End Sub
    ''' <summary>
    ''' Stores the discount on entry so that leaving the field without a change does not rewrite
    ''' every row.
    ''' </summary>
    Private Sub txtDescuentoGeneral_txtGotFocus() Handles txtDescuentoGeneral.txtGotFocus
        DesctoAnterior = txtDescuentoGeneral.Valor
    End Sub
    Private Sub txtDescuentoGeneral_txtLostFocus() Handles txtDescuentoGeneral.txtLostFocus
        If txtDescuentoGeneral.Valor = DesctoAnterior Then
            Exit Sub
        Else
            ' The new general discount also becomes the default for the next captured line, then
            ' it is pushed to the grid rows.
            txtPDescto.Valor = txtDescuentoGeneral.Valor
            CambiaCostos(True)
        End If
    End Sub
    ''' <summary>
    ''' With CambiarDescto True, writes the general discount into %DESCTO for each row the loop
    ''' reaches; with the default False, the loop leaves the rows unchanged. If no connection can be
    ''' opened, the method exits before touching the grid.
    ''' </summary>
    Private Sub CambiaCostos(Optional ByVal CambiarDescto As Boolean = False)
        Try
            Dim Conn As New clsConexiones.clsConexiones
            Dim SQLConn As New SqlConnection
            Dim Codigo As String
            Dim renglon As Integer
            If Conn.Conexion(SQLConn) = False Then Exit Sub

            ' The loop stops at the first row whose CANTIDAD is DBNull, and it also stops on a
            ' row with no code. Rows after either of those keep their old discount.
            For renglon = 0 To Grid.Rows.Count - 1
                If Grid.Item(Grid.Columns("CANTIDAD").Index, renglon).Value Is DBNull.Value Then
                    Exit For
                End If
                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, renglon).Value
                If Codigo Is Nothing Then Exit For
                If CambiarDescto = True Then
                    Grid.Item(Grid.Columns("%DESCTO").Index, renglon).Value = txtDescuentoGeneral.Valor
                End If

            Next

            SQLConn.Close()
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Saves the edited IVA percentage on the product in INVENTARIO, identified by the code in
    ''' lblDescripcion.Tag, then moves on to quantity. The value is put into the SQL as a number,
    ''' while the code's apostrophes are doubled.
    ''' </summary>
    Private Sub txtIVAP_Avanza() Handles txtIVAP.Avanza
        txtIVAP.ActualizaDato()
        Dim Conn As New clsConexiones.clsConexiones
        Dim SqlSWevents As New SqlConnection
        Conn.Conexion(SqlSWevents)
        Conn.EjecutaSQL("UPDATE INVENTARIO SET P_IVA =" & txtIVAP.Valor & " WHERE CODIGO='" & Replace(CStr(lblDescripcion.Tag), "'", "''") & "'", SqlSWevents)
        SqlSWevents.Close()
        txtCantidad.Enfoca()

    End Sub
    ''' <summary>
    ''' Saves the IEPS percentage the same way. Focus goes to IVA only if its label was clicked to
    ''' unlock it; otherwise capture continues at quantity.
    ''' </summary>
    Private Sub txtIEPSP_Avanza() Handles txtIEPSP.Avanza
        txtIEPSP.ActualizaDato()
        Dim Conn As New clsConexiones.clsConexiones
        Dim SqlSWevents As New SqlConnection
        Conn.Conexion(SqlSWevents)
        Conn.EjecutaSQL("UPDATE INVENTARIO SET P_IEPS =" & txtIEPSP.Valor & " WHERE CODIGO='" & Replace(CStr(lblDescripcion.Tag), "'", "''") & "'", SqlSWevents)
        SqlSWevents.Close()
        If txtIVAP.Enabled = True Then
            txtIVAP.Enfoca()
        Else
            txtCantidad.Enfoca()
        End If


    End Sub
    ''' <summary>
    ''' Advancing past the discount field is the last capture step: it adds the line with partida ID
    ''' 0, which marks it as not taken from a source document.
    ''' </summary>
    Private Sub txtPDescto_Avanza() Handles txtPDescto.Avanza

        Meter(txtCodigo.Texto, lblDescripcion.Text, Me.UMEDIDA, txtCantidad.Valor, txtCosto.Valor, txtIEPSP.Valor, txtIVAP.Valor, txtPDescto.Valor, 0)
    End Sub
    ''' <summary>
    ''' The rate fields can be unlocked only while a product is displayed, since their edits are
    ''' saved against that product's code.
    ''' </summary>
    Private Sub lblPIVA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPIVA.Click
        If lblDescripcion.Text = "" Then Exit Sub

        txtIVAP.Enabled = True
        txtIVAP.Enfoca()
    End Sub
    Private Sub lblPIEPS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPIEPS.Click
        If lblDescripcion.Text = "" Then Exit Sub

        txtIEPSP.Enabled = True
        txtIEPSP.Enfoca()
    End Sub
    ''' <summary>
    ''' Hiding the discount inputs resets the line discount to 0, so a value that can no longer be
    ''' seen is not applied to new lines.
    ''' </summary>
    Private Sub chkDescuento_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDescuento.CheckedChanged
        txtDescuentoGeneral.Visible = chkDescuento.Checked
        lblPDescto.Visible = chkDescuento.Checked
        txtPDescto.Visible = chkDescuento.Checked
        If txtPDescto.Visible = False Then txtPDescto.Valor = 0

    End Sub
    ''' <summary>
    ''' Each width change writes that column's width to COMPRAS.ini under section DATOS, keyed by
    ''' the column name.
    ''' </summary>
    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        Dim path As String
        path = AppPath()
        EscribirDatosIni(path & "\COMPRAS.ini", "DATOS", e.Column.Name, e.Column.Width)

    End Sub

    ''' <summary>
    ''' InputBox returns "" on Cancel, so both Cancel and an unchanged name skip the update. Only
    ''' INVENTARIO and the label change; rows already in the grid keep their old description.
    ''' </summary>
    Private Sub lblDescripcion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDescripcion.Click
        Dim Conn As New clsConexiones.clsConexiones
        Dim SqlSWevents As New SqlConnection
        Dim NuevoNombre As String
        NuevoNombre = InputBox("", "Nueva descripción del producto", lblDescripcion.Text)
        If NuevoNombre = lblDescripcion.Text Or NuevoNombre = "" Then Exit Sub
        Conn.Conexion(SqlSWevents)
        Conn.EjecutaSQL("UPDATE INVENTARIO SET DESCRIPCION ='" & Replace(NuevoNombre, "'", "''") & "' WHERE CODIGO='" & Replace(CStr(lblDescripcion.Tag), "'", "''") & "'", SqlSWevents)
        SqlSWevents.Close()
        lblDescripcion.Text = NuevoNombre
    End Sub


    Private Sub txtIEPSP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIEPSP.Load

    End Sub
    Private Sub txtIVAP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIVAP.Load

    End Sub
    ''' <summary>
    ''' The shared Borde frame is placed around the focused capture field: 18 px wider, 12 px to the
    ''' left and 23 px above, so it also surrounds the caption. Leaving the field hides it, and the
    ''' same offsets are used for each capture field below.
    ''' </summary>
    Private Sub txtCantidad_txtGotFocus() Handles txtCantidad.txtGotFocus
        Borde.Width = txtCantidad.Width + 18
        Borde.Location = New Point(txtCantidad.Left - 12, txtCantidad.Top - 23)
        Borde.Visible = True
    End Sub
    Private Sub txtCantidad_txtLostFocus() Handles txtCantidad.txtLostFocus
        Borde.Visible = False
    End Sub
    Private Sub txtCosto_txtGotFocus() Handles txtCosto.txtGotFocus
        Borde.Width = txtCosto.Width + 18
        Borde.Location = New Point(txtCosto.Left - 12, txtCosto.Top - 23)
        Borde.Visible = True
    End Sub
    Private Sub txtCosto_txtLostFocus() Handles txtCosto.txtLostFocus
        Borde.Visible = False
    End Sub
    Private Sub txtPDescto_txtGotFocus() Handles txtPDescto.txtGotFocus
        Borde.Width = txtPDescto.Width + 18
        Borde.Location = New Point(txtPDescto.Left - 12, txtPDescto.Top - 23)
        Borde.Visible = True
    End Sub
    Private Sub txtPDescto_txtLostFocus() Handles txtPDescto.txtLostFocus
        Borde.Visible = False
    End Sub
    Private Sub txtIVAP_txtGotFocus() Handles txtIVAP.txtGotFocus
        Borde.Width = txtIVAP.Width + 18
        Borde.Location = New Point(txtIVAP.Left - 12, txtIVAP.Top - 23)
        Borde.Visible = True
    End Sub
    Private Sub txtIVAP_txtLostFocus() Handles txtIVAP.txtLostFocus
        Borde.Visible = False
    End Sub
    Private Sub txtIEPSP_txtGotFocus() Handles txtIEPSP.txtGotFocus
        Borde.Width = txtIEPSP.Width + 18
        Borde.Location = New Point(txtIEPSP.Left - 12, txtIEPSP.Top - 23)
        Borde.Visible = True
    End Sub
    Private Sub txtIEPSP_txtLostFocus() Handles txtIEPSP.txtLostFocus
        Borde.Visible = False
    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub txtDoctoReferencia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtDoctoReferencia_Load_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDoctoReferencia.Load

    End Sub


    ''' <summary>
    ''' Requires the permission check, a supplier code and a registered name before opening the
    ''' supplier editor; each failed check returns focus to the supplier code.
    ''' </summary>
    Private Sub btnProveedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProveedor.Click
        If Acceso.Acceso(1212, True, "") = False Then Exit Sub
        If Len(Me.txtProveedor.Texto) = 0 Then
            txtProveedor.Enfoca()
            Exit Sub
        End If
        If Len(Me.txtNombreProveedor.Texto) = 0 Then
            Mensaje.Mensaje("No se encuentra registrado el ciente que deseas consultar.", "", True, False, True)
            txtProveedor.Enfoca()
            Exit Sub
        End If
        Dim New_FrmClientes As New clsProveedores.clsProveedores
        New_FrmClientes.EditarProveedor(Me.txtProveedor.Texto, False)
    End Sub

    Private Sub txtCodigo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodigo.Load

    End Sub
End Class
