' Registers purchase orders from a line grid and prints them. btnAceptar_Click checks the header,
' may ask for the payment mode, then gets a folio and saves a header table and a line table inside
' one SQL transaction. On success it locks the form until Limpiar resets it for the next order and
' proposes the following folio. Printing either builds a narrow ticket straight from the grid, or
' reads the saved document back by folio and serie into an XML file that a report class formats.
' Keys typed in the code box and grid events edit, adjust and renumber the grid's lines.
Imports clsConexiones.clsConexiones
Imports clsDocto.clsDocto
Imports System.Data.SqlClient


Partial Public Class frmOrdenCompra
    Inherits System.Windows.Forms.Form

    
    ''' <summary>
    ''' Runs in a fixed order: validation, payment mode, connection, transaction, folio, tables,
    ''' save, commit. Any exception after the transaction starts rolls back and leaves the form
    ''' editable. Only a successful commit reaches the code that locks the form.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        Dim pImporteSaldo As Double
        Dim pMsg01 As String
        Dim pCnSQL As String
        Dim pCnLocal As String
        Dim cn As clsConexiones.clsConexiones
        Dim cnSQL As SqlConnection
        Dim pRenglon As Integer
        Dim Trans As SqlTransaction

        Dim pFOLIO As String
        Dim pRef As String
        Dim pFormaPago As String
        Dim pFolioAnt As Long
        Dim frmPago As frmFormaPago


        ' Each check exits before any connection is opened, so a failed check leaves nothing to
        ' undo.
        If cboDocumento.SelectedIndex = -1 Then
            Mensaje("No se ha especificado el documento.", , True, , True)
            cboDocumento.Focus()
            Exit Sub
        End If

        If Len(txtNombreProveedor.Texto) = 0 Then
            Mensaje("Debes especificar un proveedor valido.", , True, , True)
            txtProveedor.Enfoca()
            Exit Sub
        End If

        If Grid.Rows.Count = 0 Then
            Mensaje("Debes especificar por lo menos una partida.", , True, , True)
            Exit Sub
        End If


        ' Reset from auxAfectaCxP on every click so the previous order's payment choice does not
        ' carry over. The payment dialog appears only when credit is allowed: choosing credit
        ' keeps AfectaCxP True, choosing cash sets it False.
        AfectaCxP = auxAfectaCxP
        If AfectaCxP = True Then

            frmPago = New frmFormaPago()
            frmPago.CreditoPermitido = AfectaCxP
            frmPago.Total = txtTotal.Valor
            frmPago.lblDocumento.Text = cboDocumento.Text

            frmPago.ShowDialog()

            If frmPago.Credito = True Then
                AfectaCxP = True
                pFormaPago = "CREDITO"
            ElseIf frmPago.Contado = True Then
                AfectaCxP = False
                pFormaPago = "CONTADO"
            ElseIf frmPago.Contado = False And frmPago.Credito = False Then
                Return
            End If

            frmPago = Nothing

        Else

            AfectaCxP = False
            pFormaPago = "CONTADO"

        End If

        cn = New clsConexiones.clsConexiones
        cnSQL = New SqlClient.SqlConnection

        ' cn.Conexion opens cnSQL. When it returns False the sub exits without a message of its
        ' own here.
        If cn.Conexion(cnSQL) = False Then
            Exit Sub
        End If

        ' Every command that follows must carry Trans, so that the folio and the document commit
        ' or roll back together.
        Trans = cnSQL.BeginTransaction("COMPRA")

        ' Keeps the folio shown before saving, so the user can be told afterwards if it changed.
        ' For example, if the screen shows 15 and the atomic increment returns 17, the final
        ' message reports 17.
        pFolioAnt = Val(txtFolio.Texto)
        
        pRef = ""


        Try


            ' CInt throws on a non-numeric folio, which lands in the Catch and rolls back. The
            ' returned folio is used by every later field that needs it.
            txtFolio.Texto = cn.IncrementaFolioAtomico(TipoDoctos.ordeCompra, Concepto, CInt(txtFolio.Texto), cnSQL, Trans)


            Dim pCabeza As DataTable
            Dim xCabeza As DataRow
            Dim pPart As DataTable
            Dim xPart As DataRow

            Dim cCrear As New clsCrearTablas.clsCrearTablas

            ' The header table receives exactly one row, built from the form's totals.
            pCabeza = cCrear.OrdenesCompraCabeza

            xCabeza = pCabeza.NewRow


            xCabeza("FECHA") = txtFecha.Fecha
            xCabeza("DOCUMENTO") = Concepto
            xCabeza("SERIE") = txtSerie.Texto
            xCabeza("FOLIO") = txtFolio.Texto
            xCabeza("USUARIO") = txtUsuario.Texto
            xCabeza("STATUS") = "A"


            ' The reference joins Concepto and folio with a hyphen, so folio 17 gives Concepto
            ' followed by "-17".
            xCabeza("REFERENCIA") = Concepto & "-" & txtFolio.Texto

            xCabeza("PROVEEDOR") = txtProveedor.Texto
            xCabeza("SUBTOTAL_ANTES_DESC") = txtSubTotal.Valor
            ' At header level only the discount amount is stored; the percentage is fixed at 0.
            xCabeza("DESCUENTO_PORC") = 0
            xCabeza("DESCUENTO_MONTO") = txtDescuento.Valor


            ' Derived rather than read from a control: a subtotal of 1,000 with a discount of 50
            ' stores 950.
            xCabeza("SUBTOTAL_DESP_DESC") = txtSubTotal.Valor - txtDescuento.Valor

            xCabeza("IVA") = txtIVA.Valor
            xCabeza("IEPS") = txtIEPS.Valor
            xCabeza("TOTAL") = txtTotal.Valor
            xCabeza("OBSERVACIONES") = txtObservaciones.Text


            pCabeza.Rows.Add(xCabeza)


            ' One line row is created per grid row, in grid order.
            pPart = cCrear.ComprasPart(False)

            For pRenglon = 0 To Grid.Rows.Count - 1


                xPart = pPart.NewRow()

                ' The header has not been inserted yet, so its ID is not known at this point and
                ' the link is left at 0.
                xPart("IDDOCTO") = 0
                xPart("NUM_PARTIDA") = pRenglon + 1

                xPart("CODIGO") = Grid(Grid.Columns("CODIGO").Index, pRenglon).Value
                xPart("UMEDIDA") = Grid(Grid.Columns("UMED").Index, pRenglon).Value
                xPart("CANTIDAD") = Grid(Grid.Columns("CANTIDAD").Index, pRenglon).Value
                xPart("COSTO") = Grid(Grid.Columns("COSTO").Index, pRenglon).Value

                ' Empty percentage cells become 0. Otherwise Val reads the leading number of the
                ' cell's text, so unreadable text also yields 0.
                If Grid(Grid.Columns("%IVA").Index, pRenglon).Value Is DBNull.Value Then
                    xPart("IVA_PORC") = 0
                Else
                    xPart("IVA_PORC") = Val(Grid(Grid.Columns("%IVA").Index, pRenglon).Value)
                End If

                If Grid(Grid.Columns("%IEPS").Index, pRenglon).Value Is DBNull.Value Then
                    xPart("IEPS_PORC") = 0
                Else
                    xPart("IEPS_PORC") = Val(Grid(Grid.Columns("%IEPS").Index, pRenglon).Value)
                End If

                If Grid(Grid.Columns("%DESCTO").Index, pRenglon).Value Is DBNull.Value Then
                    xPart("DESCUENTO_PORC") = 0
                Else
                    xPart("DESCUENTO_PORC") = Val(Grid(Grid.Columns("%DESCTO").Index, pRenglon).Value)
                End If

                ' The IVA and IEPS amounts are copied as they stand in the grid, with no
                ' empty-cell substitution.
                xPart("IVA") = Grid(Grid.Columns("IVA").Index, pRenglon).Value

                xPart("IEPS") = Grid(Grid.Columns("IEPS").Index, pRenglon).Value

                If Grid(Grid.Columns("DESCUENTO").Index, pRenglon).Value Is DBNull.Value Then
                    xPart("DESCUENTO") = 0
                Else : xPart("DESCUENTO") = Grid(Grid.Columns("DESCUENTO").Index, pRenglon).Value
                End If

                xPart("SUBTOTAL_ANTES_DESC") = Grid(Grid.Columns("SUBTOTAL").Index, pRenglon).Value
                ' Subtracts the already-stored DESCUENTO, where an empty cell has been replaced by
                ' 0. A subtotal of 200 with a discount of 20 stores 180.
                xPart("SUBTOTAL_DESP_DESC") = Grid(Grid.Columns("SUBTOTAL").Index, pRenglon).Value - xPart("DESCUENTO")

                xPart("TOTAL") = Grid(Grid.Columns("TOTAL").Index, pRenglon).Value


                pPart.Rows.Add(xPart)

            Next


            Dim cDoctos As New clsDocto.clsDocto

            Dim resAtom As Integer

            ' Writes the header and lines to the ORDENES tables on the same connection and
            ' transaction. An exception here skips the Commit and goes to the rollback.
            resAtom = cDoctos.GrabaDoctoAtomico(pCabeza, pPart, "ORDENES", cnSQL, Trans)


            ' Reached only after the folio increment and the save both succeed.
            Trans.Commit()


        Catch ex As Exception

            ' Rolls back, closes and reports the original error. If the rollback itself throws,
            ' its type and message go to the console and the user still sees the original error.
            Try
                Trans.Rollback()
                cnSQL.Close()
                Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, , True, , True)
                Exit Sub

            Catch ex2 As Exception
                Console.WriteLine("Rollback Exception Type: {0}", ex2.GetType())
                Console.WriteLine("  Message: {0}", ex2.Message)
                Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, , True, , True)
                Exit Sub
            End Try
        End Try


        ' Closed only on the success path, because both failure branches leave the sub earlier.
        cnSQL.Close()
        pMsg01 = ""

        ' Adds the folio-change note only when the committed folio differs from the one shown
        ' before saving.
        If Not pFolioAnt = Val(txtFolio.Texto) Then
            pMsg01 = "Por actualización el Folio a cambiado a " & txtFolio.Texto & "."

        End If

        Mensaje("Orden de compra registrada con éxito.", pMsg01, True, , True)

        ' The saved order is frozen: Aceptar is disabled, Nuevo and Imprimir are enabled, the
        ' entry controls are disabled, and the grid takes no user adds, deletes or direct edits.
        lblF9.Visible = True

        btnNuevo.Enabled = True
        btnImprimir.Enabled = True

        btnAceptar.Enabled = False

        txtProveedor.Enabled = False
        txtFecha.Enabled = False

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
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With

    End Sub

    ''' <summary>
    ''' Adds Cantidad to ENLAZADOS of the ORDENES_part row with the given ID, and subtracts the same
    ''' quantity from PENDXRECIBIR of the inventory item. Both updates run on the caller's
    ''' connection and transaction, so they commit or roll back with the caller's other work. For
    ''' example, Cantidad 5 raises ENLAZADOS by 5 and lowers PENDXRECIBIR by 5.
    ''' </summary>
    Private Sub ActualizaPartida(ByVal cnl As SqlClient.SqlConnection, ByVal Trans As SqlClient.SqlTransaction, ByVal ID As Long, ByVal Codigo As String, ByVal Cantidad As Double)

        Dim pCmd As SqlCommand
        Dim pCmdSQL As String
        Dim pTabla As String

        pTabla = "ORDENES"

        pCmd = New SqlCommand

        ' Only the fixed table prefix is concatenated into the SQL; the quantity and ID are passed
        ' as parameters.
        pCmdSQL = "Update " & pTabla & "_part set ENLAZADOS=ENLAZADOS +  @Cantidad where ID= @ID"
        pCmd = New SqlCommand(pCmdSQL, cnl)
        pCmd.Parameters.AddWithValue("@Cantidad", Cantidad)
        pCmd.Parameters.AddWithValue("@ID", ID)
        pCmd.Transaction = Trans
        pCmd.ExecuteNonQuery()

        pCmdSQL = "Update INVENTARIO SET PENDXRECIBIR = PENDXRECIBIR - @Cantidad where Codigo= @Codigo"
        pCmd = New SqlCommand(pCmdSQL, cnl)
        pCmd.Parameters.AddWithValue("@Cantidad", Cantidad)
        ' A Nothing code is sent as an empty string rather than a null parameter.
        pCmd.Parameters.AddWithValue("@Codigo", If(Codigo, ""))
        pCmd.Transaction = Trans
        pCmd.ExecuteNonQuery()

    End Sub

    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        Limpiar()
    End Sub


    ''' <summary>
    ''' Returns the form to entry mode for a new order: totals go to zero, the grid is rebuilt, the
    ''' controls are re-enabled and a next folio is proposed.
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
        txtObservaciones.Enabled = True
        cboDocumento.Enabled = True
        txtDescuentoGeneral.Enabled = True
        btnProveedor.Enabled = False

        txtDiasCredito.Enabled = True

        lblCodigo.Enabled = True
        txtCodigo.Enabled = True

        lblCantidad.Enabled = True
        txtCantidad.Enabled = True

        lblCosto.Enabled = True
        txtCosto.Enabled = True

        lblPDescto.Enabled = True
        txtPDescto.Enabled = True

        txtDescuento.Valor = 0
        ' Enabled earlier in this sub and disabled here, so the net effect is disabled.
        txtDescuentoGeneral.Enabled = False

        lblF9.Visible = False

        With Grid
            ' The data source is detached first, because a DataGridView refuses Rows.Clear while
            ' it is data-bound. ColumnasGrid then rebuilds the columns.
            .DataSource = Nothing
            .Rows.Clear()

        End With


        ColumnasGrid()

        AfectaCxP = auxAfectaCxP

        txtSubTotal.Valor = 0
        txtDescuento.Valor = 0
        txtIVA.Valor = 0
        txtIEPS.Valor = 0
        txtTotal.Valor = 0

        txtObservaciones.Text = ""

        btnExcel.Enabled = True
        ' Only a local proposal: 17 becomes 18, and an empty box becomes 1. Saving may still
        ' replace it with the atomically incremented folio.
        txtFolio.Texto = Val(txtFolio.Texto) + 1

        txtNombreProveedor.Texto = ""

        btnNuevo.Enabled = False
        btnAceptar.Enabled = True

        txtDiasCredito.Texto = ""

        cboDocumento.Enabled = True


        txtIVAP.Enabled = False
        txtIEPSP.Enabled = False

        chkIVA.Enabled = True
        chkDescuento.Enabled = True

        txtObservaciones.Enabled = True


        txtProveedor.Enfoca()
    End Sub

 
    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Builds a ticket from the grid, not from the database. Its width comes from CARACTERES in
    ''' Ticket.ini, with 40 as the default. Only widths 40 and 30 print the banner and column
    ''' header. Any width other than 40 uses the 30-column line layout.
    ''' </summary>
    Private Sub ImprimirCompra()
        
        Dim X As Integer
        Dim Y As Integer
        Dim Formato As String
        Dim pMsg As String
        Dim pCant As Double
        Dim pCosto As Double
        Dim pDescto As Double
        Dim pImporte As Double
        Dim pDescripcion As String
        Dim pTotal As Double
        Dim pColonia As String
        Dim pReferencia As String
        Dim cImp As New clsImpimir


        ' CInt throws if the ini value is not numeric.
        X = CInt(ObtenerDatosIni(AppPath() & "\Ticket.ini", "TICKET", "CARACTERES", 40))

        If X = 40 Then
            Formato = " # # # # # # # # # # # # # # # # # #"
        Else
            Formato = " # # # # # # # # # # # # # #"
        End If

        If X = 40 Then
            Formato = " # # # # # # # # # # # # # # # # # #"
            cImp.TextoCentro(Formato)

            Formato = "### IMPRESION DE COMPRA ###"
            cImp.TextoCentro(Formato)

        ElseIf X = 30 Then
            Formato = " # # # # # # # # # # # # # #"
            cImp.TextoCentro(Formato)

            Formato = "IMPRESION DE COMPRA"
            cImp.TextoCentro(Formato)
        End If


        Formato = "USUARIO: " & GlobalUsuario
        cImp.TextoCentro(Formato)

        pMsg = CStr(txtFecha.Fecha)
        cImp.TextoCentro("FECHA DE IMPRESION: " & pMsg)

        Formato = "------------------------------"
        cImp.TextoCentro(Formato)

        If X = 40 Then
            Formato = "DESCRIPCION       CANT   COSTO   TOTAL"
            cImp.TextoIzquierda(Formato)
        ElseIf X = 30 Then
            Formato = "DESCRPCION    CANT   COSTO"
            cImp.TextoIzquierda(Formato)
        End If

        Formato = "------------------------------"
        cImp.TextoCentro(Formato)


        For Y = 0 To Grid.Rows.Count - 1


            ' The description is cut to its first 15 characters, so it fits columns 1 to 15.
            pDescripcion = Mid(Grid.Item("DESCRIPCION", Y).Value, 1, 15)
            pCant = CDbl(Grid.Item("CANTIDAD", Y).Value)
            pCosto = CDbl(Grid.Item("COSTO", Y).Value)
            pImporte = CDbl(Grid.Item("TOTAL", Y).Value)

            If X = 40 Then
                ' Fixed 40-character line. Each number is right-aligned to end at column 22, 30 or
                ' 38 by starting it at that end column plus one, minus its length. For example, a
                ' quantity "5.00" starts at 19 and ends at 22. The Mid$ statement overwrites in
                ' place and never changes the line's length.
                Formato = Space(40)
                Mid$(Formato, 1, 15) = pDescripcion

                pMsg = Format(pCant, "#,##0.00")
                Mid$(Formato, 23 - Len(pMsg)) = pMsg

                pMsg = Format(pCosto, "#,##0.00")
                Mid$(Formato, 31 - Len(pMsg)) = pMsg

                pMsg = Format(pImporte, "#,##0.00")
                Mid$(Formato, 39 - Len(pMsg)) = pMsg
                cImp.TextoIzquierda(Formato)
            Else

                ' The 30-column layout has no amount column: the quantity ends at column 21 and
                ' the cost at column 28.
                Formato = Space(30)
                Mid$(Formato, 1, 15) = pDescripcion

                pMsg = Format(pCant, "#,##0.00")

                Mid$(Formato, 22 - Len(pMsg)) = pMsg

                pMsg = Format(pCosto, "#,##0.00")

                Mid$(Formato, 29 - Len(pMsg)) = pMsg
                cImp.TextoIzquierda(Formato)

            End If


        Next


        Formato = "----------------------------------------"
        cImp.TextoCentro(Formato)

        If X = 40 Then
            ' The total comes from the form's total box, not from summing the printed lines.
            Formato = "                    TOTAL: " & Format(txtTotal.Valor, "#,##0.00")
            cImp.TextoIzquierda(Formato)
        Else

            Formato = "              TOTAL: " & Format(txtTotal.Valor, "#,##0.00")
            cImp.TextoIzquierda(Formato)

        End If

        ' Two separators add trailing space before Imprimir sends the accumulated lines.
        cImp.Separador()
        cImp.Separador()
        cImp.Imprimir()


    End Sub

    ''' <summary>
    ''' Asks for the print kind. Cancelling does nothing. "MINI" prints the ticket from the grid.
    ''' Any other choice reads the order back from COMPRAS_CAB and COMPRAS_PART by folio and serie,
    ''' writes it to XML and hands that file and the chosen format to the report class.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btnImprimir.Click

        Dim frmImp As New frmImprimir
        frmImp.TDocto = frmImprimir.tipoDocumento.Compras
        frmImp.ShowDialog()


        If frmImp.Ok = False Then
            frmImp = Nothing
            Exit Sub
        End If


        If frmImp.Tipo = "MINI" Then
            ImprimirCompra()

            Exit Sub
        End If

        Dim pFMatricial As String
        pFMatricial = frmImp.Formato

        frmImp = Nothing

        Dim FilePrint As String
        Dim pSQL As String
        Dim cn As clsConexiones.clsConexiones
        Dim cnSQL As SqlConnection
        Dim ds As DataSet
        Dim da As SqlDataAdapter
        Dim dt As DataTable


        Me.Cursor = Cursors.WaitCursor
        cn = New clsConexiones.clsConexiones
        cnSQL = New SqlClient.SqlConnection

        If cn.Conexion(cnSQL) = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Try
        ds = New DataSet

        pSQL = "SELECT     dbo.COMPRAS_CAB.*, dbo.PROVEEDORES.*  FROM dbo.COMPRAS_CAB INNER JOIN  " & _
               "dbo.PROVEEDORES ON dbo.COMPRAS_CAB.PROVEEDOR = dbo.PROVEEDORES.CLAVE  " & _
               "WHERE dbo.COMPRAS_CAB.FOLIO = @FOLIO AND dbo.COMPRAS_CAB.SERIE = @SERIE"


        dt = New DataTable
        ' Finds the document ID first, doubling single quotes so the serie can sit inside the SQL
        ' literal. If no row matches, Rows(0) throws and the Catch reports a print error.
        dt = cn.LeerSQL("SELECT ID FROM COMPRAS_CAB WHERE FOLIO = " & Val(txtFolio.Texto) & " AND SERIE = '" & Replace(txtSerie.Texto, "'", "''") & "'", cnSQL)

        Dim dRow As DataRow
        dRow = dt.Rows(0)

        ' Stored in ID, which fills the @ID parameter of the line query below.
        ID = dRow("ID")
        dt = Nothing

        ' Batched after the header query, so a single Fill returns header plus supplier first and
        ' lines plus inventory second.
        pSQL = pSQL & ";SELECT     dbo.COMPRAS_PART.*, dbo.INVENTARIO.*  FROM   " & _
                      "dbo.COMPRAS_PART INNER JOIN  dbo.INVENTARIO ON dbo.COMPRAS_PART.CODIGO = " & _
                      "dbo.INVENTARIO.CODIGO  WHERE dbo.COMPRAS_PART.IDDOCTO = @ID"


        da = New SqlClient.SqlDataAdapter(pSQL, cnSQL)
        da.SelectCommand.Parameters.AddWithValue("@FOLIO", Val(txtFolio.Texto))
        da.SelectCommand.Parameters.AddWithValue("@SERIE", If(txtSerie.Texto, ""))
        da.SelectCommand.Parameters.AddWithValue("@ID", ID)
        da.Fill(ds)

        ' Names the two result tables in Fill order, so the XML carries these table names.
        ds.Tables(0).TableName = "CABEZA"
        ds.Tables(1).TableName = "PARTIDAS"

        Catch ex As Exception
            cnSQL.Close()
            Me.Cursor = Cursors.Default
            Mensaje("Error al imprimir el documento." & vbCrLf & ex.Message, , True, , True)
            Exit Sub
        End Try

        cnSQL.Close()

        FilePrint = AppPath()

        ' Writes to an XML folder at the root of the application's drive, for example
        ' C:\XML\Compra.xml. That folder must already exist. The schema is included so the reader
        ' of the file recovers the column types.
        FilePrint = System.IO.Path.GetPathRoot(AppPath()) & "XML\Compra.xml"
        ds.WriteXml(FilePrint, XmlWriteMode.WriteSchema)
        Me.Cursor = Cursors.Default
        Dim reporte As New ReportesImpresiones.clsReportesImpresiones
        reporte.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Cadena
        reporte.Titulo = "Reporte de Compra"
        reporte.Periodo = ""

        reporte.SeleccionFormato(pFMatricial, FilePrint)

        reporte = Nothing

    End Sub


    ''' <summary>
    ''' The code box doubles as a command line. F4, + and - act only when the box is empty after
    ''' ActualizaDato; text in the box means the key belongs to code entry. Up moves focus to the
    ''' grid's last row, and Ctrl+F2 only beeps.
    ''' </summary>
    Private Sub txtCodigo_KeyPush(e As System.Windows.Forms.KeyEventArgs) Handles txtCodigo.KeyPush

        Dim pRenglon As Integer
        Dim pCantidad As Integer
        Dim Y As Integer

        If e.KeyCode = Keys.F1 Then

        ElseIf e.KeyCode = Keys.F4 Then

            e.Handled = True

            If Grid.Rows.Count = 0 Then
                Exit Sub
            End If

            txtCodigo.ActualizaDato()

            If Len(txtCodigo.Texto) > 0 Then
                Exit Sub
            End If


            pRenglon = Grid.Rows.Count - 1

            pCantidad = Grid.Columns("CANTIDAD").Index

            ' Edits the grid's current row, which is not necessarily the last row.
            EditarPartida(Grid.CurrentRow.Index)


        ElseIf e.KeyCode = Keys.Up Then

            If Grid.Rows.Count > 0 Then

                Grid.Focus()

                Grid.Rows(Grid.Rows.Count - 1).Selected = True


            End If


        ElseIf e.KeyCode = Keys.Add Then
            e.Handled = True

            If Grid.Rows.Count = 0 Then
                Exit Sub
            End If

            txtCodigo.ActualizaDato()

            If Len(txtCodigo.Texto) > 0 Then
                Exit Sub
            End If

            Y = Grid.Rows.Count - 1
            pCantidad = Grid.Columns("CANTIDAD").Index

            ' Adds one unit to the last line and recalculates that row through Calculos.
            Grid.Item(pCantidad, Y).Value = Grid.Item(pCantidad, Y).Value + 1
            Calculos(Y, True)
            Mensajito("Añadido a ultima partida")
            ' The timer clears the code box after its interval, which lets the short message show
            ' first.
            tmrLimpiar.Enabled = True

        ElseIf e.KeyCode = Keys.Subtract Then

            If Grid.Rows.Count = 0 Then
                Exit Sub
            End If

            txtCodigo.ActualizaDato()

            If Len(txtCodigo.Texto) > 0 Then
                Exit Sub
            End If

            Y = Grid.Rows.Count - 1
            pCantidad = Grid.Columns("CANTIDAD").Index

            ' Never lowers below 1: a quantity of 3 becomes 2, while a quantity of 1 stays 1 and
            ' no message appears.
            If Grid.Item(pCantidad, Y).Value > 1 Then
                Grid.Item(pCantidad, Y).Value = Grid.Item(pCantidad, Y).Value - 1
                Calculos(Y, True)
                Mensajito("Restado a ultima partida")
            End If

            tmrLimpiar.Enabled = True

        ElseIf e.KeyCode = Keys.F2 And e.Modifiers = Keys.Control Then
            Beep()

        End If


    End Sub

    ''' <summary>
    ''' Shows a border around the code box, 124 pixels wide, placed 8 pixels left of it and 23 above
    ''' it.
    ''' </summary>
    Private Sub txtCodigo_txtGotFocus() Handles txtCodigo.txtGotFocus

        Borde.Width = 124
        Borde.Location = New Point(txtCodigo.Left - 8, txtCodigo.Top - 23)

        Borde.Visible = True

    End Sub

    Private Sub txtCodigo_txtLostFocus() Handles txtCodigo.txtLostFocus
        Borde.Visible = False
    End Sub

    

    ''' <summary>
    ''' Sends Tab once the date control loads, moving focus on to the next control.
    ''' </summary>
    Private Sub txtFecha_Load(sender As Object, e As EventArgs) Handles txtFecha.Load
        SendKeys.Send("{TAB}")
    End Sub


    ''' <summary>
    ''' Copies the row's percentages, quantity, cost and description into frmPartida. Only after Ok
    ''' are the percentages, quantity and cost written back; the description never is. Totales then
    ''' recalculates the document. Any exception, such as from a bad row index, is shown as a
    ''' message instead of propagating.
    ''' </summary>
    Private Sub EditarPartida(Renglon As Integer)

        Try
            Dim frm As frmPartida

            frm = New frmPartida
            frm.PDescto = Grid.Item("%DESCTO", Renglon).Value
            frm.PIVA = Grid.Item("%IVA", Renglon).Value
            frm.PIEPS = Grid.Item("%IEPS", Renglon).Value
            frm.Cantidad = Grid.Item("CANTIDAD", Renglon).Value
            frm.Costo = Grid.Item("COSTO", Renglon).Value
            frm.Descripcion = Grid.Item("DESCRIPCION", Renglon).Value
            frm.ShowDialog()

            If frm.Ok = True Then

                Grid.Item("%DESCTO", Renglon).Value = frm.PDescto
                Grid.Item("%IVA", Renglon).Value = frm.PIVA
                Grid.Item("%IEPS", Renglon).Value = frm.PIEPS
                Grid.Item("CANTIDAD", Renglon).Value = frm.Cantidad
                Grid.Item("COSTO", Renglon).Value = frm.Costo

                Totales()
            End If

        Catch ex As Exception
            Mensaje(ex.Message, , True, , True)
        End Try

   
    End Sub


#Region "Eventos del Grid"

    Private Sub Grid_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick

        ' Edits the current row, whichever cell was double-clicked.
        EditarPartida(Grid.CurrentRow.Index)


    End Sub

    Private Sub Grid_RowsAdded(sender As Object, e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles Grid.RowsAdded
        ' Renumbers on every add, so each addition rewrites all the row numbers.
        Numerar()
    End Sub

    ''' <summary>
    ''' Writes 1-based positions into column 0: three rows get 1, 2 and 3.
    ''' </summary>
    Private Sub Numerar()
        Dim Y As Integer

        For Y = 0 To Grid.Rows.Count - 1
            Grid.Item(0, Y).Value = Y + 1
        Next
    End Sub

#End Region

    Private Sub tmrLimpiar_Tick(sender As Object, e As System.EventArgs) Handles tmrLimpiar.Tick
        ' Disables itself first, so the code box is cleared only once per activation.
        tmrLimpiar.Enabled = False
        txtCodigo.Texto = ""
    End Sub



 
End Class
