' Cancels a sales or collections ticket and records partial returns against it, working on the
' ticket already loaded into GridDetalle and the form's totals. Cancellation runs in one SQL
' transaction: it marks the header cancelled, reverses cash income or the credit movement,
' re-enters stock and reverses loyalty points, then commits or rolls everything back. Returns are
' a two-step flow. btnDevolucion unlocks the DEVOLUCION column, and CellEndEdit recomputes
' txtMontoDevolucion. btnAceptar then checks an optional password and calls NuevaDevolución, which
' hands a return table to clsDevoluciones and, depending on Conf.ini, creates a CxC credit and
' reverses points.
Imports clsPOS.modPOS
Imports clsConexiones.clsConexiones
Imports clsMinv.clsMinv
Imports System.Data
Imports clsCxP.clsCxP
Imports clsCxC.clsCxC
Imports clsCalculos.clsCalculos
Imports clsClientes.clsClientes
Imports clsInventario.clsInventario

Partial Public Class frmConsultas2
    Inherits System.Windows.Forms.Form

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click

        ' Read here but not used by the code that follows.
        Dim PEPS As Boolean = modPOS.ObtenerDatosIni(modPOS.AppPath & "\Ticket.ini", "DATOS", "PEPS", False)

        ' An empty CANCELAR key means the user's permission 654 alone decides; a non-empty key
        ' lets a user without that permission pass by entering the deletion password in
        ' frmClaveEliminar.
        Dim Pass As String = modPOS.ObtenerDatosIni(modPOS.AppPath & "\Ticket.ini", "DATOS", "CANCELAR", "")

        If Pass = "" Then
            If Not Acceso.Acceso(654, True) Then Exit Sub
        Else
            If Not Acceso.Acceso(654, False) Then
                Dim f As New frmClaveEliminar
                f.ShowDialog()
                f.Dispose()
                If f.Ok = False Then Exit Sub
            End If
        End If

        If Not Mensaje.Mensaje("¿Deseas cancelar el ticket seleccionado?", "", True, True) Then Exit Sub

        ' Any row with returned units blocks cancellation, because a ticket with returns must be
        ' fully returned instead of cancelled.
        For t = 0 To GridDetalle.Rows.Count - 1

            If GridDetalle.Item(GridDetalle.Columns("DEVOLUCIONES").Index, t).Value > 0 Then

                Dim msg = Mensaje.Mensaje("No puedes cancelar una nota que tienes devoluciones.", "Debes hacer devolución total del documento.", True, False, True)
                Exit Sub
            End If
        Next

        ' The saldo controls are only visible for notes with a balance. A saldo below the total
        ' means payments were applied, for example total 500 and saldo 300 means 200 was paid, so
        ' cancellation is refused.
        If lblSaldo.Visible Then
            If txtSaldo.Valor < txtTotal.Valor Then

                Dim msg = Mensaje.Mensaje("La nota ya ha tenido abonos, no es posible cancelarla por esta razón, deberas de hacer una devolución total para que el abono de la nota se considere como saldo a favor del cliente", "", True, False, True)
                Exit Sub
            End If
        End If

        Dim cls As New clsConexiones.clsConexiones, cnx As New SqlClient.SqlConnection, N As New clsNotas
        Dim Rs As New DataTable

        If Not cls.Conexion(cnx) Then
            Exit Sub
        End If

        ' Every write from here to the commit uses this transaction, so the status change, money
        ' reversal, inventory entry and points succeed or fail together.
        Dim trans As SqlClient.SqlTransaction = cnx.BeginTransaction("COMPRA")


        Dim Referencia As String = ""

        ' Collections tickets live in CABEZAS_PAGOS and every other cash type in CABEZAS, so the
        ' read and the later update must pick the same table.
        If TIPOCAJA = "COBROS" Then
            Rs = cls.LeerSQLAtomico("SELECT STATUS, FORMA_PAGO, REFERENCIA FROM CABEZAS_PAGOS WHERE ID=" & IDNota, cnx, trans)
        Else
            Rs = cls.LeerSQLAtomico("SELECT STATUS, FORMA_PAGO, REFERENCIA FROM CABEZAS WHERE ID=" & IDNota, cnx, trans)
        End If

        Dim rw As DataRow = Rs.Rows(0)

        ' Status is re-read from the database inside the transaction, so a note cancelled ("C") or
        ' paid ("P") since the screen was loaded is still rejected.
        If rw("STATUS") = "C" Then

            Dim msg = Mensaje.Mensaje("No puedes cancelar una nota que ya cancelado.", "", True, False, True)
            trans.Rollback()
            cnx.Close()
            Exit Sub
        End If

        If rw("STATUS") = "P" Then

            Dim msg = Mensaje.Mensaje("No puedes cancelar una nota que ya fue pagada.", "", True, False, True)
            trans.Rollback()
            cnx.Close()
            Exit Sub
        End If

        Dim FP As String = rw("FORMA_PAGO")

        Referencia = rw("REFERENCIA")
        Dim ErrVal As String = ""

        Try

            If TIPOCAJA = "COBROS" Then
                N.EjecutaSQLAtomico("UPDATE CABEZAS_PAGOS SET STATUS='C' WHERE ID=" & IDNota, cnx, trans)
            Else
                N.EjecutaSQLAtomico("UPDATE CABEZAS SET STATUS='C' WHERE ID=" & IDNota, cnx, trans)
            End If

            ' For cash ("CONT") notes, each income row of the sale is copied as an expense ("E")
            ' with its amount negated. For example, an IMPORTE of 250 becomes CANTIDAD and IMPORTE
            ' of -250, referenced as "C-" plus the note's reference.
            If FP = "CONT" Then

                Dim Ing As DataTable = N.LeerSQL("SELECT  CONCEPTO, IMPORTE FROM INGRESOS_EGRESOS WHERE IDVENTA=" & IDNota)
                Dim Ig As New DataTable


                Ig = New DataTable("INGRESOS")
                Ig.Columns.Add("TIPO")
                Ig.Columns.Add("CONCEPTO")
                Ig.Columns.Add("REFERENCIA")

                Dim DC1 As New DataColumn("CANTIDAD")
                DC1.DataType = System.Type.GetType("System.Double")
                Ig.Columns.Add(DC1)

                Dim DC2 As New DataColumn("IMPORTE")
                DC2.DataType = System.Type.GetType("System.Double")
                Ig.Columns.Add(DC2)

                Ig.Columns.Add("STATUS")

                For Each rw1 As DataRow In Ing.Rows
                    rw = Ig.NewRow
                    rw.Item("TIPO") = "E"
                    rw.Item("CONCEPTO") = rw1("CONCEPTO")
                    rw.Item("CANTIDAD") = -rw1("IMPORTE")
                    rw.Item("IMPORTE") = -rw1("IMPORTE")
                    rw.Item("STATUS") = "A"
                    rw.Item("REFERENCIA") = "C-" & Referencia
                    Ig.Rows.Add(rw)
                Next

                N.GrabaIngresoAtomico(Ig, txtFecha.Fecha, cnx, trans, IDNota)


            ElseIf FP = "CRED" Then

                Dim CxC As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CXCPOS", False)

                If CxC Then

                    Dim oCliente As New clsCxC.clsCxC()
                    ' A result above zero is the ID of the receivable movement matching this
                    ' client, note and folio. Zero or less leaves the receivable untouched.
                    Dim IDMovimiento As Long = oCliente.ValidaMovimientoCxC(Cliente, IDNota, txtFolio.Texto)

                    If IDMovimiento > 0 Then
                        ErrVal = oCliente.CancelaMovimientoCxCAtomico(IDMovimiento, cnx, trans)
                    Else

                        'Aquí deberiamos de entrar si la nota no esta en CxC, es por ejemplo desde ventas en ticket podemos capturar su pago y aqui estara como activa pero su importe podria coincidir con el saldo

                    End If
                Else
                    N.EjecutaSQLAtomico("UPDATE INGRESOS_EGRESOS SET STATUS='C', CANTIDAD=0, IMPORTE=0 WHERE IDVENTA=" & IDNota, cnx, trans)
                End If
            End If


            ' Stock is put back only when the cash type is not "VENTAS" and both inventory flags
            ' are on.
            If TIPOCAJA <> "VENTAS" And GloCadaVenta Then
                If gloAfectarInventario Then

                    Dim Mv As New clsMinv.clsMinv
                    Dim Costo As Double = 0
                    Dim Codigo As String, PrecioPolitica As Double
                    ' The movement object is configured for average cost and not last cost before
                    ' any line is added.
                    Mv.Inicializa(True, False)
                    Mv.CostoPromedio = True
                    Mv.UltimoCosto = False

                    For t = 0 To GridDetalle.Rows.Count - 1

                        ' The loop stops at the first row with an empty quantity, so rows after
                        ' such a row are never re-entered.
                        If Len(GridDetalle.Item(GridDetalle.Columns("CANTIDAD").Index, t).Value) = 0 Then Exit For
                        Codigo = GridDetalle.Item(GridDetalle.Columns("CODIGO").Index, t).Value


                        ' Rows coded "DESC" are not items and produce no inventory movement.
                        If Codigo <> "DESC" Then
                            ' The cost is looked up per item under the reference made from lblNota
                            ' and the folio, inside the same transaction.
                            Costo = Mv.DameCostoPartida(GridDetalle.Item(GridDetalle.Columns("CODIGO").Index, t).Value, lblNota.Text & "-" & txtFolio.Texto, cnx, trans)
                            If PEPS Then
                            End If
                            PrecioPolitica = GridDetalle.Item(GridDetalle.Columns("PRECIO_POLITICA").Index, t).Value
                            ' The policy price is first reduced by the row's IEPS and IVA
                            ' percentages through PrecioSINIVA before it is recorded on the
                            ' movement.
                            PrecioPolitica = PrecioSINIVA(PrecioPolitica, GridDetalle.Item(GridDetalle.Columns("%IEPS").Index, t).Value, GridDetalle.Item(GridDetalle.Columns("%IVA").Index, t).Value)
                            Mv.AddPartida("V", GridDetalle.Item(GridDetalle.Columns("CODIGO").Index, t).Value, GridDetalle.Item(GridDetalle.Columns("CANTIDAD").Index, t).Value, Costo, PrecioPolitica, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, "", "C_" & NotaActual, txtFolio.Texto, True, False, "MATRIZ")
                        End If
                    Next
                    ' Writes all queued lines as one stock entry within the transaction. The
                    ' returned text is kept in ErrVal.
                    ErrVal = Mv.EntradaAtomica(txtFecha.Fecha, Me.txtFolio.Texto, cnx, trans)

                    Mv = Nothing
                End If
            End If


            ' With point accumulation enabled, every grid row's code, price and quantity is sent
            ' to AcumulaPuntosAtomico in the same transaction.
            Dim ACUMULA As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACUMULA", False)

            If ACUMULA Then
                Dim TablaPV As New DataTable
                TablaPV.Columns.Add("CODIGO")
                Dim DC As New DataColumn("PRECIO")
                DC.DataType = System.Type.GetType("System.Double")
                DC.DefaultValue = 0
                TablaPV.Columns.Add(DC)

                DC = New DataColumn("CANTIDAD")
                DC.DataType = System.Type.GetType("System.Double")
                DC.DefaultValue = 0
                TablaPV.Columns.Add(DC)

                Dim rwpv As DataRow

                For t = 0 To GridDetalle.Rows.Count - 1
                    rwpv = TablaPV.NewRow

                    rwpv.Item("CODIGO") = GridDetalle.Item(GridDetalle.Columns("CODIGO").Index, t).Value
                    rwpv.Item("PRECIO") = GridDetalle.Item(GridDetalle.Columns("PRECIO").Index, t).Value
                    rwpv.Item("CANTIDAD") = GridDetalle.Item(GridDetalle.Columns("CANTIDAD").Index, t).Value

                    TablaPV.Rows.Add(rwpv)

                Next

                AcumulaPuntosAtomico(TablaPV, Cliente, IDNota, 1, 0, cnx, trans, True)

            End If


            ' Reached only if no step threw. After this the cancellation is permanent.
            trans.Commit()
        Catch ex As Exception
            ' Any failure rolls back the whole cancellation and shows the exception message. If
            ' the rollback itself throws, its details go to the console, and the connection is
            ' still closed and the user still told.
            Try

                trans.Rollback()
                cnx.Close()
                Dim msg = Mensaje.Mensaje("Error al cancelar la nota." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            Catch ex2 As Exception
                ' This catch block will catch any errors that happen during a rollback operation. As a best practice, always try to catch specific exceptions. However, in this sample, we will catch all exceptions.
                Console.WriteLine("Rollback Exception Type: {0}", ex2.GetType())
                Console.WriteLine("  Message: {0}", ex2.Message)

                cnx.Close()
                Dim msg = Mensaje.Mensaje("Error al cancelar la nota." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            End Try

        End Try

        cnx.Close()

        ' Runs after the connection is closed, so the client's balance shown reflects the
        ' committed cancellation.
        Me.CalculaSaldo(Cliente)

        lblStatus.Text = "DOCUMENTO CANCELADO"
        Dim msg2 = Mensaje.Mensaje("Nota cancelada con éxito.", "", True, False, True)
        ' Cancel, invoice and return buttons are disabled, and the listing row at PosicionC is
        ' marked "C", so the grid matches the database without a reload.
        btnCancelar.Enabled = False
        btnCFDI.Enabled = False
        btnDevolucion.Enabled = False
        GridListado.Item("STATUS", PosicionC).Value = "C"

        N = Nothing
    End Sub


    ''' <summary>
    ''' Returns the COSTO of the first PARTIDAS row matching code, quantity and sale ID, using
    ''' parameters rather than concatenated SQL. No matching row makes Rows(0) throw.
    ''' </summary>
    Private Function CostoPEPS(Codigo As String, Cantidad As String, IDVenta As Long, cls As clsConexiones.clsConexiones, cnx As SqlClient.SqlConnection) As Double

        Dim Rs As New DataTable

        Dim Cmd As New SqlClient.SqlCommand("SELECT COSTO FROM PARTIDAS WHERE CODIGO=@CODIGO AND CANTIDAD=@CANTIDAD AND IDVENTA=@IDVENTA", cnx)
        Cmd.Parameters.AddWithValue("@CODIGO", Codigo)
        Cmd.Parameters.AddWithValue("@CANTIDAD", Cantidad)
        Cmd.Parameters.AddWithValue("@IDVENTA", IDVenta)
        Dim Da As New SqlClient.SqlDataAdapter(Cmd)
        Da.Fill(Rs)

        Dim rw As DataRow = Rs.Rows(0)
        Return rw(0)
    End Function

    ''' <summary>
    ''' Switches the form into return mode: column 1 becomes visible, the keyboard can edit, and
    ''' only Aceptar stays available among the action buttons. Any exception, such as focusing cell
    ''' (0,0) on an empty grid, is swallowed.
    ''' </summary>
    Private Sub btnDevolucion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDevolucion.Click
        Try
            GridDetalle.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
            GridDetalle.Columns(1).Visible = True
            lblDevolucion.Visible = True
            txtMontoDevolucion.Visible = True
            btnImprimir.Visible = False
            btnAceptar.Visible = True
            btnAceptar.Enabled = True
            btnDevolucion.Visible = False
            btnCFDI.Visible = False
            btnCancelar.Visible = False

            GridDetalle.CurrentCell = GridDetalle.Item(0, 0)
            GridDetalle.Focus()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The grid reuses its editing TextBox, so the KeyPress handler is removed before it is added.
    ''' Otherwise each edit would attach another copy and validar_Keypress would run several times
    ''' per key.
    ''' </summary>
    Private Sub GridDetalle_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles GridDetalle.EditingControlShowing

        Dim TB As TextBox = e.Control
        RemoveHandler TB.KeyPress, AddressOf validar_Keypress
        AddHandler TB.KeyPress, AddressOf validar_Keypress

        cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)
        Dim tbox As TextBox = CType(e.Control, TextBox)
        Dim estilo As DataGridViewCellStyle = e.CellStyle

        'se especifica la fuente... especificar las medidas
        With estilo
            ' Static keeps one bold font for the form's lifetime instead of creating a new Font
            ' every time an editor opens.
            Static Negrita As New Font(estilo.Font.FontFamily, 10, FontStyle.Bold)
            .Font = Negrita
            .BackColor = Color.Red
            .ForeColor = Color.White
        End With

    End Sub


    ''' <summary>
    ''' Filters keys only while the current cell is in DEVOLUCION. Other columns pass every key.
    ''' </summary>
    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Dim Col As Integer = GridDetalle.CurrentCell.ColumnIndex
        If Col = GridDetalle.Columns("DEVOLUCION").Index Then


            Dim caracter As Char = e.KeyChar

            Dim txt As System.Windows.Forms.TextBox = CType(sender, System.Windows.Forms.TextBox)

            ' And binds tighter than Or, so digits and Backspace are always accepted and "." only
            ' when the text has no dot yet. "12.5" can be typed, but a second dot is rejected.
            If (Char.IsNumber(caracter)) Or (caracter = ChrW(Keys.Back)) Or (caracter = ".") And (txt.Text.Contains(".") = False) Then
                e.Handled = False

            Else
                e.Handled = True

            End If
        End If
    End Sub


    ''' <summary>
    ''' Only the DEVOLUCION column is editable, and not on rows whose TOTAL is negative. Every other
    ''' column cancels the edit.
    ''' </summary>
    Private Sub GridDetalle_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles GridDetalle.CellBeginEdit
        Select Case GridDetalle.Columns(e.ColumnIndex).Name
            Case "DEVOLUCION"
                If GridDetalle.Item(GridDetalle.Columns("TOTAL").Index, e.RowIndex).Value < 0 Then
                    e.Cancel = True
                End If
            Case Else
                e.Cancel = True
        End Select
    End Sub


    ''' <summary>
    ''' Each edit re-runs both passes over all rows, so the totals always reflect the whole grid
    ''' rather than just the edited cell.
    ''' </summary>
    Private Sub GridDetalle_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridDetalle.CellEndEdit

        Total = 0
        SubTotal = 0
        IVA = 0
        IEPS = 0

        For t = 0 To GridDetalle.Rows.Count - 1

            If GridDetalle.Item(GridDetalle.Columns("DEVOLUCION").Index, t).Value IsNot DBNull.Value Then


                Dim C As Double = GridDetalle.Item(GridDetalle.Columns("CANTIDAD").Index, t).Value, D As Double
                D = GridDetalle.Item(GridDetalle.Columns("DEVOLUCION").Index, t).Value

                ' A return larger than the sold quantity is warned about and clamped to the sold
                ' quantity, so a later recalculation never exceeds what was sold.
                If D > C Then
                    Dim msg = Mensaje.Mensaje("La cantidad de la devolución no puede ser mayor que la cantidad vendida", "", True, False, True)
                    GridDetalle.Item(GridDetalle.Columns("DEVOLUCION").Index, t).Value = GridDetalle.Item(GridDetalle.Columns("CANTIDAD").Index, t).Value
                End If
            End If

        Next


        For t = 0 To GridDetalle.Rows.Count - 1
            If Not GridDetalle.Item(GridDetalle.Columns("DEVOLUCION").Index, t).Value Is DBNull.Value Then
                ' Returned amount per row is quantity times price less discount. For example, 2
                ' units at 116 with 10% discount add 2 × 116 × 0.9 = 208.8 to Total, while
                ' SubTotal adds the PrecioSINIVA result of the discounted price times 2.
                Dim SubTotalTemp As Double = GridDetalle.Item(GridDetalle.Columns("PRECIO").Index, t).Value * (1 - (GridDetalle.Item(GridDetalle.Columns("%DESCTO").Index, t).Value / 100))
                SubTotalTemp = PrecioSINIVA(SubTotalTemp, 0, GridDetalle.Item(GridDetalle.Columns("%IVA").Index, t).Value)
                SubTotal = SubTotal + (SubTotalTemp * Val(GridDetalle.Item(GridDetalle.Columns("DEVOLUCION").Index, t).Value))
                Total = Total + ((Val(GridDetalle.Item(GridDetalle.Columns("DEVOLUCION").Index, t).Value) * GridDetalle.Item(GridDetalle.Columns("PRECIO").Index, t).Value) * (1 - (GridDetalle.Item(GridDetalle.Columns("%DESCTO").Index, t).Value / 100)))
                ' IVA is the running difference between gross Total and net SubTotal, recomputed
                ' after each returned row.
                IVA = Total - SubTotal

            End If
        Next
        txtMontoDevolucion.Valor = Total
    End Sub


    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' When Ticket.ini defines a DEVOLUCIONES password, an empty or wrong key from frmClavel
        ' aborts silently. Without that key the return goes straight ahead.
        Dim PassDevolucion As String = ObtenerDatosIni(AppPath() & "\Ticket.ini", "DATOS", "DEVOLUCIONES", "")

        If Len(PassDevolucion) > 0 Then

            Dim FC As New frmClavel
            FC.ShowDialog()

            If FC.Clave = "" Then
                Exit Sub
            End If
            If PassDevolucion <> FC.Clave Then
                Exit Sub
            End If

        End If

        NuevaDevolución()

    End Sub


    ''' <summary>
    ''' Returns True when no balance is shown. When the note's balance is below the return amount,
    ''' the user must confirm, because the excess becomes credit in the client's favour.
    ''' </summary>
    Private Function DameSaldos() As Boolean
        Dim Ok As Boolean = True

        If txtSaldo.Visible = False Then Return Ok

        If txtSaldo.Valor < Me.txtMontoDevolucion.Valor Then

            If Not Mensaje.Mensaje("El saldo de la nota es menor que el total de las devoluciones, por lo tanto en esta nota se tendrá un saldo a favor", "¿Deseas continuar?", True, True) Then
                Ok = False
            End If
        End If


        Return Ok

    End Function


    Private Sub NuevaDevolución()

        ' Checks run in order: the balance confirmation first, then a zero return amount is
        ' rejected.
        If Not DameSaldos() Then Exit Sub

        If txtMontoDevolucion.Valor = 0 Then

            Dim msg = Mensaje.Mensaje("No se ha especificado la devolución", "", True, False, True)
            Exit Sub
        End If

        ' A visible credit label only triggers a beep and does not stop the return.
        If lblCredito.Text = "CRED" And lblCredito.Visible Then
            Beep()

        End If

        ' Typed columns default to 0, so a grid cell that is not set still yields numeric values
        ' for clsDevoluciones.
        Dim TablaDev As New DataTable
        TablaDev.Columns.Add("CODIGO")
        Dim DC As New DataColumn("ID")
        DC.DataType = System.Type.GetType("System.Int32")
        DC.DefaultValue = 0
        TablaDev.Columns.Add(DC)

        Dim DC1 As New DataColumn("CANTIDAD")
        DC1.DataType = System.Type.GetType("System.Double")
        DC1.DefaultValue = 0
        TablaDev.Columns.Add(DC1)

        Dim DC2 As New DataColumn("COSTO")
        DC2.DataType = System.Type.GetType("System.Double")
        DC2.DefaultValue = 0
        TablaDev.Columns.Add(DC2)

        Dim DC3 As New DataColumn("PRECIO")
        DC3.DataType = System.Type.GetType("System.Double")
        DC3.DefaultValue = 0
        TablaDev.Columns.Add(DC3)

        Dim DC4 As New DataColumn("IEPS_PORC")
        DC4.DataType = System.Type.GetType("System.Double")
        DC4.DefaultValue = 0
        TablaDev.Columns.Add(DC4)

        Dim DC5 As New DataColumn("IVA_PORC")
        DC5.DataType = System.Type.GetType("System.Double")
        DC5.DefaultValue = 0
        TablaDev.Columns.Add(DC5)


        Dim ACUMULA As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACUMULA", False)

        Dim TablaPV As New DataTable

        If ACUMULA Then
            TablaPV.Columns.Add("CODIGO")
            Dim DC6 As New DataColumn("PRECIO")
            DC6.DataType = System.Type.GetType("System.Double")
            DC6.DefaultValue = 0
            TablaPV.Columns.Add(DC6)

            Dim DC7 As New DataColumn("CANTIDAD")
            DC7.DataType = System.Type.GetType("System.Double")
            DC7.DefaultValue = 0
            TablaPV.Columns.Add(DC7)
        End If


        For t = 0 To GridDetalle.Rows.Count - 1
            Dim Devolucion As Double
            ' Only rows with a non-null, positive return quantity are included. Their price goes
            ' through PrecioSINIVA with zero IEPS and the row's IVA.
            If GridDetalle.Item(GridDetalle.Columns("DEVOLUCION").Index, t).Value IsNot DBNull.Value Then
                Devolucion = GridDetalle.Item(GridDetalle.Columns("DEVOLUCION").Index, t).Value

                If Devolucion > 0 Then

                    Dim Precio As Double = GridDetalle.Item(GridDetalle.Columns("PRECIO").Index, t).Value
                    Precio = PrecioSINIVA(Precio, 0, GridDetalle.Item(GridDetalle.Columns("%IVA").Index, t).Value)

                    Dim r As DataRow = TablaDev.NewRow
                    r.Item("ID") = GridDetalle.Item(GridDetalle.Columns("ID").Index, t).Value
                    r.Item("CANTIDAD") = Devolucion
                    r.Item("CODIGO") = GridDetalle.Item(GridDetalle.Columns("CODIGO").Index, t).Value
                    r.Item("COSTO") = GridDetalle.Item(GridDetalle.Columns("COSTO").Index, t).Value
                    r.Item("IEPS_PORC") = GridDetalle.Item(GridDetalle.Columns("%IEPS").Index, t).Value
                    r.Item("IVA_PORC") = GridDetalle.Item(GridDetalle.Columns("%IVA").Index, t).Value
                    r.Item("PRECIO") = Precio
                    TablaDev.Rows.Add(r)

                    If ACUMULA Then
                        Dim rwpv As DataRow = TablaPV.NewRow

                        rwpv.Item("CODIGO") = GridDetalle.Item(GridDetalle.Columns("CODIGO").Index, t).Value
                        rwpv.Item("PRECIO") = Precio
                        rwpv.Item("CANTIDAD") = Devolucion

                        TablaPV.Rows.Add(rwpv)
                    End If

                End If
            End If
        Next
        Cursor = Cursors.WaitCursor

        ' No connection or transaction is passed between the return, the CxC credit and the points
        ' reversal, so each is written on its own.
        Dim D As New clsDevoluciones
        D.Devolucion(IDNota, Cliente, Me.txtMontoDevolucion.Valor, TablaDev)

        Dim CXCPOS As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CXCPOS", False)
        If CXCPOS Then CreaAbono()

        If ACUMULA Then
            AcumulaPuntos(TablaPV, Cliente, IDNota, 1, 0)
        End If

        Cursor = Cursors.Default
        btnAceptar.Enabled = False

        ' Reloading through btnMostrar refreshes the grid, totals and status after the return.
        btnMostrar.PerformClick()

    End Sub


    ''' <summary>
    ''' Opens its own connection and transaction and records a "DEV" CxC movement for the return
    ''' amount, dated the ticket date, with the folio as reference. The result from clsCxC is
    ''' returned, or Nothing if the connection fails.
    ''' </summary>
    Private Function CreaAbono() As String

        Dim clC As New clsCxC.clsCxC
        Dim Mensaje As String

        Dim cls As New clsConexiones.clsConexiones, cnx As New SqlClient.SqlConnection
        If Not cls.Conexion(cnx) Then
            Exit Function
        End If
        Dim trans As SqlClient.SqlTransaction = cnx.BeginTransaction("COMPRA")

        Mensaje = clC.CreaMovimientoCxCAtomico(cnx, trans, "DEV", txtUsuario.Texto, txtCliente.Texto, "", txtFecha.Fecha, txtFecha.Fecha, True, txtMontoDevolucion.Valor, txtFolio.Texto, txtFolio.Texto)
        trans.Commit()
        cnx.Close()
        Return Mensaje
    End Function

End Class
