' Turns the selected point-of-sale ticket into a cash invoice, stamps it as a CFDI, and also keeps
' the listing grid's column widths and draws text on printed pages. The invoice click handler
' confirms with the user and picks a client, then runs one SQL transaction. That transaction takes
' a new folio, writes the header and lines built from GridDetalle, and marks the source ticket
' with status F. Only after the commit does it build a second line table for clsTimbrado. The CFDI
' flags are set without a transaction, and only when stamping reports Ok. Column widths are saved
' to and read from POS.ini under DATOSLISTADO.
Imports clsCFDI

Partial Public Class frmConsultasGartevik
    Inherits System.Windows.Forms.Form

#Region "Facturar CFDI"

    Private Sub btnCFDI_Click(sender As System.Object, e As System.EventArgs) Handles btnCFDI.Click
        Dim Articulo As String
        Dim Descripcion As String
        Dim Cantidad As Double
        Dim Tipo As String
        Dim Reim As Boolean
        Dim Subtotal As Double
        Dim FolioOc As Long
        Dim TRANSP As String
        Dim Tran As SqlClient.SqlTransaction
        Dim Cliente As String

        Dim Serie_OC As String = "A"
        ' This starting value is always overwritten before use, by 1 or by the table's maximum
        ' folio.
        FolioOc = 2000
        Reim = False

        ' A False answer leaves before any database work or cursor change.
        If Mensaje.Mensaje("¿Deseas realizar la factura del ticket seleccionado?", "", True, True, True) = False Then Exit Sub

        Dim frmCliCFDI As New frmClienteCFDI
        ' The dialog opens with the ticket's client, and the user may replace it. The value read
        ' back after Ok is the one that gets invoiced.
        frmCliCFDI.Cliente = Me.txtCliente.Texto
        frmCliCFDI.ShowDialog()
        If Not frmCliCFDI.Ok Then Exit Sub
        Cliente = frmCliCFDI.Cliente
        Dim ObjProc As New clsProcedures.clsProcedures
        If ObjProc.ValidaCliente100(Cliente) = False Then Exit Sub

        Cursor = Cursors.WaitCursor
        ' Val gives 0 for non-numeric text. This number is the folio in the WHERE clauses that
        ' update the ticket's OBSERVACIONES.
        Dim foliocab As Long = Val(Me.txtFolio.Texto)

        Dim objConex As New clsConexiones.clsConexiones
        Dim ConexCxP As New SqlClient.SqlConnection

        ' Conexion fills ConexCxP. On failure the wait cursor is reset, because nothing else would
        ' reset it.
        If objConex.Conexion(ConexCxP) = False Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        ' Every step from the folio read to the status update passes Tran. A failure anywhere
        ' leaves no invoice, no new folio and no changed ticket.
        Tran = ConexCxP.BeginTransaction("COMPRA")
        Try
        TRANSP = ""
        Dim Inv As New clsMinv.clsMinv

        Tipo = "FACT"

        Dim FolioNuevo As Long
        Dim dtCompro As New DataTable
        ' The maximum is taken over the whole table, not per series.
        dtCompro = objConex.LeerSQLAtomico("SELECT MAX(FOLIO) FROM FACTURAS_CAB", ConexCxP, Tran)

        ' An empty table gives DBNull. In that case 1 is the value passed on to the folio
        ' increment.
        If dtCompro(0)(0) Is DBNull.Value Then
            FolioOc = 1
        Else
            FolioOc = dtCompro(0)(0)
        End If

        FolioNuevo = objConex.IncrementaFolioAtomicoFacturas("FACTURAS", Serie_OC, FolioOc, ConexCxP, Tran)

        FolioOc = FolioNuevo

        Dim TablaCmp As New clsCrearTablas.clsCrearTablas
        Dim DTCompras As DataTable
        ' With False, this returns the empty invoice-header table whose row is filled below.
        DTCompras = TablaCmp.FacturasCabeza(False)

        Dim Rencab As DataRow
        Rencab = DTCompras.NewRow

        Rencab("TIPO") = "D"
        Rencab("FECHA") = txtFecha.Fecha
        Rencab("FECHAV") = txtFecha.Fecha
        Rencab("DOCUMENTO") = Tipo
        Rencab("SERIE") = Serie_OC
        Rencab("FOLIO") = FolioOc
        Rencab("USUARIO") = Me.txtUsuario.Texto
        Rencab("STATUS") = "A"
        Rencab("REFERENCIA") = Serie_OC & "-" & FolioOc
        ' As a cash sale, CARGOS and SALDO equal the total, ABONOS is 0, SALDADO is True and
        ' receivables are not touched.
        Rencab("AFECTA_CXC") = False
        Rencab("CARGOS") = txtTotal.Valor
        Rencab("ABONOS") = 0
        Rencab("SALDO") = txtTotal.Valor
        Rencab("SALDADO") = True
        Rencab("CLIENTE") = Cliente
        Rencab("SUBTOTAL_ANTES_DESC") = txtSubtotal.Valor
        Rencab("DESCUENTO_PORC") = 0
        Rencab("DESCUENTO_MONTO") = txtDescuento.Valor
        ' For example, a subtotal of 100 with a discount of 10 stores 90.
        Rencab("SUBTOTAL_DESP_DESC") = txtSubtotal.Valor - txtDescuento.Valor
        Rencab("IVA") = txtIVA.Valor
        Rencab("IEPS") = txtIEPS.Valor
        Rencab("TOTAL") = Me.txtTotal.Valor
        Rencab("VENDEDOR") = GlobalUsuario
        ' Keeps the source ticket's ID in the invoice header.
        Rencab("OBSERVACIONES") = "ID FACTURADO: " & Me.IDNota
        Rencab("FORMA_PAGO") = "CONTADO"
        Rencab("SALDADO") = True
        Rencab("LISTA_PRECIOS") = 1

        DTCompras.Rows.Add(Rencab)

        'Llenar datatable renglones

        Dim DTPartida As DataTable
        DTPartida = New DataTable
        DTPartida = TablaCmp.FacturasPart(False)

        Dim renglon As Integer

        For renglon = 0 To Me.GridDetalle.Rows.Count - 1

            Cantidad = Val(Me.GridDetalle(Me.GridDetalle.Columns("CANTIDAD").Index, renglon).Value)
            Descripcion = Me.GridDetalle(Me.GridDetalle.Columns("DESCRIPCION").Index, renglon).Value
            Articulo = Me.GridDetalle(Me.GridDetalle.Columns("CODIGO").Index, renglon).Value

            ' For a Double, Nothing compares as 0, so a zero quantity or an empty description ends
            ' the loop. Grid rows after it are never invoiced.
            If Cantidad = Nothing Or Descripcion = "" Then
                Exit For
            End If

            ' ***************************************************************************
            '*** AQUI GRABAMOS EL RENGLON EN EL DATATABLE COMPRAS RENGLONES FACTURAS **** 
            ' ***************************************************************************

            Dim RenglonDocto As DataRow
            RenglonDocto = DTPartida.NewRow
            RenglonDocto("IDDOCTO") = 0
            ' Line numbers start at 1.
            RenglonDocto("NUM_PARTIDA") = renglon + 1
            RenglonDocto("CODIGO") = Me.GridDetalle(Me.GridDetalle.Columns("CODIGO").Index, renglon).Value
            RenglonDocto("TIPO_PROCTO") = "I"
            RenglonDocto("UMEDIDA") = Me.GridDetalle(Me.GridDetalle.Columns("UMED").Index, renglon).Value
            RenglonDocto("CANTIDAD") = Me.GridDetalle(Me.GridDetalle.Columns("CANTIDAD").Index, renglon).Value
            RenglonDocto("PRECIO_LISTA") = Me.GridDetalle(Me.GridDetalle.Columns("PRECIO").Index, renglon).Value

            If Me.GridDetalle(GridDetalle.Columns("%IVA").Index, renglon).Value Is System.DBNull.Value Then
                RenglonDocto("IVA_PORC") = 0
            Else
                RenglonDocto("IVA_PORC") = Val(Me.GridDetalle(GridDetalle.Columns("%IVA").Index, renglon).Value)

            End If

            If Me.GridDetalle(GridDetalle.Columns("%IEPS").Index, renglon).Value Is System.DBNull.Value Then
                RenglonDocto("IEPS_PORC") = 0
            Else
                RenglonDocto("IEPS_PORC") = Val(Me.GridDetalle(GridDetalle.Columns("%IEPS").Index, renglon).Value)
            End If
            RenglonDocto("PRECIO_LISTA") = Me.GridDetalle(GridDetalle.Columns("PRECIO").Index, renglon).Value
            RenglonDocto("PRECIO_SIVA") = PrecioMENOSIVA(Me.GridDetalle(GridDetalle.Columns("PRECIO").Index, renglon).Value, RenglonDocto("IEPS_PORC"), RenglonDocto("IVA_PORC"))

            If Me.GridDetalle(GridDetalle.Columns("%DESCTO").Index, renglon).Value Is System.DBNull.Value Then
                RenglonDocto("DESCUENTO_PORC") = 0
            Else
                RenglonDocto("DESCUENTO_PORC") = Val(Me.GridDetalle(GridDetalle.Columns("%DESCTO").Index, renglon).Value)
            End If
            RenglonDocto("IVA") = Me.GridDetalle(GridDetalle.Columns("IVA").Index, renglon).Value
            RenglonDocto("IEPS") = Me.GridDetalle(GridDetalle.Columns("IEPS").Index, renglon).Value
            RenglonDocto("DESCUENTO") = Me.GridDetalle(GridDetalle.Columns("DESCUENTO").Index, renglon).Value
            ' The tax-free price is scaled by the discount. For example, if PrecioMENOSIVA returns
            ' 100 and DESCUENTO_PORC is 10, this gives 100 × 0.9 = 90.
            RenglonDocto("PRECIO_CON_DESC") = PrecioMENOSIVA(Me.GridDetalle(GridDetalle.Columns("PRECIO").Index, renglon).Value, RenglonDocto("IEPS_PORC"), RenglonDocto("IVA_PORC")) * (1 - RenglonDocto("DESCUENTO_PORC") / 100)

            ' Both subtotal columns take the grid's SUBTOTAL unchanged.
            RenglonDocto("SUBTOTAL_ANTES_DESC") = Me.GridDetalle(GridDetalle.Columns("SUBTOTAL").Index, renglon).Value
            RenglonDocto("SUBTOTAL_DESP_DESC") = Me.GridDetalle(GridDetalle.Columns("SUBTOTAL").Index, renglon).Value
            RenglonDocto("TOTAL") = Me.GridDetalle(GridDetalle.Columns("TOTAL").Index, renglon).Value
            RenglonDocto("DEVOLUCIONES") = 0

            ' REFERENCIA holds the grid row's ID only when an ID column exists and the cell is not
            ' DBNull. Otherwise it is 0.
            If ExisteColumna("ID") Then
                If Not Me.GridDetalle(GridDetalle.Columns("ID").Index, renglon).Value Is System.DBNull.Value Then
                    Dim id As Long
                    id = Val(Me.GridDetalle(GridDetalle.Columns("ID").Index, renglon).Value)
                    RenglonDocto("REFERENCIA") = id
                Else
                    RenglonDocto("REFERENCIA") = 0
                End If
            Else
                RenglonDocto("REFERENCIA") = 0
            End If



            '---------------------------------------------------------------------
            Dim PrecioPolitica As Double

            PrecioPolitica = Me.GridDetalle(GridDetalle.Columns("PRECIO").Index, renglon).Value

            ' No price policy is applied. PRECIO_POLITICA is just the grid price passed through
            ' PrecioMENOSIVA with the row's raw %IEPS and %IVA cells.
            RenglonDocto("APLICO_POLITICA") = False

            PrecioPolitica = PrecioMENOSIVA(PrecioPolitica, Me.GridDetalle(GridDetalle.Columns("%IEPS").Index, renglon).Value, Me.GridDetalle(GridDetalle.Columns("%IVA").Index, renglon).Value)
            RenglonDocto("PRECIO_POLITICA") = PrecioPolitica

            DTPartida.Rows.Add(RenglonDocto)
        Next

        Dim RegistroDoc As clsDocto.clsDocto = New clsDocto.clsDocto
        Dim iddocto As Integer


        ' Header and lines are written together inside the same transaction.
        iddocto = RegistroDoc.GrabaDoctoAtomico(DTCompras, DTPartida, "FACTURAS", ConexCxP, Tran)

        ' For example, series A with folio 2001 gives "A-2001". The same text goes into the
        ' ticket's OBSERVACIONES and the listing grid.
        Observaciones = Serie_OC & "-" & FolioOc

        ' This OBSERVACIONES write runs inside Tran, so it is rolled back with the invoice.
        If TIPOCAJA = "COBROS" Then
            ' The ticket table depends on TIPOCAJA. Quotes in NotaActual are doubled so the text
            ' stays a valid SQL literal.
            objConex.EjecutaSQLAtomico("Update CABEZAS_PAGOS set OBSERVACIONES='" & Serie_OC & "-" & FolioOc & "' where TIPO='" & Replace(NotaActual, "'", "''") & "' and folio=" & foliocab, ConexCxP, Tran)
        Else
            objConex.EjecutaSQLAtomico("Update CABEZAS set OBSERVACIONES='" & Serie_OC & "-" & FolioOc & "' where TIPO='" & Replace(NotaActual, "'", "''") & "' and folio=" & foliocab, ConexCxP, Tran)
        End If

        '*** ACTUALIZAMOS EL FOLIO COMO FACTURA PARA QUE YA NO SE PUEDA VOLVER A MODIFICAR ***

        Reim = False
        Dim Conse As New SqlClient.SqlCommand

        If TIPOCAJA = "COBROS" Then
            ' Status F is set by the ticket's ID, while OBSERVACIONES above is matched by TIPO and
            ' folio.
            objConex.EjecutaSQLAtomico("UPDATE CABEZAS_PAGOS SET STATUS='F' WHERE ID=" & Me.IDNota, ConexCxP, Tran)
        Else
            objConex.EjecutaSQLAtomico("UPDATE CABEZAS SET STATUS='F' WHERE ID=" & Me.IDNota, ConexCxP, Tran)
        End If
        Tran.Commit()
        Catch
            Cursor = Cursors.Default
            Tran.Rollback()
            ConexCxP.Close()
            Throw
        End Try
        btnCFDI.Enabled = True

        ' The listing row at PosicionC is updated in place to match the database, without a
        ' reload.
        Me.GridListado("STATUS", Me.PosicionC).Value = "F"
        Me.GridListado("OBSERVACIONES", Me.PosicionC).Value = Serie_OC & "-" & FolioOc

        ' The connection is closed here and opened again only if stamping succeeds.
        ConexCxP.Close()

        Me.lblStatus.Text = "DOCUMENTO FACTURADO"
        lblStatus.Visible = True
        Me.btnCancelar.Enabled = False
        Me.btnCFDI.Enabled = False
        Reim = True

        Cursor = Cursors.Default

        ' This untyped table is what clsTimbrado receives as dtPartidas. Its column names differ
        ' from the saved line table.
        Dim DTPARTIDAS As DataTable = New DataTable

        DTPARTIDAS.Columns.Add("CODIGO")
        DTPARTIDAS.Columns.Add("CANTIDAD")
        DTPARTIDAS.Columns.Add("UMEDIDA")
        DTPARTIDAS.Columns.Add("DESCRIPCION")
        DTPARTIDAS.Columns.Add("PRECIONETO")
        DTPARTIDAS.Columns.Add("PRECIOSINIMP")
        DTPARTIDAS.Columns.Add("SUBTOTAL")
        DTPARTIDAS.Columns.Add("DESCTO")
        DTPARTIDAS.Columns.Add("%DESCTO")
        DTPARTIDAS.Columns.Add("IEPS")
        DTPARTIDAS.Columns.Add("IVA")
        DTPARTIDAS.Columns.Add("TOTAL")
        DTPARTIDAS.Columns.Add("%IEPS")
        DTPARTIDAS.Columns.Add("%IVA")
        DTPARTIDAS.Columns.Add("PRECIOCONDESC")

        Dim drPartidas As DataRow
        For renglon As Integer = 0 To Me.GridDetalle.Rows.Count - 1
            ' This loop rebuilds the lines for stamping. It stops at the first null, empty or zero
            ' CANTIDAD, or empty description, as the line loop above does.
            If Me.GridDetalle(Me.GridDetalle.Columns("CANTIDAD").Index, renglon).Value Is System.DBNull.Value Then Exit For
            If Len(Me.GridDetalle(Me.GridDetalle.Columns("CANTIDAD").Index, renglon).Value) = 0 Then Exit For
            If Val(Me.GridDetalle(Me.GridDetalle.Columns("CANTIDAD").Index, renglon).Value) = 0 Or Me.GridDetalle(Me.GridDetalle.Columns("DESCRIPCION").Index, renglon).Value & "" = "" Then Exit For
            drPartidas = DTPARTIDAS.NewRow

            drPartidas("CODIGO") = Me.GridDetalle(Me.GridDetalle.Columns("CODIGO").Index, renglon).Value
            drPartidas("CANTIDAD") = Me.GridDetalle(Me.GridDetalle.Columns("CANTIDAD").Index, renglon).Value
            drPartidas("UMEDIDA") = Me.GridDetalle(Me.GridDetalle.Columns("UMED").Index, renglon).Value
            drPartidas("DESCRIPCION") = Me.GridDetalle(Me.GridDetalle.Columns("DESCRIPCION").Index, renglon).Value
            drPartidas("PRECIONETO") = Me.GridDetalle(Me.GridDetalle.Columns("PRECIO").Index, renglon).Value
            drPartidas("%DESCTO") = Me.GridDetalle(Me.GridDetalle.Columns("%DESCTO").Index, renglon).Value
            ' PRECIOSINIMP, SUBTOTAL and IEPS are sent as 0. Price, discount, IVA and total come
            ' straight from the grid.
            drPartidas("PRECIOSINIMP") = 0

            drPartidas("SUBTOTAL") = 0
            drPartidas("IEPS") = 0

            drPartidas("DESCTO") = Me.GridDetalle(Me.GridDetalle.Columns("DESCUENTO").Index, renglon).Value
            drPartidas("IVA") = Me.GridDetalle(Me.GridDetalle.Columns("IVA").Index, renglon).Value
            drPartidas("IEPS") = 0

            drPartidas("TOTAL") = Me.GridDetalle(Me.GridDetalle.Columns("TOTAL").Index, renglon).Value
            drPartidas("%IVA") = Me.GridDetalle(Me.GridDetalle.Columns("%IVA").Index, renglon).Value
            drPartidas("%IEPS") = Me.GridDetalle(Me.GridDetalle.Columns("%IEPS").Index, renglon).Value

            DTPARTIDAS.Rows.Add(drPartidas)
        Next

        Dim TimbradoCFDI As clsTimbrado
        TimbradoCFDI = New clsTimbrado

        With TimbradoCFDI

            .FacturaPeriodo = False
            .TipoComprobante = clsTimbrado.tipoTimbrado.efactura
            .Cliente = Cliente
            .Serie = Serie_OC
            .Folio = FolioOc
            .Vendedor = ""
            ' The due date is the ticket date, matching FECHAV in the saved header.
            .FechaVenc = txtFecha.Fecha
            .ListaPrecio = Me.txtPrecio.Texto

            Dim descuento As Double
            Dim IVA2 As Double
            Dim IEPS2 As Double
            Dim total2 As Double

            descuento = Me.txtDescuento.Valor
            IVA2 = Me.txtIVA.Valor
            IEPS2 = Me.txtIEPS.Valor
            Subtotal = Me.txtSubtotal.Valor
            ' The total is recomputed from the text boxes instead of taken from txtTotal. For
            ' example, subtotal 100, discount 10, IVA 14.4 and IEPS 0 give 104.4.
            total2 = Subtotal - descuento + IVA2 + IEPS2

            .Subtotal = Subtotal.ToString
            .Descuento = descuento.ToString
            .IVA = IVA2.ToString
            .IEPS = IEPS2.ToString
            .Total = total2.ToString

            .dtPartidas = DTPARTIDAS

            .PDescto1 = 0.0
            .PDescto2 = 0.0
            .PDescto3 = 0.0
            ' The CFDI flags below depend only on .Ok after this call.
            .Mostrar()

            If .Ok Then
                Me.btnImprimir.Enabled = False
                Me.btnCFDI.Enabled = False

                'Conectar a la Compras

                If objConex.Conexion(ConexCxP) = False Then Exit Sub

                If TIPOCAJA = "COBROS" Then
                    ' These updates run outside any transaction, so a failure in one does not undo
                    ' the other or the saved invoice.
                    objConex.EjecutaSQL("Update CABEZAS_PAGOS set CFDI=1, OBSERVACIONES='" & Serie_OC & "-" & FolioOc & "' where TIPO='" & Replace(NotaActual, "'", "''") & "' and folio=" & foliocab, ConexCxP)
                Else
                    objConex.EjecutaSQL("Update CABEZAS set CFDI=1, OBSERVACIONES='" & Serie_OC & "-" & FolioOc & "' where TIPO='" & Replace(NotaActual, "'", "''") & "' and folio=" & foliocab, ConexCxP)
                End If

                ' The invoice is found by folio together with series.
                objConex.EjecutaSQL("UPDATE FACTURAS_CAB SET CFDI=1 WHERE FOLIO=" & FolioOc & " AND SERIE='" & Serie_OC & "'", ConexCxP)

                ConexCxP.Close()

            End If

        End With

    End Sub

#End Region
    ''' <summary>
    ''' Does nothing. Widths are saved only by ColumnWidthChanged.
    ''' </summary>
    Private Sub GridListado_ColumnMinimumWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles GridListado.ColumnMinimumWidthChanged
    End Sub

    Private Sub GridListado_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles GridListado.ColumnWidthChanged
        ' Saves each width under the column's name, where AjustaGrid reads it back.
        EscribirDatosIni(AppPath() & "\POS.ini", "DATOSLISTADO", e.Column.Name, e.Column.Width)
    End Sub
    ''' <summary>
    ''' Applies saved widths to the listing grid's columns. Columns with no saved entry keep their
    ''' current width.
    ''' </summary>
    Private Sub AjustaGrid()
        Dim Ancho As Integer
        Dim NCampo As String

        Dim k As Integer
        For k = 0 To Me.GridListado.Columns.Count - 1
            NCampo = Me.GridListado.Columns(k).Name

            ' A missing key returns "-1", which the check below skips.
            Ancho = Val(ObtenerDatosIni(AppPath() & "\POS.ini", "DATOSLISTADO", NCampo, "-1"))
            If Not Ancho = -1 Then
                Me.GridListado.Columns(k).Width = Ancho

            End If
        Next
    End Sub
    ''' <summary>
    ''' Draws one string in black Arial, 12 points unless a size is given. The font and format are
    ''' disposed after each call.
    ''' </summary>
    Private Sub ImprimeTexto(ByVal Texto As String, ByVal X As Integer, ByVal Y As Integer, ByVal Alineación As sAlineacion, ByVal e As System.Drawing.Printing.PrintPageEventArgs, Optional ByVal Tamaño As Integer = 12)
        Dim f As New Font("Arial", Tamaño)
        Dim sf As New StringFormat(StringFormatFlags.NoClip)
        ' With right alignment the text is placed at the right and bottom of an 80-pixel-wide box
        ' that starts at X. For example, X = 100 puts the right edge at 180.
        If Alineación = sAlineacion.Derecha Then
            sf.Alignment = StringAlignment.Far
            sf.LineAlignment = StringAlignment.Far
            e.Graphics.DrawString(Texto, f, Brushes.Black, New Rectangle(X, Y, 80, f.Height), sf)
        Else
            ' Other alignments draw with the top-left corner at X, Y.
            e.Graphics.DrawString(Texto, f, Brushes.Black, X, Y)
        End If

        f.Dispose() : sf.Dispose()
    End Sub


End Class
