' Handles scale readings and Enter keys in the sale grid, finishes a credit sale once payment is
' flagged, prints an initial-payment receipt, links open quotation lines into the grid, and
' recalculates and rewrites stored prices and totals. Credit closing polls TicketPagado, saves
' income rows through Grabar, raises the customer balance, optionally prints, then calls
' GrabaFolio, ComprobanteCredito and NuevaNota in that order. The recalculation runs CalculosPaper
' per row, which calls TotalesPaper to refill the total boxes that later feed the CABEZAS update.
' Grid repositioning is shared with tmrPosicionar through the form fields Renglon and Columna.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports clsPOS.clsImpimir

Partial Public Class frmPOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Swaps every apostrophe for a space, trims, and keeps the text only up to and including the
    ''' first "KG"; InStr returns the position of the K, so the +1 length also covers the G.
    ''' Example: "1.250 KG  ST" finds KG at 7 and returns the first 8 characters, "1.250 KG". Text
    ''' without "KG" yields an empty string.
    ''' </summary>
    Private Function QuitaRaros(Cadena As String) As String
        Dim Carac As String
        Dim NCad As String
        Dim Long_Cadena As Integer
        Dim i As Integer

        NCad = ""
        For i = 1 To Len(Cadena)
            Carac = Mid(Cadena, i, 1)
            If Carac = "'" Then Carac = " "
            NCad = NCad & Carac
        Next

        QuitaRaros = Trim(NCad)
        If InStr(QuitaRaros, "KG") <> 0 Then
            QuitaRaros = Mid(QuitaRaros, 1, InStr(QuitaRaros, "KG") + 1)
            QuitaRaros = Trim(QuitaRaros)

        Else
            QuitaRaros = ""
        End If
    End Function

    Private Sub tmrBascula_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrBascula.Tick
        ' One-shot timer: it disables itself so the reading is written once per enable.
        tmrBascula.Enabled = False
        Dim IJ, ColN As Integer
        IJ = Grid.CurrentCell.RowIndex
        ColN = Grid.Columns("CANTIDAD").Index
        Basculin = True
        ' Renglon and Columna are set to the current row and the CODIGO column before
        ' tmrPosicionar is enabled, so focus goes back to the code cell after the quantity is
        ' filled.
        Renglon = IJ
        Columna = Grid.Columns("CODIGO").Index
        Grid.Focus()
        ' The scale value held in ValorRecibido becomes the quantity of the row under the cursor.
        Grid.Item(ColN, IJ).Value = ValorRecibido
        tmrPosicionar.Enabled = True
    End Sub

    Private Sub tmrRevisaPagoCredito_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrRevisaPagoCredito.Tick
        ' Polling check: nothing happens until TicketPagado is set; the timer is then turned off
        ' first, so the sale is closed only once.
        If TicketPagado Then
            tmrRevisaPagoCredito.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Dim Con, Con2, ConP As clsConexiones.clsConexiones
            Dim cn1, cn2 As SqlConnection
            Dim SQL As String
            Dim RST As DataTable
            Dim I As Integer

            VentaCredito = True

            'INSERTAR EN INGRESOS
            Dim Campo As New DataColumn("CANTIDAD")
            Campo.DataType = System.Type.GetType("System.Double")
            Dim Campo2 As New DataColumn("IMPORTE")
            Campo2.DataType = System.Type.GetType("System.Double")
            Dim INGRESOS As New DataTable("INGRESOS")
            INGRESOS.Columns.Add("TIPO")
            INGRESOS.Columns.Add("CONCEPTO")
            INGRESOS.Columns.Add("REFERENCIA")
            INGRESOS.Columns.Add("STATUS")
            INGRESOS.Columns.Add("OBSERVACIONES")
            INGRESOS.Columns.Add(Campo)
            INGRESOS.Columns.Add(Campo2)

            Dim FILA As DataRow
            ' The cash row exists only for a down payment. Example: total 1000 and Pagado 300 give
            ' EFECT 300 and CREDITO 700; with Pagado 0 only a CREDITO row for 1000 is saved.
            If Pagado > 0 Then
                FILA = INGRESOS.NewRow
                FILA("TIPO") = "I"
                FILA("CONCEPTO") = "EFECT"
                FILA("CANTIDAD") = Pagado
                FILA("IMPORTE") = Pagado
                FILA("STATUS") = "A"
                FILA("REFERENCIA") = NotaActual & "-" & txtFolio.Texto
                FILA("OBSERVACIONES") = "ABONO PARTICIAL " & txtFecha.Texto
                INGRESOS.Rows.Add(FILA)
            End If

            txtPago.Valor = Pagado
            'SALDO PARTE ABIERTA
            FILA = INGRESOS.NewRow
            FILA("TIPO") = "I"
            FILA("CONCEPTO") = "CREDITO"
            I = 1
            FILA("CANTIDAD") = txtTotal.Valor - Pagado
            FILA("IMPORTE") = txtTotal.Valor - Pagado
            FILA("STATUS") = "A"
            FILA("REFERENCIA") = NotaActual & "-" & txtFolio.Texto
            FILA("OBSERVACIONES") = "VENTA A CREDITO " & txtFecha.Texto
            INGRESOS.Rows.Add(FILA)

            ' A result of 0 from Grabar stops here, before the balance update and printing; the
            ' timer stays disabled and VentaCredito stays True.
            If Grabar(INGRESOS) = 0 Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            Con = New clsConexiones.clsConexiones
            cn2 = New SqlConnection
            Con.Conexion(cn2)
            ' Subtraction binds tighter than &, so the unpaid part (total minus Pagado) is added
            ' to the customer's SALDO; apostrophes in the customer key are doubled for the SQL
            ' literal.
            Con.EjecutaSQL("UPDATE CLIENTES SET SALDO = SALDO + " & txtTotal.Valor - Pagado & " WHERE CLAVE='" & Replace(ClienteCredito, "'", "''") & "'", cn2)
            cn2.Close()
            FP = Nothing
            Dim Impri As Boolean = True
            ' The confirmation dialog is shown only when PreguntarImprimir is set; otherwise the
            ' ticket is always printed.
            If PreguntarImprimir Then
                Dim Frm As New frmPreguntar
                Frm.ShowDialog()
                Impri = Frm.Ok
            End If
            If Impri Then Imprimir()
            GrabaFolio()
            ' The receipt is printed after GrabaFolio and only when there was a down payment; it
            ' reuses the same note-folio reference as the income rows.
            If Pagado > 0 Then ComprobanteCredito(NotaActual & "-" & txtFolio.Texto, Pagado)
            Me.Cursor = Cursors.Default
            ' NuevaNota runs before VentaCredito is cleared, so the reset still sees the sale as a
            ' credit sale.
            NuevaNota()
            VentaCredito = False
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Builds the receipt line by line in a clsImpimir buffer, using the company globals for the
    ''' header and the form's client fields for the body, and sends it with a single Imprimir call
    ''' at the end.
    ''' </summary>
    Private Sub ComprobanteCredito(Referencia As String, Total As Double)
        Dim Linea As String
        Dim Imp As New clsImpimir

        Linea = "# # # # # # # # # # # # # # # # # #"
        Imp.TextoCentro(Linea)
        Linea = "# # RECIBO DE ABONO INICIAL # #"
        Imp.TextoCentro(Linea)
        Linea = gloEMPRESA
        Imp.TextoCentro(Linea)
        Linea = gloCALLE & " " & gloNO_EXT & " " & gloNO_INT
        Imp.TextoCentro(Linea)
        Linea = "COL: " & gloCOLONIA & ", CP: " & gloCP
        Imp.TextoCentro(Linea)
        Linea = gloLOCALIDAD & ", " & gloESTADO
        Imp.TextoCentro(Linea)
        Linea = "FECHA DE IMPRESION: " & Now.ToString
        Imp.TextoCentro(Linea)
        Linea = txtFecha.Fecha
        Imp.TextoCentro("FECHA: " & Linea)
        Imp.Separador()
        Linea = "REFERENCIA: " & Referencia
        Imp.TextoIzquierda(Linea)
        Linea = "[" & txtCliente.Texto & "] " & txtNombreCliente.Texto
        Imp.TextoIzquierda(Linea)
        ' Amount uses thousands separators and two decimals, e.g. 1234.5 prints as 1,234.50 under
        ' a culture using comma grouping.
        Linea = "ABONO INICIAL: " & Format(Total, "#,##0.00")
        Imp.TextoIzquierda(Linea)
        'VACIOS
        Linea = vbCrLf & vbCrLf
        Imp.TextoIzquierda(Linea)
        Linea = "----------------------------------------"
        Imp.TextoCentro(Linea)
        Linea = "# # # # # # # # # # # # # # # # # #"
        Imp.TextoCentro(Linea)

        Imp.Imprimir()
    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub Grid_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Grid.KeyPress
        ' Enter pressed in the CANTIDAD column sends focus back to CODIGO through tmrPosicionar;
        ' only Columna is changed, so Renglon keeps its earlier value.
        If e.KeyChar = Chr(13) Then
            Dim Col As String
            Col = Grid.Columns.Item(Grid.CurrentCell.ColumnIndex).Name
            If Col = "CANTIDAD" Then
                Columna = Grid.Columns("CODIGO").Index
                tmrPosicionar.Enabled = True
            End If
        End If
    End Sub

    Private Sub txtCliente_Load(sender As Object, e As System.EventArgs) Handles txtCliente.Load

    End Sub

    Private Sub gridPrecios_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridPrecios.CellContentClick

    End Sub

    Private Sub Grid_RowHeightChanged(sender As Object, e As System.Windows.Forms.DataGridViewRowEventArgs) Handles Grid.RowHeightChanged

    End Sub

    Private Sub Grid_RowLeave(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.RowLeave
        ' Edit permission is dropped whenever the cursor leaves a row, so it must be granted again
        ' for each row.
        PermisoEdicion = False
    End Sub

    Private Sub PrintDocument1_PrintPage(sender As System.Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

    End Sub

    Private Sub txtPago_txtGotFocus() Handles txtPago.txtGotFocus
        ' Form-level key preview is off while the payment box has focus so the form does not see
        ' the keys first; the lost-focus handler turns it back on.
        KeyPreview = False
    End Sub

    Private Sub txtPago_txtLostFocus() Handles txtPago.txtLostFocus
        KeyPreview = True
    End Sub

    Private Sub tmrAñadir_Tick(sender As Object, e As System.EventArgs) Handles tmrAñadir.Tick
        ' One-shot timer: disables itself, raises NoHacerNada, then focuses the cell editor and
        ' selects all its text so the next keystroke replaces it.
        tmrAñadir.Enabled = False
        NoHacerNada = True
        cellTextBox.Focus()
        cellTextBox.SelectionStart = 0
        cellTextBox.SelectionLength = cellTextBox.Text.Length
        cellTextBox.SelectAll()
    End Sub

    Private Sub SeleccionarTexto()
        Me.cellTextBox.Focus()
        Me.cellTextBox.SelectionStart = 0
        Me.cellTextBox.SelectionLength = Me.cellTextBox.TextLength
        Me.cellTextBox.SelectAll()
    End Sub

    'PRUEBA
    Private Sub Label13_Click(sender As System.Object, e As System.EventArgs) Handles lblFecha.Click
        ' Clicking the date label runs DescongelaXpago.
        DescongelaXpago()
    End Sub

    Private Sub Button1_Click_1(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Returns without opening the dialog when the Acceso.Acceso check fails.
        If Not Acceso.Acceso(656, True, "") Then Exit Sub
        Dim Frm As New frmIngresosEgresos
        Frm.ShowDialog()
        Frm = Nothing
    End Sub

    Private Sub txtCambio_Load(sender As Object, e As System.EventArgs) Handles txtCambio.Load

    End Sub

    Private Sub btnAdicionales_Click(sender As System.Object, e As System.EventArgs) Handles btnAdicionales.Click
        Dim Frm As New frmExtras

        ' An open note that was loaded, or a document being edited, already has an ID; a new sale
        ' passes -1 so its extras can be attached later by ColgarAdicionales.
        If AbiertaCargada Then
            Frm.IDDocto = ID
        Else
            If Editar Then
                Frm.IDDocto = ID
            Else
                Frm.IDDocto = -1
            End If
        End If

        Frm.ShowDialog()
        If Frm.Ok Then
            ' UsoAdicionales is only ever set here, and only when the dialog is confirmed.
            UsoAdicionales = True
        End If
        Frm = Nothing

    End Sub

    Private Sub ColgarAdicionales()
        ' Does nothing when the extras button is hidden.
        If Not btnAdicionales.Visible Then Exit Sub
        Dim Con As New clsConexiones.clsConexiones
        Dim CN As New SqlConnection
        Con.Conexion(CN)
        Dim Sql As String

        ' Every ADICIONALES row still holding -1 is reassigned to the current ID, so this must run
        ' after ID holds the saved document's key.
        Sql = "UPDATE ADICIONALES SET ID_REFERENCIA = " & ID & " WHERE ID_REFERENCIA=-1"
        Con.EjecutaSQL(Sql, CN)

        CN.Close()
    End Sub

    Private Sub btnPiojo_Click(sender As Object, e As EventArgs)
        Dim Con As New clsConexiones.clsConexiones
        Dim CN As SqlConnection
        Dim RST As DataTable
        Dim IVA As Double

        RST = New DataTable
        CN = New SqlConnection
        ' PREC_DESC and SUB_DESC are added first because CalculosPaper writes into them.
        Grid.Columns.Add("PREC_DESC", "PREC_DESC")
        Grid.Columns.Add("SUB_DESC", "SUB_DESC")
        Con.Conexion(CN)
        For i = 0 To Grid.Rows.Count - 1
            ' The grid's blank new-entry row has no code and is skipped in both loops.
            If Grid.Rows(i).IsNewRow Then Continue For
            Dim CODIGO As String
            CODIGO = Grid.Item(Grid.Columns("CODIGO").Index, i).Value
            RST = Con.LeerSQL("SELECT P_IVA FROM INVENTARIO WHERE CODIGO='" & Replace(CODIGO, "'", "''") & "'", CN)
            ' The stored P_IVA from INVENTARIO overwrites the row's %IVA before the row is
            ' recalculated.
            IVA = RST(0)(0)
            Grid.Item(Grid.Columns("%IVA").Index, i).Value = IVA
            ' Each call also reruns TotalesPaper, so after the loop the total boxes hold the sums
            ' for the whole grid.
            CalculosPaper(i)
        Next

        ' Header totals come from the boxes TotalesPaper just filled; the after-discount subtotal
        ' is subtotal minus discount.
        Con.EjecutaSQL("UPDATE CABEZAS SET SUBTOTAL_ANTES_DESC=" & txtSubtotal.Valor & _
                       ", DESCUENTO_MONTO=" & txtDescuento.Valor & _
                       ", SUBTOTAL_DESP_DESC = " & txtSubtotal.Valor - txtDescuento.Valor & _
                       ", IVA = " & txtIVA.Valor & _
                       ", IEPS = " & txtIEPS.Valor & _
                       ", TOTAL = " & txtTotal.Valor & _
                       " WHERE ID=" & ID, CN)

        Dim PrecioFinal As Double
        For i = 0 To Grid.Rows.Count - 1
            If Grid.Rows(i).IsNewRow Then Continue For
            ' Net unit price is the PrecioSINIVA result reduced by the row's discount percent,
            ' e.g. 100 with %DESCTO 10 gives 100 × 0.9 = 90; a blank or non-numeric discount reads
            ' as 0 through Val.
            PrecioFinal = PrecioSINIVA(Grid.Item(Grid.Columns("PRECIO").Index, i).Value, Grid.Item(Grid.Columns("%IEPS").Index, i).Value, Grid.Item(Grid.Columns("%IVA").Index, i).Value) * (1 - (Val(Grid.Item(Grid.Columns("%DESCTO").Index, i).Value) / 100))
            ' Rounded to four decimals; PRECIO_SIVA below is stored unrounded.
            PrecioFinal = Math.Round(PrecioFinal, 4)
            ' Lines are matched by sale ID and product code, so two lines with the same code
            ' receive the same values.
            Con.EjecutaSQL("UPDATE PARTIDAS SET PRECIO_SIVA = " & PrecioSINIVA(Grid.Item(Grid.Columns("PRECIO").Index, i).Value, Grid.Item(Grid.Columns("%IEPS").Index, i).Value, Grid.Item(Grid.Columns("%IVA").Index, i).Value) & _
                           ", PRECIO_CON_DESC = " & PrecioFinal & _
                           ", SUBTOTAL_ANTES_DESC = " & Grid.Item(Grid.Columns("SUBTOTAL").Index, i).Value & _
                           ", IVA_PORC = " & Val(Grid.Item(Grid.Columns("%IVA").Index, i).Value) & _
                           ", SUBTOTAL_DESP_DESC = " & (Grid.Item(Grid.Columns("SUBTOTAL").Index, i).Value - Grid.Item(Grid.Columns("DESCUENTO").Index, i).Value) & _
                            ", IVA = " & Grid.Item(Grid.Columns("IVA").Index, i).Value & _
                            ", TOTAL = " & Grid.Item(Grid.Columns("TOTAL").Index, i).Value & _
                            " WHERE IDVENTA=" & ID & _
                            " AND CODIGO='" & Replace(Convert.ToString(Grid.Item(Grid.Columns("CODIGO").Index, i).Value), "'", "''") & "'", CN)

            ' The stock movement for this product is found through the document text built from
            ' NotaActual, a dash and the folio.
            Con.EjecutaSQL("UPDATE MINV SET PRECIO = " & PrecioFinal & _
                           " WHERE CODIGO='" & Replace(Convert.ToString(Grid.Item(Grid.Columns("CODIGO").Index, i).Value), "'", "''") & _
                           "' AND DOCUMENTO='" & Replace(NotaActual & "-" & txtFolio.Texto, "'", "''") & "'", CN)

        Next
        CN.Close()
        MsgBox("Correción de precios realizada con éxito")
    End Sub

    ''' <summary>
    ''' Reads the row through Variables into a RenglonLLeno, runs clsCalculos.CalculosPOS on price,
    ''' quantity, discount, IVA and IEPS, writes the seven results back into the row's grid cells,
    ''' and then refreshes the totals.
    ''' </summary>
    Private Sub CalculosPaper(ByVal Renglon As Integer)
        Dim R As RenglonLLeno
        Dim Codigo As String
        Dim PrecioUni As Double
        Dim PrecioConDesc As Double
        Dim Subtotal As Double
        Dim Total As Double
        Dim PDesc As Double
        Dim PIVA As Double
        Dim PIEPS As Double
        Dim IEPS As Double
        Dim Cantidad As Double
        Dim Nombre As String
        Dim IVA As Double
        Dim SubtotalDesc As Double

        Dim Descuentos As Double

        R = Variables(Renglon)
        Codigo = R.Codigo
        PrecioUni = R.Precio
        Cantidad = R.Cantidad
        PDesc = R.PDescto
        PIVA = R.PIVA
        PIEPS = R.PIEPS

        Dim Calculo As New clsCalculos.clsCalculos
        Calculo.Precio = PrecioUni
        Calculo.Cantidad = Cantidad
        Calculo.PDesc = PDesc
        Calculo.IVA = PIVA
        Calculo.IEPS = PIEPS
        Dim Resultado As clsCalculos.clsCalculos.Resultado
        Resultado = Calculo.CalculosPOS()
        Grid.Item(Grid.Columns("PREC_DESC").Index, Renglon).Value = Resultado.PrecioConDesc
        Grid.Item(Grid.Columns("SUBTOTAL").Index, Renglon).Value = Resultado.Subtotal
        Grid.Item(Grid.Columns("DESCUENTO").Index, Renglon).Value = Resultado.Descuentos
        Grid.Item(Grid.Columns("SUB_DESC").Index, Renglon).Value = Resultado.SubtotalDesc
        Grid.Item(Grid.Columns("IVA").Index, Renglon).Value = Resultado.IVA
        Grid.Item(Grid.Columns("IEPS").Index, Renglon).Value = Resultado.IEPS
        Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value = Resultado.Total

        TotalesPaper()
    End Sub

    Private Sub TotalesPaper()
        Dim Subtotal, IVA, IEPS, Descuentos, Total, SubtotalDesc, SubtotalSinDesc As Double
        Dim Cantidad As Double

        ' DBNull cells are skipped; the colon puts both statements under the single-line If, so
        ' quantity is counted only on rows whose TOTAL is not DBNull.
        For I = 0 To Grid.Rows.Count - 1
            If Grid.Item(Grid.Columns("SUBTOTAL").Index, I).Value IsNot DBNull.Value Then SubtotalSinDesc = SubtotalSinDesc + Val(Grid.Item(Grid.Columns("SUBTOTAL").Index, I).Value)
            If Grid.Item(Grid.Columns("IVA").Index, I).Value IsNot DBNull.Value Then IVA = IVA + Val(Grid.Item(Grid.Columns("IVA").Index, I).Value)
            If Grid.Item(Grid.Columns("IEPS").Index, I).Value IsNot DBNull.Value Then IEPS = IEPS + Val(Grid.Item(Grid.Columns("IEPS").Index, I).Value)
            If Grid.Item(Grid.Columns("DESCUENTO").Index, I).Value IsNot DBNull.Value Then Descuentos = Descuentos + Val(Grid.Item(Grid.Columns("DESCUENTO").Index, I).Value)
            If Grid.Item(Grid.Columns("TOTAL").Index, I).Value IsNot DBNull.Value Then Total = Total + Val(Grid.Item(Grid.Columns("TOTAL").Index, I).Value) : Cantidad = Cantidad + Val(Grid.Item(Grid.Columns("CANTIDAD").Index, I).Value)
        Next

        ' A hidden discount grid is emptied so its lines no longer add to the totals.
        If Not gridDescuento.Visible Then
            Me.gridDescuento.Rows.Clear()
        End If

        For i = 0 To gridDescuento.Rows.Count - 1
            If gridDescuento.Item(gridDescuento.Columns("IVA").Index, i).Value IsNot DBNull.Value Then IVA = IVA + Val(gridDescuento.Item(gridDescuento.Columns("IVA").Index, i).Value)
            If gridDescuento.Item(gridDescuento.Columns("IEPS").Index, i).Value IsNot DBNull.Value Then IEPS = IEPS + Val(gridDescuento.Item(gridDescuento.Columns("IEPS").Index, i).Value)
            ' The discount amount is the absolute value of the line's SUBTOTAL, guarded by its
            ' DESCUENTO cell; e.g. a SUBTOTAL of -50 adds 50 to Descuentos.
            If gridDescuento.Item(gridDescuento.Columns("DESCUENTO").Index, i).Value IsNot DBNull.Value Then Descuentos = Descuentos + Math.Abs(Val(gridDescuento.Item(gridDescuento.Columns("SUBTOTAL").Index, i).Value))
            If gridDescuento.Item(gridDescuento.Columns("TOTAL").Index, i).Value IsNot DBNull.Value Then Total = Total + Val(gridDescuento.Item(gridDescuento.Columns("TOTAL").Index, i).Value)
        Next

        txtSubtotal.Valor = SubtotalSinDesc
        txtDescuento.Valor = Descuentos
        txtIVA.Valor = IVA
        txtIEPS.Valor = IEPS
        ' The boxes get unrounded sums; only the label below shows the total rounded to two
        ' decimals.
        txtTotal.Valor = Total

        Total = Math.Round(Total, 2)
        lblTotal.Text = Format(Total, "#,##0.00")
        ' RowCount - 1 leaves out one row, matching the new-entry row the other loops skip with
        ' IsNewRow.
        txtPartidas.Texto = Grid.RowCount - 1
        txtArticulos.Texto = Cantidad.ToString
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles btnEnlazar.Click
        ' A client must be resolved (name filled in) before quotations can be linked.
        If Len(txtNombreCliente.Texto) = 0 Then
            MsgBox("Debes especificar un cliente valido.", MsgBoxStyle.Information)
            txtCliente.Focus()
            Exit Sub
        End If

        Dim Frm As New frmReferencias
        Dim Con As clsConexiones.clsConexiones
        Dim CN As SqlConnection
        Dim TblQuery As DataTable
        ' This local ID hides the form's ID, so the handler never changes the sale's own ID.
        Dim ID As String

        Frm.Cliente = txtCliente.Texto
        Frm.txtNombreCliente.Texto = txtNombreCliente.Texto

        Frm.ShowDialog()
        If Frm.Ok Then
            ' strID is a comma-separated list of quotation IDs.
            ID = Frm.strID
            If Len(ID) = 0 Then Exit Sub
            Con = New clsConexiones.clsConexiones
            CN = New SqlConnection
            If Not Con.Conexion(CN) Then Exit Sub
            TblQuery = New DataTable
            Grid.Tag = Frm.TD
            Dim Cmd As New SqlCommand
            Dim Marcas As New System.Collections.Generic.List(Of String)
            ' Each non-blank piece becomes its own parameter, e.g. "12, 15" gives @ID0 = "12" and
            ' @ID1 = "15", and the query's IN list becomes "@ID0,@ID1".
            For Each Parte As String In ID.Split(","c)
                If Trim(Parte).Length > 0 Then
                    Dim NombreParam As String = "@ID" & Marcas.Count
                    Cmd.Parameters.AddWithValue(NombreParam, Trim(Parte))
                    Marcas.Add(NombreParam)
                End If
            Next
            ' An empty list closes the connection and loads nothing.
            If Marcas.Count = 0 Then
                CN.Close()
                Exit Sub
            End If
            Cmd.Connection = CN
            ' Only quotation lines not fully linked are returned, and CANTIDAD is the remaining
            ' amount (quantity minus ENLAZADOS), e.g. 10 quoted and 4 linked yields 6.
            Cmd.CommandText = "SELECT dbo.COTIZACIONES_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS [UMED], dbo.COTIZACIONES_PART.CANTIDAD - dbo.COTIZACIONES_PART.ENLAZADOS AS [CANTIDAD], dbo.COTIZACIONES_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,   dbo.COTIZACIONES_PART.PRECIO_LISTA AS [PRECIO], dbo.COTIZACIONES_PART.DESCUENTO_PORC AS [%DESCTO], dbo.COTIZACIONES_PART.PRECIO_CON_DESC AS [PREC_DESC],  dbo.COTIZACIONES_PART.IVA_PORC AS [%IVA], dbo.COTIZACIONES_PART.IEPS_PORC AS [%IEPS],   dbo.COTIZACIONES_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.COTIZACIONES_PART.DESCUENTO AS [DESCUENTO], dbo.COTIZACIONES_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC]  , dbo.COTIZACIONES_PART.IVA, dbo.COTIZACIONES_PART.IEPS,   dbo.COTIZACIONES_PART.TOTAL,  dbo.COTIZACIONES_PART.ID as [ID], dbo.COTIZACIONES_PART.ENLAZADOS, dbo.COTIZACIONES_PART.TIPO_PROCTO FROM  dbo.COTIZACIONES_CAB INNER JOIN  dbo.COTIZACIONES_PART ON dbo.COTIZACIONES_CAB.ID = dbo.COTIZACIONES_PART.IDDOCTO INNER JOIN  dbo.INVENTARIO ON dbo.COTIZACIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO  WHERE dbo.COTIZACIONES_CAB.ID IN (" & String.Join(",", Marcas) & ")  AND dbo.COTIZACIONES_PART.ENLAZADOS<dbo.COTIZACIONES_PART.CANTIDAD"
            Dim Adaptador As New SqlDataAdapter(Cmd)
            Adaptador.Fill(TblQuery)
            CN.Close()
            ' Grid.Tag was set to Frm.TD before the load, and the same value is passed to
            ' LLenaGrid along with the lines.
            LLenaGrid(TblQuery, Frm.TD)
            Frm = Nothing
        End If
    End Sub
End Class
