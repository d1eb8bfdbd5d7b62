' Handles the sale screen's printing, quantity entry, function-key shortcuts and recall of open
' tickets. The POSTOUCH key in Conf.ini decides how printing works: it either offers a choice
' between the clsTermica80 printer and a Windows print job with a chosen number of copies, or it
' calls Imprimir. Añade and AñadePartida fill the shared txt40 buffer, and Contador holds its last
' index. Quantity entry and the + / − / F4 keys change the grid's CANTIDAD cell and then call
' Calculos for that row. When the last row's POLITICA is X or K, they act on the row that
' RenglonPromo() returns instead. btnShow_Click loads an open ticket's lines into the grid through
' Meter and records its ID in ASaldar so the same ticket cannot be loaded twice.
Imports clsPOS.modPOS
Imports clsInventario
Imports System.Data.SqlClient
Imports clsMinv
Imports clsClientes
Imports clsIngresos

Partial Public Class frmPOS2024
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' There are three outcomes. With POSTOUCH on, the user chooses between the clsTermica80
    ''' printer for the current ID and a Windows print job. With POSTOUCH off, Imprimir does all the
    ''' work.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btnImprimir.Click
        Dim F As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "POSTOUCH", False)
        Dim Respuesta As String

        If F = True Then
            Dim R As Boolean = MsgBox("Imprimir en ticket normal", vbQuestion + vbYesNo) = vbYes
            If R = True Then
                'PRINTER NORMAL
                Dim Imp As New clsTermica80.clsTermica
                Imp.Imprime(ID, False, False)
            Else

                'PRINTER WINDOWS
                Respuesta = InputBox("Numero de copias")


                'añadido
                If Respuesta = "" Then Exit Sub
                ' Val of non-numeric text is 0, so cancelling, a blank entry or text like "abc"
                ' all stop before anything prints. An entry of "3" prints three copies.
                If Val(Respuesta) = 0 Then Exit Sub

                ' Referencia is set from the customer name before Print() starts the job.
                Referencia = txtNombreCliente.Texto
                'fin anadido
                PrintSysalor.PrinterSettings.Copies = Val(Respuesta)
                PrintSysalor.Print()
            End If
        Else
            Imprimir()
        End If

    End Sub
    ' printer

    Private Sub Añade(ByVal Texto As String, ByVal Tipo As clsTermica40.eTipo, Optional ByVal Centro As Boolean = False, Optional ByVal Leyenda As String = "", Optional ByVal Valor As Double = 0)
        ' Appends one text line to txt40. A Contador of -1 marks an empty buffer: it is reset to
        ' one slot and Contador becomes 0. Each later call grows the array by one with ReDim
        ' Preserve.
        Dim Cual As String
        Dim Col As Integer

        If Contador = -1 Then ReDim txt40(0)
        Contador = Contador + 1

        ReDim Preserve txt40(Contador)
        txt40(Contador).Texto = Texto
        ' The Centro flag reaches the stored line only as its Alineacion value.
        If Centro = True Then txt40(Contador).Alineacion = clsTermica40.eAlineacion.Centro Else txt40(Contador).Alineacion = clsTermica40.eAlineacion.Izquierda
        txt40(Contador).Tipo = Tipo
        txt40(Contador).Valor = Valor

        ' A non-empty Leyenda replaces Texto as the stored text, but the check below still tests
        ' Texto.
        If Len(Leyenda) > 0 Then txt40(Contador).Texto = Leyenda

        ' Blank or separator text (text containing == or --) is stored as an empty Normal line,
        ' even when a Leyenda was given. For example, Texto "----" with Leyenda "TOTAL" stores
        ' empty text.
        If Texto = "" Or InStr(Texto, "==") > 0 Or InStr(Texto, "--") > 0 Then txt40(Contador).Texto = "" : txt40(Contador).Tipo = clsTermica40.eTipo.Normal

        If Centro = False Then Exit Sub

        If Centro = True Then
            Col = Len(Texto)
            Cual = Space(40)
            Col = 40 - Col
            Col = Col / 2
            If Col <= 0 Then Col = 1
            Mid(Cual, Col) = Texto
        End If

    End Sub

    Private Sub AñadePartida(ByVal Cantidad As Double, ByVal Descripcion As String, ByVal Precio As Double, ByVal Total As Double)
        ' Adds an item line under the same growth rule as Añade. It is flagged EsPartida and
        ' carries quantity, description, unit price and total instead of Texto. Its type is always
        ' Normal.
        If Contador = -1 Then ReDim txt40(0)
        Contador = Contador + 1

        ReDim Preserve txt40(Contador)
        txt40(Contador).EsPartida = True
        txt40(Contador).Cantidad = Cantidad
        txt40(Contador).Descripcion = Descripcion
        txt40(Contador).Precio = Precio
        txt40(Contador).Total = Total
        txt40(Contador).Tipo = clsTermica40.eTipo.Normal
    End Sub

    Private Sub txtCantidad_Avanza() Handles txtCantidad.Avanza

        ' Commits the typed text before the checks below read it.
        txtCantidad.ActualizaDato()

        ' In normal mode the quantity is entered after the product code has already been looked
        ' up.
        If PrimeroCantidad = False Then
            If txtPrecio.Visible = False Then
                ' Only a positive quantity adds a line. Zero or a negative value beeps and keeps
                ' focus in this field.
                If txtCantidad.Texto > 0 Then
                    ' Adds the line using the code, description, unit, IEPS and IVA rates held
                    ' from the lookup, the typed quantity and the general discount. It then clears
                    ' the code and sets the quantity back to 1 for the next scan.
                    Meter(txtCodigo.Texto, lblDescripcion.Text, UMEDIDA, Val(txtCantidad.Texto), txtPrecio.Valor, IEPS_PORC, IVA_PORC, txtDescuentoGeneral.Valor)
                    lblDescripcion.Text = ""
                    txtCantidad.Texto = "1"
                    txtCodigo.Texto = ""
                    txtCodigo.Enfoca()
                Else
                    Beep()
                    txtCantidad.Enfoca()
                End If
            Else
                ' When the price field is shown, the line is added from there instead, so focus
                ' moves to it.
                If txtPrecio.Visible = True Then txtPrecio.Enfoca()
            End If
        Else
            ' In quantity-first mode a barcode may be typed into this field, so a long entry is
            ' treated as a product code. With LongitudDigitos = 8, "12345678" moves to txtCodigo
            ' with a quantity of 1 and runs the code lookup, while "12" stays as a quantity.
            If PrimeroCantidad = True Then
                Dim G As String

                G = txtCantidad.Texto

                If Len(G) >= LongitudDigitos Then
                    txtCodigo.Texto = G
                    txtCantidad.Texto = "1"
                    txtCodigo_Avanza()
                    ' Avanzo is read after txtCodigo_Avanza returns. A value of 1 or 2 keeps focus
                    ' on quantity. A value of 0 also clears the code first.
                    If Avanzo = 1 Or Avanzo = 2 Then
                        txtCantidad.Enfoca()
                    Else
                        If Avanzo = 0 Then
                            txtCodigo.Texto = ""
                            txtCantidad.Enfoca()
                        End If
                    End If
                End If
                ' Short entries, and any Avanzo value other than 0 to 2, send focus to the code
                ' field.
                If Len(G) < LongitudDigitos Or (Avanzo <> 0 And Avanzo <> 1 And Avanzo <> 2) Then txtCodigo.Enfoca()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles keyboard shortcuts while the quantity field has focus. Function keys and +/− set
    ''' e.Handled so the field does not also process them.
    ''' </summary>
    Private Sub txtCantidad_KeyPush(ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCantidad.KeyPush
        ' f1
        If e.KeyCode = Keys.F1 Then e.Handled = True : Verificador() : Exit Sub
        ' f3
        If e.KeyCode = Keys.F3 Then e.Handled = True : TipoNota() : Exit Sub
        ' f4
        If e.KeyCode = Keys.F4 Then
            e.Handled = True
            ' Setting BLOQUEARF4 in Conf.ini turns off F4 quantity edits.
            Dim B As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BLOQUEARF4", False)
            If B = True Then Exit Sub

            Dim I, C, index As Integer

            If Grid.Rows.Count = 0 Then Exit Sub
            C = Grid.Columns("CANTIDAD").Index
            I = Grid.Rows.Count - 1

            ' When the last row is a promotion row (POLITICA X or K), the edit goes to the row
            ' RenglonPromo() returns, not to the current cell's row.
            If Grid.Item(Grid.Columns("POLITICA").Index, I).Value = "X" Or Grid.Item(Grid.Columns("POLITICA").Index, I).Value = "K" Then
                e.Handled = True
                Dim Cantidad As Double
                index = RenglonPromo()
                Cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, RenglonPromo()).Value

                ' frmCantidad shows the row's description, quantity and price. Only Ok writes the
                ' new quantity back.
                Dim F As New frmCantidad
                F.Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, RenglonPromo()).Value
                F.Cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, RenglonPromo()).Value
                F.Precio = Grid.Item(Grid.Columns("PRECIO").Index, RenglonPromo()).Value
                F.ShowDialog()
                If F.Ok = True Then
                    Grid.Item(Grid.Columns("CANTIDAD").Index, RenglonPromo()).Value = F.Cantidad
                    Calculos(RenglonPromo(), True)
                    ' Lowering a quantity calls BorraPoliticas for that product code. For example,
                    ' going from 6 to 4 calls it, but going from 4 to 6 does not.
                    If Cantidad > F.Cantidad Then
                        Dim Codigo As String = Grid("CODIGO", RenglonPromo()).Value
                        BorraPoliticas(Codigo)
                    End If
                End If
                Totales()
            Else
                Dim Cantidad As Double
                ' Outside the promotion case the edit applies to the grid's current row, so any
                ' selected line can be changed, not only the last one.
                Cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentCell.RowIndex).Value

                Dim F As New frmCantidad
                F.Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, Grid.CurrentCell.RowIndex).Value
                F.Cantidad = Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentCell.RowIndex).Value
                F.Precio = Grid.Item(Grid.Columns("PRECIO").Index, Grid.CurrentCell.RowIndex).Value
                F.ShowDialog()
                If F.Ok = True Then
                    Grid.Item(Grid.Columns("CANTIDAD").Index, Grid.CurrentCell.RowIndex).Value = F.Cantidad
                    Calculos(Grid.CurrentCell.RowIndex, True)
                    If Cantidad > F.Cantidad Then
                        Dim Codigo As String = Grid("CODIGO", Grid.CurrentCell.RowIndex).Value
                        BorraPoliticas(Codigo)
                    End If
                End If

            End If
            ' f5
        Else
            If e.KeyCode = Keys.F5 Then
                e.Handled = True
                ' In a VENTAS register, F5 switches user. Otherwise it acts as the Envio button,
                ' but only if btnEnvio or btnCreditos is visible.
                If TIPOCAJA = "VENTAS" Then CambiazoUsuario() : Exit Sub
                If btnEnvio.Visible = True Or btnCreditos.Visible = True Then btnEnvio.PerformClick()
                ' f6
            Else
                If e.KeyCode = Keys.F6 Then
                    e.Handled = True
                    If Grid.Rows.Count = 0 Then Exit Sub
                    ' F6 reprices the row of the grid's current cell.
                    ActualizaPrecio(Grid.CurrentCell.RowIndex)
                    ' f9
                Else
                    If e.KeyCode = Keys.F9 Then
                        e.Handled = True
                        Pagar()
                        ' f11
                    Else
                        If e.KeyCode = Keys.F11 Then
                            e.Handled = True
                            GrabarAbierta()
                            ' f12
                        Else
                            If e.KeyCode = Keys.F12 Then
                                e.Handled = True
                                MostrarAbiertas()

                                ' up
                            Else
                                ' Up moves focus to the grid and selects the last line. e.Handled
                                ' is left unset for this key.
                                If e.KeyCode = Keys.Up Then
                                    If Grid.Rows.Count > 0 Then
                                        Grid.Focus()
                                        Grid.Rows(Grid.Rows.Count - 1).Selected = True
                                    End If
                                    ' Add
                                Else
                                    ' + adds one to the last line's quantity. It acts only when
                                    ' BLOQUEARMAS is off and the code field is still empty after
                                    ' ActualizaDato.
                                    If e.KeyCode = Keys.Add Then

                                        e.Handled = True
                                        If Grid.Rows.Count = 0 Then Exit Sub

                                        Dim BloquearMas As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BLOQUEARMAS", False)

                                        If BloquearMas = True Then Exit Sub
                                        txtCodigo.ActualizaDato()
                                        If Len(txtCodigo.Texto) > 0 Then Exit Sub

                                        Dim Columna, Renglon, R As Integer

                                        Columna = Grid.Columns("CANTIDAD").Index
                                        Renglon = Grid.Rows.Count - 1

                                        ' For a promotion last row the increment goes to
                                        ' RenglonPromo() instead. For example, CANTIDAD 2 becomes
                                        ' 3, Calculos reprices that row, and tmrLimpiar is started
                                        ' after the message.
                                        If Grid.Item(Grid.Columns("POLITICA").Index, Renglon).Value = "X" Or Grid.Item(Grid.Columns("POLITICA").Index, Renglon).Value = "K" Then
                                            e.Handled = True
                                            R = RenglonPromo()
                                            Grid.Item(Columna, RenglonPromo()).Value = Grid.Item(Columna, RenglonPromo()).Value + 1
                                            Calculos(RenglonPromo(), True)
                                            Mensajito("Añadido a ultima partida")
                                            tmrLimpiar.Enabled = True
                                            Exit Sub
                                        Else
                                            Grid.Item(Columna, Renglon).Value = Grid.Item(Columna, Renglon).Value + 1
                                            Calculos(Renglon, True)
                                            Mensajito("Añadido a ultima partida")
                                            tmrLimpiar.Enabled = True
                                        End If

                                    Else
                                        ' menos
                                        If e.KeyCode = Keys.Subtract Then
                                            ' − mirrors +, but it subtracts only while the
                                            ' quantity is above 1, so a line never drops below 1.
                                            ' For example, 2 becomes 1, and 1 stays 1.
                                            If Grid.Rows.Count = 0 Then Exit Sub

                                            Dim BloquearMenos As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BLOQUEARMAS", False)

                                            If BloquearMenos = True Then Exit Sub

                                            txtCodigo.ActualizaDato()
                                            If Len(txtCodigo.Texto) > 0 Then Exit Sub

                                            Dim Columna, Renglon, R As Integer

                                            Columna = Grid.Columns("CANTIDAD").Index
                                            Renglon = Grid.Rows.Count - 1

                                            If Grid.Item(Grid.Columns("POLITICA").Index, Renglon).Value = "X" Or Grid.Item(Grid.Columns("POLITICA").Index, Renglon).Value = "K" Then
                                                e.Handled = True
                                                If Grid.Item(Columna, Renglon - 1).Value > 1 Then
                                                    R = RenglonPromo()
                                                    Grid.Item(Columna, RenglonPromo()).Value = Grid.Item(Columna, RenglonPromo()).Value - 1
                                                    Calculos(RenglonPromo(), True)
                                                    Mensajito("Restado a ultima partida")
                                                End If
                                                tmrLimpiar.Enabled = True
                                                Exit Sub
                                            Else
                                                If Grid.Item(Columna, Renglon).Value > 1 Then
                                                    Grid.Item(Columna, Renglon).Value = Grid.Item(Columna, Renglon).Value - 1
                                                    Calculos(Renglon, True)
                                                    Mensajito("Restado a ultima partida")
                                                End If
                                                tmrLimpiar.Enabled = True
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub txtCantidad_Load(sender As System.Object, e As System.EventArgs) Handles txtCantidad.Load

    End Sub

    Private Sub btnShow_Click(sender As System.Object, e As System.EventArgs) Handles btnShow.Click
        ' Recalls an open ticket by its ID so it can be charged here. The ID field must not be
        ' empty.
        If Len(txtID.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar el número de Referencia ID.", "", True, False, True)
            txtID.Enfoca()
            Exit Sub
        End If

        ' Val keeps only the leading number, and that number is all that goes into the SQL below.
        IDSaldar = Val(txtID.Texto)

        ' ASaldar holds the IDs already recalled, at indexes 1 to IndiceSaldar. A repeated ID is
        ' refused so its lines are not added twice.
        For I = 1 To IndiceSaldar
            If ASaldar(I) = IDSaldar Then
                Mensaje.Mensaje("El ID que deseas saldar ya esta en la lista de tickets a Saldar.", "", True, False, True)
                txtID.Enfoca()
                Exit Sub
            End If
        Next

        Dim St, Ind As String

        If GloActivos = True Then
            Ind = "A"
        Else
            If GloPagados = True Then
                Ind = "P"
            End If
        End If

        Dim Dravorio As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DRAVORIO", False)
        Dim Caja As String = ""

        ' With DRAVORIO set, tickets from register 6 cannot be recalled here.
        If Dravorio Then Caja = " AND CABEZAS.CAJA <>6 "

        ' Both queries return only tickets with STATUS 'A', with lines in PARTIDAS.ID order. With
        ' ComodinPOS on, each line's own PARTIDAS.DESCRIPCION is selected in place of
        ' OBSERVACIONES, and Meter later uses it instead of the inventory description.
        If ComodinPOS = False Then
            St = "SELECT PARTIDAS.CODIGO, PARTIDAS.PRECIO_LISTA AS PRECIO, " _
                + "PARTIDAS.CANTIDAD, PARTIDAS.IEPS_PORC,PARTIDAS.IVA_PORC, PARTIDAS.DESCUENTO_PORC, " _
                + "CABEZAS.TIPO, PARTIDAS.TIPO_PROCTO, PARTIDAS.APLICO_POLITICA, " _
                + "PARTIDAS.PRECIO_POLITICA, " _
                + "CABEZAS.CLIENTE, CABEZAS.OBSERVACIONES " _
                + " FROM CABEZAS INNER JOIN PARTIDAS ON CABEZAS.ID = PARTIDAS.IDVENTA " _
                + " WHERE CABEZAS.ID = " & IDSaldar & " AND CABEZAS.STATUS='A' " & Caja _
                + " ORDER BY PARTIDAS.ID"
        Else
            St = "SELECT PARTIDAS.CODIGO, PARTIDAS.PRECIO_LISTA AS PRECIO, " _
                + "PARTIDAS.CANTIDAD, PARTIDAS.IEPS_PORC,PARTIDAS.IVA_PORC, PARTIDAS.DESCUENTO_PORC, " _
                + "CABEZAS.TIPO, PARTIDAS.TIPO_PROCTO, PARTIDAS.APLICO_POLITICA, " _
                + "PARTIDAS.PRECIO_POLITICA, " _
                + "CABEZAS.CLIENTE, PARTIDAS.DESCRIPCION " _
                + " FROM CABEZAS INNER JOIN PARTIDAS ON CABEZAS.ID = PARTIDAS.IDVENTA " _
                + " WHERE CABEZAS.ID = " & IDSaldar & " AND CABEZAS.STATUS='A' " & Caja _
                + " ORDER BY PARTIDAS.ID"
        End If

        Dim CnMy As New SqlConnection
        Try
            Dim Con As New clsConexiones.clsConexiones

            ' If no connection is made the method returns silently, and the Finally block still
            ' closes CnMy.
            If Con.Conexion(CnMy) = False Then Exit Sub

            Dim Dt, Dtx As DataTable
            Dt = Con.LeerSQL(St, CnMy)

            ' No rows can mean a wrong ID or a ticket whose status is not A. With DRAVORIO set, it
            ' also covers a ticket from register 6.
            If Dt.Rows.Count = 0 Then
                Mensaje.Mensaje("Referencia no encontrada, ticket cancelado o ya cobrado.", "", True, False, True)
                txtID.Texto = ""
                txtID.Enfoca()
                Exit Sub
            Else
                ' The ID is recorded only after its lines have been found.
                IndiceSaldar = IndiceSaldar + 1
                ASaldar(IndiceSaldar) = IDSaldar
            End If

            Dim Tipo As String = Dt(0)("TIPO")
            txtCliente.Texto = Dt(0)("CLIENTE")

            DatosCliente()
            ' The ticket's TIPO selects whichever of the four note buttons has that caption, and
            ' CambiaNota switches to that button's Tag. If no caption matches, the current note
            ' type is kept.
            If btnVenta1.Text = Tipo Then CambiaNota(Val(btnVenta1.Tag))
            If btnVenta2.Text = Tipo Then CambiaNota(Val(btnVenta2.Tag))
            If btnVenta3.Text = Tipo Then CambiaNota(Val(btnVenta3.Tag))
            If btnVenta4.Text = Tipo Then CambiaNota(Val(btnVenta4.Tag))

            ' Each line's unit and tax rates come from the current INVENTARIO row. Price, quantity
            ' and discount come from the stored sale line. Single quotes in the code are doubled
            ' so it fits inside the SQL literal.
            For I = 0 To Dt.Rows.Count - 1

                ' If a code is no longer in INVENTARIO, Dtx is empty and Dtx(0) throws. The Catch
                ' then shows the message, and any lines added before that point stay in the grid.
                Dtx = Con.LeerSQL("SELECT DESCRIPCION, P_IVA, P_IEPS, UMEDIDA FROM INVENTARIO WHERE CODIGO='" & Replace(Dt(I)("CODIGO").ToString(), "'", "''") & "'", CnMy)
                If ComodinPOS = False Then
                    Meter(Dt(I)("CODIGO"), Dtx(0)("DESCRIPCION"), Dtx(0)("UMEDIDA"), Dt(I)("CANTIDAD"), Dt(I)("PRECIO"), Dtx(0)("P_IEPS"), Dtx(0)("P_IVA"), Dt(I)("DESCUENTO_PORC"))
                Else
                    Meter(Dt(I)("CODIGO"), Dt(I)("DESCRIPCION"), Dtx(0)("UMEDIDA"), Dt(I)("CANTIDAD"), Dt(I)("PRECIO"), Dtx(0)("P_IEPS"), Dtx(0)("P_IVA"), Dt(I)("DESCUENTO_PORC"))
                End If
            Next

            CnMy.Close()
            txtID.Texto = ""

            ' tmrID is started and btnNuevo is shown only once all lines have loaded.
            tmrID.Enabled = True
            btnNuevo.Visible = True
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            CnMy.Close()
        End Try

    End Sub

End Class
