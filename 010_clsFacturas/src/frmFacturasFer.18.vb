' Helpers and handlers for this invoice form, working on its grid, header controls and shared
' fields such as Tickets, Concepto, AfectaCxC and ConceptoCxC. DatosCliente and DatosVendedor fill
' and check the header from the customer and seller keys. ActualizaPartida, DameDocumento,
' CreaCargo and CreaAbonoXRemision take the caller's connection and transaction, so their writes
' commit or roll back together with that caller. DatosCliente and SaldaMemo open their own
' connections instead.
Imports System.Data.SqlClient

''' <summary>
''' Members and handlers of the "Fer" invoice that its other pieces call or its controls raise, the same as the
''' invoice form's (frmFacturas), of which this form is a copy: grid helpers, links to the source documents,
''' receivables charge and credit, customer and seller look-up, document choice, new, print, the ticket panel, and
''' SaldaMemo, which marks the memo note's tickets as invoiced.
''' </summary>
Partial Public Class frmFacturasFer

    ''' <summary>
    ''' Grid.Columns by name returns Nothing for an unknown name, so an optional column can be
    ''' probed here without an exception.
    ''' </summary>
    Private Function ExisteColumna(ByVal Columna As String) As Boolean
        If Grid.Columns(Columna) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Tells whether a looked-up row's table carries an optional column, so that column can be
    ''' checked for before it is read.
    ''' </summary>
    Private Function ExisteColumnaEquivalencia(ByVal Columna As String, ByVal dr As DataRow) As Boolean
        If dr.Table.Columns(Columna) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>Applies the general discount to every line and recalculates it.</summary>
    Private Sub RecalcularTodo()
        ' Every row, including a blank one, gets the general value, which replaces any discount
        ' typed on a line. Each row is recalculated right after its discount changes.
        Dim n As Integer
        For n = 0 To Grid.Rows.Count - 1
            Grid.Item(Grid.Columns("%DESCTO").Index, n).Value = txtDescuentoGeneral.Valor
            Calculos(n)
        Next
    End Sub

    ''' <summary>True while no POS ticket has been added to this invoice.</summary>
    Private Function ArrayNulo() As Boolean
        ' Tickets stays Nothing until a ticket is added, so SaldaMemo uses this to skip its work.
        Return Tickets Is Nothing
    End Function

    Private Sub DatosVendedor()

        ' A blank key skips the lookup and leaves any previous error marker in place.
        If Len(txtVendedor.Texto) = 0 Then
            Exit Sub
        End If

        Dim objProcedures As New clsProcedures.clsProcedures
        Dim dr As DataRow

        dr = objProcedures.BuscaVendedor(txtVendedor.Texto)
        ' An unknown key is recognised only by an empty NOMBRE in the row BuscaVendedor returns.
        If Len(dr("NOMBRE")) = 0 Then
            MsgBox("Clave de vendedor invalida.", MsgBoxStyle.Information)
            ErrorProvider1.SetError(txtVendedor, "Clave de vendedor invalida.")
        Else
            ErrorProvider1.Clear()
        End If

        objProcedures = Nothing

    End Sub

    ''' <summary>Adds the invoiced quantity to the linked order, quote or delivery note line.</summary>
    Private Sub ActualizaPartida(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction, ByVal Ref As String, ByVal ID As Long, ByVal Codigo As String, ByVal Cantidad As Double)
        Dim cvSql As SqlCommand
        Dim Tabla As String = ""
        ' P, C and R select the order, quote or delivery-note line table. The ID is the linked
        ' line's ID.
        If Ref = "P" Then
            Tabla = "PEDIDOS"
        ElseIf Ref = "C" Then
            Tabla = "COTIZACIONES"
        ElseIf Ref = "R" Then
            Tabla = "REMISIONES"
        End If

        ' Invoicing 5 units from line ID 40 adds 5 to that line's ENLAZADOS. The cancel handlers
        ' subtract the same amount.
        Dim sql As String = "Update " & Tabla & "_part set ENLAZADOS=ENLAZADOS +  @Cantidad where ID= @ID"
        cvSql = New SqlCommand(sql, cnl)
        cvSql.Transaction = Trans
        cvSql.Parameters.AddWithValue("@Cantidad", Cantidad)
        cvSql.Parameters.AddWithValue("@ID", ID)
        cvSql.ExecuteNonQuery()

        ' Only orders hold stock as pending to fill, so 5 invoiced order units lower PENDXSURTIR
        ' by 5. A Nothing code is sent as an empty string.
        If Ref = "P" Then
            sql = "Update INVENTARIO SET PENDXSURTIR = PENDXSURTIR - @Cantidad where Codigo= @Codigo"
            cvSql = New SqlCommand(sql, cnl)
            cvSql.Transaction = Trans
            cvSql.Parameters.AddWithValue("@Cantidad", Cantidad)
            cvSql.Parameters.AddWithValue("@Codigo", If(Codigo, ""))
            cvSql.ExecuteNonQuery()
        End If
    End Sub

    ''' <summary>The stock document (concept-folio) of the delivery note with this reference.</summary>
    Private Function DameDocumento(ByVal Referencia As String, ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction) As String
        Dim cvSql As New SqlCommand("SELECT DOCUMENTO, FOLIO FROM REMISIONES_CAB WHERE REFERENCIA=@Referencia", cnl)
        ' The caller's transaction is attached, so the read also sees rows that the same save has
        ' already written.
        cvSql.Transaction = Trans
        cvSql.Parameters.AddWithValue("@Referencia", Referencia)
        Dim Tabla As New DataTable
        Tabla.Load(cvSql.ExecuteReader())
        ' No match returns an empty string, and with several matches only the first row counts.
        ' DOCUMENTO "X" and FOLIO 12 give "X-12".
        If Tabla.Rows.Count = 0 Then Return ""
        Return Tabla.Rows(0)("DOCUMENTO") & "-" & Tabla.Rows(0)("FOLIO")
    End Function

    ''' <summary>The receivables charge of this invoice (008 clsCxC, reached late-bound).</summary>
    Private Function CreaCargo(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction, ByVal Observaciones As String) As String

        ' With receivables off globally, no charge is made and the caller gets an empty string.
        If gloAfectarCxC = False Then
            Return ""
        End If
        ' A receivables document with no charge concept only warns and returns an empty string,
        ' without creating a charge.
        If AfectaCxC And ConceptoCxC = "" Then
            modFacturas.Mensaje.Mensaje("No se ha especificado el concepto del Cargo.", "Imposible crear el movimiento en CxC.", True, False, True)
            Return ""
        End If

        Dim clsCargo As Object = Tardio("clsCxC.clsCxC")
        Dim Msg1 As String
        ' The charge amount is the invoice total. It is referenced by serie-folio and by
        ' concept-folio, which are the same two keys the cancel handler passes to
        ' ValidaMovimientoCxC.
        Msg1 = clsCargo.CreaMovimientoCxCAtomico(cnl, Trans, ConceptoCxC, txtUsuario.Texto, txtCliente.Texto, txtVendedor.Texto, txtFecha.Fecha, txtFechaVencimiento.Fecha, True, txtTotal.Valor, txtSerie.Texto & "-" & txtFolio.Texto, Concepto & "-" & txtFolio.Texto, Observaciones, 0, False, False, "A", 0, False, "", "", False, "F")
        clsCargo = Nothing
        Return Msg1
    End Function

    ''' <summary>Re-creates on this invoice a payment that was made on the delivery note it invoices.</summary>
    Private Function CreaAbonoXRemision(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction, ByVal Cliente As String, ByVal Documento As String, ByVal ConceptoAbono As String, ByVal Fecha As Date, ByVal FechaVenc As Date, ByVal Monto As Double, ByVal Vendedor As String) As String
        Dim clsAbono As Object = Tardio("clsCxC.clsCxC")
        Dim Msg1 As String
        ' The payment carries this invoice's serie-folio but the caller's Documento, amount, dates
        ' and seller. It is written in the caller's transaction.
        Msg1 = clsAbono.CreaMovimientoCxCAtomico(cnl, Trans, ConceptoAbono, txtUsuario.Texto, Cliente, Vendedor, Fecha, FechaVenc, True, Monto, txtSerie.Texto & "-" & txtFolio.Texto, Documento, "", 0, False, False, "A", 0, False, "", "", False, "F")
        clsAbono = Nothing
        Return Msg1
    End Function

    ''' <summary>Loads the customer's name, price list, seller, status and credit terms (as the delivery note form does).</summary>
    Private Sub DatosCliente()
        Try
            ' A blank key hides the receivables buttons and disables the customer edit button
            ' before any query runs.
            If Len(txtCliente.Texto) = 0 Then
                btnCliente.Enabled = False
                btnAnalisisCxC.Visible = False
                btnWS.Visible = False
                Exit Sub
            End If

            Dim oData As New clsConexiones.clsConexiones
            Dim cnSIAC As New SqlConnection
            ' The connection is closed right after the read, before any control is touched.
            oData.Conexion(cnSIAC)
            Dim Cmd As New SqlCommand("SELECT NOMBRE, CREDITO, DIAS_CREDITO, DESCTO_CREDITO, DESCTO_CONTADO, SALDO, LIM_CREDITO, STATUS, PRECIO, VENDEDOR FROM CLIENTES WHERE CLAVE=@Clave", cnSIAC)
            Cmd.Parameters.AddWithValue("@Clave", txtCliente.Texto)
            Dim tbl As New DataTable
            tbl.Load(Cmd.ExecuteReader())
            cnSIAC.Close()

            ' An unknown key clears the name and hides the credit widgets. Aceptar keeps its
            ' previous state.
            If tbl.Rows.Count = 0 Then
                modFacturas.Mensaje.Mensaje("El cliente con la clave " & txtCliente.Texto & " no se encontró.", "", True, False, True)
                ErrorProvider1.SetError(txtCliente, "El cliente con la clave " & txtCliente.Texto & " no se encontró.")
                btnCliente.Enabled = False
                lblContado.Visible = False
                txtNombreCliente.Texto = ""
                btnAnalisisCxC.Visible = False
                btnWS.Visible = False
                txtSaldo.Visible = False
                Exit Sub
            End If

            With tbl.Rows(0)
                txtNombreCliente.Texto = .Item("NOMBRE")
                btnCliente.Enabled = True
                ' The due date is reset first, and credit customers overwrite it below.
                txtFechaVencimiento.Fecha = DameFecha()

                ' PRECIO 3 selects combo item 2. PRECIO 0 falls back to the document's list, and
                ' if both are 0 the selection stays as it was.
                If .Item("PRECIO") > 0 Then
                    cboPrecio.SelectedIndex = .Item("PRECIO") - 1
                ElseIf LISTA_PRECIOS > 0 Then
                    cboPrecio.SelectedIndex = LISTA_PRECIOS - 1
                End If

                If txtVendedor.Visible = True Then
                    txtVendedor.Texto = .Item("VENDEDOR")
                End If

                ' A customer with any status other than A disables Aceptar. The return skips the
                ' credit terms and discount, so those keep the previous customer's values.
                If .Item("STATUS") <> "A" Then
                    If .Item("STATUS") = "S" Then
                        MsgBox("El Status del cliente es Suspendido, y no se le puede vender.", MsgBoxStyle.Information)
                    ElseIf .Item("STATUS") = "C" Then
                        MsgBox("El Status del cliente es Cancelado, y no se le puede vender.", MsgBoxStyle.Information)
                    End If
                    btnAceptar.Enabled = False
                    Exit Sub
                Else
                    btnAceptar.Enabled = True
                End If

                ' The credit or cash label and the credit panel appear only when receivables are
                ' on both globally and for this document.
                If gloAfectarCxC And AfectaCxC Then
                    lblContado.Visible = True
                    Dim CLIENTE_CREDITO As Boolean = .Item("CREDITO")
                    panelCredito.Visible = CLIENTE_CREDITO
                    lblDiasCredito.Visible = CLIENTE_CREDITO
                    txtDiasCredito.Visible = CLIENTE_CREDITO
                    txtFechaVencimiento.Visible = CLIENTE_CREDITO
                    If CLIENTE_CREDITO Then
                        lblContado.Text = "CLIENTE DE CREDITO"
                        txtDiasCredito.Texto = .Item("DIAS_CREDITO")
                        btnAnalisisCxC.Visible = True
                        txtlimCredito.Valor = .Item("LIM_CREDITO")
                        txtSaldoTotal.Valor = .Item("SALDO")
                        ' The available credit is the limit minus the balance. A limit of 10000
                        ' with a balance of 12500 gives -2500, which is clamped to 0.
                        txtMontoMax.Valor = .Item("LIM_CREDITO") - .Item("SALDO")
                        If txtMontoMax.Valor < 0 Then txtMontoMax.Valor = 0
                        ' For 30 credit days, the due date becomes the document date plus 30 days.
                        txtFechaVencimiento.Fecha = IncrementaFecha(txtFecha.Fecha, txtDiasCredito.Texto)
                        txtDescuentoGeneral.Valor = .Item("DESCTO_CREDITO")
                    Else
                        txtDescuentoGeneral.Valor = .Item("DESCTO_CONTADO")
                        lblContado.Text = "CLIENTE DE CONTADO"
                        txtDiasCredito.Texto = 0
                    End If
                Else
                    ' Without receivables, the cash discount applies even to credit customers.
                    txtDescuentoGeneral.Valor = .Item("DESCTO_CONTADO")
                End If
                ErrorProvider1.Clear()
            End With
        Catch ex As Exception
            ' Any failure is shown as a plain message, and the controls set before it keep their
            ' new values.
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cboDocumento_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDocumento.SelectedIndexChanged
        ' Doctos holds the document types in the order of the combo items.
        Concepto = Doctos(cboDocumento.SelectedIndex).Clave
        CargaComportamiento(Concepto)
    End Sub


    Private Sub cboDocumento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboDocumento.KeyPress
        ' Enter moves on like Tab.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            ' SendKeys moves focus to the next control in tab order.
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        ' A new invoice opens in a fresh window, as the purchase form does.
        Dim Nueva As New frmFacturasFer
        ' The new window starts empty. Nothing from the current invoice is copied to it.
        Nueva.Show()
        Me.Close()
    End Sub

    ''' <summary>Prints the saved invoice on its format (frmRuta) through the print library, or shows its CFDI once stamped.</summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ' The "&" marks the access key in the caption. btnCFDI's caption is set first because its
        ' handler picks viewing over stamping by that caption.
        If btnImprimir.Text = "&Ver CFDI" Then
            btnCFDI.Text = "Ver CFDI"
            btnCFDI_Click(sender, e)
        Else
            ImprimeDocumento(frmRuta.tipoDocumento.Facturas, "FACTURAS", txtSerie.Texto, txtFolio.Texto, "Impresión de Factura")
        End If
    End Sub

    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        MeteTicket()
    End Sub

    ''' <summary>Marks the tickets of a memo note taken into this invoice as invoiced (after the invoice is saved).</summary>
    Private Sub SaldaMemo()
        If ArrayNulo() Then Exit Sub
        Dim conex As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection
        ' The updates below run on this connection without a transaction. A failure partway leaves
        ' the earlier tickets already marked.
        If conex.Conexion(cn) = False Then Exit Sub
        ' The loop starts at 1, so slot 0 of Tickets is never used. Each ticket is marked by its
        ' own UPDATE.
        For PA As Integer = 1 To UBound(Tickets)
            ' COBROS tickets live in CABEZAS_PAGOS and all others in CABEZAS. Setting STATUS F,
            ' FACTURADO 1 and FACTURA serie-folio is what the counter-sale cancellation undoes by
            ' matching the same FACTURA value.
            Dim cmd As New SqlCommand(If(TIPOCAJA = "COBROS", "UPDATE CABEZAS_PAGOS", "UPDATE CABEZAS") & " SET STATUS='F', FACTURADO=1, FACTURA=@FACTURA WHERE ID=@ID", cn)
            cmd.Parameters.AddWithValue("@FACTURA", txtSerie.Texto & "-" & txtFolio.Texto)
            cmd.Parameters.AddWithValue("@ID", Tickets(PA).ID)
            cmd.ExecuteNonQuery()
        Next
        cn.Close()
    End Sub

End Class
