' Holds helper routines for a point-of-sale form. They check that a cash float exists for the day,
' gate the eight sale-type buttons by permission, and load a saved document for viewing. They also
' build and size the line-item grid and reprice its rows. Data is read through clsConexiones or
' clsNotas with LeerSQL and written into the form's text controls and Grid. Most routines look
' Grid columns up by name, so the columns built by ColumnasGrid, or supplied by the query in
' EditandoAndo, must exist before AjustaGrid or CambiaPrecios run. Conf.ini flags choose the
' optional columns, POS.ini stores column widths and Tema.ini stores the splitter width.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports Newtonsoft
Imports Newtonsoft.Json
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D

Partial Public Class frmPOS2024
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks for an open float entry: a FONDO row for the form's date and user whose IDCORTEZ is
    ''' still 0. When none is found, the float dialog opens modally and focus then returns to the
    ''' code field.
    ''' </summary>
    Private Sub ValidaFondoCaja()
        Dim c As New clsConexiones.clsConexiones
        Dim cnn As SqlConnection
        c.Conexion(cnn)
        Dim dt As DataTable
        ' The date becomes an eight-digit year-month-day string to match FECHA as text, and any
        ' quote in the user name is doubled so it stays inside the SQL literal.
        Dim fecha As String = Format(txtFecha.Fecha, "yyyyMMdd")
        Dim sql As String = "SELECT ID FROM INGRESOS_EGRESOS WHERE CONCEPTO='FONDO' AND FECHA='" + fecha + "' AND USUARIO='" + Replace(txtUsuario.Texto, "'", "''") + "' AND IDCORTEZ=0"

        dt = New DataTable
        dt = c.LeerSQL(sql, cnn)
        ' The connection is closed right after the read, so it is not held open while the modal
        ' dialog waits for input.
        cnn.Close()

        If dt.Rows.Count = 0 Then
            Dim f As New frmFondoCaja
            f.ShowDialog()
            txtCodigo.Enfoca()
        End If
    End Sub
    ''' <summary>
    ''' Each sale button that has a caption is enabled or disabled by its own permission, 666 for
    ''' button 1 through 673 for button 8, passing False. A button with an empty caption keeps its
    ''' current Enabled state.
    ''' </summary>
    Private Sub CongelaNotas()

        If btnVenta1.Text <> "" Then btnVenta1.Enabled = Acceso.Acceso(666, False)
        If btnVenta2.Text <> "" Then btnVenta2.Enabled = Acceso.Acceso(667, False)
        If btnVenta3.Text <> "" Then btnVenta3.Enabled = Acceso.Acceso(668, False)
        If btnVenta4.Text <> "" Then btnVenta4.Enabled = Acceso.Acceso(669, False)
        If btnVenta5.Text <> "" Then btnVenta5.Enabled = Acceso.Acceso(670, False)
        If btnVenta6.Text <> "" Then btnVenta6.Enabled = Acceso.Acceso(671, False)
        If btnVenta7.Text <> "" Then btnVenta7.Enabled = Acceso.Acceso(672, False)
        If btnVenta8.Text <> "" Then btnVenta8.Enabled = Acceso.Acceso(673, False)

        ' All eight Enabled states, including those left untouched above, are copied into B1–B8.
        B1 = btnVenta1.Enabled
        B2 = btnVenta2.Enabled
        B3 = btnVenta3.Enabled
        B4 = btnVenta4.Enabled
        B5 = btnVenta5.Enabled
        B6 = btnVenta6.Enabled
        B7 = btnVenta7.Enabled
        B8 = btnVenta8.Enabled

    End Sub

    ''' <summary>
    ''' Lets the user pick a sale type, then switches to the first button whose caption equals the
    ''' chosen Tipo, checking buttons 1 to 8 in order. For example, if Tipo equals btnVenta3's
    ''' caption, permission 668 is checked with True and slot 3 becomes active.
    ''' </summary>
    Private Sub TipoNota()
        Dim f As New frmTipoNota
        f.ShowDialog()
        If f.Ok Then
            If btnVenta1.Text = f.Tipo Then
                ' When permission is denied the routine returns before IDentificadorNota or the
                ' active note changes. If no caption matches, nothing changes either.
                If Not Acceso.Acceso(666, True) Then Exit Sub
                IDentificadorNota = 1 : CambiaNota(1)
            ElseIf btnVenta2.Text = f.Tipo Then
                If Not Acceso.Acceso(667, True) Then Exit Sub
                IDentificadorNota = 2 : CambiaNota(2)
            ElseIf btnVenta3.Text = f.Tipo Then
                If Not Acceso.Acceso(668, True) Then Exit Sub
                IDentificadorNota = 3 : CambiaNota(3)
            ElseIf btnVenta4.Text = f.Tipo Then
                If Not Acceso.Acceso(669, True) Then Exit Sub
                IDentificadorNota = 4 : CambiaNota(4)
            ElseIf btnVenta5.Text = f.Tipo Then
                If Not Acceso.Acceso(670, True) Then Exit Sub
                IDentificadorNota = 5 : CambiaNota(5)
            ElseIf btnVenta6.Text = f.Tipo Then
                If Not Acceso.Acceso(671, True) Then Exit Sub
                IDentificadorNota = 6 : CambiaNota(6)
            ElseIf btnVenta7.Text = f.Tipo Then
                If Not Acceso.Acceso(672, True) Then Exit Sub
                IDentificadorNota = 7 : CambiaNota(7)
            ElseIf btnVenta8.Text = f.Tipo Then
                If Not Acceso.Acceso(673, True) Then Exit Sub
                IDentificadorNota = 8 : CambiaNota(8)
            End If
        End If
        f = Nothing
    End Sub
    ''' <summary>
    ''' Puts the form into view mode for the saved document whose key is in ID. It locks the ID
    ''' lookup, saving and all sale buttons, hides payment and change, then fills the header, status
    ''' labels, totals, client and line grid from the database.
    ''' </summary>
    Private Sub EditandoAndo()
        btnCFDI.Enabled = True
        lblID.Enabled = False : txtID.Enabled = False : btnShow.Enabled = False
        Me.CancelButton = btnCancelar
        btnGrabar.Enabled = False
        btnVenta1.Enabled = False : btnVenta2.Enabled = False : btnVenta3.Enabled = False : btnVenta4.Enabled = False
        btnVenta5.Enabled = False : btnVenta6.Enabled = False : btnVenta7.Enabled = False : btnVenta8.Enabled = False
        lblPago.Visible = False : txtPago.Visible = False : lblCambio.Visible = False : txtCambio.Visible = False
        ' In a single-line If every colon-separated statement is conditional, so the cancel button
        ' is shown only when Cancelar is True.
        btnImprimir.Visible = True : If Cancelar Then btnCancelar.Visible = True
        Dim i As clsNotas = New clsNotas
        Dim dt As DataTable = New DataTable
        Dim znota As String
        ' Payment-collection documents live in CABEZAS_PAGOS and PARTIDAS_PAGOS. For any other
        ' TIPOCAJA, znota stays Nothing, which concatenates as an empty string, so the line query
        ' targets PARTIDAS.
        If TIPOCAJA = "COBROS" Then
            dt = i.LeerSQL("SELECT * FROM CABEZAS_PAGOS WHERE ID=" & ID)
            znota = "_PAGOS"
        Else
            dt = i.LeerSQL("SELECT * FROM CABEZAS WHERE ID=" & ID)
        End If

        ' The first matching header row supplies every value below; the routine relies on the
        ' header row for ID existing.
        Dim r As DataRow = dt(0)

        txtFecha.Fecha = r("FECHA") : txtFolio.Texto = r("FOLIO") : txtUsuario.Texto = r("USUARIO")
        lblNota.Tag = r("TIPO")
        ' All three statements depend on the condition: only credit sales set CreditoCxC and show
        ' the credit caption.
        If r("FORMA_PAGO") = "CRED" Then CreditoCxC = True : lblAbierta.Visible = True : lblAbierta.Text = "VENTA A CREDITO"

        ' A leaves the labels as they are. F and P show a status caption, with P also tinted. C
        ' also disables cancelling. M shows lblAbierta without setting its text, so it keeps
        ' whatever caption it already had, and disables printing.
        Select Case r("STATUS")
            Case "A"

            Case "F"
                lblStatus.Visible = True
                lblStatus.Text = "DOCUMENTO FACTURADO"
            Case "C"
                lblStatus.Visible = True
                lblStatus.Text = "DOCUMENTO CANCELADO"
                btnCancelar.Enabled = False
            Case "P"
                lblStatus.Visible = True
                lblStatus.Text = "DOCUMENTO PAGADO"
                lblStatus.BackColor = Color.AliceBlue
            Case "M"
                lblAbierta.Visible = True
                btnImprimir.Enabled = False
        End Select

        ' This runs after the status Select, so "CFDI EMITIDO" replaces any status caption set
        ' above. Observaciones is loaded only in this case.
        If r("CFDI") = True Then lblStatus.Visible = True : lblStatus.Text = "CFDI EMITIDO" : Observaciones = r("OBSERVACIONES")

        txtSubtotal.Valor = r("SUBTOTAL_ANTES_DESC") : txtDescuento.Valor = r("DESCUENTO_MONTO")
        txtIVA.Valor = r("IVA") : txtIEPS.Valor = r("IEPS") : txtTotal.Valor = r("TOTAL")
        lblTotal.Text = Format(r("TOTAL"), "#,##0.00")
        ' Picks the active slot by matching the stored TIPO against the button captions. Unlike
        ' TipoNota, no permission check is made here.
        If btnVenta1.Text = r("TIPO") Then
            CambiaNota(1)
        ElseIf btnVenta2.Text = r("TIPO") Then
            CambiaNota(2)
        ElseIf btnVenta3.Text = r("TIPO") Then
            CambiaNota(3)
        ElseIf btnVenta4.Text = r("TIPO") Then
            CambiaNota(4)
        ElseIf btnVenta5.Text = r("TIPO") Then
            CambiaNota(5)
        ElseIf btnVenta6.Text = r("TIPO") Then
            CambiaNota(6)
        ElseIf btnVenta7.Text = r("TIPO") Then
            CambiaNota(7)
        ElseIf btnVenta8.Text = r("TIPO") Then
            CambiaNota(8)
        End If
        ID = r("ID")
        txtCliente.Texto = r("CLIENTE") : txtCliente.Enabled = False
        ' When the client code has no CLIENTES row, the name field is left unchanged.
        dt = i.LeerSQL("SELECT NOMBRE FROM CLIENTES WHERE CLAVE='" & Replace(r("CLIENTE"), "'", "''") & "'")
        If dt.Rows.Count > 0 Then
            Dim t As DataRow = dt(0)
            txtNombreCliente.Texto = t(0)
        End If

        ' The aliases UMED, PRECIO, %DESCTO, %IVA and %IEPS, plus CANTIDAD and TOTAL, give the
        ' grid the column names AjustaGrid and the quantity sum below look up. Rows are ordered by
        ' the line table's ID.
        dt = i.LeerSQL("SELECT PARTIDAS" + znota + ".NUM_PARTIDA, INVENTARIO.UMEDIDA AS [UMED], PARTIDAS" + znota + ".CANTIDAD, PARTIDAS" + znota + ".CODIGO, INVENTARIO.DESCRIPCION,   PARTIDAS" + znota + ".PRECIO_LISTA AS [PRECIO], PARTIDAS" + znota + ".DESCUENTO_PORC AS [%DESCTO], PARTIDAS" + znota + ".IVA_PORC AS [%IVA], PARTIDAS" + znota + ".IEPS_PORC AS [%IEPS],   PARTIDAS" + znota + ".SUBTOTAL_ANTES_DESC AS [SUBTOTAL], PARTIDAS" + znota + ".DESCUENTO, PARTIDAS" + znota + ".IVA, PARTIDAS" + znota + ".IEPS,   PARTIDAS" + znota + ".TOTAL, PARTIDAS" + znota + ".PRECIO_POLITICA FROM PARTIDAS" + znota + " INNER JOIN  INVENTARIO ON PARTIDAS" + znota + ".CODIGO = INVENTARIO.CODIGO  WHERE PARTIDAS" + znota + ".IDVENTA = " & ID & " ORDER BY PARTIDAS" + znota + ".ID")

        Dim g As DataGridView = Grid
        ' The grid becomes read-only for the user: no added or deleted rows, and cells change only
        ' from code.
        g.DataSource = dt : g.Refresh() : g.AllowUserToAddRows = False : g.AllowUserToDeleteRows = False : g.EditMode = DataGridViewEditMode.EditProgrammatically
        g.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        g = Nothing
        AjustaGrid()
        ' Because AllowUserToAddRows is False there is no blank new-row entry, so Rows.Count
        ' equals the number of lines.
        txtPartidas.Texto = Grid.Rows.Count
        Dim cont As Double = 0
        ' Quantities are summed with Val, so a non-numeric cell counts as 0. For example, lines
        ' with 2 and 1.5 give 3.5 articles.
        For j As Integer = 0 To Grid.Rows.Count - 1
            cont = cont + Val(Grid.Item(Grid.Columns("CANTIDAD").Index, j).Value)
        Next
        txtArticulos.Texto = cont
        i = Nothing
        ' A DEVPOS document keeps the cancel button disabled and the user is told why.
        If r("TIPO") = "DEVPOS" And Cancelar Then
            btnCancelar.Enabled = False
            Mensaje.Mensaje("Una Devolución de Punto de Venta NO se puede cancelar.", , True)
        End If
        ' The QUANOLIA flag in Conf.ini decides whether the New button is offered from this view.
        Dim reg As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "QUANOLIA")
        If reg Then btnNuevo.Visible = True : btnNuevo.Enabled = True
    End Sub

    ''' <summary>
    ''' Rebuilds the grid's columns for entering a sale. Optional columns are added in place:
    ''' EXISTENCIA (EXISTENCIAPOS) after PRECIO_NETO, MULTIPLO (Multiplo) after CUANTOS, and COSTO
    ''' (PEPS) at the end, so column positions change with configuration and cells must be addressed
    ''' by name.
    ''' </summary>
    Private Sub ColumnasGrid()
        Dim g As DataGridView = Grid

        g.Columns.Clear()
        g.Columns.Add("RENGLON", "RENGLON")
        Dim txtCant As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        ' CANTIDAD is typed as String while the numeric columns are Double. NullValue makes empty
        ' cells display "0" or "0.00".
        txtCant.DefaultCellStyle.NullValue = "0" : txtCant.HeaderText = "CANTIDAD" : txtCant.Name = "CANTIDAD"
        txtCant.ValueType = Type.GetType("System.String")
        g.Columns.Add(txtCant)
        g.Columns.Add("CODIGO", "CODIGO") : g.Columns.Add("DESCRIPCION", "DESCRIPCION")
        g.Columns.Add("UMED", "UMED")
        Dim txtPrecio As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        txtPrecio.DefaultCellStyle.NullValue = "0.00" : txtPrecio.HeaderText = "PRECIO" : txtPrecio.Name = "PRECIO"
        txtPrecio.ValueType = Type.GetType("System.Double")
        g.Columns.Add(txtPrecio)
        Dim txtDesc As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        txtDesc.DefaultCellStyle.NullValue = "0" : txtDesc.HeaderText = "%DESCTO" : txtDesc.Name = "%DESCTO"
        txtDesc.ValueType = Type.GetType("System.Double")
        g.Columns.Add(txtDesc)
        Dim txtIVA As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        txtIVA.DefaultCellStyle.NullValue = "0" : txtIVA.HeaderText = "%IVA" : txtIVA.Name = "%IVA"
        txtIVA.ValueType = Type.GetType("System.Double")
        g.Columns.Add(txtIVA)
        Dim txtIEPS As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        txtIEPS.DefaultCellStyle.NullValue = "0" : txtIEPS.HeaderText = "%IEPS" : txtIEPS.Name = "%IEPS"
        txtIEPS.ValueType = Type.GetType("System.Double")
        g.Columns.Add(txtIEPS)
        Dim txtTotal As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        ' AjustaGrid later sets TOTAL's format to "##,##0.00", replacing this N2 format.
        txtTotal.DefaultCellStyle.Format = "N2"

        txtTotal.DefaultCellStyle.NullValue = "0.00" : txtTotal.HeaderText = "TOTAL" : txtTotal.Name = "TOTAL"
        txtTotal.ValueType = Type.GetType("System.Double")
        g.Columns.Add(txtTotal)
        Dim txtNeto As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        txtNeto.DefaultCellStyle.NullValue = "0.00" : txtNeto.HeaderText = "PRECIO_NETO" : txtNeto.Name = "PRECIO_NETO"
        txtNeto.ValueType = Type.GetType("System.Double")
        g.Columns.Add(txtNeto)

        ' The flag is kept in the ExistenciaPOS field as well as deciding whether the stock column
        ' is added.
        ExistenciaPOS = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "EXISTENCIAPOS")
        If ExistenciaPOS Then
            Dim exis As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
            exis.DefaultCellStyle.NullValue = "0.00" : exis.HeaderText = "EXISTENCIA" : exis.Name = "EXISTENCIA"
            exis.ValueType = Type.GetType("System.Double")
            g.Columns.Add(exis)
        End If
        Dim reg As Boolean
        g.Columns.Add("TIPO", "TIPO")
        g.Columns.Add("POLITICA", "POLITICA")
        Dim textPol As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        textPol.DefaultCellStyle.NullValue = "0.00" : textPol.HeaderText = "PP" : textPol.Name = "PP"
        textPol.ValueType = Type.GetType("System.Double")
        g.Columns.Add(textPol)
        g.Columns.Add("CP", "CP")
        g.Columns.Add("OBSERVACIONES", "OBSERVACIONES")
        Dim cajas As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        cajas.DefaultCellStyle.NullValue = "0.00" : cajas.HeaderText = "CUANTOS" : cajas.Name = "CUANTOS"
        cajas.ValueType = Type.GetType("System.Double")
        g.Columns.Add(cajas)

        If Multiplo Then
            Dim mult As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
            mult.DefaultCellStyle.NullValue = "0.00" : mult.HeaderText = "MULTIPLO" : mult.Name = "MULTIPLO"
            mult.ValueType = Type.GetType("System.Double")
            g.Columns.Add(mult)
        End If

        reg = False
        ' One VER flag shows or hides seven auxiliary columns together.
        reg = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VER")
        g.Columns("TIPO").Visible = reg
        g.Columns("PRECIO_NETO").Visible = reg
        g.Columns("POLITICA").Visible = reg
        g.Columns("PP").Visible = reg
        g.Columns("CP").Visible = reg
        g.Columns("CUANTOS").Visible = reg
        g.Columns("OBSERVACIONES").Visible = reg
        g.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter


        Dim PEPS As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PEPS")
        If PEPS Then
            Dim cost As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
            cost.DefaultCellStyle.NullValue = "0.00" : cost.HeaderText = "COSTO" : cost.Name = "COSTO"
            cost.ValueType = Type.GetType("System.Double")
            g.Columns.Add(cost)
        End If

        ' Runs after every column has been added, because it sets widths by column name and
        ' formats PRECIO, CANTIDAD, %IVA, %IEPS and TOTAL, which must all exist.
        AjustaGrid()
        ' With Programmatic sort mode, clicking a header does not reorder rows, so rows stay in
        ' the order they were entered.
        For Each c As DataGridViewColumn In g.Columns
            c.SortMode = DataGridViewColumnSortMode.Programmatic
        Next
        g = Nothing
    End Sub

    ''' <summary>
    ''' Applies saved widths from POS.ini: each column's name is its key, with "-1" as the default
    ''' when absent. For example, CODIGO=120 sets a width of 120, while a missing key leaves the
    ''' width unchanged. Formats and alignments follow, and %IVA, %IEPS and UMED are always hidden.
    ''' The With block needs all six named columns to be present.
    ''' </summary>
    Private Sub AjustaGrid()
        Dim anchos As Integer
        Dim colu As String
        For i As Integer = 0 To Grid.Columns.Count - 1
            colu = Grid.Columns(i).Name
            anchos = CInt(Val(ObtenerDatosIni(AppPath() & "\POS.ini", "DATOS", colu, "-1")))
            If anchos <> -1 Then Grid.Columns(i).Width = anchos
        Next

        With Grid
            .Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
            .Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("CANTIDAD").DefaultCellStyle.Format = "#,##0.00"
            .Columns("CANTIDAD").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("%IVA").DefaultCellStyle.Format = "##,##0.00"
            .Columns("%IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("%IEPS").DefaultCellStyle.Format = "##,##0.00"
            .Columns("%IEPS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("TOTAL").DefaultCellStyle.Format = "##,##0.00"
            .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            .Columns("%IVA").Visible = False : .Columns("%IEPS").Visible = False
            .Columns("UMED").Visible = False
        End With
    End Sub

    ''' <summary>
    ''' A named lookup on Grid.Columns yields Nothing for an unknown name, which is what this test
    ''' relies on.
    ''' </summary>
    Private Function ExisteColumna(ByVal Columna As String) As Boolean

        If Grid.Columns(Columna) Is Nothing Then
            Return False
        Else
            Return True
        End If

    End Function

    Private Sub SplitContainer1_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        ' Splitter moves are not saved while PVez is False. After that, each move writes the
        ' current distance to Tema.ini.
        If Not PVez Then Exit Sub
        EscribirDatosIni(AppPath() & "\Tema.ini", "PANEL", "ANCHO", SplitContainer1.SplitterDistance)
    End Sub

    ''' <summary>
    ''' Walks the rows from the top and stops at the first row whose CANTIDAD is DBNull or whose
    ''' CODIGO is Nothing. Each row it reaches has its policy cleared and receives the general
    ''' discount. Rows whose TIPO is "V" then skip both the price lookup and Calculos. Every other
    ''' row gets the price from the selected price list and is recalculated.
    ''' </summary>
    Private Sub CambiaPrecios()
        Dim codigo As String = ""
        Dim c As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection

        ' Nothing is repriced if no connection can be opened.
        If Not c.Conexion(cnn) Then Exit Sub

        Grid.Refresh()
        Try
            For i As Integer = 0 To Grid.Rows.Count - 1
                If Grid(Grid.Columns("CANTIDAD").Index, i).Value Is DBNull.Value Then
                    Exit For
                Else
                    ' Policy and discount are written before the CODIGO check, so the row that
                    ' ends the loop because its code is Nothing still receives them.
                    Grid(Grid.Columns("POLITICA").Index, i).Value = ""
                    Grid(Grid.Columns("%DESCTO").Index, i).Value = txtDescuentoGeneral.Valor
                    If Grid(Grid.Columns("CODIGO").Index, i).Value Is Nothing Then Exit For
                    codigo = Grid(Grid.Columns("CODIGO").Index, i).Value
                    If Grid.Item("TIPO", i).Value = "V" Then Continue For
                    Dim r As DataRow = c.BuscaCodigo(codigo, cboPrecio.Text, cnn)

                    ' An empty code ends the whole routine. Rows already repriced keep their new
                    ' values and later rows are left untouched.
                    If codigo = "" Then cnn.Close() : Exit Sub
                    ' The lookup's first field becomes the row's price before Calculos recomputes
                    ' the row.
                    Grid(Grid.Columns("PRECIO").Index, i).Value = r(0)
                End If

                Calculos(i, True)
            Next
            cnn.Close()
        Catch ex As Exception
            ' Any error stops the walk silently. Rows handled before the error keep their changes,
            ' and the connection is still closed.
            cnn.Close()
        End Try

    End Sub

End Class
