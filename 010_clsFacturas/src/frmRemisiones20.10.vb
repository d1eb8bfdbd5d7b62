' Members of frmRemisiones20 that its other pieces call or its controls raise: the product entry, returns, the
' customer, quantity and document handlers, the document's behaviour and the price list. The customer, quantity and
' document handlers are those of frmRemisionesTapas (the same screen), the product entry that of 012 frmPOS2024
' and 007 frmCompras, Neta that of 012 frmPOS2024.
Partial Public Class frmRemisiones20
    Inherits System.Windows.Forms.Form

    ' Conf.ini VERSION names a trade; "REPOSTERIA" checks the cut of the note's date before saving.
    Private VERSION As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VERSION", "")
    ' The header's REFERENCIA.
    Private REF As String = ""

    ''' <summary>
    ''' Rounds up to the next whole number, never down: 12.3 gives 13 and 12 stays 12.
    ''' </summary>
    Private Function Neta(ByVal X As Double) As Long
        ' Int rounds toward negative infinity, so negating, flooring and negating back gives the
        ' ceiling: 12.3 becomes -12.3, Int gives -13, and the result is 13; -2.5 becomes 2.5, Int
        ' gives 2, and the result is -2.
        Return -Int(X * -1)
    End Function

    ''' <summary>
    ''' Finds the typed code (or "qty*code") by CODIGO, CODIGO2 or an alternate, and moves on to the quantity, the
    ''' price or the discount that is shown, or adds the line when none is.
    ''' </summary>
    Private Sub txtCodigo_Avanza() Handles txtCodigo.Avanza
        ' txtCantidad_Avanza reads Avanzo right after calling this method, so it is reset at the
        ' start of every pass.
        Avanzo = 0
        txtCodigo.Texto = Trim(txtCodigo.Texto)
        Dim Con As New clsConexiones.clsConexiones, Conn As New SqlClient.SqlConnection, dt As DataTable
        Dim Codigo As String, Cantidad As Double
        ' The left part is cut up to and including the asterisk, and Val stops at the first
        ' non-numeric character. So "3*AB1" gives quantity 3 and code "AB1", and "*AB1" gives
        ' quantity 0. A lone "*" is taken as the code itself.
        If InStr(txtCodigo.Texto, "*") > 0 And Len(txtCodigo.Texto) > 1 Then
            Cantidad = Val(Mid(txtCodigo.Texto, 1, InStr(txtCodigo.Texto, "*")))
            txtCantidad.Texto = Str(Cantidad)
            Codigo = Mid(txtCodigo.Texto, InStr(txtCodigo.Texto, "*") + 1)
        Else
            Codigo = txtCodigo.Texto
            Cantidad = Val(txtCantidad.Texto)
        End If
        ' Bool2 is cleared on every pass, even when the box is empty, so a price-captured product
        ' does not leave the flag set for the next code.
        Bool2 = False
        If Len(txtCodigo.Texto) = 0 Then Exit Sub

        ' If the connection fails, the method returns with no message and leaves the typed code in
        ' place.
        If Not Con.Conexion(Conn) Then Exit Sub
        ' INVENTARIO is tried first by CODIGO or CODIGO2. If there is no match, ALTERNOS maps the
        ' code to its base code, and the quantity becomes that alternate's EQUIVALENCIA before
        ' INVENTARIO is tried again. The loop ends on the first inventory match or when no
        ' alternate is found.
        Do
            ' The price list column must stay fifth, because R(4) below reads the price by
            ' position.
            dt = Con.LeerSQL("SELECT DESCRIPCION, P_IEPS, P_IVA, UMEDIDA, " & cboPrecio.Text & ", BOOLLIBRE2, CODIGO, EXISTENCIA, STATUS FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "' or CODIGO2='" & Replace(Codigo, "'", "''") & "'", Conn)
            If dt.Rows.Count > 0 Then Exit Do
            dt = Con.LeerSQL("SELECT CODIGO, EQUIVALENCIA FROM ALTERNOS WHERE CODALTERNO='" & Replace(Codigo, "'", "''") & "'", Conn)
            If dt.Rows.Count = 0 Then Exit Do
            Codigo = CStr(dt(0)(0))
            Cantidad = CDbl(dt(0)(1))
            txtCantidad.Texto = Str(Cantidad)
        Loop
        ' Reaching here with zero rows means neither INVENTARIO nor ALTERNOS matched the last code
        ' tried.
        Conn.Close()
        If dt.Rows.Count = 0 Then
            Mensaje.Desconocido()
            ' A timer returns focus to whichever entry comes first in this capture mode, quantity
            ' or code.
            If PrimeroCantidad Then tmrCantidad.Enabled = True Else tmrCodigo.Enabled = True
            Exit Sub
        End If

        Dim R As DataRow = dt(0)
        ' CodigoMeter keeps the inventory CODIGO, which differs from the typed text when CODIGO2
        ' or an alternate matched.
        Codigo = CStr(R("CODIGO")) : CodigoMeter = Codigo
        Status = CStr(R("STATUS"))
        Existencia = CDbl(R("EXISTENCIA"))
        If MostrarExistencias Then lblExistencia.Text = CStr(R("EXISTENCIA"))
        lblDescripcion.Visible = True
        lblDescripcion.Text = CStr(R("DESCRIPCION"))
        CANTIDAD_ = Cantidad
        IEPS_PORC = CDbl(R("P_IEPS"))
        IVA_PORC = CDbl(R("P_IVA"))
        UMEDIDA = CStr(R("UMEDIDA"))
        ' Index 4 is the column named by cboPrecio.Text in the SELECT, so the price comes from the
        ' list currently chosen.
        txtPrecio.Valor = CDbl(R(4))
        txtCodigo.Texto = Codigo
        ' A product whose price is captured at sale (BOOLLIBRE2) shows the price entry for this one line.
        If CBool(R("BOOLLIBRE2")) Then
            Bool2 = True
            lblPrecio.Visible = True
            txtPrecio.Visible = True
        End If

        ' Focus goes to the first shown entry in this order: quantity (only when the code comes
        ' first), price, then discount. When none of them is shown, the line is added at once.
        If Not PrimeroCantidad And txtCantidad.Visible Then
            txtCantidad.Enfoca()
        ElseIf txtPrecio.Visible Then
            txtPrecio.Enfoca()
        ElseIf txtPDescto.Visible Then
            txtPDescto.Enfoca()
        Else
            ' When there is no discount entry, the header's general discount becomes the line
            ' discount.
            Meter(Codigo, CStr(R("DESCRIPCION")), UMEDIDA, Cantidad, txtPrecio.Valor, IEPS_PORC, IVA_PORC, txtDescuentoGeneral.Valor)
        End If
    End Sub

    ''' <summary>
    ''' The search window is reached late-bound. A cancelled search empties the box, and the lookup
    ''' then does not run.
    ''' </summary>
    Private Sub txtCodigo_btnClick() Handles txtCodigo.btnClick
        Dim Ayuda As Object = Tardio("clsInventario.clsInventario")
        Ayuda.Mostrar(txtCodigo.Texto)
        txtCodigo.Texto = If(Ayuda.OK, Ayuda.Codigo, "")
        If Len(txtCodigo.Texto) > 0 Then txtCodigo_Avanza()
    End Sub

    ''' <summary>
    ''' Saves the quantities typed in DEVOLUCIONES (returns mode): each line's increase over what was already returned
    ''' is added to REMISIONES_PART.DEVOLUCIONES and, with inventory on, put back into stock.
    ''' </summary>
    Private Sub HasDevolucion()
        ' EndEdit commits a cell still being typed, so the DataTable row holds the new
        ' DEVOLUCIONES value before it is read.
        Grid.EndEdit()
        Dim CnSQL As New clsConexiones.clsConexiones, Conn As New SqlClient.SqlConnection
        If Not CnSQL.Conexion(Conn) Then Exit Sub
        ' Every REMISIONES_PART update and the stock entry share this transaction, so they are all
        ' kept or all undone together.
        Dim Trans As SqlClient.SqlTransaction = Conn.BeginTransaction()
        Try
            Dim Devolucion As New clsMinv.clsMinv
            Devolucion.Inicializa(True, False)
            Devolucion.CostoPromedio = AfectaCtoPromedio
            Devolucion.UltimoCosto = AfectaUltCosto
            Dim Hay As Boolean = False
            For Each R As DataRow In CType(Grid.DataSource, DataTable).Rows
                ' The increase is the current value minus the value the row had when it was
                ' loaded. Original 2 and typed 5 gives 3 returned now. Typing a lower number gives
                ' zero or less, and the row is skipped.
                Dim Cantidad As Double = Val(R("DEVOLUCIONES")) - Val(R("DEVOLUCIONES", DataRowVersion.Original))
                If Cantidad <= 0 Then Continue For
                ' Throwing here sends control to the Catch, which rolls back every line already
                ' updated in this loop.
                If Cantidad > CDbl(R("CANTIDAD")) Then Throw New Exception("No puedes devolver más de lo remisionado de " & CStr(R("CODIGO")) & ".")
                Dim cmd As New SqlClient.SqlCommand("UPDATE REMISIONES_PART SET DEVOLUCIONES=DEVOLUCIONES+@CANTIDAD WHERE ID=@ID", Conn, Trans)
                cmd.Parameters.AddWithValue("@CANTIDAD", Cantidad)
                cmd.Parameters.AddWithValue("@ID", R("ID"))
                cmd.ExecuteNonQuery()
                If gloAfectarInventario Then
                    ' The cost is taken from the movement of this note, whose reference is the
                    ' concept and folio.
                    Dim Costo As Double = Devolucion.DameCostoPartida(CStr(R("CODIGO")), Concepto & "-" & txtFolio.Texto, Conn, Trans)
                    ' AddPartida only queues the line; nothing reaches the stock until
                    ' EntradaAtomica runs after the loop.
                    Devolucion.AddPartida("FC", CStr(R("CODIGO")), Cantidad, Costo, CDbl(R("PRECIO")), txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, txtVendedor.Texto, "D_" & Concepto, CLng(txtFolio.Texto), True, False, "MATRIZ", "", False, "", 0)
                End If
                Hay = True
            Next
            ' When no row increased, the message is raised as an exception so the same rollback
            ' and error path handles it.
            If Not Hay Then Throw New Exception("Captura la cantidad a devolver en la columna DEVOLUCIONES.")
            ' All queued lines are posted as one inventory entry inside the same transaction,
            ' before the commit.
            If gloAfectarInventario Then Devolucion.EntradaAtomica(txtFecha.Fecha, CLng(txtFolio.Texto), Conn, Trans, False, True)
            Trans.Commit()
        Catch ex As Exception
            ' The rollback comes before Conn.Close, because the transaction needs its open
            ' connection.
            Trans.Rollback()
            Conn.Close()
            Mensaje.Mensaje("Error al registrar la devolución." & vbCrLf & ex.Message, "", True, False, True)
            Exit Sub
        End Try
        Conn.Close()
        ' After a committed return, the accept button is disabled, so the same quantities cannot
        ' be sent again from this screen.
        btnAceptar.Enabled = False
        Mensaje.Mensaje("Devolución registrada con éxito.", "", True, False, True)
    End Sub

#Region "Métodos Copiados"
    ''' <summary>
    ''' After the customer, focus moves to the first entry that is shown: general discount, credit
    ''' days, seller (visible and enabled), and otherwise the product code.
    ''' </summary>
    Private Sub txtCliente_Avanza() Handles txtCliente.Avanza
        If txtDescuentoGeneral.Visible Then
            txtDescuentoGeneral.Enfoca()
        Else
            If txtDiasCredito.Visible Then
                txtDiasCredito.Focus()
            Else
                If txtVendedor.Visible And txtVendedor.Enabled = True Then
                    txtVendedor.Focus()
                Else
                    txtCodigo.Enfoca()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The late-bound customer picker only replaces the key when a choice is made; a cancel keeps
    ''' the old key.
    ''' </summary>
    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        Dim Aux As Object = Tardio("clsClientes.clsClientes")
        With Aux
            .Mostrar()
            If .OK Then
                txtCliente.Texto = .Clave
            End If
        End With
        txtCliente.Enfoca()
    End Sub

    Private Sub txtCantidad_Avanza() Handles txtCantidad.Avanza 'Si primerocantidad es FALSE mueve la GRID y limpia codigo y cantidad
        txtCantidad.ActualizaDato()
        If PrimeroCantidad = False Then
            ' With the price hidden, the quantity closes the line. Otherwise focus goes on to the
            ' price, which closes the line instead.
            If Not txtPrecio.Visible Then 'Captura de Cantidad
                ' A quantity above zero adds the line and resets the entry to quantity 1 and an
                ' empty code. Zero beeps and keeps focus on the quantity.
                If txtCantidad.Texto > 0 Then
                    Meter(txtCodigo.Texto, _
                          lblDescripcion.Text, _
                          UMEDIDA, _
                          Val(txtCantidad.Texto), txtPrecio.Valor, IEPS_PORC, IVA_PORC, txtDescuentoGeneral.Valor)
                    lblDescripcion.Text = ""
                    txtCantidad.Texto = "1"
                    txtCodigo.Texto = ""
                    txtCodigo.Enfoca()
                Else
                    Beep()
                    txtCantidad.Enfoca()
                End If
            Else 'Captura de Precio
                If txtPrecio.Visible Then
                    txtPrecio.Enfoca()
                End If
            End If
        Else
            If PrimeroCantidad = True Then
                ' When the code comes first, the quantity box can also receive a code. Text at
                ' least LongitudDigitos long is moved into the code box, the quantity is reset to
                ' 1, and the normal code lookup runs.
                Dim aux As String
                aux = txtCantidad.Texto
                If Len(aux) >= LongitudDigitos Then
                    txtCodigo.Texto = aux
                    txtCantidad.Texto = "1"
                    txtCodigo_Avanza()
                    If Avanzo = 1 Or Avanzo = 2 Then
                        txtCantidad.Enfoca()
                    ElseIf Avanzo = 0 Then
                        txtCodigo.Texto = ""
                        txtCantidad.Enfoca()
                    End If
                End If
                txtCodigo.Enfoca()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaving the customer box reloads that customer's settings into the form.
    ''' </summary>
    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        DatosCliente()
    End Sub


    Private Sub DatosCliente()
        Dim aux As clsConexiones.clsConexiones
        Dim Conn As SqlClient.SqlConnection
        Dim rw As DataRow
        Dim Datos As DataTable
        Dim SQL As String

        Try

            ' An empty key hides or disables the customer-linked buttons and skips the query.
            If Len(txtCliente.Texto) = 0 Then
                txtCliente.Texto = ""
                btnCliente.Enabled = False
                btnAnalisisCxC.Visible = False
                btnWS.Visible = False
                Exit Sub
            End If

            aux = New clsConexiones.clsConexiones
            Conn = New SqlClient.SqlConnection

            aux.Conexion(Conn)
            SQL = "SELECT NOMBRE, CREDITO, DIAS_CREDITO, DESCTO_CREDITO, DESCTO_CONTADO, SALDO, LIM_CREDITO, STATUS, PRECIO, VENDEDOR FROM CLIENTES WHERE CLAVE='" & Replace(txtCliente.Texto, "'", "''") & "'"
            Datos = aux.LeerSQL(SQL, Conn)
            Conn.Close()
            ' For an unknown key, a message is shown, the box is marked with the error provider,
            ' and the credit controls are hidden.
            If Datos.Rows.Count = 0 Then
                Mensaje.Mensaje("El cliente con la clave " & txtCliente.Texto & " no se encontró.", "", True, False, True)
                ErrorProvider1.SetError(txtCliente, "El cliente con la clave " & txtCliente.Texto & " no se encontró.")
                btnCliente.Enabled = False
                lblContado.Visible = False
                txtNombreCliente.Texto = ""
                btnAnalisisCxC.Visible = False
                btnWS.Visible = False
                txtSaldo.Visible = False
            Else
                rw = Datos.Rows(0)
                txtNombreCliente.Texto = rw.Item("NOMBRE")
                btnCliente.Enabled = True
                ' The due date defaults to today. For credit customers it is later replaced by the
                ' note date plus the credit days.
                txtFechaVencimiento.Fecha = DameFecha()
                If Len(txtNombreCliente.Texto) > 0 Then
                    btnCliente.Enabled = True
                    ' Only the MOSTR key allows the customer name to be edited.
                    If txtCliente.Texto = "MOSTR" Then
                        txtNombreCliente.Enabled = True
                    Else
                        txtNombreCliente.Enabled = False
                    End If
                    ' PRECIO holds a 1-based list number, so 3 selects the third combo item (index
                    ' 2). Zero or less falls back to the document's LISTA_PRECIOS.
                    If rw.Item("PRECIO") > 0 Then
                        cboPrecio.SelectedIndex = rw.Item("PRECIO") - 1
                    Else
                        cboPrecio.SelectedIndex = LISTA_PRECIOS - 1
                    End If
                    If txtVendedor.Visible Then
                        txtVendedor.Texto = rw.Item("VENDEDOR")
                    End If
                    ' Any status other than A disables acceptance and exits before the credit and
                    ' discount setup. Only S and C show a message.
                    If rw.Item("STATUS") <> "A" Then
                        If rw.Item("STATUS") = "S" Then
                            MsgBox("El Status del cliente es Suspendido, y no se le puede vender.", vbInformation)
                        ElseIf rw.Item("STATUS") = "C" Then
                            MsgBox("El Status del cliente es Cancelado, y no se le puede vender.", vbInformation)
                        End If
                        btnAceptar.Enabled = False
                        Exit Sub
                    Else
                        btnAceptar.Enabled = True
                    End If
                    ' Credit panels and credit discounts apply only when both the global switch
                    ' and the document affect receivables. Otherwise the cash discount is used.
                    If gloAfectarCxC And AfectaCxC Then
                        lblContado.Visible = True
                        panelCredito.Visible = rw.Item("CREDITO")
                        lblDiasCredito.Visible = rw.Item("CREDITO")
                        txtDiasCredito.Visible = rw.Item("CREDITO")
                        lblFechaVencimiento.Visible = rw.Item("CREDITO")
                        txtFechaVencimiento.Visible = rw.Item("CREDITO")
                        If rw.Item("CREDITO") Then
                            lblContado.Text = "CLIENTE DE CREDITO"
                            txtDiasCredito.Texto = rw.Item("DIAS_CREDITO")
                            btnAnalisisCxC.Visible = True

                            txtlimCredito.Valor = rw.Item("LIM_CREDITO")
                            txtSaldoTotal.Valor = rw.Item("SALDO")
                            ' The available credit is the limit minus the balance, floored at
                            ' zero: a limit of 10000 with a balance of 12500 gives -2500, shown as
                            ' 0.
                            txtMontoMax.Valor = rw.Item("LIM_CREDITO") - rw.Item("SALDO")
                            If txtMontoMax.Valor < 0 Then txtMontoMax.Valor = 0

                            panelCredito.Visible = True
                            ' The due date is the note date advanced by DIAS_CREDITO.
                            txtFechaVencimiento.Fecha = IncrementaFecha(txtFecha.Fecha, txtDiasCredito.Texto)

                            ' With cloud receivables on, the sync controls and the remote balance
                            ' are shown.
                            If gloCLOUDCxC = True Then
                                btnWS.Visible = True
                                txtSaldo.Visible = True
                                imgSync.Visible = True
                            Else
                                imgSync.Visible = False
                                btnWS.Visible = False
                                txtSaldo.Visible = False
                            End If

                            txtDescuentoGeneral.Valor = rw.Item("DESCTO_CREDITO")

                        Else
                            txtDescuentoGeneral.Valor = rw.Item("DESCTO_CONTADO")
                            lblContado.Text = "CLIENTE DE CONTADO"
                            txtDiasCredito.Texto = 0
                        End If
                    Else
                        txtDescuentoGeneral.Valor = rw.Item("DESCTO_CONTADO")
                    End If
                    ErrorProvider1.Clear()
                End If
            End If


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub CargaComportamiento(ByVal Concepto As String)
        ' An empty concept leaves the form's current behaviour unchanged.
        If Concepto = "" Then

        Else
            Dim aux As clsConexiones.clsConexiones
            Dim conn As SqlClient.SqlConnection

            Dim rw As DataRow
            Dim Datos As DataTable
            aux = New clsConexiones.clsConexiones
            conn = New SqlClient.SqlConnection

            If Not aux.Conexion(conn) Then
                Exit Sub
            End If

            ' The DEF_DOCTOS row chosen by CLAVE sets the folio, series, discount capture,
            ' receivables, costing, seller and price-list rules used by the rest of the form.
            Dim SQL As String = "SELECT  CONCEPTO, FOLIO, SERIE, CAPTURA_DESC_CAB, CAPTURA_DESC_PART, AFECTA_CXC, COSTO_PROMEDIO, ULTIMO_COSTO, CONCEPTOCXCP,  CAPTURA_VENDEDOR, PRECIO_CABEZA,MODIFICAR_PRECIOS, LISTA_PRECIOS, CAPTURA_IVA, CANCELABLE " & _
                " FROM DEF_DOCTOS WHERE CLAVE='" + Replace(Concepto, "'", "''") + "'"

            Datos = aux.LeerSQL(SQL, conn)
            conn.Close()


            ' With no definition row, acceptance is disabled. The user is still filled in, and
            ' then the method exits.
            If Datos.Rows.Count = 0 Then
                Mensaje.Mensaje("No se ha especificado el documento por Default para esta familia.", "", True, False, True)
                btnAceptar.Enabled = False
            End If

            txtUsuario.Texto = GlobalUsuario
            If Datos.Rows.Count = 0 Then Exit Sub

            rw = Datos.Rows(0)
            Me.Text = "[" & Concepto & "] " & rw.Item("CONCEPTO")
            txtSerie.Texto = rw.Item("SERIE")
            txtFolio.Texto = rw.Item("FOLIO")
            CapturarDesctoCabeza = rw.Item("CAPTURA_DESC_CAB")
            CapturarDesctoPartidas = rw.Item("CAPTURA_DESC_PART")
            AfectaCxC = rw.Item("AFECTA_CXC")
            ' auxAfectaCxC keeps a copy of the document's receivables flag.
            auxAfectaCxC = AfectaCxC
            CapturaIVA = rw.Item("CAPTURA_IVA")
            If AfectaCxC Then 'SI AFECTA CXC
                ConceptoCxC = rw.Item("CONCEPTOCXCP")
            End If
            AfectaCtoPromedio = rw.Item("COSTO_PROMEDIO")
            AfectaUltCosto = rw.Item("ULTIMO_COSTO")
            CapturaVendedor = rw.Item("CAPTURA_VENDEDOR")
            PRECIO_CABEZA = rw.Item("PRECIO_CABEZA")
            MODIFICAR_PRECIOS = rw.Item("MODIFICAR_PRECIOS")
            LISTA_PRECIOS = rw.Item("LISTA_PRECIOS")
            PrecioActual = LISTA_PRECIOS
            txtVendedor.Visible = CapturaVendedor
            lblVendedor.Visible = CapturaVendedor
            lblPrecio.Enabled = PRECIO_CABEZA
            cboPrecio.Enabled = PRECIO_CABEZA
            ' LISTA_PRECIOS is 1-based, so 1 selects combo index 0. PrecioActual keeps the same
            ' number.
            cboPrecio.SelectedIndex = LISTA_PRECIOS - 1
            SePuedeCancelar = rw.Item("CANCELABLE")
            AfectaCxC = rw.Item("AFECTA_CXC")
            If AfectaCxC Then 'SI AFECTA CXC
                ConceptoCxC = rw.Item("CONCEPTOCXCP")
            End If

            lblDesctoGeneral.Visible = CapturarDesctoCabeza
            txtDescuentoGeneral.Visible = CapturarDesctoCabeza

        End If
    End Sub


    ''' <summary>
    ''' Re-reads each grid line's price from the list now in cboPrecio.Text, and with CambiarDescto
    ''' also puts the general discount on each line.
    ''' </summary>
    Private Sub CambiaPrecios(Optional ByVal CambiarDescto As Boolean = False)
        Dim conn As New SqlClient.SqlConnection
        Try
            Dim aux As clsConexiones.clsConexiones

            Dim rw As DataRow

            Dim Codigo As String
            Dim Precio As Double
            aux = New clsConexiones.clsConexiones
            conn = New SqlClient.SqlConnection

            If Not aux.Conexion(conn) Then
                Exit Sub
            End If
            Dim Contador As Integer
            For Contador = 0 To Grid.Rows.Count - 1
                ' The loop stops at the first line with a DBNull quantity or no code, so lines
                ' after such a line keep their old price.
                If Grid.Item(Grid.Columns("CANTIDAD").Index, Contador).Value Is DBNull.Value Then
                    Exit For
                End If
                Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Contador).Value
                If Codigo Is Nothing Then
                    Exit For
                End If
                ' The price list column is requested first, so rw(0) below is the price.
                rw = aux.BuscaCodigo(Codigo, cboPrecio.Text & ", P_IVA", conn)
                Precio = rw(0)
                Grid.Item(Grid.Columns("PRECIO").Index, Contador).Value = Precio
                ' The general discount overwrites any discount typed on the line.
                If CambiarDescto Then
                    Grid.Item(Grid.Columns("%DESCTO").Index, Contador).Value = txtDescuentoGeneral.Valor
                End If
            Next
            conn.Close()
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: CargaComportamiento sets the price list and the general discount first,
    ''' then CambiaPrecios reads them through cboPrecio.Text and txtDescuentoGeneral.Valor.
    ''' </summary>
    Private Sub cboDocumento_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboDocumento.SelectedIndexChanged
        Concepto = Doctos(cboDocumento.SelectedIndex).Clave
        NotaActual = Concepto
        CargaComportamiento(Concepto)
        CambiaPrecios(True)
        txtCliente.Enfoca()
    End Sub

#End Region

End Class
