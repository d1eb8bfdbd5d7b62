' Records a return of goods to a supplier and prints it. The save handler checks the grid and may
' ask whether the return is on credit or cash. It then does all database work inside one SQL
' transaction: it reserves the folio, queues inventory movements, writes the header and detail
' rows, adds the returned quantities to the purchase lines and may create the payables credit.
' AfectaCxP is shared state: the payment dialog can change it during a save, and Limpiar restores
' it from auxAfectaCxP. Printing either builds a plain-text ticket or loads header and detail data
' into a DataSet that is written to XML for the report library.
Imports clsConexiones.clsConexiones
Imports ReportesImpresiones.clsReportesImpresiones
Imports LibPrintTicketMatriz.LibPrintTicketMatriz

Partial Public Class frmDevCompra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each check below exits before any connection is opened, so a rejected save leaves nothing in
    ''' the database and the form stays editable.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        '----VALIDACIONES----
        If cboDocumento.SelectedIndex = -1 Then
            Mensaje.Mensaje("No se ha especificado el documento.", "", True, False, True)
            cboDocumento.Focus()
            Exit Sub
        End If
        ' The supplier is checked through its name box, not its code box, so a code with no name
        ' loaded still stops the save.
        If Len(txtNombreProveedor.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar un proveedor valido.", "", True, False, True)
            txtProveedor.Enfoca()
            Exit Sub
        End If
        If Grid.Rows.Count = 0 Then
            Mensaje.Mensaje("Debes especificar por lo menos una partida.", "", True, False, True)
            Exit Sub
        End If
        ' Only a total of exactly 0.0 stops the save; rows can exist and still give a zero total.
        If txtTotal.Valor = 0.0 Then
            Mensaje.Mensaje("No hay devolución a realizar", "", True, False, True)
            Exit Sub
        End If
        Dim i As Integer
        For i = 0 To Grid.Rows.Count - 1
            ' Each row's returned quantity is compared with its purchased quantity. For example,
            ' CANTIDAD 10 and DEVOLUCION 12 is rejected, while 10 and 10 passes.
            If Grid(Grid.Columns("DEVOLUCION").Index, i).Value > Grid(Grid.Columns("CANTIDAD").Index, i).Value Then
                Mensaje.Mensaje("La devolución no puede ser mayor que la cantidad de la compra.", "", True, False, True)
                Exit Sub
            End If
            If Grid(Grid.Columns("DEVOLUCION").Index, i).Value < 0 Then
                Mensaje.Mensaje("La devolución no puede ser negativa que la cantidad de la compra.", "", True, False, True)
                Exit Sub
            End If
        Next
        '--------FIN DE VALIDACIONES----------
        '----PRIMERO PREGUNTAMOS SI SE VA A HACER A CREDITO O DE CONTADO, FORMAPAGO AL CRÉDITO
        Dim strRetornoFormaPago As String
        ' The dialog is shown only when the document can affect payables. Choosing cash turns
        ' AfectaCxP off for this save, and it stays off until Limpiar restores it.
        If AfectaCxP Then
            Dim fp = New frmFormaPago
            fp.CreditoPermitido = AfectaCxP
            fp.Total = txtTotal.Valor
            fp.lblDocumento.Text = cboDocumento.Text
            fp.ShowDialog()
            If fp.Credito Then
                AfectaCxP = True
                strRetornoFormaPago = "CREDITO"
            ElseIf fp.Contado Then
                AfectaCxP = False
                strRetornoFormaPago = "CONTADO"
            ElseIf Not fp.Contado And Not fp.Credito Then
                Exit Sub
            End If
            fp = Nothing
        Else
            AfectaCxP = False
            strRetornoFormaPago = "CONTADO"
        End If
        Dim conn As New clsConexiones.clsConexiones
        Dim con As New SqlClient.SqlConnection
        Dim trans As SqlClient.SqlTransaction
        ' If no connection can be opened, the save stops here and nothing is written.
        If Not conn.Conexion(con) Then
            Exit Sub
        End If
        ' Every write from here to the commit uses this connection and transaction, so they are
        ' all kept or all undone together.
        trans = con.BeginTransaction("COMPRA")
        ' The displayed folio is kept here so the confirmation can say whether the saved folio
        ' differs from it.
        Dim dblFolioAnterior As Long
        dblFolioAnterior = Val(txtFolio.Texto)
        Dim strMensajeTransaccion As String = ""
        Try
            'Obtiene el Folio para el Cargo
            Dim ReturnVal As Long
            ' The displayed folio is sent in, and the returned value is the folio actually
            ' reserved. It is written back to the text box before any row is built, so the
            ' inventory, header and purchase-line steps all use the same number.
            ReturnVal = conn.IncrementaFolioAtomico(TipoDoctos.DevsCompras, Concepto, CInt(txtFolio.Texto), con, trans)
            txtFolio.Texto = ReturnVal
            Dim inv = New clsMinv.clsMinv
            inv.Inicializa(False, True)
            inv.CostoPromedio = False
            inv.UltimoCosto = False
            Dim CostoFinal As Double
            Dim dblPorDscto As Double
            For i = 0 To Grid.Rows.Count - 1
                CostoFinal = Grid(Grid.Columns("COSTO").Index, i).Value
                'Obtenemos el porcentaje de descuento de la partida
                dblPorDscto = Grid(Grid.Columns("%DESCTO").Index, i).Value
                'Obtenemos el descuento
                CostoFinal = CostoFinal * (1 - dblPorDscto / 100)
                ' Every row with a code is queued, including rows whose DEVOLUCION is 0. The
                ' detail loop below uses DEVOLUCION > 0 instead.
                If Len(Grid("CODIGO", i).Value) > 0 Then
                    inv.AddPartida("CM", Grid(Grid.Columns("CODIGO").Index, i).Value, Grid(Grid.Columns("DEVOLUCION").Index, i).Value, CostoFinal, 0.0, txtFecha.Fecha.ToString, "", txtProveedor.Texto, txtUsuario.Texto, "", Concepto, CLng(txtFolio.Texto), False, True, "", "", False, "", 0.0)
                End If
            Next
            Dim t = New clsCrearTablas.clsCrearTablas
            Dim TCABEZA As DataTable
            ' The header totals come from the form's total boxes, not from adding up the grid
            ' rows.
            TCABEZA = t.DevolucionesCompraCabeza
            Dim drCABEZA As DataRow
            drCABEZA = TCABEZA.NewRow
            drCABEZA("FECHA") = txtFecha.Fecha
            drCABEZA("DOCUMENTO") = Concepto
            drCABEZA("SERIE") = txtSerie.Texto
            drCABEZA("FOLIO") = txtFolio.Texto
            drCABEZA("USUARIO") = txtUsuario.Texto
            drCABEZA("STATUS") = "A"
            drCABEZA("REFERENCIA") = txtDoctoReferencia.Texto
            drCABEZA("PROVEEDOR") = txtProveedor.Texto
            drCABEZA("SUBTOTAL_ANTES_DESC") = txtSubTotal.Valor
            ' The header percentage is fixed at 0, while the amount comes from the discount box.
            drCABEZA("DESCUENTO_PORC") = 0
            drCABEZA("DESCUENTO_MONTO") = txtDescuento.Valor
            ' For example, a subtotal of 1,000 with a discount of 50 stores 950.
            drCABEZA("SUBTOTAL_DESP_DESC") = txtSubTotal.Valor - txtDescuento.Valor
            drCABEZA("IVA") = txtIVA.Valor
            drCABEZA("IEPS") = txtIEPS.Valor
            drCABEZA("TOTAL") = txtTotal.Valor
            drCABEZA("AFECTA_CXP") = AfectaCxP
            ' Index 0 of the elaboration combo stores "D"; any other index stores "E".
            If cboElaboracion.SelectedIndex = 0 Then
                drCABEZA("TIPO") = "D"
            Else
                drCABEZA("TIPO") = "E"
            End If
            drCABEZA("OBSERVACIONES") = txtObservaciones.Text
            TCABEZA.Rows.Add(drCABEZA)
            Dim TPARTIDAS As DataTable
            TPARTIDAS = t.DevolucionesComprasPart
            Dim drPARTIDAS As DataRow
            Dim dblDevuelto As Double
            ' Only rows with DEVOLUCION > 0 become detail rows. NUM_PARTIDA keeps the grid
            ' position, so returning rows 1 and 3 stores the numbers 1 and 3.
            For i = 0 To Grid.Rows.Count - 1
                dblDevuelto = Val(Grid(Grid.Columns("DEVOLUCION").Index, i).Value)
                If dblDevuelto > 0 Then
                    Dim Costo As Double
                    Costo = Grid(Grid.Columns("COSTO").Index, i).Value
                    drPARTIDAS = TPARTIDAS.NewRow
                    drPARTIDAS("IDDOCTO") = 0
                    drPARTIDAS("NUM_PARTIDA") = i + 1
                    drPARTIDAS("CODIGO") = Grid(Grid.Columns("CODIGO").Index, i).Value
                    drPARTIDAS("UMEDIDA") = Grid(Grid.Columns("UMED").Index, i).Value
                    drPARTIDAS("CANTIDAD") = dblDevuelto
                    drPARTIDAS("COSTO") = Costo
                    ' This uses the same discount formula as the inventory cost above.
                    drPARTIDAS("COSTO_CON_DESC") = Costo * (1 - Grid("%DESCTO", i).Value / 100)
                    drPARTIDAS("IVA_PORC") = Val(Grid(Grid.Columns("%IVA").Index, i).Value)
                    drPARTIDAS("IEPS_PORC") = Val(Grid(Grid.Columns("%IEPS").Index, i).Value)
                    drPARTIDAS("DESCUENTO_PORC") = Grid(Grid.Columns("%DESCTO").Index, i).Value
                    drPARTIDAS("DESCUENTO_TOTAL") = Grid(Grid.Columns("DESCUENTO").Index, i).Value
                    drPARTIDAS("IVA") = Grid("IVA", i).Value
                    drPARTIDAS("IEPS") = Grid("IEPS", i).Value
                    drPARTIDAS("SUBTOTAL_ANTES_DESC") = Grid(Grid.Columns("SUBTOTAL").Index, i).Value
                    ' For example, SUBTOTAL 500 with DESCUENTO 25 stores 475.
                    drPARTIDAS("SUBTOTAL_DESP_DESC") = Grid(Grid.Columns("SUBTOTAL").Index, i).Value - Grid(Grid.Columns("DESCUENTO").Index, i).Value
                    drPARTIDAS("TOTAL") = Grid(Grid.Columns("TOTAL").Index, i).Value
                    TPARTIDAS.Rows.Add(drPARTIDAS)
                End If
            Next
            Dim doc = New clsDocto.clsDocto
            Dim resultado As Integer
            ' The header and detail tables are written under the same transaction, using the table
            ' name given here.
            resultado = doc.GrabaDoctoAtomico(TCABEZA, TPARTIDAS, "DEVOLUCIONESCMPA", con, trans)

            ' The movements queued with AddPartida are posted only now, after the document is
            ' written and inside the same transaction.
            inv.EntradaAtomica(txtFecha.Fecha.ToString, txtFolio.Texto, con, trans, True, False)
            ' Purchase lines are updated and the payables credit is created only when the grid has
            ' an ID column. A grid without it skips both steps, even when AfectaCxP is on.
            If ExisteColumna("ID") Then
                Dim dblDevueltoPart As Double
                Dim strDescripcion As String
                Dim idCompraPartidas As Long
                For i = 0 To Grid.Rows.Count - 1
                    dblDevueltoPart = Val(Grid(Grid.Columns("DEVOLUCION").Index, i).Value)
                    strDescripcion = Grid(Grid.Columns("DESCRIPCION").Index, i).Value
                    idCompraPartidas = Val(Grid(Grid.Columns("ID").Index, i).Value)
                    If dblDevueltoPart > 0 Then
                        ' The amount is added to the stored value, so returns accumulate. For
                        ' example, 3 already returned plus 2 now stores 5 on that purchase line.
                        conn.EjecutaSQLAtomico("UPDATE COMPRAS_PART SET DEVOLUCIONES=DEVOLUCIONES + " & dblDevueltoPart & " WHERE ID=" & idCompraPartidas, con, trans)
                    End If
                Next
                If AfectaCxP Then
                    ' When gloREFERENCIACxP is off, the credit uses the reference typed in the
                    ' form. Otherwise ReferenciaCxP keeps the value it already has.
                    If Not gloREFERENCIACxP Then
                        ReferenciaCxP = txtDoctoReferencia.Texto
                    End If
                    ' The text returned by CreaAbono is checked after the commit, when the
                    ' confirmation is built.
                    strMensajeTransaccion = CreaAbono(con, trans, ReferenciaCxP)
                End If
            End If
            ' The commit is reached only when every step above finished without an exception. Any
            ' exception skips it and goes to the rollback.
            trans.Commit()
        Catch ex As Exception
            ' Both the normal path and a failed rollback show the message and exit. txtFolio keeps
            ' the folio set during the reservation step, and the form stays editable.
            Try
                trans.Rollback()
                con.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine &
                        ex.Message, "", True, False, True)
                Exit Sub
            Catch ex2 As Exception
                Console.WriteLine("Rollback Exception Type: {0}", ex2.GetType())
                Console.WriteLine("  Message: {0}", ex2.Message)
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine &
                        ex.Message, "", True, False, True)
                Exit Sub
            End Try
        End Try
        ' On success the connection is closed here; on failure the catch block closes it.
        con.Close()
        lblAfectoCxP.Visible = AfectaCxP
        '----------ARMA MENSAJE DE CONFIRMACIÓN DE GRABACIÓN-------
        Dim strFolioCambiado = ""
        ' For example, if 15 was shown but the reservation returned 16, the confirmation adds a
        ' note that the folio changed to 16.
        If dblFolioAnterior <> Val(txtFolio.Texto) Then
            strFolioCambiado = "Por actualización el Folio a cambiado a " & txtFolio.Texto & "."
        End If
        Mensaje.Mensaje("Devolución registrada con éxito.",
                strFolioCambiado, True, False, True)
        If AfectaCxP Then
            ' This check runs after the commit, so a credit result other than the success text
            ' shows an error, but the return stays saved.
            If Not strMensajeTransaccion = "Movimiento creado con éxito" Then
                Mensaje.Mensaje("Error al registrar el cargo", "", True, False, True)
            End If
        End If
        '------- FIN FOLIO CAMBIADO
        If System.IO.File.Exists(AppPath() & "\Lote.ini") Then System.IO.File.Delete(AppPath() & "\Lote.ini") 'Borrar archivo Lote.ini
        ' After a save, only New and Print stay active and the header and entry controls are
        ' locked, so the saved document cannot be changed.
        btnNuevo.Enabled = True
        btnImprimir.Enabled = True
        btnAceptar.Enabled = False
        txtProveedor.Enabled = False
        txtFecha.Enabled = False
        txtDoctoReferencia.Enabled = False
        cboElaboracion.Enabled = False
        txtDiasCredito.Enabled = False
        txtDescuentoGeneral.Enabled = False
        cboDocumento.Enabled = False
        btnExcel.Enabled = False
        lblCodigo.Enabled = False
        txtCodigo.Enabled = False
        lblCantidad.Enabled = False
        txtCantidad.Enabled = False
        lblCosto.Enabled = False
        txtCosto.Enabled = False
        lblPDescto.Enabled = False
        txtPDescto.Enabled = False
        chkIVA.Enabled = False
        chkDescuento.Enabled = False
        txtObservaciones.Enabled = False
        With Grid
            ' The grid stops accepting user edits but can still be changed by code.
            .EditMode = DataGridViewEditMode.EditProgrammatically
        End With
    End Sub

    Private Sub btnNuevo_Click(sender As Object, e As EventArgs) Handles btnNuevo.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Resets the form for a new return and proposes the next folio. The folio actually used is
    ''' decided again when the document is saved.
    ''' </summary>
    Private Sub Limpiar()
        strTipo = ""
        lblDiasCredito.Visible = False
        txtDiasCredito.Visible = False
        lblFechaVencimiento.Visible = False
        txtFechaVencimiento.Visible = False
        btnImprimir.Enabled = False

        lblAfectoCxP.Visible = False
        txtProveedor.Texto = ""
        txtProveedor.Enabled = True
        txtFecha.Fecha = DameFecha()
        txtFecha.Enabled = True
        txtFechaVencimiento.Texto = ""
        txtDoctoReferencia.Enabled = True
        cboElaboracion.Enabled = True
        txtObservaciones.Enabled = True
        cboDocumento.Enabled = True
        txtDescuentoGeneral.Enabled = True
        btnProveedor.Enabled = False
        txtDiasCredito.Enabled = True
        txtDescuento.Valor = 0
        ' The general discount box was enabled above and is disabled again here, so it ends
        ' disabled.
        txtDescuentoGeneral.Enabled = False
        txtArticulos.Texto = ""
        txtPartidas.Texto = ""
        With Grid
            ' The data source is cleared before the rows, and the columns are then rebuilt with
            ' ColumnasGridEnlazada. Editing by keystroke or F2 is turned back on.
            .DataSource = Nothing
            .Rows.Clear()
            ColumnasGridEnlazada()
            .EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
        End With
        ' Restores the payables setting that the payment dialog may have switched off during the
        ' last save.
        AfectaCxP = auxAfectaCxP
        txtSubTotal.Valor = 0
        txtDescuento.Valor = 0
        txtIVA.Valor = 0
        txtIEPS.Valor = 0
        txtTotal.Valor = 0
        txtDoctoReferencia.Texto = ""
        txtDoctoReferencia.Enabled = True
        txtObservaciones.Text = ""
        btnExcel.Enabled = True
        ' Val of an empty or non-numeric folio gives 0, so the proposal then becomes 1.
        txtFolio.Texto = Val(txtFolio.Texto) + 1
        txtNombreProveedor.Texto = ""
        btnNuevo.Enabled = False
        btnAceptar.Enabled = True
        txtDiasCredito.Texto = ""
        cboDocumento.Enabled = True
        cboElaboracion.SelectedIndex = 0
        cboElaboracion.Enabled = True
        txtIVAP.Enabled = False
        txtIEPSP.Enabled = False
        chkIVA.Enabled = True
        chkDescuento.Enabled = True
        txtObservaciones.Enabled = True
        txtProveedor.Enfoca()
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    ''' <summary>
    ''' Builds a plain-text ticket whose width comes from Ticket.ini, with 40 as the default. Widths
    ''' 40 and 30 get their own headings; any other width gets no banner and uses the 30-column row
    ''' layout.
    ''' </summary>
    Private Sub ImprimirCompra()
        Dim imp = New clsImpimir
        Dim Caracteres As Integer
        Caracteres = ObtenerDatosIni(AppPath() & "\Ticket.ini", "TICKET", "CARACTERES", 40)
        Dim Texto As String
        Dim TextoMonto As String
        Dim Valor As Double
        Dim cant As Double
        Dim Desc As String
        Dim costo As Double
        Dim i As Integer
        If Caracteres = 40 Then
            Texto = " # # # # # # # # # # # # # # # # # #"
        Else
            Texto = " # # # # # # # # # # # # # #"
        End If
        If Caracteres = 40 Then
            Texto = " # # # # # # # # # # # # # # # # # #"
            imp.TextoCentro(Texto)
            Texto = "### IMPRESION DE COMPRA ###"
            imp.TextoCentro(Texto)
        ElseIf Caracteres = 30 Then
            Texto = " # # # # # # # # # # # # # #"
            imp.TextoCentro(Texto)
            Texto = "IMPRESION DE COMPRA"
            imp.TextoCentro(Texto)
        End If
        Texto = "USUARIO: " & GlobalUsuario
        imp.TextoCentro(Texto)
        Dim dtpFechaTmp As String
        dtpFechaTmp = txtFecha.Fecha
        imp.TextoCentro("FECHA DE IMPRESION: " & dtpFechaTmp)
        Texto = "------------------------------"
        imp.TextoCentro(Texto)
        If Caracteres = 40 Then
            Texto = "DESCRIPCION       CANT   COSTO   TOTAL"
            imp.TextoIzquierda(Texto)
        ElseIf Caracteres = 30 Then
            Texto = "DESCRPCION    CANT   COSTO"
            imp.TextoIzquierda(Texto)
        End If
        Texto = "------------------------------"
        imp.TextoCentro(Texto)
        For i = 0 To Grid.Rows.Count - 1
            ' Descriptions are cut to 15 characters so they fit before the numeric columns.
            Desc = Mid(Grid.Item("DESCRIPCION", i).Value, 1, 15)
            cant = Grid.Item("CANTIDAD", i).Value
            costo = Grid.Item("COSTO", i).Value
            Valor = Grid.Item("TOTAL", i).Value
            If Caracteres = 40 Then
                Texto = Space(40)
                Mid(Texto, 1, 15) = Desc
                TextoMonto = Format(cant, "#,##0.00")
                ' Numbers are right-aligned so they end one column before the start position. For
                ' example, "1,234.50" has 8 characters, so it starts at column 15 and ends at
                ' column 22.
                Mid(Texto, 23 - Len(TextoMonto)) = TextoMonto
                TextoMonto = Format(costo, "#,##0.00")
                Mid(Texto, 31 - Len(TextoMonto)) = TextoMonto
                TextoMonto = Format(Valor, "#,##0.00")
                Mid(Texto, 39 - Len(TextoMonto)) = TextoMonto
                imp.TextoIzquierda(Texto)
            Else
                ' The narrow layout leaves out the line total and prints only quantity and cost.
                Texto = Space(30)
                Mid(Texto, 1, 15) = Desc
                TextoMonto = Format(cant, "#,##0.00")
                Mid(Texto, 22 - Len(TextoMonto)) = TextoMonto
                TextoMonto = Format(costo, "#,##0.00")
                Mid(Texto, 29 - Len(TextoMonto)) = TextoMonto
                imp.TextoIzquierda(Texto)
            End If
        Next
        Texto = "----------------------------------------"
        imp.TextoCentro(Texto)
        If Caracteres = 40 Then
            ' The total line is padded with more spaces on the wide ticket than on the narrow one.
            Texto = "                    " & "TOTAL: " & Format(txtTotal.Valor, "#,##0.00")
        Else
            Texto = "              " & "TOTAL: " & Format(txtTotal.Valor, "#,##0.00")
        End If
        imp.TextoIzquierda(Texto)
        imp.Separador()
        imp.Separador()
        imp.Imprimir()
    End Sub

    ''' <summary>
    ''' A MINI printer choice prints the plain-text ticket. Any other choice loads the saved return
    ''' from the database and hands it to the report library in the chosen format.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Dim frm = New frmImprimir
        frm.TDocto = frmImprimir.tipoDocumento.Compras
        frm.ShowDialog()
        '-----Si no se le da en aceptar
        If Not frm.Ok Then
            frm = Nothing
            Exit Sub
        End If
        '-----Si es minimo entonces es impresora de puerto paralelo---
        If frm.Tipo = "MINI" Then
            ImprimirCompra()
        Else
            '--------Es pantalla,impresora normal o excel-----
            Dim formSel = frm.Formato
            frm = Nothing
            Me.Cursor = Cursors.WaitCursor
            Dim conn As New clsConexiones.clsConexiones
            Dim con As New SqlClient.SqlConnection
            If Not conn.Conexion(con) Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            '-------------------ARMA EL DATASET PARA EL REPORTE-----------
            Dim objDataSet = New DataSet
            Dim strSQL As String
            ' The folio goes through Val, and quotes in the series and document are doubled before
            ' these values are placed into the SQL text.
            Dim strFolioSQL As String = Val(txtFolio.Texto)
            Dim strSerieSQL As String = Replace(txtSerie.Texto, "'", "''")
            Dim strDoctoSQL As String = Replace(Concepto, "'", "''")
            strSQL = "SELECT     dbo.DEVOLUCIONESCMPA_CAB.*, dbo.PROVEEDORES.*  " & _
                     "FROM dbo.DEVOLUCIONESCMPA_CAB INNER JOIN  " & _
                     "dbo.PROVEEDORES ON dbo.DEVOLUCIONESCMPA_CAB.PROVEEDOR = dbo.PROVEEDORES.CLAVE  " & _
                     "WHERE dbo.DEVOLUCIONESCMPA_CAB.FOLIO = " & strFolioSQL & _
                     " AND dbo.DEVOLUCIONESCMPA_CAB.SERIE = '" & strSerieSQL & "'" & _
                     " AND dbo.DEVOLUCIONESCMPA_CAB.DOCUMENTO = '" & strDoctoSQL & "'"
            Dim dt As DataTable
            dt = New DataTable
            ' The document ID is looked up by folio, series and document.
            Try
            ' The document ID is needed for the detail query. If no header matches, the cursor is
            ' reset and the method exits; Finally still closes the connection.
            dt = conn.LeerSQL("SELECT ID FROM DEVOLUCIONESCMPA_CAB WHERE FOLIO = " & strFolioSQL &
                  " AND SERIE = '" & strSerieSQL & "' AND DOCUMENTO = '" & strDoctoSQL & "'", con)
            If dt.Rows.Count = 0 Then
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("No se encontró el documento.", "", True, False, True)
                Exit Sub
            End If
            Dim tbDocto = dt.Rows(0)
            ID = tbDocto("ID")
            dt = Nothing
            ' Both SELECT statements run in one batch, so Fill creates two tables in order,
            ' renamed CABEZA and PARTIDAS.
            strSQL = strSQL & ";" & _
                "SELECT     dbo.DEVOLUCIONESCMPA_PART.*, dbo.INVENTARIO.*  " & _
                "FROM   dbo.DEVOLUCIONESCMPA_PART INNER JOIN  " & _
                    "dbo.INVENTARIO ON dbo.DEVOLUCIONESCMPA_PART.CODIGO = dbo.INVENTARIO.CODIGO  " & _
                "WHERE dbo.DEVOLUCIONESCMPA_PART.IDDOCTO = " & ID
            Dim adaptador = New SqlClient.SqlDataAdapter(strSQL, con)
            adaptador.Fill(objDataSet)
            'Asigna nombres a las tablas
            objDataSet.Tables(0).TableName = "CABEZA"
            objDataSet.Tables(1).TableName = "PARTIDAS"
            '-------------Fin Dataset----------------
            '-----------Manda el archivo XML del reporte
            Finally
                con.Close()
            End Try
            'Graba archivo para hacer Merge y choicepoint
            Dim xmlPath As String
            xmlPath = AppPath()
            ' The XML file is always written to an XML folder at the root of the drive holding the
            ' application, and the earlier xmlPath value is replaced. The schema is included in
            ' the file.
            xmlPath = System.IO.Path.GetPathRoot(AppPath()) & "XML\Compra.xml"
            objDataSet.WriteXml(xmlPath, XmlWriteMode.WriteSchema)
            Me.Cursor = Cursors.Default
            Dim rpt As New ReportesImpresiones.clsReportesImpresiones
            rpt.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Entradas
            rpt.Titulo = "Impresión de devolución de compra"
            rpt.Periodo = ""
            ' The report library receives the format chosen in the print dialog and the path of
            ' the XML file just written.
            rpt.SeleccionFormato(formSel, xmlPath)
            rpt = Nothing
        End If
    End Sub

    Private Sub txtCodigo_KeyPush(e As KeyEventArgs) Handles txtCodigo.KeyPush
        If e.KeyCode = Keys.F1 Then

        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 edits the current grid row only when the grid has rows and the code box is still
            ' empty after ActualizaDato.
            e.Handled = True
            If Grid.Rows.Count = 0 Then Exit Sub
            txtCodigo.ActualizaDato()
            If Len(txtCodigo.Texto) > 0 Then Exit Sub
            Dim i As Integer
            Dim col As Integer
            i = Grid.Rows.Count - 1
            col = Grid.Columns("CANTIDAD").Index
            EditarPartida(Grid.CurrentRow.Index)
        ElseIf e.KeyCode = Keys.Up Then
            ' The Up arrow moves focus from the code box to the grid and selects the last row.
            If Grid.Rows.Count > 0 Then
                Grid.Focus()
                Grid.Rows(Grid.Rows.Count - 1).Selected = True
            End If
        ElseIf e.KeyCode = Keys.Add Or e.KeyCode = Keys.Subtract Then
        ElseIf e.KeyCode = Keys.F2 And e.Modifiers = Keys.Control Then
            Beep()
        End If
    End Sub

    Private Sub txtCodigo_txtGotFocus() Handles txtCodigo.txtGotFocus
        ' The border is placed around the code box while it has focus and hidden again when focus
        ' leaves.
        Borde.Width = 124 : Borde.Location = New Point(txtCodigo.Left - 8, txtCodigo.Top - 23)
        Borde.Visible = True
    End Sub
    Private Sub txtCodigo_txtLostFocus() Handles txtCodigo.txtLostFocus
        Borde.Visible = False
    End Sub


    Private Sub txtFecha_Load(sender As Object, e As EventArgs) Handles txtFecha.Load
        ' Sends a Tab when the date control loads, which moves focus on to the next control.
        SendKeys.Send("{TAB}")
    End Sub
End Class
