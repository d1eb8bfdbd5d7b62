' Handles the accept button of an invoice form. It validates the header and grid, settles the sale
' type through a payment dialog, then writes the invoice, its stock output and its receivable or
' cash entries inside one SQL transaction. Control runs through checks that can end the handler
' early and a cleanup that drops incomplete grid rows. Inside the transaction, stock lines are
' staged in a clsMinv object, the folio is reserved, and header and detail DataTables are built
' and saved by clsDocto. Linked remissions, receivables, tickets or day closings are then updated.
' Form-level flags such as RemisionCredito, AfectaCxC, IDSaldar, FactDia, FactDiaAccess,
' NotaAccess and EsTicket pick the branches that run, and the payment dialog rewrites AfectaCxC.
' After commit the form is locked and only the follow-up buttons stay enabled.
Imports System.Data.SqlClient
Imports BigText
Imports System.Windows.Forms.DataGridView
Imports clsConexiones.clsConexiones
Imports clsCrypto.clsCrypto
Imports clsCrearTablas.clsCrearTablas
Imports clsCalculos.clsCalculos
Imports Newtonsoft.Json
Imports clsDocto.clsDocto
Imports clsMinv.clsMinv
Imports clsFormasPago.clsIngresos


Partial Public Class frmFacturasFer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any exit before BeginTransaction leaves the database untouched. Inside the transaction, each
    ''' early exit calls Rollback first, and the data is kept only by the single Commit at the end.
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If cboDocumento.SelectedIndex = -1 Then
            Call Mensaje.Mensaje("No se ha especificado el documento.", "", True, False, True)
            cboDocumento.Focus()
            Exit Sub
        End If
        ' The check reads the client name box, while focus is sent to the client code box.
        If Len(txtNombreCliente.Texto) = 0 Then
            Call Mensaje.Mensaje("Debes especificar un cliente valido.", "", True, False, True)
            txtCliente.Enfoca()
            Exit Sub
        End If

        ' At least one grid row with a non-empty DESCRIPCION is required. The first such row jumps
        ' straight to SGTE, so falling out of the loop means there is none. A cell holding Nothing
        ' compares equal to an empty string here.
        For f As Integer = 0 To Grid.Rows.Count - 1

            If Grid.Item(Grid.Columns.Item("DESCRIPCION").Index, f).Value <> "" Then
                GoTo SGTE
            End If
        Next

        Call Mensaje.Mensaje("Debes especificar por lo menos una partida.", "", True, False, True)
        Exit Sub

SGTE:
        ' The seller is optional. When the field is shown and empty, the user is asked, with No as
        ' the default button, and answering No cancels the save.
        If txtVendedor.Visible = True And txtVendedor.Texto = "" Then
            Dim Opc As Boolean

            Opc = MsgBox("No has especificado el vendedor del documento." & vbNewLine & "¿Deseas continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No
            If Opc Then Exit Sub

        End If

        ' Only an exact zero total is refused here.
        If txtTotal.Valor = 0 Then
            Mensaje.Mensaje("No puedes realizar una factura en 0.", "", True, False, True)
            Exit Sub
        End If

        Dim TipoVenta As String

        ' With RemisionCredito set, the credit-limit check and the payment dialog are skipped and
        ' TipoVenta is left unassigned. Receivables for that case are rebuilt later from the
        ' existing CXC movements.
        If RemisionCredito = True Then

        Else
            Dim Clave As Boolean
            ' The CLAVECREDITO setting in Conf.ini, default False, decides two things: whether
            ' going over the limit needs an authorisation key, and whether cash is withheld from
            ' credit clients in the payment dialog.
            Clave = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CLAVECREDITO", False)
            If panelCredito.Visible = True Then
                ' Going over txtMontoMax first asks for confirmation, with No as the default. When
                ' CLAVECREDITO is on, it then also requires the key.
                If txtTotal.Valor > txtMontoMax.Valor Then
                    If MsgBox("El monto de la venta más el saldo actual del cliente es mayor al Límite de Crédito del Cliente." & vbCr & "¿Deseas continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                    If Clave = True Then
                        Dim Parametro As String
                        Dim Permitir As String
                        Dim Crypto As New clsCrypto.clsCrypto
                        ' The expected key is computed from the current folio and client code
                        ' before the prompt, so the entry must match that exact pair.
                        Permitir = Crypto.VentaACredito(txtFolio.Texto, txtCliente.Texto)
                        ' The prompt repeats until exactly eight characters are entered. Only then
                        ' is the entry compared, and a mismatch cancels the save.
                        Do
                            Parametro = InputBox("Introduce la clave de autorización de crédito", "Clave crédito", "", -1, -1)
                            If Len(Parametro) <> 8 Then
                                Call Mensaje.Mensaje("La clave debe tener una longitud de 8 caracteres.", "", True, False, True)
                            End If
                        Loop Until Len(Parametro) = 8
                        If Permitir <> Parametro Then
                            Call Mensaje.Mensaje("Clave de autorización de crédito incorrecta.", "", True, False, True)
                            Exit Sub
                        End If

                    End If
                End If
            End If

            'CREDITO   
            TipoVenta = "CONTADO"

            ' Credit clients get a dialog that allows credit, and forbids cash when CLAVECREDITO
            ' is on. Its Credito and Contado flags then set TipoVenta and AfectaCxC, and with
            ' neither flag set the save is cancelled.
            If AfectaCxC = True And lblContado.Text = "CLIENTE DE CREDITO" Then
                Dim frmDoctoCta6 As New frmFormaPago
                frmDoctoCta6.CreditoPermitido = True
                If Clave = True Then
                    frmDoctoCta6.ContadoPermitido = False

                End If
                frmDoctoCta6.DesctoContado = 0
                frmDoctoCta6.Total = txtTotal.Valor

                frmDoctoCta6.lblDocumento.Text = cboDocumento.Text
                frmDoctoCta6.ShowDialog()
                frmDoctoCta6.Dispose()
                If frmDoctoCta6.Credito = True Then
                    AfectaCxC = True
                    TipoVenta = "CREDITO"
                ElseIf frmDoctoCta6.Contado = True Then
                    AfectaCxC = False
                    TipoVenta = "CONTADO"
                ElseIf frmDoctoCta6.Contado = False And frmDoctoCta6.Credito = False Then
                    Exit Sub
                End If
                frmDoctoCta6 = Nothing
            Else
                ' Other clients get the dialog with credit disallowed. Unless the user cancels
                ' with neither flag set, TipoVenta ends as CONTADO.
                Dim frmDoctoCta6 As New frmFormaPago
                frmDoctoCta6.lblDocumento.Text = cboDocumento.Text
                frmDoctoCta6.CreditoPermitido = False
                frmDoctoCta6.DesctoContado = 0
                frmDoctoCta6.Total = txtTotal.Valor
                frmDoctoCta6.ShowDialog()
                frmDoctoCta6.Dispose()
                If frmDoctoCta6.Credito = True Then

                ElseIf frmDoctoCta6.Contado = True Then
                    AfectaCxC = False
                    TipoVenta = "CONTADO"
                ElseIf frmDoctoCta6.Contado = False And frmDoctoCta6.Credito = False Then
                    Exit Sub
                End If
                frmDoctoCta6 = Nothing

                TipoVenta = "CONTADO"
            End If
        End If

' Each removal below jumps back here. A is then recomputed from the new row count and the scan
' restarts at row 0, so indices stay valid after RemoveAt.
SALDAR:
        'Checar si hay cantidades en 0 y/o descripciones vacias 
        Dim A As Integer
        Dim CantGrid As Double
        Dim Cadena As String
        Dim StrDescripcion As String

        ' The last grid row is left out of the range, except when the reference document box is
        ' visible but disabled, in which case every row is processed. Example: 5 rows give A = 3
        ' normally and A = 4 in that case. A is reused by all later grid loops.
        A = Grid.Rows.Count - 2

        If txtDoctoReferencia.Visible = True And txtDoctoReferencia.Enabled = False Then
            A = Grid.Rows.Count - 1
        End If

        For x As Integer = 0 To A
            ' A null %IVA is written back into the grid as 0, so later price and tax calls receive
            ' a number.
            If Grid(Grid.Columns.Item("%IVA").Index, x).Value Is DBNull.Value Then
                Grid(Grid.Columns.Item("%IVA").Index, x).Value = 0
            End If
            If Grid(Grid.Columns.Item("CANTIDAD").Index, x).Value Is DBNull.Value Then
                CantGrid = 0
            Else
                CantGrid = Grid(Grid.Columns.Item("CANTIDAD").Index, x).Value
            End If
            If Grid(Grid.Columns.Item("CODIGO").Index, x).Value Is Nothing Then
                Cadena = ""
            Else
                Cadena = Grid(Grid.Columns.Item("CODIGO").Index, x).Value
            End If

            If Grid(Grid.Columns.Item("DESCRIPCION").Index, x).Value Is Nothing Then
                StrDescripcion = ""
            Else
                StrDescripcion = Grid(Grid.Columns.Item("DESCRIPCION").Index, x).Value
            End If

            ' A row is kept only if its quantity is above zero and its CODIGO and DESCRIPCION are
            ' non-empty. Example: with rows (2, A1, Tornillo) and (0, A2, Tuerca), the second is
            ' removed and the scan restarts with one row fewer.
            If CantGrid > 0 And Cadena.Length > 0 And StrDescripcion.Length > 0 Then

            Else
                Grid.Rows.RemoveAt(x)
                Grid.Refresh()
                GoTo SALDAR
            End If
        Next

        Me.Cursor = Cursors.WaitCursor

        Dim FolioActualizar As Long

        ' Keeps the folio shown before saving, so the final message can report when the reserved
        ' folio differs.
        FolioActualizar = Val(txtFolio.Texto)


        Dim Resp As String
        Dim cnn As SqlConnection

        Dim conex As New clsConexiones.clsConexiones
        cnn = New SqlClient.SqlConnection
        ' Conexion opens cnn. On failure the handler stops before any transaction exists.
        If conex.Conexion(cnn) = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim transaction As SqlTransaction

        ' All writes below share this transaction. The string passed to BeginTransaction is only
        ' its label.
        transaction = cnn.BeginTransaction("COMPRA")
        Dim ResMovim As String
        ' ResMovim keeps the last CreaCargo result, which picks the final message. It stays empty
        ' when no charge is created.
        ResMovim = ""

        Try

            'Salida de Inventario
            Dim Minv As New clsMinv.clsMinv
            Dim CostoProm As Double
            Dim CodigoIt As String
            Dim PrecioCalc As Double

            ' Stock moves only for an ordinary invoice: inventory posting is on, IDSaldar is 0,
            ' neither kind of day invoice is set and EsTicket is off. The same condition guards
            ' SalidaAtomica later, which posts what is staged here.
            If gloAfectarInventario And IDSaldar = 0 And FactDia = False And FactDiaAccess = False And EsTicket = False Then

                ' Minv collects lines with AddPartida now and writes them with SalidaAtomica after
                ' the document is saved. The two cost flags are handed to it before any line is
                ' added.
                Minv.Inicializa(False, True)
                Minv.CostoPromedio = AfectaCtoPromedio
                Minv.UltimoCosto = AfectaUltCosto


                For f As Integer = 0 To A
                    CodigoIt = Grid.Item(Grid.Columns.Item("CODIGO").Index, f).Value

                    ' The stock line price follows the row's POLITICA. K takes PrecioPolitica
                    ' adjusted by PrecioRealPoliticaKitts against the grid price, $ takes the PP
                    ' column, and any other value takes PREC_DESC. A null policy takes the plain
                    ' PRECIO.
                    If Not Grid.Item(Grid.Columns.Item("POLITICA").Index, f).Value Is DBNull.Value Then
                        If Grid.Item(Grid.Columns.Item("POLITICA").Index, f).Value = "K" Then
                            PrecioCalc = PrecioPolitica(CodigoIt)
                            PrecioCalc = PrecioRealPoliticaKitts(CodigoIt, PrecioCalc, Grid.Item(Grid.Columns.Item("PRECIO").Index, f).Value)
                        ElseIf Grid.Item(Grid.Columns.Item("POLITICA").Index, f).Value = "$" Then
                            PrecioCalc = Val(Grid.Item(Grid.Columns.Item("PP").Index, f).Value)
                        Else
                            PrecioCalc = Grid.Item(Grid.Columns.Item("PREC_DESC").Index, f).Value
                        End If
                    Else
                        PrecioCalc = Grid.Item(Grid.Columns.Item("PRECIO").Index, f).Value
                    End If
                    ' With VenderAbajo on, each line's average cost, read inside the transaction,
                    ' is compared with its sale price. The user may then cancel, which rolls back
                    ' everything done so far.
                    If VenderAbajo Then

                        CostoProm = Minv.DameCostoPromedio(CodigoIt, cnn, transaction)

                        Dim strMen As String
                        strMen = "El Costo NETO del producto " & Grid.Item(Grid.Columns.Item("DESCRIPCION").Index, f).Value & " [" & CostoProm & "] es mayor que el precio de venta NETO [" & PrecioCalc & "]" & "¿Deseas continuar con la venta?"

                        ' When chkIVA is shown, grid prices are pre-tax. The cost is therefore
                        ' reduced with the row's IEPS and IVA percentages so both sides compare on
                        ' the same basis, and the message says so.
                        If chkIVA.Visible Then
                            CostoProm = PrecioMENOSIVA(CostoProm, Grid.Item(Grid.Columns.Item("%IEPS").Index, f).Value, Grid.Item(Grid.Columns.Item("%IVA").Index, f).Value)
                            strMen = "El Costo del producto " & Grid.Item(Grid.Columns.Item("DESCRIPCION").Index, f).Value & " [" & CostoProm & "] es mayor que el precio de venta [" & PrecioCalc & "]" & "[ANTES DE IMPUESTOS] ¿Deseas continuar con la venta?"
                        End If
                        If CostoProm > PrecioCalc Then
                            If MsgBox(strMen, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                                transaction.Rollback()
                                Me.Cursor = Cursors.Default
                                cnn.Close()
                                Exit Sub
                            End If
                        End If

                    End If
                    ' For the same reason, the price sent to the stock movement is taken before
                    ' taxes when chkIVA is shown.
                    If chkIVA.Visible Then
                        PrecioCalc = PrecioMENOSIVA(PrecioCalc, Grid.Item(Grid.Columns.Item("%IEPS").Index, f).Value, Grid.Item(Grid.Columns.Item("%IVA").Index, f).Value)
                    End If
                    ' Without a REF column, every row becomes an output line carrying its TIPO
                    ' value. With a REF column, rows marked R are skipped and the rest are sent
                    ' with an empty type.
                    If Grid.Columns.Item("REF") Is Nothing Then
                        Minv.AddPartida("F", Grid.Item(Grid.Columns.Item("CODIGO").Index, f).Value, Grid.Item(Grid.Columns.Item("CANTIDAD").Index, f).Value, 0.0, PrecioCalc, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, txtVendedor.Texto, Concepto, CLng(txtFolio.Texto), False, True, "MATRIZ", "", False, Grid.Item(Grid.Columns.Item("TIPO").Index, f).Value, 0)
                    Else
                        If Grid.Item(Grid.Columns.Item("REF").Index, f).Value <> "R" Then
                            Minv.AddPartida("F", Grid.Item(Grid.Columns.Item("CODIGO").Index, f).Value, Grid.Item(Grid.Columns.Item("CANTIDAD").Index, f).Value, 0.0, PrecioCalc, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, txtVendedor.Texto, Concepto, CLng(txtFolio.Texto), False, True, "MATRIZ", "", False, "", 0)
                        End If
                    End If

                Next

                ' Unless negative stock is allowed, the staged lines are checked inside the
                ' transaction. A failed check rolls back and stops without any message from this
                ' handler.
                If gloPermitirNegativos = False Then
                    If Minv.ValidaInventarioAtomica(cnn, transaction) = False Then
                        transaction.Rollback()
                        cnn.Close()
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If
            End If

            Dim FolioNuevo As Long
            ' Reserves the next invoice folio for the series inside the transaction and shows it
            ' in txtFolio. The header, lines, receivables and references written afterwards use
            ' this folio.
            FolioNuevo = conex.IncrementaFolioAtomicoFacturas("FACTURAS", txtSerie.Texto, CInt(txtFolio.Texto), cnn, transaction)
            txtFolio.Texto = FolioNuevo

            Dim Tablas As New clsCrearTablas.clsCrearTablas
            Dim dtCabeza As DataTable
            Dim RowCab As DataRow

            ' The header and detail tables come from clsCrearTablas, with extra discount columns
            ' when VariosDescuentos is set. Every column name assigned below must exist in them.
            dtCabeza = Tablas.FacturasCabeza(VariosDescuentos)
            RowCab = dtCabeza.NewRow
            ' TIPO takes the first character of the elaboration combo text.
            RowCab("TIPO") = Mid(cboElaboracion.Text, 1, 1)
            RowCab("FECHA") = txtFecha.Fecha
            RowCab("FECHAV") = txtFechaVencimiento.Fecha
            RowCab("DOCUMENTO") = Concepto
            RowCab("SERIE") = txtSerie.Texto
            RowCab("FOLIO") = txtFolio.Texto
            RowCab("USUARIO") = txtUsuario.Texto
            RowCab("STATUS") = "A"
            RowCab("REFERENCIA") = txtSerie.Texto & "-" & txtFolio.Texto
            ' Both branches write the same value. With TipoVenta unassigned, as in the
            ' RemisionCredito path, neither branch runs.
            If TipoVenta = "CONTADO" Then
                RowCab("AFECTA_CXC") = AfectaCxC
            ElseIf TipoVenta = "CREDITO" Then
                RowCab("AFECTA_CXC") = AfectaCxC
            End If
            ' CARGOS and SALDO both start at the full total, with no payments. Only SALDADO
            ' differs, and the CONTADO check below forces it True again. So it stays False only
            ' for a receivable sale that is not cash.
            If AfectaCxC Then
                RowCab("CARGOS") = txtTotal.Valor
                RowCab("ABONOS") = 0
                RowCab("SALDO") = txtTotal.Valor
                RowCab("SALDADO") = False
            Else
                RowCab("CARGOS") = txtTotal.Valor
                RowCab("ABONOS") = 0
                RowCab("SALDO") = txtTotal.Valor
                RowCab("SALDADO") = True
            End If
            RowCab("CLIENTE") = txtCliente.Texto
            RowCab("SUBTOTAL_ANTES_DESC") = txtSubTotal.Valor
            RowCab("DESCUENTO_PORC") = txtDescuentoGeneral.Valor
            If VariosDescuentos Then
                RowCab("DESCUENTO2") = txtDescto2.Valor
                RowCab("DESCUENTO3") = txtDescto3.Valor
            End If
            RowCab("DESCUENTO_MONTO") = txtDescuento.Valor
            ' The after-discount subtotal is computed from the boxes: a 1000 subtotal with a 150
            ' discount gives 850.
            RowCab("SUBTOTAL_DESP_DESC") = txtSubTotal.Valor - txtDescuento.Valor
            RowCab("IVA") = txtIVA.Valor
            RowCab("IEPS") = txtIEPS.Valor
            RowCab("TOTAL") = txtTotal.Valor
            RowCab("VENDEDOR") = txtVendedor.Texto
            RowCab("OBSERVACIONES") = txtObservaciones.Text
            RowCab("FORMA_PAGO") = TipoVenta
            If TipoVenta = "CONTADO" Then
                RowCab("SALDADO") = True
            End If
            ' The price list number is the combo index plus one, so the first entry is list 1 and
            ' no selection gives 0.
            RowCab("LISTA_PRECIOS") = cboPrecio.SelectedIndex + 1
            dtCabeza.Rows.Add(RowCab)

            Dim dtPartidas As New DataTable
            Dim RowPart As DataRow
            Dim CantPart As Double
            Dim DescPart As String
            Dim PrecioPol As Double

            dtPartidas = Tablas.FacturasPart(VariosDescuentos)

            For k As Integer = 0 To A
                CantPart = Val(Grid.Item(Grid.Columns.Item("CANTIDAD").Index, k).Value)
                DescPart = Grid.Item(Grid.Columns.Item("DESCRIPCION").Index, k).Value
                CodigoIt = Grid.Item(Grid.Columns.Item("CODIGO").Index, k).Value

                If CantPart = 0 Or DescPart = "" Then
                    GoTo DESCUENTOS
                End If

                RowPart = dtPartidas.NewRow
                RowPart("IDDOCTO") = 0
                RowPart("NUM_PARTIDA") = k + 1
                RowPart("CODIGO") = Grid.Item(Grid.Columns.Item("CODIGO").Index, k).Value
                RowPart("TIPO_PROCTO") = "I"
                RowPart("UMEDIDA") = Grid.Item(Grid.Columns.Item("UMED").Index, k).Value
                RowPart("CANTIDAD") = Grid.Item(Grid.Columns.Item("CANTIDAD").Index, k).Value
                RowPart("PRECIO_LISTA") = Grid.Item(Grid.Columns.Item("PRECIO").Index, k).Value
                If Grid.Item(Grid.Columns.Item("%IVA").Index, k).Value Is DBNull.Value Then
                    RowPart("IVA_PORC") = 0
                Else
                    RowPart("IVA_PORC") = Val(Grid.Item(Grid.Columns.Item("%IVA").Index, k).Value)
                End If
                If Grid.Item(Grid.Columns.Item("%IEPS").Index, k).Value Is DBNull.Value Then
                    RowPart("IEPS_PORC") = 0
                Else
                    RowPart("IEPS_PORC") = Val(Grid.Item(Grid.Columns.Item("%IEPS").Index, k).Value)
                End If
                ' Both prices are stored per line, using the percentages already written to this
                ' row. Without chkIVA, the grid price includes taxes and PRECIO_SIVA is derived
                ' with PrecioMENOSIVA. With chkIVA, the grid price is pre-tax and PRECIO_LISTA is
                ' derived with PrecioMASIVA.
                If Not chkIVA.Visible Then
                    RowPart("PRECIO_LISTA") = Grid.Item(Grid.Columns.Item("PRECIO").Index, k).Value
                    RowPart("PRECIO_SIVA") = PrecioMENOSIVA(Grid.Item(Grid.Columns.Item("PRECIO").Index, k).Value, RowPart("IEPS_PORC"), RowPart("IVA_PORC"))
                Else
                    RowPart("PRECIO_LISTA") = PrecioMASIVA(Grid.Item(Grid.Columns.Item("PRECIO").Index, k).Value, RowPart("IEPS_PORC"), RowPart("IVA_PORC"))
                    RowPart("PRECIO_SIVA") = Grid.Item(Grid.Columns.Item("PRECIO").Index, k).Value
                End If
                ' Null discount percentages become 0. Other values are read as numbers with Val.
                If Grid.Item(Grid.Columns.Item("%DESCTO").Index, k).Value Is DBNull.Value Then
                    RowPart("DESCUENTO_PORC") = 0
                Else
                    RowPart("DESCUENTO_PORC") = Val(Grid.Item(Grid.Columns.Item("%DESCTO").Index, k).Value)
                End If
                If VariosDescuentos Then
                    If Grid.Item(Grid.Columns.Item("%DESCTO2").Index, k).Value Is DBNull.Value Then
                        RowPart("DESCUENTO2") = 0
                    Else
                        RowPart("DESCUENTO2") = Val(Grid.Item(Grid.Columns.Item("%DESCTO2").Index, k).Value)
                    End If
                    If Grid.Item(Grid.Columns.Item("%DESCTO3").Index, k).Value Is DBNull.Value Then
                        RowPart("DESCUENTO3") = 0
                    Else
                        RowPart("DESCUENTO3") = Val(Grid.Item(Grid.Columns.Item("%DESCTO3").Index, k).Value)
                    End If
                End If
                RowPart("IVA") = Grid.Item(Grid.Columns.Item("IVA").Index, k).Value
                RowPart("IEPS") = Grid.Item(Grid.Columns.Item("IEPS").Index, k).Value
                RowPart("DESCUENTO") = Grid.Item(Grid.Columns.Item("DESCUENTO").Index, k).Value
                RowPart("PRECIO_CON_DESC") = Grid.Item(Grid.Columns.Item("PREC_DESC").Index, k).Value
                RowPart("SUBTOTAL_ANTES_DESC") = Grid.Item(Grid.Columns.Item("SUBTOTAL").Index, k).Value
                RowPart("SUBTOTAL_DESP_DESC") = Grid.Item(Grid.Columns.Item("SUB_DESC").Index, k).Value
                RowPart("TOTAL") = Grid.Item(Grid.Columns.Item("TOTAL").Index, k).Value
                RowPart("DEVOLUCIONES") = 0
                ' When the grid has an ID column, REFERENCIA links the line to a source document
                ' detail; otherwise it is 0.
                If ExisteColumna("ID") Then
                    If Not Grid.Item(Grid.Columns.Item("ID").Index, k).Value Is DBNull.Value Then
                        Dim IDDet As Long
                        IDDet = Val(Grid.Item(Grid.Columns.Item("ID").Index, k).Value)
                        RowPart("REFERENCIA") = IDDet
                    Else
                        RowPart("REFERENCIA") = 0
                    End If
                Else
                    RowPart("REFERENCIA") = 0
                End If

                ' PRECIO_POLITICA follows the same policy rules as the stock price above and is
                ' then always passed through PrecioMENOSIVA. APLICO_POLITICA is True only for K
                ' and $, and is not set when POLITICA is null.
                PrecioPol = Grid.Item(Grid.Columns.Item("PRECIO").Index, k).Value
                If Not Grid.Item(Grid.Columns.Item("POLITICA").Index, k).Value Is DBNull.Value Then
                    If Grid.Item(Grid.Columns.Item("POLITICA").Index, k).Value = "K" Then
                        PrecioPol = PrecioPolitica(CodigoIt)
                        PrecioPol = PrecioRealPoliticaKitts(CodigoIt, PrecioPol, Grid.Item(Grid.Columns.Item("PRECIO").Index, k).Value)
                        RowPart("APLICO_POLITICA") = True
                    ElseIf Grid.Item(Grid.Columns.Item("POLITICA").Index, k).Value = "$" Then
                        PrecioPol = Val(Grid.Item(Grid.Columns.Item("PP").Index, k).Value)
                        RowPart("APLICO_POLITICA") = True
                    Else
                        PrecioPol = Grid.Item(Grid.Columns.Item("PREC_DESC").Index, k).Value
                        RowPart("APLICO_POLITICA") = False
                    End If
                End If
                PrecioPol = PrecioMENOSIVA(PrecioPol, Grid.Item(Grid.Columns.Item("%IEPS").Index, k).Value, Grid.Item(Grid.Columns.Item("%IVA").Index, k).Value)
                RowPart("PRECIO_POLITICA") = PrecioPol
                ' When EsFacturaMostrCFDI33 is set, the grid description is also copied to the
                ' line's OBSERVACIONES.
                If EsFacturaMostrCFDI33 Then
                    RowPart("OBSERVACIONES") = Grid.Item(Grid.Columns.Item("DESCRIPCION").Index, k).Value
                End If
                dtPartidas.Rows.Add(RowPart)
            Next

DESCUENTOS:
            ' Each gridDescuento row is appended after the item lines as a D line with NUM_PARTIDA
            ' 0. Null tax and discount percentages are stored as 0.
            If gridDescuento.Rows.Count > 0 Then
                For k As Integer = 0 To gridDescuento.Rows.Count - 1
                    RowPart = dtPartidas.NewRow
                    RowPart("TIPO_PROCTO") = "D"
                    RowPart("NUM_PARTIDA") = 0
                    RowPart("CODIGO") = gridDescuento.Item(gridDescuento.Columns.Item("CODIGO").Index, k).Value
                    RowPart("PRECIO_LISTA") = gridDescuento.Item(gridDescuento.Columns.Item("PRECIO").Index, k).Value
                    RowPart("PRECIO_SIVA") = gridDescuento.Item(gridDescuento.Columns.Item("PRECIO").Index, k).Value
                    RowPart("CANTIDAD") = gridDescuento.Item(gridDescuento.Columns.Item("CANTIDAD").Index, k).Value
                    RowPart("SUBTOTAL_ANTES_DESC") = gridDescuento.Item(gridDescuento.Columns.Item("SUBTOTAL").Index, k).Value
                    RowPart("DESCUENTO_UNI") = 0
                    If gridDescuento.Item(gridDescuento.Columns.Item("%IVA").Index, k).Value Is DBNull.Value Then
                        RowPart("IVA_PORC") = 0
                    Else
                        RowPart("IVA_PORC") = Val(gridDescuento.Item(gridDescuento.Columns.Item("%IVA").Index, k).Value)
                    End If
                    If gridDescuento.Item(gridDescuento.Columns.Item("%IEPS").Index, k).Value Is DBNull.Value Then
                        RowPart("IEPS_PORC") = 0
                    Else
                        RowPart("IEPS_PORC") = Val(gridDescuento.Item(gridDescuento.Columns.Item("%IEPS").Index, k).Value)
                    End If
                    If gridDescuento.Item(gridDescuento.Columns.Item("%DESCTO").Index, k).Value Is DBNull.Value Then
                        RowPart("DESCUENTO_PORC") = 0
                    Else
                        RowPart("DESCUENTO_PORC") = Val(gridDescuento.Item(gridDescuento.Columns.Item("%DESCTO").Index, k).Value)
                    End If
                    RowPart("UMEDIDA") = gridDescuento.Item(gridDescuento.Columns.Item("UMED").Index, k).Value
                    RowPart("PRECIO_CON_DESC") = gridDescuento.Item(gridDescuento.Columns.Item("PREC_DESC").Index, k).Value
                    RowPart("DESCUENTO") = gridDescuento.Item(gridDescuento.Columns.Item("DESCUENTO").Index, k).Value
                    ' The after-discount subtotal is SUBTOTAL minus DESCUENTO, so 200 and 20 give
                    ' 180. PRECIO1 repeats the line TOTAL.
                    RowPart("SUBTOTAL_DESP_DESC") = gridDescuento.Item(gridDescuento.Columns.Item("SUBTOTAL").Index, k).Value - gridDescuento.Item(gridDescuento.Columns.Item("DESCUENTO").Index, k).Value
                    RowPart("IVA") = gridDescuento.Item(gridDescuento.Columns.Item("IVA").Index, k).Value
                    RowPart("IEPS") = gridDescuento.Item(gridDescuento.Columns.Item("IEPS").Index, k).Value
                    RowPart("TOTAL") = gridDescuento.Item(gridDescuento.Columns.Item("TOTAL").Index, k).Value
                    RowPart("PRECIO1") = gridDescuento.Item(gridDescuento.Columns.Item("TOTAL").Index, k).Value
                    RowPart("APLICO_POLITICA") = False
                    RowPart("PRECIO_POLITICA") = 0
                    dtPartidas.Rows.Add(RowPart)
                Next
            End If

            Dim Docto As New clsDocto.clsDocto
            Dim IDMov As Integer

            ' Header and lines are saved together inside the transaction, and the returned id is
            ' kept in IDMov.
            IDMov = Docto.GrabaDoctoAtomico(dtCabeza, dtPartidas, "FACTURAS", cnn, transaction)

            If gloAfectarInventario And IDSaldar = 0 And FactDia = False And FactDiaAccess = False And EsTicket = False Then
                ' Posts the stock lines staged earlier, under the same condition that staged them
                ' and with the folio now in txtFolio.
                Minv.SalidaAtomica(txtFecha.Fecha, CLng(txtFolio.Texto), cnn, transaction, False, False, True)
            End If

            Dim ActualizaCxC As Boolean = False

            '---------------------------------------------------------------------------------------------------
            Dim cmd As New SqlClient.SqlCommand
            Dim Parece As String
            ' This branch runs when lines came from another document, meaning an ID column exists
            ' and strTipo is not F. Each line with a positive ID then updates its source detail
            ' with its REF, code and quantity.
            If ExisteColumna("ID") = True And strTipo <> "F" Then

                For va As Integer = 0 To A
                    CantGrid = Val(Grid.Item(Grid.Columns.Item("CANTIDAD").Index, va).Value)
                    Cadena = Grid.Item(Grid.Columns.Item("DESCRIPCION").Index, va).Value

                    If CantGrid = 0 Or Cadena = "" Then
                        GoTo Gurda
                    End If

                    If Not Grid.Item(Grid.Columns.Item("ID").Index, va).Value Is DBNull.Value Then
                        Dim IDDet As Long
                        IDDet = Val(Grid.Item(Grid.Columns.Item("ID").Index, va).Value)
                        If IDDet > 0 Then
                            ActualizaPartida(cnn, transaction, Grid.Item(Grid.Columns.Item("REF").Index, va).Value, IDDet, Grid.Item(Grid.Columns.Item("CODIGO").Index, va).Value, Grid.Item(Grid.Columns.Item("CANTIDAD").Index, va).Value)
                        End If
                    End If
                Next

Gurda:
                ' For a source remission, its header is marked C, its document name is read, and
                ' its stock movements are renamed to this invoice's concept-folio. DameDocumento
                ' must run before the MINV update, because that update finds movements by the
                ' remission's old document.
                If strTipo = "R" Then
                    Dim DocRem As String
                    Dim docRem2 As String


                    DocRem = Concepto & "-" & txtFolio.Texto
                    Parece = "UPDATE REMISIONES_CAB SET STATUS='C' WHERE REFERENCIA='" & Replace(ReferenciaRemision, "'", "''") & "'"
                    conex.EjecutaSQLAtomico(Parece, cnn, transaction)
                    docRem2 = DameDocumento(ReferenciaRemision, cnn, transaction)
                    Parece = "UPDATE MINV SET DOCUMENTO='" & Replace(DocRem, "'", "''") & "' WHERE DOCUMENTO='" & Replace(docRem2, "'", "''") & "'"
                    conex.EjecutaSQLAtomico(Parece, cnn, transaction)
                End If
            End If


            'Affcxc-->para quien no tiene credito
            If RemisionCredito = True Then
                Dim NORDAVIO As Boolean

                ' NORDAVIO, default False, chooses the reference that identifies the existing
                ' receivable movements. Off uses this invoice's series-folio; on uses the
                ' reference document box.
                NORDAVIO = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "NORDAVIO", False)

                If NORDAVIO = False Then

                    Dim DoctoCxCR As String
                    Dim ConceptoCxCR As String

                    DoctoCxCR = txtSerie.Texto & "-" & txtFolio.Texto
                    ConceptoCxCR = Concepto & "-" & txtFolio.Texto
                    Dim dtMovs As New DataTable

                    dtMovs = conex.LeerSQLAtomico("SELECT * FROM CXC WHERE REFERENCIA='" & Replace(DoctoCxCR, "'", "''") & "' ORDER BY ID", cnn, transaction)
                    ' Movements are handled in ID order. Each is zeroed and marked C, then
                    ' rebuilt: a charge through CreaCargo, noting the original total and the new
                    ' folio, or a credit through CreaAbonoXRemision with its absolute amount, so a
                    ' -300 movement gives 300.
                    For Each Rw As DataRow In dtMovs.Rows
                        'Poner el anterior CARGO como cancelado
                        conex.EjecutaSQLAtomico("UPDATE CXC SET STATUS='C', CARGO=0, ABONO=0, SALDO=0 WHERE ID=" & Rw("ID"), cnn, transaction)
                        If Rw("TCARGO") = True Then
                            ResMovim = CreaCargo(cnn, transaction, "Monto Original:" & txtTotal.Valor & ", se facturó con el folio " & txtFolio.Texto)
                        ElseIf Rw("TABONO") = True Then
                            CreaAbonoXRemision(cnn, transaction, Rw("CLIENTE"), Rw("DOCUMENTO"), Rw("CONCEPTO"), Rw("FECHA"), Rw("FECHA_VENC"), Math.Abs(Rw("MOVIMIENTO")), Rw("VENDEDOR"))
                        End If
                    Next
                Else
                    If NORDAVIO = True Then
                        Dim DoctoCxC As String
                        Dim ConceptoCxC As String

                        DoctoCxC = txtDoctoReferencia.Texto
                        ConceptoCxC = Concepto & "-" & txtFolio.Texto
                        Dim dtMovs As New DataTable

                        dtMovs = conex.LeerSQLAtomico("SELECT * FROM CXC WHERE REFERENCIA='" & Replace(DoctoCxC, "'", "''") & "' ORDER BY ID", cnn, transaction)
                        For Each Rw As DataRow In dtMovs.Rows
                            'Poner el anterior CARGO como cancelado
                            conex.EjecutaSQLAtomico("UPDATE CXC SET STATUS='C', CARGO=0, ABONO=0, SALDO=0 WHERE ID=" & Rw("ID"), cnn, transaction)
                            If Rw("TCARGO") = True Then
                                ResMovim = CreaCargo(cnn, transaction, "Monto Original:" & txtTotal.Valor & ", se facturó con el folio " & txtFolio.Texto)
                            ElseIf Rw("TABONO") = True Then
                                CreaAbonoXRemision(cnn, transaction, Rw("CLIENTE"), Rw("DOCUMENTO"), Rw("CONCEPTO"), Rw("FECHA"), Rw("FECHA_VENC"), Math.Abs(Rw("MOVIMIENTO")), Rw("VENDEDOR"))
                            End If
                        Next
                    End If
                End If
            Else
                ' Without a remission, only a credit sale creates a receivable charge.
                If TipoVenta = "CREDITO" Then

                    ResMovim = CreaCargo(cnn, transaction, "")

                End If
            End If

            ' A cash sale with FormaPago on, outside NotaAccess and outside ticket settling,
            ' records an EFECT income for the full total, referenced by series-folio.
            If TipoVenta = "CONTADO" And FormaPago = True And NotaAccess = False And IDSaldar = 0 Then
                Dim IG As New clsFormasPago.clsIngresos
                IG.GrabaIngreso(0, "EFECT", txtTotal.Valor, txtSerie.Texto & "-" & txtFolio.Texto, txtObservaciones.Text, txtFecha.Fecha, clsFormasPago.clsIngresos.rIngEg.Ingreso, False, cnn, transaction)
                IG = Nothing
            End If

            If NotaAccess = True Then
                If IDSaldar > 0 Then
                    ' Tickets is walked from index 1. Entries are marked invoiced only when
                    ' FAccess is off and radPoncho is checked: in CABEZAS_PAGOS when TIPOCAJA is
                    ' COBROS, in CABEZAS otherwise. The invoice reference is passed as a
                    ' parameter.
                    For PA As Integer = 1 To UBound(Tickets)
                        If FAccess = True Then
                        ElseIf FAccess = False And radPoncho.Checked = True Then

                            If TIPOCAJA = "COBROS" Then
                                Parece = "UPDATE CABEZAS_PAGOS SET STATUS='F', FACTURADO=1, FACTURA=@FACTURA WHERE ID=" & Tickets(PA).ID
                            Else
                                Parece = "UPDATE CABEZAS SET STATUS='F', FACTURADO=1, FACTURA=@FACTURA WHERE ID=" & Tickets(PA).ID
                            End If

                            Dim cmdT As New SqlCommand(Parece, cnn)
                            cmdT.Transaction = transaction
                            cmdT.Parameters.AddWithValue("@FACTURA", txtSerie.Texto & "-" & txtFolio.Texto)
                            ' IDMov is reused here to hold the affected row count.
                            IDMov = cmdT.ExecuteNonQuery

                        End If
                    Next
                End If
            Else
                ' For a FactDiaAccess day invoice with FAccess off, every CABEZAS row in the date
                ' range with the chosen status is marked invoiced with this invoice's reference.
                If FactDiaAccess = True Then
                    If FAccess = False Then
                        Dim Inicio As Date
                        Dim Fin As Date
                        Dim strFin As String
                        Dim strInicio As String

                        Inicio = txtFechaFactIni.Fecha
                        Fin = txtFechaFactFin.Fecha
                        ' Dates are sent as yyyyMMdd strings, and BETWEEN includes both end days.
                        strInicio = Format(Inicio, "yyyyMMdd")
                        strFin = Format(Fin, "yyyyMMdd")

                        Dim strStatu As String

                        ' GloActivos takes precedence over GloPagados when choosing the status to
                        ' match.
                        If GloActivos Then
                            strStatu = "A"
                        ElseIf GloPagados Then
                            strStatu = "P"
                        End If

                        Parece = "UPDATE   CABEZAS SET STATUS='F', FACTURADO=1, FACTURA='" & Replace(txtSerie.Texto & "-" & txtFolio.Texto, "'", "''") & "' WHERE STATUS ='" & strStatu & "' and FECHA  BETWEEN '" & strInicio & "' AND '" & strFin & "' "
                        conex.EjecutaSQLAtomico(Parece, cnn, transaction)

                    End If
                Else
                    If FactDia = True Then

                        ' For FactDia, each of the 8 Rutas entries that has a connection string
                        ' settles its notes for the date range through clsCargarNotas. That class
                        ' receives the connection string, not cnn and the transaction.
                        For ra As Integer = 1 To 8
                            If Len(Rutas(ra).Ruta) > 0 Then
                                Dim Alta As New clsCargarNotas
                                Alta.strConexion = Rutas(ra).Ruta
                                Alta.SaldaDia(txtFechaFactIni.Fecha, txtFechaFactFin.Fecha, strStatus)
                                Alta = Nothing
                            End If
                        Next

                    Else
                        ' Settling a single ticket calls Saldar on the route selected by
                        ' CajaSaldar.
                        If IDSaldar > 0 Then
                            Dim ImprimeSaldar As New clsCargarNotas
                            ImprimeSaldar.strConexion = Rutas(CajaSaldar).Ruta
                            ImprimeSaldar.Saldar(IDSaldar)
                            ImprimeSaldar = Nothing

                        End If
                    End If
                End If
            End If

            ' Commit is reached only after every branch above has run without an exception; any
            ' exception before it lands in the rollback handler.
            transaction.Commit()
        Catch ex As Exception
            ' If the rollback itself fails, the error is written to the console and reported, and nothing is marked as saved.
            Try
                transaction.Rollback()
                cnn.Close()
                Me.Cursor = Cursors.Default
                ' The user sees the original error text, not the rollback error.
                Call Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            Catch ex2 As Exception
                ' This catch block will handle the try errors.
                Console.WriteLine("Rollback Exception Type: {0}", ex2.GetType())
                Console.WriteLine("  Message: {0}", ex2.Message)
                cnn.Close()
                Me.Cursor = Cursors.Default
                Call Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            End Try


        End Try
        ' On the success path the connection is closed here; the failure paths close it themselves
        ' before exiting.
        cnn.Close()


        ' SaldaMemo runs after the commit, outside the transaction.
        If radMemo.Checked Then
            SaldaMemo()
        End If

        Me.Cursor = Cursors.Default
        ' IDSaldar and CajaSaldar are reset, so the next document does not settle the same ticket
        ' again.
        IDSaldar = 0
        CajaSaldar = 0
        Dim ResCambioFolio As String

        ResCambioFolio = ""

        ' Example: if 120 was shown before saving and 123 was reserved, the message reports the
        ' change to 123.
        If FolioActualizar <> Val(txtFolio.Texto) Then
            ResCambioFolio = "Por actualización el Folio a cambiado a " & txtFolio.Texto & "."
        End If


        ' Only a CreaCargo result other than its success text turns the message into a charge
        ' error. The folio-change note appears only with the plain success messages.
        If ResMovim <> "" Then
            If ResMovim <> "Movimiento creado con éxito" Then
                Call Mensaje.Mensaje("Factura registrada con éxito, pero error al crear el cargo: ", ResMovim, True, False, True)
            Else
                Call Mensaje.Mensaje("Factura registrada con éxito.", ResCambioFolio, True, False, True)
            End If
        Else
            Call Mensaje.Mensaje("Factura registrada con éxito.", ResCambioFolio, True, False, True)
        End If
        ' The saved invoice is locked: editing controls are disabled, while the new, extras and
        ' output buttons are enabled.
        btnExtras.Enabled = True

        btnSort.Enabled = False
        cboElaboracion.Enabled = False
        txtDescuentoGeneral.Enabled = False
        btnFactNotas.Enabled = False
        btnFactDia.Enabled = False
        btnNuevo.Enabled = True

        ' With CFDI33, the document goes through the CFDI button instead of plain printing. The
        ' TORLENEX setting below re-enables printing anyway.
        If CFDI33 Then
            btnCFDI.Enabled = True
            btnImprimir.Enabled = False
        Else
            btnCFDI.Enabled = False
            btnImprimir.Enabled = True
        End If

        Dim EsTorlenex As Boolean

        EsTorlenex = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TORLENEX", False)
        If EsTorlenex Then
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

        ' The grid no longer accepts added or deleted rows, and its cells are edited only from
        ' code.
        With Grid
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With

    End Sub


End Class
