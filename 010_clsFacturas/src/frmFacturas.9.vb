' Saves a sales invoice when the accept button is pressed. It checks the form, asks how the sale
' is paid, and drops incomplete grid rows. Then, in one SQL transaction, it takes the next folio,
' checks costs and stock, and builds header and line DataTables for clsDocto to save. In the same
' transaction it posts the inventory outflow, updates source remission or ticket records, and
' creates receivable charges or a cash income entry before committing. Form-level flags
' (RemisionCredito, AfectaCxC, IDSaldar, FactDia, NotaAccess and others) choose which of these
' steps run. After a successful commit the form is locked against further edits.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports clsFacturas.modFacturas
Imports clsCrypto.clsCrypto
Imports clsCrearTablas.clsCrearTablas
Imports clsDocto.clsDocto
Imports clsMinv.clsMinv
Imports clsFormasPago.clsIngresos


Partial Public Class frmFacturas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every Exit Sub before the transaction starts leaves the database untouched. After
    ''' BeginTransaction, each exit path rolls back and closes the connection, except the final
    ''' commit path.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' A document type must be chosen first, because its text is shown on the payment form and
        ' Concepto is used as the document name in movements.
        If cboDocumento.SelectedIndex = -1 Then
            Mensaje.Mensaje("No se ha especificado el documento.", "", True, False, True)
            cboDocumento.Focus()
            Exit Sub
        End If

        ' A client counts as valid only when the client-name field has text.
        If Len(txtNombreCliente.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar un cliente valido.", "", True, False, True)
            txtCliente.Enfoca()
            Exit Sub
        End If

        '---------------Validacion de RENGLON VACIO--------------------------'
        For Renglon = 0 To Grid.Rows.Count - 1
            ' Jumps out on the first row whose description is not blank. If the loop finishes, no
            ' row had a description, so the save is refused.
            If Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value <> "" Then
                GoTo continuar
            End If
        Next
        Mensaje.Mensaje("Debes especificar por lo menos una partida.", "", True, False, True)
        Exit Sub

continuar:
        ' The salesperson is optional, but the user must confirm. No is the default button, so
        ' pressing Enter cancels.
        If txtVendedor.Visible = True And txtVendedor.Texto = "" Then
            If MsgBox("No has especificado el vendedor del documento." + vbCrLf + "¿Deseas continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question) = MsgBoxResult.No Then
                Exit Sub
            End If

        End If
        ' A zero total is rejected before any payment or database step.
        If txtTotal.Valor = 0 Then
            Mensaje.Mensaje("No puedes realizar una factura en 0.", "", True, False, True)
            Exit Sub
        End If
        '-------------------------------------------------------------------'

        Dim claveCredito As Boolean
        ' In the cleanup loop below, Factura holds the row quantity and cliente holds the article
        ' code. descripcion and strFecha are reused later for line text and SQL statements.
        Dim Factura As Double
        Dim cliente, descripcion, strFecha As String
        Dim digitoC As String
        Dim tipo As String


        ' Payment type is chosen only for ordinary sales. When RemisionCredito is True, tipo keeps
        ' no value, so later tests against "CONTADO" or "CREDITO" all fail and the receivable work
        ' is done by the remission branch instead.
        If RemisionCredito = False Then
            ' CLAVECREDITO in Conf.ini turns on the credit-key check and, for credit clients,
            ' hides the cash option. It defaults to False.
            claveCredito = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CLAVECREDITO", False)
            tipo = "CONTADO"

            ' Applies only when the credit panel is shown and the total exceeds txtMontoMax. For
            ' example, a total of 12,000 against a limit of 10,000 first asks for confirmation,
            ' then possibly for an authorization key.
            If panelCredito.Visible = True Then
                If txtTotal.Valor > txtMontoMax.Valor Then
                    If MsgBox("El monto de la venta más el saldo actual del cliente es mayor al Límite de Crédito del Cliente." + vbCr + "¿Deseas continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                    If claveCredito = True Then
                        Dim objEncrypDic As New clsCrypto.clsCrypto
                        Dim strClaveTemp As String
                        ' The expected key is computed by clsCrypto from the current folio and
                        ' client code, so it changes with every invoice and client.
                        strClaveTemp = objEncrypDic.VentaACredito(txtFolio.Texto, txtCliente.Texto)
                        ' Only a reply of exactly 8 characters ends the loop. An empty reply,
                        ' including Cancel, repeats the prompt.
                        Do
                            digitoC = InputBox("Introduce la clave de autorización de crédito", "Clave crédito")
                            If Len(digitoC) <> 8 Then Mensaje.Mensaje("La clave debe tener una longitud de 8 caracteres.", "", True, False, True)
                        Loop While Len(digitoC) <> 8
                        ' A wrong key aborts before any connection is opened.
                        If strClaveTemp <> digitoC Then
                            Mensaje.Mensaje("Clave de autorización de crédito incorrecta.", "", True, False, True)
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' Credit clients that affect receivables may choose credit on the payment form. A
            ' Credito result sets tipo to CREDITO and keeps AfectaCxC. Contado clears AfectaCxC.
            ' Closing the form without a choice aborts the save.
            If AfectaCxC = True And lblContado.Text = "CLIENTE DE CREDITO" Then 'FORMA DE PAGO
                Dim frmCon As New frmFormaPago
                frmCon.CreditoPermitido = True
                ' With the credit key enabled, a credit client cannot pay cash here, so the only
                ' choices left are credit or abandoning.
                If claveCredito = True Then frmCon.ContadoPermitido = False
                frmCon.DesctoContado = 0
                frmCon.Total = txtTotal.Valor
                frmCon.lblDocumento.Text = cboDocumento.Text
                frmCon.ShowDialog()
                frmCon.Dispose()

                If frmCon.Credito = True Then
                    AfectaCxC = True
                    tipo = "CREDITO"
                ElseIf frmCon.Contado = True Then
                    AfectaCxC = False
                    tipo = "CONTADO"
                ElseIf frmCon.Contado = False And frmCon.Credito = False Then
                    Exit Sub
                End If

                frmCon = Nothing
            Else
                ' Other clients get a payment form without credit. Whatever it returns, tipo ends
                ' as CONTADO, and the save goes on unless neither option was chosen.
                Dim frmCon As New frmFormaPago
                frmCon.lblDocumento.Text = cboDocumento.Text
                frmCon.CreditoPermitido = False
                frmCon.DesctoContado = 0
                frmCon.Total = txtTotal.Valor
                frmCon.ShowDialog()
                frmCon.Dispose()

                If frmCon.Credito = True Then
                ElseIf frmCon.Contado = True Then
                    AfectaCxC = False
                    tipo = "CONTADO"
                ElseIf frmCon.Contado = False And frmCon.Credito = False Then
                    Exit Sub
                End If

                frmCon = Nothing
                tipo = "CONTADO"
            End If
        End If

' Cleanup restarts here after each removal, because RemoveAt shifts the rows below and h must be
' recomputed. h normally stops one row short of the end to skip the grid's new-row line. With a
' visible but disabled reference field, the last row is included as well.
valida:
        Dim h As Integer = Grid.Rows.Count - 2
        If txtDoctoReferencia.Visible = True And txtDoctoReferencia.Enabled = False Then
            h = Grid.Rows.Count - 1
        End If

        For Renglon = 0 To h
            ' A null IVA percentage becomes 0, so the tax helpers and cost checks below never
            ' receive DBNull.
            If Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value Is DBNull.Value Then Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = 0
            If Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
                Factura = 0
            Else
                Factura = Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value
            End If
            If Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value Is Nothing Then
                cliente = ""
            Else
                cliente = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
            End If
            If Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value Is Nothing Then
                descripcion = ""
            Else
                descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value
            End If
            ' A row is kept only when its quantity is above 0 and both code and description are
            ' non-empty. For example, a row with quantity 0 is removed and the scan starts again
            ' from row 0.
            If Factura > 0 And cliente.Length > 0 And descripcion.Length > 0 Then
            Else
                Grid.Rows.RemoveAt(Renglon)
                Grid.Refresh()
                GoTo valida
            End If
        Next

        Me.Cursor = Cursors.WaitCursor

        Dim folAtomico As Long

        ' The typed folio is kept so it can be compared after the atomic folio is assigned. The
        ' user is told if the two differ.
        Dim folioAnterior As Long = Val(txtFolio.Texto)
        Dim cliCon As New clsConexiones.clsConexiones
        Dim conexion1 As New SqlConnection
        Dim trans As SqlClient.SqlTransaction
        Dim mensajeCxC As String = ""

        ' All writes below share this connection and the transaction named COMPRA, so a rollback
        ' undoes folio, document, inventory and receivable changes together.
        If cliCon.Conexion(conexion1) = False Then Exit Sub
        trans = conexion1.BeginTransaction("COMPRA")

        Try

            'Obtiene folio usando el procedimiento almacenado
            folAtomico = cliCon.IncrementaFolioAtomicoFacturas("FACTURAS", txtSerie.Texto, CInt(txtFolio.Texto), conexion1, trans)
            ' Every later step reads txtFolio.Texto, so writing the assigned folio back here keeps
            ' header, movements, references and SQL updates on the same number.
            txtFolio.Texto = folAtomico

            Dim objMovimientos As New clsMinv.clsMinv
            ' Inventory is moved only for normal invoices: the global inventory flag is on, no
            ' note is being settled, and the document is not a day invoice, an Access day invoice
            ' or a ticket. The identical test before SalidaAtomica keeps the two steps paired.
            If gloAfectarInventario = True And IDSaldar = 0 And FactDia = False And FactDiaAccess = False And EsTicket = False Then
                objMovimientos.Inicializa(False, True)
                objMovimientos.CostoPromedio = AfectaCtoPromedio
                objMovimientos.UltimoCosto = AfectaUltCosto

                For J = 0 To h
                    Dim codigoArticulo As String = Grid.Item(Grid.Columns("CODIGO").Index, J).Value
                    Dim precioValidArt As Double

                    ' The net selling price depends on POLITICA. "K" uses the policy price,
                    ' adjusted by PrecioRealPoliticaKitts against the grid price. "$" uses the PP
                    ' column. Any other value uses PREC_DESC. A null POLITICA falls back to
                    ' PRECIO.
                    If Grid.Item(Grid.Columns("POLITICA").Index, J).Value Is DBNull.Value = False Then
                        If Grid.Item(Grid.Columns("POLITICA").Index, J).Value = "K" Then
                            precioValidArt = PrecioPolitica(codigoArticulo)
                            precioValidArt = PrecioRealPoliticaKitts(codigoArticulo, precioValidArt, Grid.Item(Grid.Columns("PRECIO").Index, J).Value)
                        ElseIf Grid.Item(Grid.Columns("POLITICA").Index, J).Value = "$" Then
                            precioValidArt = Val(Grid.Item(Grid.Columns("PP").Index, J).Value)
                        Else
                            precioValidArt = Grid.Item(Grid.Columns("PREC_DESC").Index, J).Value
                        End If
                    Else
                        precioValidArt = Grid.Item(Grid.Columns("PRECIO").Index, J).Value
                    End If

                    'Validaciones de Venta del costo
                    If VenderAbajo = True Then

                        ' Average cost is read inside the same transaction. When chkIVA is
                        ' visible, grid prices are before taxes, so the cost is stripped of IEPS
                        ' and IVA and the message wording changes to match.
                        Dim costoValidArt As Double = objMovimientos.DameCostoPromedio(codigoArticulo, conexion1, trans)
                        Dim textoMensaje As String

                        textoMensaje = "El Costo NETO del producto " & Grid.Item(Grid.Columns("DESCRIPCION").Index, J).Value & " [" & costoValidArt & "] es mayor que el precio de venta NETO [" & precioValidArt & "]" & "¿Deseas continuar con la venta?"
                        If chkIVA.Visible = True Then
                            costoValidArt = PrecioMENOSIVA(costoValidArt, Grid(Grid.Columns("%IEPS").Index, J).Value, Grid(Grid.Columns("%IVA").Index, J).Value)
                            textoMensaje = "El Costo del producto " & Grid.Item(Grid.Columns("DESCRIPCION").Index, J).Value & " [" & costoValidArt & "] es mayor que el precio de venta [" & precioValidArt & "]" & "[ANTES DE IMPUESTOS] ¿Deseas continuar con la venta?"
                        End If

                        ' Example: a cost of 80 against a price of 75 asks the user. Answering No
                        ' rolls back everything done so far, including the folio increment.
                        If costoValidArt > precioValidArt Then
                            If MsgBox(textoMensaje, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question) = MsgBoxResult.No Then
                                trans.Rollback()
                                Me.Cursor = Cursors.Default
                                conexion1.Close()
                                Exit Sub
                            End If
                        End If
                    End If
                    ' When chkIVA is visible, the price given to the inventory movement is run
                    ' through PrecioMENOSIVA with the row's IEPS and IVA rates.
                    If chkIVA.Visible = True Then
                        precioValidArt = PrecioMENOSIVA(precioValidArt, Grid(Grid.Columns("%IEPS").Index, J).Value, Grid(Grid.Columns("%IVA").Index, J).Value)
                    End If

                    ' Without a REF column, every row is added with its TIPO value. With one, rows
                    ' marked "R" get no new movement. For remission sources, the existing MINV
                    ' rows are re-labelled to this invoice further down instead.
                    If Grid.Columns("REF") Is Nothing Then
                        objMovimientos.AddPartida("F", Grid.Item(Grid.Columns("CODIGO").Index, J).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, J).Value, 0, precioValidArt, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, txtVendedor.Texto, Concepto, txtFolio.Texto, False, True, "MATRIZ", "", False, Grid.Item(Grid.Columns("TIPO").Index, J).Value, 0)
                    ElseIf Grid.Item(Grid.Columns("REF").Index, J).Value <> "R" Then
                        objMovimientos.AddPartida("F", Grid.Item(Grid.Columns("CODIGO").Index, J).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, J).Value, 0, precioValidArt, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, txtVendedor.Texto, Concepto, txtFolio.Texto, False, True, "MATRIZ", "", False, "", 0)
                    End If
                Next

                ' The stock check runs once, after all lines are queued, so it sees the combined
                ' quantities. A failure rolls back without saving anything.
                If gloPermitirNegativos = False Then
                    If objMovimientos.ValidaInventarioAtomica(conexion1, trans) = False Then
                        trans.Rollback()
                        conexion1.Close()
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If
            End If

            '-----INICIO GUARDA CABEZA--------
            Dim creaDocto As New clsCrearTablas.clsCrearTablas
            ' VariosDescuentos is passed so the header schema includes the DESCUENTO2 and
            ' DESCUENTO3 columns filled below.
            Dim dt1 As DataTable = creaDocto.FacturasCabeza(VariosDescuentos)
            ' The MONEDA flag adds a Double TC column before the row is created, so the exchange
            ' rate from txtTC can be stored.
            Dim USADOCS33 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MONEDA", False)

            If USADOCS33 = True Then
                Dim column As New DataColumn("TC")
                column.DataType = System.Type.GetType("System.Double")
                dt1.Columns.Add(column)
            End If

            Dim drCab As DataRow = dt1.NewRow

            If USADOCS33 = True Then drCab("TC") = txtTC.Valor

            ' TIPO keeps only the first character of the elaboration choice.
            drCab("TIPO") = Mid(cboElaboracion.Text, 1, 1)
            drCab("FECHA") = txtFecha.Fecha
            drCab("FECHAV") = txtFechaVencimiento.Fecha
            drCab("DOCUMENTO") = Concepto
            drCab("SERIE") = txtSerie.Texto
            drCab("FOLIO") = txtFolio.Texto
            drCab("USUARIO") = txtUsuario.Texto
            drCab("STATUS") = "A"
            ' REFERENCIA is serie and folio joined by a hyphen, for example "A-125". The same
            ' string is used for the CXC lookup and the cash income entry.
            drCab("REFERENCIA") = txtSerie.Texto + "-" + txtFolio.Texto
            If tipo = "CONTADO" Then
                drCab("AFECTA_CXC") = AfectaCxC
            ElseIf tipo = "CREDITO" Then
                drCab("AFECTA_CXC") = AfectaCxC
            End If
            ' Charges, credits and balance are set the same way in both branches. Only SALDADO
            ' differs: it stays open when the sale affects receivables.
            If AfectaCxC = True Then
                drCab("CARGOS") = txtTotal.Valor
                drCab("ABONOS") = 0
                drCab("SALDO") = txtTotal.Valor
                drCab("SALDADO") = False
            Else
                drCab("CARGOS") = txtTotal.Valor
                drCab("ABONOS") = 0
                drCab("SALDO") = txtTotal.Valor
                drCab("SALDADO") = True
            End If
            drCab("CLIENTE") = txtCliente.Texto
            drCab("SUBTOTAL_ANTES_DESC") = txtSubTotal.Valor
            drCab("DESCUENTO_PORC") = txtDescuentoGeneral.Valor

            If VariosDescuentos = True Then
                drCab("DESCUENTO2") = txtDescto2.Valor
                drCab("DESCUENTO3") = txtDescto3.Valor
            End If

            drCab("DESCUENTO_MONTO") = txtDescuento.Valor
            drCab("SUBTOTAL_DESP_DESC") = txtSubTotal.Valor - txtDescuento.Valor
            drCab("IVA") = txtIVA.Valor
            drCab("IEPS") = txtIEPS.Valor
            drCab("TOTAL") = txtTotal.Valor
            drCab("VENDEDOR") = txtVendedor.Texto
            drCab("OBSERVACIONES") = txtObservaciones.Text
            drCab("FORMA_PAGO") = tipo

            ' A cash sale is always marked settled, even if AfectaCxC was left True.
            If tipo = "CONTADO" Then
                drCab("SALDADO") = True
            End If

            ' The price list is stored 1-based, so the first combo entry is saved as 1.
            drCab("LISTA_PRECIOS") = cboPrecio.SelectedIndex + 1

            ' The RETENCION flag controls whether the withholding rates and amounts are stored on
            ' the header.
            Dim RET As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RETENCION", False)
            If RET = True Then
                drCab("PRET_IVA") = txtPRetIVA.Valor
                drCab("PRET_ISR") = txtPRetISR.Valor
                drCab("RETENCIONIVA") = txtRetencionIVA.Valor
                drCab("RETENCIONISR") = txtRetencionISR.Valor
            End If

            dt1.Rows.Add(drCab)

            '---------------CREA PARTIDAS-------------------'
            Dim dtP As New DataTable
            dtP = creaDocto.FacturasPart(VariosDescuentos)
            Dim Cant, precioCD As Double
            Dim strCodigo As String
            Dim idReferencia As Long


            ' Lines are numbered from 1 in grid order. The first row with quantity 0 or no
            ' description ends the loop, though the cleanup above normally leaves none.
            For Renglon1 = 0 To h

                Cant = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon1).Value)
                descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon1).Value
                strCodigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon1).Value
                If Cant = 0 Or descripcion = "" Then Exit For
                Dim drP As DataRow = dtP.NewRow()
                ' IDDOCTO is left at 0 here. Header and lines are handed together to
                ' GrabaDoctoAtomico.
                drP("IDDOCTO") = 0
                drP("NUM_PARTIDA") = Renglon1 + 1
                drP("CODIGO") = Grid.Item(Grid.Columns("CODIGO").Index, Renglon1).Value
                drP("TIPO_PROCTO") = "I"
                drP("UMEDIDA") = Grid.Item(Grid.Columns("UMED").Index, Renglon1).Value
                drP("CANTIDAD") = Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon1).Value
                drP("PRECIO_LISTA") = Grid.Item(Grid.Columns("PRECIO").Index, Renglon1).Value

                If Grid.Item(Grid.Columns("%IVA").Index, Renglon1).Value Is DBNull.Value Then
                    drP("IVA_PORC") = 0
                Else
                    drP("IVA_PORC") = Val(Grid.Item(Grid.Columns("%IVA").Index, Renglon1).Value)
                End If
                If Grid.Item(Grid.Columns("%IEPS").Index, Renglon1).Value Is DBNull.Value Then
                    drP("IEPS_PORC") = 0
                Else
                    drP("IEPS_PORC") = Val(Grid.Item(Grid.Columns("%IEPS").Index, Renglon1).Value)
                End If

                ' With chkIVA hidden, grid prices include taxes: the list price is the grid price
                ' and PRECIO_SIVA removes IEPS and IVA. With chkIVA shown, the grid price is
                ' pre-tax and the list price adds the taxes.
                If chkIVA.Visible = False Then
                    drP("PRECIO_LISTA") = Grid.Item(Grid.Columns("PRECIO").Index, Renglon1).Value
                    drP("PRECIO_SIVA") = PrecioMENOSIVA(Grid.Item(Grid.Columns("PRECIO").Index, Renglon1).Value, drP("IEPS_PORC"), drP("IVA_PORC"))
                Else
                    drP("PRECIO_LISTA") = PrecioMASIVA(Grid.Item(Grid.Columns("PRECIO").Index, Renglon1).Value, drP("IEPS_PORC"), drP("IVA_PORC"))
                    drP("PRECIO_SIVA") = Grid.Item(Grid.Columns("PRECIO").Index, Renglon1).Value
                End If


                If Grid.Item(Grid.Columns("%DESCTO").Index, Renglon1).Value Is DBNull.Value Then
                    drP("DESCUENTO_PORC") = 0
                Else
                    drP("DESCUENTO_PORC") = Val(Grid.Item(Grid.Columns("%DESCTO").Index, Renglon1).Value)
                End If


                If VariosDescuentos = True Then
                    If Grid.Item(Grid.Columns("%DESCTO2").Index, Renglon1).Value Is DBNull.Value Then
                        drP("DESCUENTO2") = 0
                    Else
                        drP("DESCUENTO2") = Val(Grid.Item(Grid.Columns("%DESCTO2").Index, Renglon1).Value)
                    End If
                    If Grid.Item(Grid.Columns("%DESCTO3").Index, Renglon1).Value Is DBNull.Value Then
                        drP("DESCUENTO3") = 0
                    Else
                        drP("DESCUENTO3") = Val(Grid.Item(Grid.Columns("%DESCTO3").Index, Renglon1).Value)
                    End If
                End If

                drP("IVA") = Grid.Item(Grid.Columns("IVA").Index, Renglon1).Value
                drP("IEPS") = Grid.Item(Grid.Columns("IEPS").Index, Renglon1).Value
                drP("DESCUENTO") = Grid.Item(Grid.Columns("DESCUENTO").Index, Renglon1).Value
                drP("PRECIO_CON_DESC") = Grid.Item(Grid.Columns("PREC_DESC").Index, Renglon1).Value
                drP("SUBTOTAL_ANTES_DESC") = Grid.Item(Grid.Columns("SUBTOTAL").Index, Renglon1).Value
                drP("SUBTOTAL_DESP_DESC") = Grid.Item(Grid.Columns("SUB_DESC").Index, Renglon1).Value
                drP("TOTAL") = Grid.Item(Grid.Columns("TOTAL").Index, Renglon1).Value
                drP("DEVOLUCIONES") = 0

                ' REFERENCIA keeps the source line ID when an ID column exists and has a value,
                ' otherwise 0. The same IDs drive ActualizaPartida after saving.
                If ExisteColumna("ID") = True Then
                    If Not Grid.Item(Grid.Columns("ID").Index, Renglon1).Value Is DBNull.Value Then
                        idReferencia = Val(Grid.Item(Grid.Columns("ID").Index, Renglon1).Value)
                        drP("REFERENCIA") = idReferencia
                    Else
                        drP("REFERENCIA") = 0
                    End If
                Else
                    drP("REFERENCIA") = 0
                End If


                ' This repeats the price choice made for inventory. A null POLITICA keeps PRECIO
                ' and leaves APLICO_POLITICA unset. The result is always stripped of taxes,
                ' whatever chkIVA shows.
                precioCD = Grid.Item(Grid.Columns("PRECIO").Index, Renglon1).Value
                If Grid.Item(Grid.Columns("POLITICA").Index, Renglon1).Value Is DBNull.Value = False Then
                    If Grid.Item(Grid.Columns("POLITICA").Index, Renglon1).Value = "K" Then
                        precioCD = PrecioPolitica(strCodigo)
                        precioCD = PrecioRealPoliticaKitts(strCodigo, precioCD, Grid.Item(Grid.Columns("PRECIO").Index, Renglon1).Value)
                        drP("APLICO_POLITICA") = True
                    ElseIf Grid.Item(Grid.Columns("POLITICA").Index, Renglon1).Value = "$" Then
                        precioCD = Val(Grid.Item(Grid.Columns("PP").Index, Renglon1).Value)
                        drP("APLICO_POLITICA") = True
                    Else
                        precioCD = Grid.Item(Grid.Columns("PREC_DESC").Index, Renglon1).Value
                        drP("APLICO_POLITICA") = False
                    End If
                End If

                precioCD = PrecioMENOSIVA(precioCD, Grid(Grid.Columns("%IEPS").Index, Renglon1).Value, Grid(Grid.Columns("%IVA").Index, Renglon1).Value)
                drP("PRECIO_POLITICA") = precioCD


                ' Counter invoices flagged EsFacturaMostrCFDI33 also copy the description into the
                ' line's OBSERVACIONES.
                If EsFacturaMostrCFDI33 = True Then drP("OBSERVACIONES") = Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon1).Value
                dtP.Rows.Add(drP)
            Next

            '---------------------------DESCUENTOS-----------------------------------------
            If gridDescuento.Rows.Count > 0 Then
                For Renglon2 = 0 To gridDescuento.Rows.Count - 1
                    Dim drP As DataRow = dtP.NewRow
                    drP("TIPO_PROCTO") = "D"
                    drP("NUM_PARTIDA") = 0
                    drP("CODIGO") = gridDescuento.Item(gridDescuento.Columns("CODIGO").Index, Renglon2).Value
                    drP("PRECIO_LISTA") = gridDescuento.Item(gridDescuento.Columns("PRECIO").Index, Renglon2).Value
                    drP("PRECIO_SIVA") = gridDescuento.Item(gridDescuento.Columns("PRECIO").Index, Renglon2).Value
                    drP("CANTIDAD") = gridDescuento.Item(gridDescuento.Columns("CANTIDAD").Index, Renglon2).Value
                    drP("SUBTOTAL_ANTES_DESC") = gridDescuento.Item(gridDescuento.Columns("SUBTOTAL").Index, Renglon2).Value
                    drP("DESCUENTO_UNI") = 0

                    If gridDescuento.Item(gridDescuento.Columns("%IVA").Index, Renglon2).Value Is DBNull.Value Then
                        drP("IVA_PORC") = 0
                    Else
                        drP("IVA_PORC") = Val(gridDescuento.Item(gridDescuento.Columns("%IVA").Index, Renglon2).Value)
                    End If
                    If gridDescuento.Item(gridDescuento.Columns("%IEPS").Index, Renglon2).Value Is DBNull.Value Then
                        drP("IEPS_PORC") = 0
                    Else
                        drP("IEPS_PORC") = Val(gridDescuento.Item(gridDescuento.Columns("%IEPS").Index, Renglon2).Value)
                    End If
                    If gridDescuento.Item(gridDescuento.Columns("%DESCTO").Index, Renglon2).Value Is DBNull.Value Then
                        drP("DESCUENTO_PORC") = 0
                    Else
                        drP("DESCUENTO_PORC") = Val(gridDescuento.Item(gridDescuento.Columns("%DESCTO").Index, Renglon2).Value)
                    End If

                    drP("UMEDIDA") = gridDescuento.Item(gridDescuento.Columns("UMED").Index, Renglon2).Value
                    drP("PRECIO_CON_DESC") = gridDescuento.Item(gridDescuento.Columns("PREC_DESC").Index, Renglon2).Value
                    drP("DESCUENTO") = gridDescuento.Item(gridDescuento.Columns("DESCUENTO").Index, Renglon2).Value
                    ' The after-discount subtotal is computed here rather than read from a column.
                    ' For example, a subtotal of 100 with a discount of 10 gives 90.
                    drP("SUBTOTAL_DESP_DESC") = gridDescuento.Item(gridDescuento.Columns("SUBTOTAL").Index, Renglon2).Value - gridDescuento.Item(gridDescuento.Columns("DESCUENTO").Index, Renglon2).Value
                    drP("IVA") = gridDescuento.Item(gridDescuento.Columns("IVA").Index, Renglon2).Value
                    drP("IEPS") = gridDescuento.Item(gridDescuento.Columns("IEPS").Index, Renglon2).Value
                    drP("TOTAL") = gridDescuento.Item(gridDescuento.Columns("TOTAL").Index, Renglon2).Value
                    drP("PRECIO1") = gridDescuento.Item(gridDescuento.Columns("TOTAL").Index, Renglon2).Value
                    drP("APLICO_POLITICA") = False
                    drP("PRECIO_POLITICA") = 0
                    dtP.Rows.Add(drP)
                Next Renglon2
            End If

            '-----------------GRABAR CABEZA Y PARTIDAS------------'
            Dim dr1 As Integer
            Dim creaM As New clsDocto.clsDocto
            ' Header and lines are written inside the open transaction, so a later failure also
            ' removes the document.
            dr1 = creaM.GrabaDoctoAtomico(dt1, dtP, "FACTURAS", conexion1, trans)

            '-----------ACTUALIZA INVENTARIO ------------'
            If gloAfectarInventario = True And IDSaldar = 0 And FactDia = False And FactDiaAccess = False And EsTicket = False Then
                objMovimientos.SalidaAtomica(txtFecha.Fecha, txtFolio.Texto, conexion1, trans, False, False, True)
            End If

            Dim cmd As New SqlClient.SqlCommand
            Dim DOCTOBERNA As Boolean

            '---------------ACTUALIZA EN PARTIDAS LAS PARTIDAS DE DESGLOCE QUE SE ENCUENTRAN EN LA TABLA REMISIONES_PART------------------'
            If ExisteColumna("ID") = True And strTipo <> "F" Then
                For Renglon1 = 0 To h
                    Cant = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon1).Value)
                    descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon1).Value

                    If Cant = 0 Or descripcion = "" Then Exit For
                    If Not Grid.Item(Grid.Columns("ID").Index, Renglon1).Value Is DBNull.Value Then
                        idReferencia = Val(Grid.Item(Grid.Columns("ID").Index, Renglon1).Value)
                        If idReferencia > 0 Then
                            ActualizaPartida(conexion1, trans, Grid.Item(Grid.Columns("REF").Index, Renglon1).Value, idReferencia, Grid.Item(Grid.Columns("CODIGO").Index, Renglon1).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon1).Value)
                        End If
                    End If
                Next

                ' For a remission source, the remission header is closed with status C. Its
                ' document name is read before MINV is updated, so existing movements can be moved
                ' to Concepto-folio. Single quotes are doubled before building each statement.
                If strTipo = "R" Then

                    Dim docR, docF As String
                    docF = Concepto + "-" + txtFolio.Texto
                    strFecha = "UPDATE REMISIONES_CAB SET STATUS='C' WHERE REFERENCIA='" + Replace(ReferenciaRemision, "'", "''") + "'"
                    cliCon.EjecutaSQLAtomico(strFecha, conexion1, trans)
                    docR = DameDocumento(ReferenciaRemision, conexion1, trans)
                    strFecha = "UPDATE MINV SET DOCUMENTO='" + Replace(docF, "'", "''") + "' WHERE DOCUMENTO='" + Replace(docR, "'", "''") + "'"
                    cliCon.EjecutaSQLAtomico(strFecha, conexion1, trans)
                End If
            End If

            '--------------CREAR CARGO EN CXC------------'
            If RemisionCredito = True Then
                DOCTOBERNA = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BERNA", False)
                If DOCTOBERNA = False Then
                    Dim referencia, doc As String
                    Dim tab As New DataTable
                    referencia = txtSerie.Texto + "-" + txtFolio.Texto
                    doc = Concepto + "-" + txtFolio.Texto
                    tab = cliCon.LeerSQLAtomico("SELECT * FROM CXC WHERE REFERENCIA='" + Replace(referencia, "'", "''") + "' ORDER BY ID", conexion1, trans)
                    For Each dr As DataRow In tab.Rows
                        cliCon.EjecutaSQLAtomico("UPDATE CXC SET STATUS='C', CARGO=0, ABONO=0, SALDO=0 WHERE ID=" & dr("ID"), conexion1, trans)
                        If dr("TCARGO") = True Then
                            ' mensajeCxC keeps the result of the last charge created. It is
                            ' checked after the commit to decide which success message to show.
                            mensajeCxC = CreaCargo(conexion1, trans, "Monto Original:" & txtTotal.Valor & ", se facturó con el folio " & txtFolio.Texto)
                        ElseIf dr("TABONO") = True Then
                            CreaAbonoXRemision(conexion1, trans, dr("CLIENTE"), dr("DOCUMENTO"), dr("CONCEPTO"), dr("FECHA"), dr("FECHA_VENC"), Math.Abs(dr("MOVIMIENTO")), dr("VENDEDOR"))
                        End If
                    Next
                ElseIf DOCTOBERNA = True Then
                    Dim referencia, doc As String
                    Dim tab As New DataTable
                    referencia = txtDoctoReferencia.Texto
                    doc = Concepto + "-" + txtFolio.Texto
                    tab = cliCon.LeerSQLAtomico("SELECT * FROM CXC WHERE REFERENCIA='" + Replace(referencia, "'", "''") + "' ORDER BY ID", conexion1, trans)
                    For Each dr As DataRow In tab.Rows
                        cliCon.EjecutaSQLAtomico("UPDATE CXC SET STATUS='C', CARGO=0, ABONO=0, SALDO=0 WHERE ID=" & dr("ID"), conexion1, trans)
                        If dr("TCARGO") = True Then
                            mensajeCxC = CreaCargo(conexion1, trans, "Monto Original:" & txtTotal.Valor & ", se facturó con el folio " & txtFolio.Texto)
                        ElseIf dr("TABONO") = True Then
                            CreaAbonoXRemision(conexion1, trans, dr("CLIENTE"), dr("DOCUMENTO"), dr("CONCEPTO"), dr("FECHA"), dr("FECHA_VENC"), Math.Abs(dr("MOVIMIENTO")), dr("VENDEDOR"))
                        End If
                    Next
                End If
            Else
                ' For ordinary sales, only credit sales create a receivable charge. Cash sales
                ' leave mensajeCxC empty.
                If tipo = "CREDITO" Then mensajeCxC = CreaCargo(conexion1, trans, "")
            End If

            '---------------CREA CARGO-------------------------------------------'
            If tipo = "CONTADO" And FormaPago = True And NotaAccess = False And IDSaldar = 0 Then
                Dim IngresoCaja As New clsFormasPago.clsIngresos
                IngresoCaja.GrabaIngreso(0, "EFECT", txtTotal.Valor, txtSerie.Texto + "-" + txtFolio.Texto, txtObservaciones.Text, txtFecha.Fecha, clsFormasPago.clsIngresos.rIngEg.Ingreso, False, conexion1, trans)
                IngresoCaja = Nothing


            End If

            '-------------------------------------------------------------------------
            'REFERENCIA TABLAS ACCESS COMO NOTAS +
            '-------------------------------------------------------------------------
            If NotaAccess = True Then
                ' Tickets are read from index 1 to UBound, so index 0 is never marked. Each SQL
                ' ticket becomes invoiced with this serie-folio, in CABEZAS_PAGOS for COBROS
                ' cashboxes and in CABEZAS otherwise. The FAccess branch does nothing.
                If IDSaldar > 0 Then
                    For iTicket As Integer = 1 To UBound(Tickets)
                        If FAccess = True Then

                        ElseIf FAccess = False Then

                            If TIPOCAJA = "COBROS" Then

                                strFecha = "UPDATE CABEZAS_PAGOS SET STATUS='F', FACTURADO=1, FACTURA='" + Replace(txtSerie.Texto, "'", "''") + "-" + txtFolio.Texto + "' WHERE ID=" & Tickets(iTicket).ID

                            Else
                                strFecha = "UPDATE CABEZAS SET STATUS='F', FACTURADO=1, FACTURA='" + Replace(txtSerie.Texto, "'", "''") + "-" + txtFolio.Texto + "' WHERE ID=" & Tickets(iTicket).ID

                            End If
                            cmd = New SqlClient.SqlCommand(strFecha, conexion1)

                            cmd.Transaction = trans
                            dr1 = cmd.ExecuteNonQuery()
                        End If
                    Next
                End If
            ElseIf FactDiaAccess = True Then
                ' The day-invoice path marks every CABEZAS row in the date range as invoiced. Both
                ' dates are formatted as eight-digit yyyyMMdd strings for the BETWEEN. GloActivos
                ' takes precedence over GloPagados when picking the status to match.
                If Me.FAccess = False Then
                    Dim fper, fperfin As Date
                    Dim fpe, fperfine, status As String
                    fper = txtFechaFactIni.Fecha
                    fperfin = txtFechaFactFin.Fecha
                    fpe = Format(fper, "yyyyMMdd")
                    fperfine = Format(fperfin, "yyyyMMdd")
                    If GloActivos = True Then
                        status = "A"
                    ElseIf GloPagados = True Then
                        status = "P"
                    End If

                    strFecha = "UPDATE   " & _
                    "CABEZAS SET STATUS='F', " & _
                                "FACTURADO=1, " & _
                               "FACTURA='" + Replace(txtSerie.Texto, "'", "''") + "-" + txtFolio.Texto + "' WHERE STATUS ='" + status + "' and FECHA  BETWEEN '" + fpe + "' AND '" + fperfine + "' "
                    cliCon.EjecutaSQLAtomico(strFecha, conexion1, trans)
                End If
            ElseIf FactDia = True Then

                ' Each of the eight configured routes with a non-empty path gets its own
                ' clsCargarNotas and settles the day range with strStatus.
                For X As Integer = 1 To 8
                    If Len(Rutas(X).Ruta) > 0 Then
                        Dim c As New clsCargarNotas
                        c.strConexion = Rutas(X).Ruta
                        c.SaldaDia(txtFechaFactIni.Fecha, txtFechaFactFin.Fecha, strStatus)
                        c = Nothing
                    End If
                Next
            Else
                ' Settling a single note uses the route selected by CajaSaldar.
                If IDSaldar > 0 Then
                    Dim objNotas As New clsCargarNotas
                    objNotas.strConexion = Rutas(CajaSaldar).Ruta
                    objNotas.Saldar(IDSaldar)
                    objNotas = Nothing
                End If
            End If
            ' Commits only after every step above has succeeded, so folio, document, stock,
            ' receivables and ticket marks are saved together.
            trans.Commit()

        Catch ex As Exception
            ' On any error, the transaction is rolled back and the message shown. If the rollback
            ' itself throws, its details go to the console and the same message is still shown.
            ' The form stays editable because the lock-down code below is skipped.
            Try
                trans.Rollback()
                conexion1.Close()
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." + vbCrLf + ex.Message, "", True, False, True)
                Exit Sub
            Catch ex1 As Exception
                Console.WriteLine("Rollback Exception Type: {0}", ex1.GetType())
                Console.WriteLine("  Message: {0}", ex1.Message)
                conexion1.Close()
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." + vbCrLf + ex.Message, "", True, False, True)
                Exit Sub
            End Try
        End Try


        conexion1.Close()
        Me.Cursor = Cursors.Default

        ' Whether this save settled a note is captured before IDSaldar is reset. The reset keeps
        ' the next invoice from settling the same note again.
        Dim sinSaldar As Boolean = (IDSaldar = 0)
        IDSaldar = 0
        CajaSaldar = 0

        Dim msg As String = ""
        ' Example: if 120 was typed but the atomic folio gave 121, the user is told about the new
        ' number.
        If folioAnterior <> Val(txtFolio.Texto) Then
            msg = "Por actualización el Folio a cambiado a " + txtFolio.Texto + "."
        End If

        ' An empty mensajeCxC means no charge was created. Any text other than the success text is
        ' shown as the charge error, even though the invoice itself was saved.
        If mensajeCxC <> "" Then
            If mensajeCxC <> "Movimiento creado con éxito" Then
                Mensaje.Mensaje("Factura registrada con éxito, pero error al crear el cargo: ", mensajeCxC, True, False, True)
            Else
                Mensaje.Mensaje("Factura registrada con éxito.", msg, True, False, True)
            End If
        Else
            Mensaje.Mensaje("Factura registrada con éxito.", msg, True, False, True)
        End If
        ' After saving, only extras, new and the print or stamping buttons stay usable. Header
        ' fields and the grid are locked so the saved invoice cannot be edited in place.
        btnExtras.Enabled = True
        btnSort.Enabled = False
        cboElaboracion.Enabled = False
        txtDescuentoGeneral.Enabled = False
        btnFactNotas.Enabled = False
        btnFactDia.Enabled = False
        btnNuevo.Enabled = True
        ' With CFDI33 the document goes to stamping instead of direct printing. The TORLENEX key
        ' re-enables printing either way.
        If CFDI33 = True Then
            btnCFDI.Enabled = True
            btnImprimir.Enabled = False
        Else
            btnCFDI.Enabled = False
            btnImprimir.Enabled = True
        End If

        Dim caster As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TORLENEX", False)
        If caster = True Then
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
            ' The grid becomes read-only and row-selectable, so it can still be browsed after
            ' saving.
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With

        ' Stock is sent to the cloud only for invoices that were neither day invoices nor note
        ' settlements.
        If FactDia = False And sinSaldar = True Then
            Dim objAutomatic As New clsProcedures.clsProcedures
            objAutomatic.EnviarExistenciasCloud()
            objAutomatic = Nothing
        End If
    End Sub

End Class
