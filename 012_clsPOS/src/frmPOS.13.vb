' Supports a point-of-sale form in several ways: it splits a size-and-colour code against the
' TALLAS table, saves the grid as an open note, posts the unpaid part of a sale to receivables,
' resets the form, switches among eight note types, reprices lines and closes the window. The
' methods share form state: Grid, the total boxes, NotaActual, PrecioActual, IDentificadorNota,
' TNotas and ID. CambiaNota sets the note type and price list that GrabarAbierta, CambiaPrecios
' and CreaCargo later read. GrabarAbierta writes the header and line rows inside one SQL
' transaction. It runs the post-save steps only when the returned ID is positive.
Imports System.Data
Imports System.Data.SqlClient
Imports ClassLibrary1
Imports clsInventario
Imports clsCrearTablas
Imports clsDocto
Imports clsProcedures
Imports clsCxC
Imports clsMensaje
Imports clsTermica80
Imports clsLotes
Imports Newtonsoft.Json
Imports clsCFDI
Imports clsClientes
Imports clsCalculos
Imports System.Security
Imports clsAccesos
Imports clsConexiones
Imports clsFiltroVistas
Imports AyudaClientes
Imports LibPrintTicketMatriz

Partial Public Class frmPOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tries the first character of the code as a size and, if TALLAS has no such row, tries the
    ''' first two characters. Whatever prefix is left becomes Talla and the rest becomes Color. For
    ''' example, "MRO" gives M and RO when M exists, and "XLAZ" gives XL and AZ when only XL exists.
    ''' If neither prefix is found, the two-character prefix is kept anyway.
    ''' </summary>
    Private Function DameTallayColor(ByVal strTallaColor As String) As TallayColor
        Dim strColor, strTalla As String
        Dim cnnTC As New clsConexiones.clsConexiones
        Dim cnlTC As Data.SqlClient.SqlConnection = New Data.SqlClient.SqlConnection

        cnnTC.Conexion(cnlTC)
        strTalla = Mid(strTallaColor, 1, 1)

        Do While True
            Dim tbl As DataTable

            ' Single quotes in the size are doubled so the value stays a valid SQL string literal.
            tbl = cnnTC.LeerSQL("SELECT * FROM TALLAS WHERE TALLA='" & Replace(strTalla, "'", "''") & "'", cnlTC)
            If tbl.Rows.Count = 0 Then
                If strTalla = Mid(strTallaColor, 1, 2) Then Exit Do
                strTalla = Mid(strTallaColor, 1, 2)
            Else
                Exit Do
            End If
        Loop

        ' The colour is everything after the size prefix; it is empty when the code is no longer
        ' than the size.
        strColor = Mid(strTallaColor, Len(strTalla) + 1)
        cnlTC.Close()

        DameTallayColor.Color = strColor
        DameTallayColor.Talla = strTalla
    End Function

    ''' <summary>
    ''' Returns 0 on every early exit, because the Long result is never set on those paths. The
    ''' COBROS cash box and a disabled ABIERTAS key in Conf.ini both do nothing. The user must
    ''' confirm frmAbierta, whose Referencia becomes the note's observations.
    ''' </summary>
    Private Function GrabarAbierta() As Long

        If TIPOCAJA = "COBROS" Then

        Else

            Dim blnValueAbierta As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABIERTAS", False)

            If blnValueAbierta = False Then
                Exit Function
            End If

            Dim frm As New frmAbierta
            frm.ShowDialog()
            If frm.Ok = False Then
                Exit Function
            End If

            Dim strObservaciones As String
            strObservaciones = frm.Referencia


            ' A zero total is refused before any database work starts.
            If txtTotal.Valor = 0 Then
                Mensaje.Mensaje("No puedes registrar una venta en 0.", "", True, False, True)
                Exit Function
            End If


            Dim i As Integer
            Dim Cant As Double
            Dim Cod As String
            Dim Desc As String
            GrabarAbierta = 0
            Dim dblTotal As Double = 0

' Sums price times quantity for every row except the last one, which is the grid's new-row
' placeholder. For example, rows of 10×2 and 5×3 give 35. When a row lacks quantity, code or
' description, it is removed and the sum restarts from row 0, so indexes match the shortened grid.
ReGenera:
            dblTotal = 0
            For i = 0 To Grid.Rows.Count - 2
                With Variables(i)
                    Cant = .Cantidad
                    Cod = .Codigo
                    Desc = .Descripcion
                End With
                If Cant > 0 And Cod.Length > 0 And Desc.Length > 0 Then
                    Dim Precio1 As Double = CDbl(Grid.Item(Grid.Columns("PRECIO").Index, i).Value)
                    Dim dblCantidad As Double = CDbl(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value)
                    dblTotal += Precio1 * dblCantidad
                Else
                    'Renglón lleno
                    Grid.Rows.RemoveAt(i)
                    Grid.Refresh()
                    GoTo ReGenera
                End If
            Next

            Dim oConexion As New clsConexiones.clsConexiones
            Dim cnlConta As New System.Data.SqlClient.SqlConnection
            Dim trans As SqlTransaction

            ' If no connection can be opened, the method returns 0 and nothing is written.
            If oConexion.Conexion(cnlConta) = False Then
                Exit Function
            End If

            'TRANSACCION
            trans = cnlConta.BeginTransaction("ABIERTA")
            Try

            ' When a loaded open note is being resaved, its old header and lines are deleted
            ' inside the same transaction, so a later failure rolls the deletion back too.
            If AbiertaCargada Then
                oConexion.EjecutaSQLAtomico("DELETE FROM CABEZAS WHERE ID=" & ID, cnlConta, trans)
                oConexion.EjecutaSQLAtomico("DELETE FROM PARTIDAS WHERE IDVENTA=" & ID, cnlConta, trans)
            End If

            'COMIENZO TABLA CABEZA FACTURA
            Dim tblCabeza As DataTable
            Dim rngCabeza As DataRow


            Dim clsDocto As New clsCrearTablas.clsCrearTablas
            tblCabeza = clsDocto.Cabeza
            rngCabeza = tblCabeza.NewRow

            rngCabeza("TIPO") = NotaActual
            rngCabeza("FECHA") = txtFecha.Fecha
            rngCabeza("FOLIO") = txtFolio.Texto
            rngCabeza("HORA") = TimeOfDay
            rngCabeza("USUARIO") = txtUsuario.Texto
            rngCabeza("CLIENTE") = txtCliente.Texto
            rngCabeza("CAJA") = GlobalCaja
            rngCabeza("STATUS") = "M"
            ' The reference joins the note type and the folio with a dash; for example, type A and
            ' folio 120 give "A-120".
            rngCabeza("REFERENCIA") = NotaActual & "-" & txtFolio.Texto
            rngCabeza("OBSERVACIONES") = strObservaciones
            rngCabeza("SUBTOTAL_ANTES_DESC") = txtSubtotal.Valor
            rngCabeza("DESCUENTO_PORC") = 0
            rngCabeza("DESCUENTO_MONTO") = txtDescuento.Valor
            rngCabeza("SUBTOTAL_DESP_DESC") = txtSubtotal.Valor - txtDescuento.Valor
            rngCabeza("IVA") = txtIVA.Valor
            rngCabeza("IEPS") = txtIEPS.Valor
            rngCabeza("TOTAL") = txtTotal.Valor
            ' Takes the grid sum computed above, while TOTAL and TOTALPRECIO1 take the form's
            ' total box.
            rngCabeza("TOTALANTESDESC") = dblTotal
            rngCabeza("TOTALPRECIO1") = txtTotal.Valor

            ' Val reads only the leading number of the formatted text, so text that is not numeric
            ' is stored as 0.
            rngCabeza("PAGO") = Val(Format(txtPago.Text))
            rngCabeza("CAMBIO") = Val(Format(txtCambio.Text))
            rngCabeza("FORMA_PAGO") = Fpago


            tblCabeza.Rows.Add(rngCabeza)
            'FIN TABLA CABEZA

            'COMIENZO TABLA PARTIDAS
            Dim tblPartidas As New DataTable
            Dim rng As DataRow
            Dim Cantidad As Double
            Dim CveArt As String
            tblPartidas = clsDocto.Partidas(False, False)

            Dim dblCosto As Double

            Dim n As Integer
            Dim dblPrecioPolitica As Double
            ' Stops at the first row whose quantity is null or zero or whose description is empty,
            ' so no rows after such a gap are saved. NUM_PARTIDA counts from 1.
            For n = 0 To Grid.Rows.Count - 1
                If Grid.Item(Grid.Columns("CANTIDAD").Index, n).Value Is DBNull.Value Then Exit For
                Cantidad = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, n).Value)
                CveArt = Grid.Item(Grid.Columns("DESCRIPCION").Index, n).Value
                If Cantidad = 0 Or CveArt = "" Then Exit For

                rng = tblPartidas.NewRow
                rng("TIPO_PROCTO") = "I"
                rng("NUM_PARTIDA") = n + 1
                rng("CODIGO") = Grid.Item(Grid.Columns("CODIGO").Index, n).Value
                rng("PRECIO_LISTA") = Grid.Item(Grid.Columns("PRECIO").Index, n).Value
                rng("PRECIO_SIVA") = PrecioSINIVA(Grid.Item(Grid.Columns("PRECIO").Index, n).Value, Grid.Item(Grid.Columns("%IEPS").Index, n).Value, Grid.Item(Grid.Columns("%IVA").Index, n).Value)
                rng("CANTIDAD") = Grid.Item(Grid.Columns("CANTIDAD").Index, n).Value 'CANTIDAD
                rng("SUBTOTAL_ANTES_DESC") = Grid.Item(Grid.Columns("SUBTOTAL").Index, n).Value
                rng("DESCUENTO_UNI") = 0

                ' Null percentages are stored as 0 so the numeric columns always get a value.
                If Grid.Item(Grid.Columns("%IVA").Index, n).Value Is DBNull.Value Then
                    rng("IVA_PORC") = 0
                Else
                    rng("IVA_PORC") = Val(Grid.Item(Grid.Columns("%IVA").Index, n).Value)
                End If

                If Grid.Item(Grid.Columns("%IEPS").Index, n).Value Is DBNull.Value Then
                    rng("IEPS_PORC") = 0
                Else
                    rng("IEPS_PORC") = Val(Grid.Item(Grid.Columns("%IEPS").Index, n).Value)
                End If


                If Grid.Item(Grid.Columns("%DESCTO").Index, n).Value Is DBNull.Value Then
                    rng("DESCUENTO_PORC") = 0
                Else
                    rng("DESCUENTO_PORC") = Val(Grid.Item(Grid.Columns("%DESCTO").Index, n).Value)
                End If


                rng("UMEDIDA") = Grid.Item(Grid.Columns("UMED").Index, n).Value
                rng("PRECIO_CON_DESC") = Grid.Item(Grid.Columns("PREC_DESC").Index, n).Value
                rng("DESCUENTO") = Grid.Item(Grid.Columns("DESCUENTO").Index, n).Value
                rng("SUBTOTAL_DESP_DESC") = Grid.Item(Grid.Columns("SUBTOTAL").Index, n).Value - Grid.Item(Grid.Columns("DESCUENTO").Index, n).Value

                rng("IVA") = Grid.Item(Grid.Columns("IVA").Index, n).Value
                rng("IEPS") = Grid.Item(Grid.Columns("IEPS").Index, n).Value
                rng("TOTAL") = Grid.Item(Grid.Columns("TOTAL").Index, n).Value
                rng("PRECIO1") = Grid.Item(Grid.Columns("PRECIO").Index, n).Value


                ' The cost is read through the open transaction, so it sees the same data as the
                ' rows being written.
                dblCosto = oConexion.DameCosto(Grid.Item(Grid.Columns("CODIGO").Index, n).Value, cnlConta, trans, 0)

                rng("COSTO") = dblCosto

                'PARA VERIFICAR EL PRIMERO LIBRE Y LA POLITICA POR UNIDAD
                dblPrecioPolitica = Grid.Item(Grid.Columns("PRECIO").Index, n).Value

                ' Policy K charges CUANTOS units at PP and the rest at PRECIO, then averages over
                ' the quantity. For example, quantity 5, CUANTOS 2, PRECIO 10 and PP 7 give
                ' (3×10+2×7)/5 = 8.8. Below CUANTOS, every unit is priced at PP. Policy $ uses
                ' PrecioPromedio. Any other non-null code keeps PRECIO and leaves APLICO_POLITICA
                ' unset.
                If Not Grid.Item(Grid.Columns("POLITICA").Index, n).Value Is DBNull.Value Then
                    If Grid.Item(Grid.Columns("POLITICA").Index, n).Value = "K" Then

                        If Grid.Item(Grid.Columns("CANTIDAD").Index, n).Value >= Grid.Item(Grid.Columns("CUANTOS").Index, n).Value Then
                            dblPrecioPolitica = ((Grid.Item(Grid.Columns("CANTIDAD").Index, n).Value - Grid.Item(Grid.Columns("CUANTOS").Index, n).Value) * Grid.Item(Grid.Columns("PRECIO").Index, n).Value + Grid.Item(Grid.Columns("CUANTOS").Index, n).Value * Grid.Item(Grid.Columns("PP").Index, n).Value) / Grid.Item(Grid.Columns("CANTIDAD").Index, n).Value
                        Else
                            dblPrecioPolitica = Grid.Item(Grid.Columns("PP").Index, n).Value
                        End If

                        rng("APLICO_POLITICA") = True

                    ElseIf Grid.Item(Grid.Columns("POLITICA").Index, n).Value = "$" Then 'PRIMERO LIBRE
                        dblPrecioPolitica = PrecioPromedio(Grid.Item(Grid.Columns("CODIGO").Index, n).Value)
                        rng("APLICO_POLITICA") = True
                    End If
                Else
                    rng("APLICO_POLITICA") = False
                End If

                dblPrecioPolitica = PrecioSINIVA(dblPrecioPolitica, Grid.Item(Grid.Columns("%IEPS").Index, n).Value, Grid.Item(Grid.Columns("%IVA").Index, n).Value)
                rng("PRECIO_POLITICA") = dblPrecioPolitica
                tblPartidas.Rows.Add(rng)
            Next

            Dim VR As New clsNotas

            'ACTUALIZACION DE LA CABEZA
            Dim IDvieja As Long = ID
            ID = VR.GrabaDoctoAtomico(tblCabeza, tblPartidas, cnlConta, trans, False, False)
            If btnAdicionales.Visible Then
                If AbiertaCargada Then
                    VR.EjecutaSQLAtomico("UPDATE ADICIONALES SET ID_REFERENCIA=" & ID & " WHERE ID_REFERENCIA=" & IDvieja, cnlConta, trans)
                End If
            End If
            VR = Nothing

            ' Commits only after the header, the lines and the ADICIONALES update have all
            ' succeeded.
            trans.Commit()

            cnlConta.Close()
            Catch
                Try
                    trans.Rollback()
                Finally
                    cnlConta.Close()
                End Try
                Throw
            End Try


            Me.Cursor = Cursors.Default
            ' Runs the message, folio save, form reset and unfreeze only for a positive ID.
            ' ColgarAdicionales runs only when a new note is being created, not when one is being
            ' edited.
            If ID > 0 Then
                Mensaje.Mensaje("Nota abierta registrada con éxito.", "", True, False, True)
                GrabaFolio()
                NuevaNota()
                DescongelaXpago()

                If Not Editar Then
                    ColgarAdicionales()
                End If
            End If

            Return ID
        End If

    End Function

    ''' <summary>
    ''' Posts a receivable charge for the part not paid in cash, due 15 days after the note date.
    ''' For example, a total of 1000 with 400 in cash charges 600. It uses the caller's connection
    ''' and transaction, so the charge commits or rolls back with the caller's work. The document
    ''' type comes from the current note unless a DATOS key in Conf.ini forces POS.
    ''' </summary>
    Private Function CreaCargo(ByVal cnl As SqlConnection, ByVal Trans As SqlTransaction) As String
        Dim Docto As String = TNotas(IDentificadorNota).Docto_CxC
        Dim blnDoctoPOS As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RUBENS", False)

        If blnDoctoPOS Then Docto = "POS"

        Dim Referencia, Referencia2 As String
        Dim FechaVencimiento As Date
        Dim clsCuentasCxC As clsCxC.clsCxC

        clsCuentasCxC = New clsCxC.clsCxC

        Referencia2 = txtFolio.Texto
        Referencia = txtFolio.Texto
        FechaVencimiento = txtFecha.Fecha
        FechaVencimiento = FechaVencimiento.AddDays(15)

        CreaCargo = clsCuentasCxC.CreaMovimientoCxCAtomico(cnl, Trans, Docto, txtUsuario.Texto, txtCliente.Texto, txtUsuario.Texto, txtFecha.Fecha, FechaVencimiento, True, txtTotal.Valor - TotalEfectivo, Referencia2, Referencia, "", 0, False, False, "A", 0, False, "", "", False, "V")
        clsCuentasCxC = Nothing
    End Function

    ''' <summary>
    ''' Resets the form for the next sale: it clears the amounts to settle, the payment and tax
    ''' totals, the customer and the credit flags. It rebuilds the grid columns after removing the
    ''' data source, with new rows allowed.
    ''' </summary>
    Private Sub Limpiar()
        lblTal.Visible = False

        Observaciones = ""
        TotalEfectivo = 0

        Dim i As Integer

        ' Clears entries 0 through 10 of ASaldar, eleven in all.
        For i = 0 To 10
            ASaldar(i) = 0
        Next

        IndiceSaldar = 0

        TicketPagado = False

        lblAbierta.Visible = False

        With Grid
            .DataSource = Nothing
            .Rows.Clear()
            ColumnasGrid()
            .AllowUserToAddRows = True
            .AllowUserToDeleteRows = True
            .EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
        End With

        txtPago.Valor = 0

        txtCambio.Valor = 0
        txtComision.Valor = 0
        txtSaldo.Visible = False

        txtSaldo.Valor = 0
        lblSaldo.Visible = False

        txtPago.Text = 0 : txtPago.Enabled = False
        txtPartidas.Texto = ""
        txtArticulos.Texto = ""

        txtSubtotal.Valor = 0
        txtDescuento.Valor = 0
        txtIVA.Valor = 0
        txtIEPS.Valor = 0
        txtTotal.Valor = 0
        lblTotal.Text = "0.00"
        ' Resets the customer to MOSTR, then DatosCliente reloads that customer's details.
        txtCliente.Texto = "MOSTR" : DatosCliente()

        gridDescuento.Visible = False

        IDSaldar = 0

        btnGrabar.Enabled = True
        Grid.Enabled = True
        txtID.Texto = ""
        ' Advances the folio numerically; for example, "120" becomes "121", and text that is not
        ' numeric becomes "1".
        txtFolio.Texto = CStr(Val(txtFolio.Texto) + 1)
        TotalAntesDesc = 0
        IniciarEdicion = False
        UsoAdicionales = False
        ClienteCredito = ""

        lblSaldo.Visible = False
        txtSaldo.Visible = False
        btnNuevo.Visible = False
        EsCreditazo = False
        CreditoPermitido = False
    End Sub

    ''' <summary>
    ''' Each of the eight note buttons checks its own access code, then sets IDentificadorNota
    ''' before CambiaNota, so CreaCargo later reads the same TNotas entry.
    ''' </summary>
    Private Sub btnVenta1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVenta1.Click
        If Not Acceso.Acceso(666, True, "") Then Exit Sub
        IDentificadorNota = 1
        CambiaNota(1)
    End Sub

    Private Sub btnVenta2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVenta2.Click
        If Not Acceso.Acceso(667, True, "") Then Exit Sub
        IDentificadorNota = 2
        CambiaNota(2)
    End Sub

    Private Sub btnVenta3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVenta3.Click
        If Not Acceso.Acceso(668, True, "") Then Exit Sub
        IDentificadorNota = 3
        CambiaNota(3)
    End Sub

    Private Sub btnVenta4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVenta4.Click
        If Not Acceso.Acceso(669, True, "") Then Exit Sub
        IDentificadorNota = 4
        CambiaNota(4)
    End Sub

    Private Sub btnVenta5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVenta5.Click
        If Not Acceso.Acceso(670, True, "") Then Exit Sub
        IDentificadorNota = 5
        CambiaNota(5)
    End Sub

    Private Sub btnVenta6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVenta6.Click
        If Not Acceso.Acceso(671, True, "") Then Exit Sub
        IDentificadorNota = 6
        CambiaNota(6)
    End Sub

    Private Sub btnVenta7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVenta7.Click
        If Not Acceso.Acceso(672, True, "") Then Exit Sub
        IDentificadorNota = 7
        CambiaNota(7)
    End Sub

    Private Sub btnVenta8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVenta8.Click
        If Not Acceso.Acceso(673, True, "") Then Exit Sub
        IDentificadorNota = 8
        CambiaNota(8)
    End Sub

    ''' <summary>
    ''' Does nothing if the chosen note type is already current. Otherwise it applies the type's
    ''' description, price list, header-discount rule and customer rule from TNotas.
    ''' </summary>
    Private Sub CambiaNota(ByVal Nota As Integer)
        If NotaActual = TNotas(Nota).Nota Then Exit Sub
        lblNota.Text = TNotas(Nota).Descripcion

        NotaActual = TNotas(Nota).Nota
        PrecioActual = TNotas(Nota).Precio

        If TNotas(Nota).CapturarDesctoCabezas Then
            txtDescuentoGeneral.Enabled = True
        Else
            txtDescuentoGeneral.Enabled = False
        End If

        ' Price lists are numbered from 1 and combo indexes from 0; for example, price 3 selects
        ' index 2.
        cboPrecio.SelectedIndex = PrecioActual - 1

        ' Note types that do not capture a customer are forced to the MOSTR counter customer with
        ' its button disabled.
        If TNotas(Nota).CapturarCliente Then
            txtCliente.Enabled = True
        Else
            txtCliente.Enabled = False
            txtCliente.Texto = "MOSTR"
            txtNombreCliente.Texto = "VENTAS MOSTRADOR"
            btnCliente.Enabled = False
        End If

        ' While editing, it stops after the header settings, so the folio, prices and policies of
        ' the note being edited are not recalculated.
        If Editar Then Exit Sub
        CargaFolio()
        CambiaPrecios()
        PoliticaCabeza()
        PoliticasPartidas()
        PoliticasKitts()

        If txtCliente.Enabled Then
            txtCliente.Enfoca()
        Else
            tmrPosicionar.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Copies the general discount into every grid row, then Calculos recomputes that row's
    ''' amounts.
    ''' </summary>
    Private Sub RecalcularTodo()
        Dim n As Integer
        For n = 0 To Grid.Rows.Count - 1
            Grid.Item(Grid.Columns("%DESCTO").Index, n).Value = txtDescuentoGeneral.Valor
            Calculos(n)
        Next
    End Sub

    ''' <summary>
    ''' Reloads each row's price from the price list named in cboPrecio, taking the first field
    ''' returned by BuscaCodigo. It also applies the general discount and recomputes the row. It
    ''' stops at the first row with no quantity or code, and the connection is closed after the loop
    ''' in either case.
    ''' </summary>
    Private Sub CambiaPrecios()
        Dim strCodigo As String = ""
        Dim oConsulta As New clsConexiones.clsConexiones
        Dim cnlClases As New Data.SqlClient.SqlConnection
        Dim r As DataRow
        Dim n As Integer

        If oConsulta.Conexion(cnlClases) = False Then Exit Sub

        For n = 0 To Grid.Rows.Count - 1
            If Grid.Item(Grid.Columns("CANTIDAD").Index, n).Value Is DBNull.Value Then Exit For

            With Grid
                .Item(.Columns("%DESCTO").Index, n).Value = txtDescuentoGeneral.Valor
            End With


            If Grid.Item(Grid.Columns("CODIGO").Index, n).Value Is Nothing Then
                Exit For
            Else
                strCodigo = Grid.Item(Grid.Columns("CODIGO").Index, n).Value

                If strCodigo = "" Then Exit For
                r = oConsulta.BuscaCodigo(strCodigo, cboPrecio.Text, cnlClases)


                Grid.Item(Grid.Columns("PRECIO").Index, n).Value = r.Item(0)
                Calculos(n)
            End If
        Next
        cnlClases.Close()

    End Sub

    ''' <summary>
    ''' When the CERRARVENTA key is set, a new note with a positive total blocks closing. Otherwise
    ''' such a note only asks for confirmation. Before the form closes, it stops the external
    ''' process if one was launched and if verificarProceso finds it, closes the serial port and
    ''' records POS ABIERTO as false in Conf.ini.
    ''' </summary>
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Dim blnCerrarVenta As Boolean = False

        blnCerrarVenta = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CERRARVENTA", False)

        If blnCerrarVenta And txtTotal.Valor > 0 And Editar = False Then
            Mensaje.Mensaje("No puedes cerrar la nota cuando aún hay partidas", "", True, False, True)
            tmrPosicionar.Enabled = True
            Exit Sub
        End If

        If Not Editar Then
            If txtTotal.Valor > 0 Then
                If Mensaje.Mensaje("¿Deseas cerrar la ventana de elaboración de la nota?", "", True, True, True) = False Then Exit Sub
            End If
        End If

        If Invocado Then 'Detener Proceso de Elecrónica
            If verificarProceso() Then proces.Kill()
        End If

        If SerialPort1.IsOpen Then
            SerialPort1.Close()
        End If

        Call EscribirDatosIni(AppPath() & "\Conf.ini", "POS", "ABIERTO", False)
        Close()
    End Sub

    ''' <summary>
    ''' Scans all running processes and returns True at the first one named TA. It only reports
    ''' existence; the caller kills the process held in its own proces field.
    ''' </summary>
    Private Function verificarProceso() As Boolean
        Dim existe As Boolean = False
        Dim pNot() As Process = Process.GetProcesses
        Dim aux As Process

        For Each aux In pNot
            If aux.ProcessName = "TA" Then
                existe = True
                Exit For
            End If
        Next


        Return existe
    End Function

End Class
