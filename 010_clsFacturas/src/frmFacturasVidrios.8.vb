' Saves the invoice shown on the form when the user presses Aceptar. It checks the form and asks
' how the invoice is paid, removes incomplete grid rows, and then does all database work inside
' one SQL transaction: inventory checks and movements, the atomic folio, the header and detail
' tables, updates to source remissions, CxC and tickets, and the cash income. The variable i, the
' last grid row index, is set before the transaction and bounds every later grid loop. FormaP and
' the form-level AfectaCxC decide the payment status and the CxC entries. After the commit the
' form is locked read-only and stock is sent to the cloud.
Imports System.Data.SqlClient

Partial Public Class frmFacturasVidrios
    Inherits System.Windows.Forms.Form

    'Botón Aceptar
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim i As Integer
        Dim FormaP As String
        ' Each check shows a message and leaves the method. No connection is opened until all
        ' checks pass, so leaving here writes nothing.
        If cboDocumento.SelectedIndex = -1 Then Mensaje.Mensaje("No se ha especificado el documento.") : cboDocumento.Focus() : Exit Sub
        If Len(txtNombreCliente.Texto) = 0 Then Mensaje.Mensaje("Debes especificar un cliente valido.") : txtCliente.Enfoca() : Exit Sub

        ' At least one row must have a non-empty DESCRIPCION. The first such row jumps past the
        ' error message to HayPartidas.
        For j As Integer = 0 To Grid.Rows.Count - 1
            If Grid(Grid.Columns("DESCRIPCION").Index, j).Value <> "" Then GoTo HayPartidas
        Next
        Mensaje.Mensaje("Debes especificar por lo menos una partida.") : Exit Sub

HayPartidas:
        If txtTotal.Valor = 0 Then Mensaje.Mensaje("No puedes realizar una factura en 0.") : Exit Sub
        ' The vendor is optional only while its field is visible. The question defaults to No, so
        ' pressing Enter cancels the save.
        If txtVendedor.Visible = True And txtVendedor.Texto = "" Then
            Dim resp As MsgBoxResult = MsgBox("No has especificado el vendedor del documento." & vbNewLine & "¿Deseas continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2)
            If resp = MsgBoxResult.No Then Exit Sub
        End If
        ' For a remission on credit, no payment dialog is shown and every grid row, including the
        ' last, is processed.
        If RemisionCredito = True Then
            i = Grid.Rows.Count - 1
        Else

            ' The CLAVECREDITO setting in Conf.ini defaults to False. When it is on, going over
            ' the credit limit needs an authorization key, and the payment dialog below does not
            ' allow cash.
            Dim CredXml As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CLAVECREDITO", False))

            If panelCredito.Visible = True Then
                ' The over-limit check runs only while the credit panel is visible. It compares
                ' the sale total with txtMontoMax, and the user may still go on.
                If txtTotal.Valor > txtMontoMax.Valor Then
                    Dim msgboxres = MsgBox("El monto de la venta más el saldo actual del cliente es mayor al Límite de Crédito del Cliente." & vbCr & "¿Deseas continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2)
                    If msgboxres = MsgBoxResult.No Then Exit Sub

                    If CredXml = True Then
                        Dim c As New clsCrypto.clsCrypto
                        ' The expected key is generated from the current folio and client. The
                        ' user's entry must match it exactly.
                        Dim claveGenerada As String = c.VentaACredito(txtFolio.Texto, txtCliente.Texto)
                        Dim claveAutorizacionCredito As String
                        ' The prompt repeats until exactly 8 characters are typed. Cancelling
                        ' InputBox gives an empty string, so it also repeats.
                        Do
                            claveAutorizacionCredito = InputBox("Introduce la clave de autorización de crédito", "Clave crédito")
                            If Len(claveAutorizacionCredito) <> 8 Then
                                Mensaje.Mensaje("La clave debe tener una longitud de 8 caracteres.")
                            End If
                        Loop Until Len(claveAutorizacionCredito) = 8

                        If claveGenerada <> claveAutorizacionCredito Then
                            Mensaje.Mensaje("Clave de autorización de crédito incorrecta.") : Exit Sub
                        End If
                    End If
                End If
            End If

            ' The default is cash. Only a credit choice in the credit-client branch below changes
            ' FormaP to CREDITO.
            FormaP = "CONTADO"

            ' A credit client who affects CxC may choose credit in the dialog. If neither Credito
            ' nor Contado is set when the dialog closes, the save is abandoned.
            If AfectaCxC = True And lblContado.Text = "CLIENTE DE CREDITO" Then
                Dim FP As New frmFormaPago
                FP.CreditoPermitido = True

                If CredXml = True Then
                    FP.ContadoPermitido = False
                End If

                FP.DesctoContado = 0
                FP.Total = txtTotal.Valor

                FP.lblDocumento.Text = cboDocumento.Text
                FP.ShowDialog()
                FP.Dispose()

                ' Credit keeps AfectaCxC True, so the invoice stays unpaid in CxC. Cash clears
                ' AfectaCxC, so the header is marked as settled.
                If FP.Credito = True Then
                    AfectaCxC = True
                    FormaP = "CREDITO"
                ElseIf FP.Contado = True Then
                    AfectaCxC = False
                    FormaP = "CONTADO"
                ElseIf FP.Contado = False And FP.Credito = False Then
                    Exit Sub
                End If
                FP = Nothing
            Else
                ' For other clients the dialog forbids credit. Whatever is chosen, FormaP ends as
                ' CONTADO, and closing without a choice still cancels the save.
                Dim FP As New frmFormaPago
                FP.lblDocumento.Text = cboDocumento.Text
                FP.CreditoPermitido = False
                FP.DesctoContado = 0
                FP.Total = txtTotal.Valor

                FP.ShowDialog()
                FP.Dispose()

                If FP.Credito = True Then
                ElseIf FP.Contado = True Then
                    AfectaCxC = False
                    FormaP = "CONTADO"
                ElseIf FP.Contado = False And FP.Credito = False Then
                    Exit Sub
                End If
                FP = Nothing
                FormaP = "CONTADO"
            End If
            ' Count - 2 leaves the grid's final row out of every later loop. When the reference
            ' document box is visible but disabled, all rows are included instead.
            i = Grid.Rows.Count - 2
            If txtDoctoReferencia.Visible = True And txtDoctoReferencia.Enabled = False Then
                i = Grid.Rows.Count - 1
            End If
        End If
sigcant:
        ' This pass drops rows that lack a quantity above zero, a code or a description. A blank
        ' %IVA becomes 0 so that later tax calculations get a number.
        For j As Integer = 0 To i
            If Grid(Grid.Columns("%IVA").Index, j).Value Is DBNull.Value Then Grid(Grid.Columns("%IVA").Index, j).Value = 0
            Dim Cant As Double
            ' A DBNull quantity counts as 0. Code and description are only checked for Nothing,
            ' and a missing value becomes an empty string.
            If Grid(Grid.Columns("CANTIDAD").Index, j).Value Is DBNull.Value Then Cant = 0 Else Cant = Grid(Grid.Columns("CANTIDAD").Index, j).Value
            Dim Cod As String
            Dim Descto As String

            If Grid(Grid.Columns("CODIGO").Index, j).Value Is Nothing Then Cod = "" Else Cod = Grid(Grid.Columns("CODIGO").Index, j).Value
            If Grid(Grid.Columns("DESCRIPCION").Index, j).Value Is Nothing Then Descto = "" Else Descto = Grid(Grid.Columns("DESCRIPCION").Index, j).Value

            ' Example: with i = 3 and row 1 empty, row 1 is removed, i becomes 2 and the scan
            ' restarts over rows 0 to 2.
            If Cant > 0 And Cod.Length > 0 And Descto.Length > 0 Then

            Else
                Grid.Rows.RemoveAt(j)
                Grid.Refresh()
                ' Removing a row shifts the later rows up, so the scan starts again from row 0
                ' instead of going on with j (going on would skip the row that moved into position
                ' j), over one row less.
                i -= 1
                GoTo sigcant
            End If
        Next

        Dim Folio As Long
        Dim Conexion As New clsConexiones.clsConexiones

        Me.Cursor = Cursors.WaitCursor

        Dim cnSQL As New SqlConnection
        Dim cmd As SqlCommand
        Dim strSQL As String

        Dim FacturaAntes As Long

        ' FacturaAntes keeps the folio shown before saving. The final message uses it to report
        ' when the atomic folio differs.
        FacturaAntes = Val(txtFolio.Texto)

        ' BeginTransaction needs an open connection, so a True result means cnSQL is open. On
        ' failure only the cursor is restored.
        If Conexion.Conexion(cnSQL) = False Then Me.Cursor = Cursors.Default : Exit Sub

        ' Every write below runs in this transaction. Any exception reaches the Catch, which rolls
        ' all of them back.
        Dim Transaccion As SqlTransaction = cnSQL.BeginTransaction("COMPRA")

        ' mov holds the text returned by CreaCargo. It stays empty when no charge is created,
        ' which the final message depends on.
        Dim mov As String = ""

        Try

            Dim movimientos As New clsMinv.clsMinv

            ' Movements are queued here and written by SalidaAtomica after the document is saved,
            ' under the same condition. They are skipped when settling another register, for daily
            ' or Access daily invoices, and for tickets.
            If gloAfectarInventario = True And IDSaldar = 0 And FactDia = False And FactDiaAccess = False And EsTicket = False Then
                movimientos.Inicializa(False, True)

                movimientos.CostoPromedio = AfectaCtoPromedio
                movimientos.UltimoCosto = AfectaUltCosto

                For j As Integer = 0 To i

                    '<Exceso en ventas con precios abajo de costo
                    Dim strCodigo As String
                    Dim dblCosto As Double
                    Dim dblPrecio As Double

                    strCodigo = Grid(Grid.Columns("CODIGO").Index, j).Value
                    dblPrecio = Grid(Grid.Columns("PRECIO").Index, j).Value    'El precio se calcula sin iva, sin ieps Y SIN DESCTOS

                    ' When VenderAbajo is on, each row's average cost is compared with its price.
                    ' If chkIVA is visible, the cost has IEPS and IVA removed first, and the
                    ' message says the comparison is before taxes.
                    If VenderAbajo = True Then
                        dblCosto = movimientos.DameCostoPromedio(strCodigo, cnSQL, Transaccion)
                        Dim MsjCosto As String = "El Costo NETO del producto " & Grid(Grid.Columns("DESCRIPCION").Index, j).Value & " [" & dblCosto & "] es mayor que el precio de venta NETO [" & dblPrecio & "]" & "¿Deseas continuar con la venta?"
                        If chkIVA.Visible = True Then
                            dblCosto = PrecioMENOSIVA(dblCosto, Grid(Grid.Columns("%IEPS").Index, j).Value, Grid(Grid.Columns("%IVA").Index, j).Value)
                            MsjCosto = "El Costo del producto " & Grid(Grid.Columns("DESCRIPCION").Index, j).Value & " [" & dblCosto & "] es mayor que el precio de venta [" & dblPrecio & "]" & "[ANTES DE IMPUESTOS] " & "¿Deseas continuar con la venta?"
                        End If


                        If dblCosto > dblPrecio Then
                            Dim Resp As MsgBoxResult = MsgBox(MsjCosto, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2)
                            ' Refusing a below-cost sale rolls back the transaction and closes the
                            ' connection before leaving, since no Catch runs on this path.
                            If Resp = MsgBoxResult.No Then
                                Transaccion.Rollback()
                                Me.Cursor = Cursors.Default
                                cnSQL.Close()
                                Exit Sub
                            End If
                        End If
                    End If
                    '>
                    If chkIVA.Visible = True Then dblPrecio = PrecioMENOSIVA(dblPrecio, Grid(Grid.Columns("%IEPS").Index, j).Value, Grid(Grid.Columns("%IVA").Index, j).Value)

                    ' Without a REF column, rows of TIPO V or T move MTS times CANTIDAD, for
                    ' example 2.5 × 4 = 10, and other rows move CANTIDAD. With a REF column, rows
                    ' marked R are not moved and no TIPO is passed.
                    If Grid.Columns("REF") Is Nothing Then
                        If Grid(Grid.Columns("TIPO").Index, j).Value = "V" Or Grid(Grid.Columns("TIPO").Index, j).Value = "T" Then
                            movimientos.AddPartida("F", Grid(Grid.Columns("CODIGO").Index, j).Value, Grid(Grid.Columns("MTS").Index, j).Value * Grid(Grid.Columns("CANTIDAD").Index, j).Value, 0, dblPrecio, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, "", Concepto, txtFolio.Texto, False, True, "MATRIZ", "", False, Grid(Grid.Columns("TIPO").Index, j).Value, 0)
                        Else
                            movimientos.AddPartida("F", Grid(Grid.Columns("CODIGO").Index, j).Value, Grid(Grid.Columns("CANTIDAD").Index, j).Value, 0, dblPrecio, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, "", Concepto, txtFolio.Texto, False, True, "MATRIZ", "", False, Grid(Grid.Columns("TIPO").Index, j).Value, 0)
                        End If
                    Else
                        If Grid(Grid.Columns("REF").Index, j).Value <> "R" Then movimientos.AddPartida("F", Grid(Grid.Columns("CODIGO").Index, j).Value, Grid(Grid.Columns("CANTIDAD").Index, j).Value, 0, dblPrecio, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, "", Concepto, txtFolio.Texto, False, True, "MATRIZ", "", False, "", 0)
                    End If

                Next

                ' Unless negative stock is allowed, the queued partidas are checked against stock
                ' inside the transaction. A failure rolls back and leaves without a message from
                ' this method.
                If gloPermitirNegativos = False Then
                    If movimientos.ValidaInventarioAtomica(cnSQL, Transaccion) = False Then
                        Transaccion.Rollback()
                        cnSQL.Close()
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If

            End If

            ' The folio is taken atomically, starting from the typed one, and may differ from it.
            ' Writing it back to txtFolio makes the header, the references, the income and the
            ' final message use the saved number.
            Folio = Conexion.IncrementaFolioAtomicoFacturas("FACTURAS", txtSerie.Texto, CInt(txtFolio.Texto), cnSQL, Transaccion)
            txtFolio.Texto = Folio

            Dim Documento As System.Data.DataTable
            Dim Pm As DataTable

            Dim Cls As New clsCrearTablas.clsCrearTablas
            ' VariosDescuentos is passed here and also decides below whether DESCUENTO2 and
            ' DESCUENTO3 are filled in the header and the details.
            Documento = Cls.FacturasCabeza(VariosDescuentos)

            Dim a As DataRow = Documento.NewRow
            ' TIPO is the first character of the cboElaboracion text.
            a("TIPO") = Mid(cboElaboracion.Text, 1, 1)
            a("FECHA") = txtFecha.Fecha
            a("FECHAV") = txtFechaVencimiento.Fecha
            a("DOCUMENTO") = Concepto
            a("SERIE") = txtSerie.Texto

            a("FOLIO") = txtFolio.Texto
            a("USUARIO") = txtUsuario.Texto
            a("STATUS") = "A"
            a("REFERENCIA") = txtSerie.Texto & "-" & txtFolio.Texto

            If FormaP = "CONTADO" Then
                a("AFECTA_CXC") = AfectaCxC
            ElseIf FormaP = "CREDITO" Then
                a("AFECTA_CXC") = AfectaCxC
            End If

            ' CARGOS and SALDO always hold the total. SALDADO is False only when the sale affects
            ' CxC, and a CONTADO FormaP sets it back to True further down.
            If AfectaCxC = True Then
                a("CARGOS") = txtTotal.Valor
                a("ABONOS") = 0
                a("SALDO") = txtTotal.Valor
                a("SALDADO") = False
            Else
                a("CARGOS") = txtTotal.Valor
                a("ABONOS") = 0
                a("SALDO") = txtTotal.Valor
                a("SALDADO") = True
            End If
            a("CLIENTE") = txtCliente.Texto
            a("SUBTOTAL_ANTES_DESC") = txtSubTotal.Valor
            a("DESCUENTO_PORC") = txtDescuentoGeneral.Valor

            If VariosDescuentos = True Then
                a("DESCUENTO2") = txtDescto2.Valor
                a("DESCUENTO3") = txtDescto3.Valor
            End If

            a("DESCUENTO_MONTO") = txtDescuento.Valor
            ' Example: a subtotal of 1000 with a 100 discount stores 900.
            a("SUBTOTAL_DESP_DESC") = txtSubTotal.Valor - txtDescuento.Valor
            a("IVA") = txtIVA.Valor
            a("IEPS") = txtIEPS.Valor
            a("TOTAL") = txtTotal.Valor
            a("VENDEDOR") = txtVendedor.Texto
            a("OBSERVACIONES") = txtObservaciones.Text

            a("FORMA_PAGO") = FormaP
            If FormaP = "CONTADO" Then
                a("SALDADO") = True
            End If

            ' The price list is stored 1-based: index 0 is stored as 1, and no selection (-1) is
            ' stored as 0.
            a("LISTA_PRECIOS") = cboPrecio.SelectedIndex + 1

            Documento.Rows.Add(a)

            Pm = New DataTable
            Pm = Cls.FacturasPart(VariosDescuentos)

            Dim Result As Integer
            Dim Cantidad As Double
            Dim Producto As String
            Dim Codigo As String

            ' Rows with no quantity or no description are skipped. NUM_PARTIDA is j + 1, so
            ' numbers follow the grid position and can have gaps.
            For j As Integer = 0 To i
                Cantidad = Val(Grid(Grid.Columns("CANTIDAD").Index, j).Value)
                Producto = Grid(Grid.Columns("DESCRIPCION").Index, j).Value
                Codigo = Grid(Grid.Columns("CODIGO").Index, j).Value
                If Cantidad = 0 Or Producto = "" Then GoTo Siguiente

                Dim o As DataRow = Pm.NewRow
                o("IDDOCTO") = 0
                o("NUM_PARTIDA") = j + 1
                o("CODIGO") = Grid(Grid.Columns("CODIGO").Index, j).Value
                o("TIPO_PROCTO") = "I"
                o("UMEDIDA") = Grid(Grid.Columns("UMED").Index, j).Value
                o("CANTIDAD") = Grid(Grid.Columns("CANTIDAD").Index, j).Value
                o("PRECIO_LISTA") = Grid(Grid.Columns("PRECIO").Index, j).Value

                If Grid(Grid.Columns("%IVA").Index, j).Value Is DBNull.Value Then
                    o("IVA_PORC") = 0
                Else
                    o("IVA_PORC") = Val(Grid(Grid.Columns("%IVA").Index, j).Value)
                End If
                If Grid(Grid.Columns("%IEPS").Index, j).Value Is DBNull.Value Then
                    o("IEPS_PORC") = 0
                Else
                    o("IEPS_PORC") = Val(Grid(Grid.Columns("%IEPS").Index, j).Value)
                End If

                ' With chkIVA hidden, the grid price is kept as PRECIO_LISTA and has IEPS and IVA
                ' removed for PRECIO_SIVA. With chkIVA visible, the grid price is PRECIO_SIVA and
                ' the taxes are added for PRECIO_LISTA.
                If chkIVA.Visible = False Then
                    o("PRECIO_LISTA") = Grid(Grid.Columns("PRECIO").Index, j).Value
                    o("PRECIO_SIVA") = PrecioMENOSIVA(Grid(Grid.Columns("PRECIO").Index, j).Value, o("IEPS_PORC"), o("IVA_PORC"))
                Else
                    o("PRECIO_LISTA") = PrecioMASIVA(Grid(Grid.Columns("PRECIO").Index, j).Value, o("IEPS_PORC"), o("IVA_PORC"))
                    o("PRECIO_SIVA") = Grid(Grid.Columns("PRECIO").Index, j).Value
                End If

                If Grid(Grid.Columns("%DESCTO").Index, j).Value Is DBNull.Value Then
                    o("DESCUENTO_PORC") = 0
                Else
                    o("DESCUENTO_PORC") = Val(Grid(Grid.Columns("%DESCTO").Index, j).Value)
                End If

                If VariosDescuentos = True Then
                    If Grid(Grid.Columns("%DESCTO2").Index, j).Value Is DBNull.Value Then
                        o("DESCUENTO2") = 0
                    Else
                        o("DESCUENTO2") = Val(Grid(Grid.Columns("%DESCTO2").Index, j).Value)
                    End If

                    If Grid(Grid.Columns("%DESCTO3").Index, j).Value Is DBNull.Value Then
                        o("DESCUENTO3") = 0
                    Else
                        o("DESCUENTO3") = Val(Grid(Grid.Columns("%DESCTO3").Index, j).Value)
                    End If
                End If

                o("IVA") = Grid(Grid.Columns("IVA").Index, j).Value
                o("IEPS") = Grid(Grid.Columns("IEPS").Index, j).Value
                o("DESCUENTO") = Grid(Grid.Columns("DESCUENTO").Index, j).Value
                o("PRECIO_CON_DESC") = Grid(Grid.Columns("PREC_DESC").Index, j).Value
                o("SUBTOTAL_ANTES_DESC") = Grid(Grid.Columns("SUBTOTAL").Index, j).Value
                o("SUBTOTAL_DESP_DESC") = Grid(Grid.Columns("SUB_DESC").Index, j).Value
                o("TOTAL") = Grid(Grid.Columns("TOTAL").Index, j).Value

                o("DEVOLUCIONES") = 0
                'I for Remisiones
                If ExisteColumna("ID") = True Then
                    If Grid(Grid.Columns("ID").Index, j).Value Is DBNull.Value = False Then
                        Dim ID As Long
                        ID = Val(Grid(Grid.Columns("ID").Index, j).Value)
                        o("REFERENCIA") = ID
                    Else
                        o("REFERENCIA") = 0
                    End If
                Else
                    o("REFERENCIA") = 0

                End If

                Dim dblPrecio2 As Double

                dblPrecio2 = Grid(Grid.Columns("PRECIO").Index, j).Value

                ' PRECIO_POLITICA always goes through PrecioMENOSIVA with the row's IEPS and IVA
                ' rates, whichever state chkIVA is in.
                dblPrecio2 = PrecioMENOSIVA(dblPrecio2, Grid(Grid.Columns("%IEPS").Index, j).Value, Grid(Grid.Columns("%IVA").Index, j).Value)

                o("PRECIO_POLITICA") = dblPrecio2

                ' The grid's TIPO, ALTO, ANCHO and MTS values are kept in the detail's free text
                ' and number fields.
                o("TXTLIBRE1") = Grid(Grid.Columns("TIPO").Index, j).Value
                o("NUMLIBRE1") = Grid(Grid.Columns("ALTO").Index, j).Value
                o("NUMLIBRE2") = Grid(Grid.Columns("ANCHO").Index, j).Value
                o("NUMLIBRE3") = Grid(Grid.Columns("MTS").Index, j).Value
                ' The row description is copied to the line observations only when
                ' EsFacturaMostrCFDI33 is set.
                If EsFacturaMostrCFDI33 = True Then
                    o("OBSERVACIONES") = Grid(Grid.Columns("DESCRIPCION").Index, j).Value
                End If

                Pm.Rows.Add(o)

Siguiente:
            Next

            ' Rows of gridDescuento are added as TIPO_PROCTO "D" with NUM_PARTIDA 0, apart from
            ' the "I" product rows. SUBTOTAL_DESP_DESC is SUBTOTAL minus DESCUENTO, for example
            ' 500 - 50 = 450.
            If gridDescuento.Rows.Count > 0 Then

                For j As Integer = 0 To gridDescuento.Rows.Count - 1

                    Dim o As DataRow = Pm.NewRow
                    o("TIPO_PROCTO") = "D"
                    o("NUM_PARTIDA") = 0
                    o("CODIGO") = gridDescuento(gridDescuento.Columns("CODIGO").Index, j).Value
                    o("PRECIO_LISTA") = gridDescuento(gridDescuento.Columns("PRECIO").Index, j).Value
                    o("PRECIO_SIVA") = gridDescuento(gridDescuento.Columns("PRECIO").Index, j).Value
                    o("CANTIDAD") = gridDescuento(gridDescuento.Columns("CANTIDAD").Index, j).Value
                    o("SUBTOTAL_ANTES_DESC") = gridDescuento(gridDescuento.Columns("SUBTOTAL").Index, j).Value
                    o("DESCUENTO_UNI") = 0

                    If gridDescuento(gridDescuento.Columns("%IVA").Index, j).Value Is DBNull.Value Then
                        o("IVA_PORC") = 0
                    Else
                        o("IVA_PORC") = Val(gridDescuento(gridDescuento.Columns("%IVA").Index, j).Value)
                    End If
                    If gridDescuento(gridDescuento.Columns("%IEPS").Index, j).Value Is DBNull.Value Then
                        o("IEPS_PORC") = 0
                    Else
                        o("IEPS_PORC") = Val(gridDescuento(gridDescuento.Columns("%IEPS").Index, j).Value)
                    End If
                    If gridDescuento(gridDescuento.Columns("%DESCTO").Index, j).Value Is DBNull.Value Then
                        o("DESCUENTO_PORC") = 0
                    Else
                        o("DESCUENTO_PORC") = Val(gridDescuento(gridDescuento.Columns("%DESCTO").Index, j).Value)
                    End If
                    o("UMEDIDA") = gridDescuento(gridDescuento.Columns("UMED").Index, j).Value
                    o("PRECIO_CON_DESC") = gridDescuento(gridDescuento.Columns("PREC_DESC").Index, j).Value
                    o("DESCUENTO") = gridDescuento(gridDescuento.Columns("DESCUENTO").Index, j).Value
                    o("SUBTOTAL_DESP_DESC") = gridDescuento(gridDescuento.Columns("SUBTOTAL").Index, j).Value - gridDescuento(gridDescuento.Columns("DESCUENTO").Index, j).Value
                    o("IVA") = gridDescuento(gridDescuento.Columns("IVA").Index, j).Value
                    o("IEPS") = gridDescuento(gridDescuento.Columns("IEPS").Index, j).Value
                    o("TOTAL") = gridDescuento(gridDescuento.Columns("TOTAL").Index, j).Value
                    o("PRECIO1") = gridDescuento(gridDescuento.Columns("TOTAL").Index, j).Value
                    o("APLICO_POLITICA") = False
                    o("PRECIO_POLITICA") = 0

                    Pm.Rows.Add(o)

                Next

            End If

            Dim d As New clsDocto.clsDocto

            ' The header and detail tables are saved together under FACTURAS on the same
            ' connection and transaction, so a later failure also undoes them.
            Result = d.GrabaDoctoAtomico(Documento, Pm, "FACTURAS", cnSQL, Transaccion)

            'Descontar Inventario</INI
            If gloAfectarInventario = True And IDSaldar = 0 And FactDia = False And FactDiaAccess = False And EsTicket = False Then movimientos.SalidaAtomica(txtFecha.Fecha, txtFolio.Texto, cnSQL, Transaccion, False, False, True)
            'Descontar Inventario</FIN

            Dim Vuelta As Boolean = False

            cmd = New SqlClient.SqlCommand

            ' When rows come from source documents and strTipo is not F, each valid row with a
            ' positive ID updates its source partida. The update uses the row's REF, code and
            ' quantity, and skips rows the same way the detail loop does.
            If ExisteColumna("ID") = True And strTipo <> "F" Then
                For j As Integer = 0 To i
                    Cantidad = Val(Grid(Grid.Columns("CANTIDAD").Index, j).Value)
                    Producto = Grid(Grid.Columns("DESCRIPCION").Index, j).Value
                    If Cantidad = 0 Or Producto = "" Then GoTo SigCantidad
                    If Grid(Grid.Columns("ID").Index, j).Value Is DBNull.Value = False Then
                        Dim ID As Long
                        ID = Val(Grid(Grid.Columns("ID").Index, j).Value)
                        If ID > 0 Then ActualizaPartida(cnSQL, Transaccion, Grid(Grid.Columns("REF").Index, j).Value, ID, Grid(Grid.Columns("CODIGO").Index, j).Value, Grid(Grid.Columns("CANTIDAD").Index, j).Value)
                    End If
SigCantidad:
                Next
            End If
            ' For a remission, its header is marked C, and its MINV movements are renamed to the
            ' invoice document, Concepto-folio. Quotes are doubled inside the SQL literals.
            If strTipo = "R" Then
                Dim DocFact As String
                DocFact = Concepto & "-" & txtFolio.Texto
                strSQL = "UPDATE REMISIONES_CAB SET STATUS='C' WHERE REFERENCIA='" & Replace(ReferenciaRemision, "'", "''") & "'"
                Conexion.EjecutaSQLAtomico(strSQL, cnSQL, Transaccion)

                Dim DoctoMinv As String = DameDocumento(ReferenciaRemision, cnSQL, Transaccion)
                strSQL = "UPDATE MINV SET DOCUMENTO='" & Replace(DocFact, "'", "''") & "' WHERE DOCUMENTO='" & Replace(DoctoMinv, "'", "''") & "'"
                Conexion.EjecutaSQLAtomico(strSQL, cnSQL, Transaccion)
            End If
            'F for Remisiones

            'I for Remisiones a credito
            If (RemisionCredito = True) Then

                Dim referencia As String = txtSerie.Texto & "-" & txtFolio.Texto
                Dim DocFact As String = Concepto & "-" & txtFolio.Texto

                Dim ts As New DataTable

                ts = Conexion.LeerSQLAtomico("SELECT * FROM CXC WHERE REFERENCIA='" & Replace(referencia, "'", "''") & "' ORDER BY ID", cnSQL, Transaccion)

                For Each t As DataRow In ts.Rows

                    Conexion.EjecutaSQLAtomico("UPDATE CXC SET STATUS='C', CARGO=0, ABONO=0, SALDO=0 WHERE ID=" & t("ID"), cnSQL, Transaccion)

                    If t("TCARGO") = True Then
                        mov = CreaCargo(cnSQL, Transaccion, "Monto Original:" & txtTotal.Valor & ", se facturó con el folio " & txtFolio.Texto)
                    ElseIf t("TABONO") = True Then
                        CreaAbonoXRemision(cnSQL, Transaccion, t("CLIENTE"), t("DOCUMENTO"), t("CONCEPTO"), t("FECHA"), t("FECHAV"), t("TOTAL"), t("VENDEDOR"))
                    End If

                Next
            ElseIf FormaP = "CREDITO" Then
                mov = CreaCargo(cnSQL, Transaccion)
            End If
            'F for Remisiones a credito

            'Ingresos económicos</INI
            If FormaP = "CONTADO" And FormaPago = True And NotaAccess = False And IDSaldar = 0 Then
                Dim tt As New clsFormasPago.clsIngresos
                tt.GrabaIngreso(0, "EFECT", txtTotal.Valor, txtSerie.Texto & "-" & txtFolio.Texto, txtObservaciones.Text, txtFecha.Fecha, 0, False, cnSQL, Transaccion)
                tt = Nothing
            End If

            If NotaAccess = True Then
                If IDSaldar > 0 Then
                    ' Tickets is read from index 1 to UBound. Each ticket's CABEZAS row is marked
                    ' invoiced with serie-folio through parameters, but only when FAccess is
                    ' False.
                    For j As Integer = 1 To UBound(Tickets)
                        If FAccess Then
                        ElseIf FAccess = False Then
                            strSQL = "UPDATE CABEZAS SET STATUS='F', FACTURADO=1, FACTURA=@FACTURA WHERE ID=@ID"
                            cmd = New SqlClient.SqlCommand(strSQL, cnSQL)
                            cmd.Transaction = Transaccion
                            cmd.Parameters.AddWithValue("@FACTURA", txtSerie.Texto & "-" & txtFolio.Texto)
                            cmd.Parameters.AddWithValue("@ID", Tickets(j).ID)
                            Result = cmd.ExecuteNonQuery
                        End If
                    Next
                End If
            ElseIf FactDiaAccess = True Then
                ' Every CABEZAS row in the date range is marked invoiced. The dates are compared
                ' as yyyyMMdd strings, and the status is A when GloActivos is on, otherwise P when
                ' GloPagados is on.
                If FAccess = False Then
                    Dim dt As Date = txtFechaFactIni.Fecha
                    Dim df As Date = txtFechaFactFin.Fecha
                    Dim dti As String = Format(dt, "yyyyMMdd")
                    Dim dfi As String = Format(df, "yyyyMMdd")

                    Dim Estatus As String
                    If GloActivos = True Then
                        Estatus = "A"
                    ElseIf GloPagados = True Then
                        Estatus = "P"
                    End If


                    strSQL = "UPDATE   CABEZAS SET STATUS='F', FACTURADO=1, FACTURA='" & Replace(txtSerie.Texto & "-" & txtFolio.Texto, "'", "''") & "' WHERE STATUS ='" & Estatus & "' and FECHA  BETWEEN '" & dti & "' AND '" & dfi & "' "
                    Conexion.EjecutaSQLAtomico(strSQL, cnSQL, Transaccion)
                End If
            ElseIf FactDia = True Then
                Dim j As Integer

                ' Each of the 8 routes with a non-empty connection string settles its notes for
                ' the date range. These calls are given neither cnSQL nor Transaccion.
                For j = 1 To 8
                    If Len(Rutas(j).Ruta) > 0 Then
                        Dim l As New clsCargarNotas
                        l.strConexion = Rutas(j).Ruta
                        l.SaldaDia(txtFechaFactIni.Fecha, txtFechaFactFin.Fecha, strStatus)
                        l = Nothing
                    End If
                Next

            ElseIf IDSaldar > 0 Then
                ' Settles the single note IDSaldar on the register selected by CajaSaldar.
                Dim l As New clsCargarNotas
                l.strConexion = Rutas(CajaSaldar).Ruta
                l.Saldar(IDSaldar)
                l = Nothing
            End If

            ' The commit is reached only when no exception was raised. The Catch rolls back,
            ' closes and reports the original error. If the rollback itself fails, the inner Catch
            ' writes it to the console and still reports the original error.
            Transaccion.Commit()
        Catch ex As Exception
            Try
                Transaccion.Rollback()
                cnSQL.Close()
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message)
                Exit Sub
            Catch ex2 As Exception
                Console.WriteLine("Rollback Exception Type: {0}", ex2.GetType())
                Console.WriteLine("  Message: {0}", ex2.Message)
                cnSQL.Close()
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message)
                Exit Sub
            End Try
        End Try

        cnSQL.Close()
        Me.Cursor = Cursors.Default

        ' SaldoOtraCaja is taken before IDSaldar and CajaSaldar are cleared, because the cloud
        ' step at the end still needs to know.
        Dim SaldoOtraCaja As Boolean = IDSaldar > 0
        IDSaldar = 0
        CajaSaldar = 0

        Dim msgAdd As String = ""
        ' msgAdd tells the user when the saved folio differs from the one shown before saving.
        If FacturaAntes <> Val(txtFolio.Texto) Then msgAdd = "Por actualización el Folio a cambiado a " & txtFolio.Texto & "."

        ' Any mov text other than CreaCargo's success text is shown as a charge error, even though
        ' the invoice is already committed. An empty mov means no charge was attempted.
        If mov <> "" Then
            If mov <> "Movimiento creado con éxito" Then
                Mensaje.Mensaje("Factura registrada con éxito, pero error al crear el cargo: ", mov)
            Else
                Mensaje.Mensaje("Factura registrada con éxito.", msgAdd)
            End If
        Else
            Mensaje.Mensaje("Factura registrada con éxito.", msgAdd)
        End If


        ' The saved invoice is locked: editing controls are disabled and the grid becomes
        ' read-only. Only Nuevo, Extras and either CFDI or Imprimir, depending on CFDI33, stay
        ' available.
        btnExtras.Enabled = True
        btnSort.Enabled = False
        cboElaboracion.Enabled = False
        txtDescuentoGeneral.Enabled = False
        btnFactNotas.Enabled = False
        btnFactDia.Enabled = False
        btnNuevo.Enabled = True
        If CFDI33 = True Then
            btnCFDI.Enabled = True
            btnImprimir.Enabled = False
        Else
            btnCFDI.Enabled = False
            btnImprimir.Enabled = True
        End If

        btnAceptar.Enabled = False
        txtCliente.Enabled = False
        txtFecha.Enabled = False
        txtVendedor.Enabled = False
        cboPrecio.Enabled = False
        txtDoctoReferencia.Enabled = False
        cboDocumento.Enabled = False

        txtDiasCredito.Enabled = False
        txtObservaciones.Enabled = False
        With Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically 'No Permitir Modificar
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With

        'Ahora actualizaremos las existencias de Inventario Cloud
        If FactDia = False And SaldoOtraCaja = False Then
            Dim p As New clsProcedures.clsProcedures

            p.EnviarExistenciasCloud()
            p = Nothing
        End If
    End Sub

End Class
