' Handles the actions a user takes on a selected sales note in this consultation form: cancelling
' it, and entering and posting a partial or total return of its lines. Cancellation runs inside
' one SQL transaction on one connection. It re-checks the stored status, marks the header
' cancelled, reverses cash entries or credit movements by payment form, reverses inventory and
' loyalty points when configured, and commits only if no step throws. Returns start with
' btnDevolucion_Click unlocking the DEVOLUCION column; the grid edit events restrict and validate
' entries and recompute the amount; btnAceptar_Click checks an optional password and
' NuevaDevolución packs the returned lines for clsDevolucionesGartevik. Form-level state such as
' IDNota, TIPOCAJA, Total, SubTotal and IVA is shared between these handlers.
Imports System.Drawing
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data
Imports System.Math
Imports System.Data.SqlClient
Imports System.Drawing.Printing


Imports System.Windows.Forms.DataGridView
Imports Newtonsoft.Json
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports clsPOS.modPOS
Imports clsConexiones.clsConexiones
Imports clsMinv
Imports clsCxC.clsCxC
Imports btnGartevik.clsDevolucionesGartevik

Partial Public Class frmConsultasGartevik

    Inherits System.Windows.Forms.Form


    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        ' The CANCELAR entry in Ticket.ini selects the authorization path. When it is empty,
        ' permission check 654 (called with True) alone decides. When it is set, a user without
        ' that permission may still proceed by passing the frmClaveEliminar dialog.
        Dim Clave As String = modPOS.ObtenerDatosIni(modPOS.AppPath() & "\Ticket.ini", "DATOS", "CANCELAR", "")
        If Clave = "" Then

            If Not Acceso.Acceso(654, True) Then
                Exit Sub
            End If
        Else
            ' The empty Then branch lets a user who holds the permission continue without seeing
            ' the dialog.
            If Acceso.Acceso(654, False) Then

            Else
                Dim cve As New frmClaveEliminar
                cve.ShowDialog()
                cve.Dispose()
                If Not cve.Ok Then
                    Exit Sub
                End If
            End If
        End If


        ' The user must confirm before any check against the grid or database runs; answering no
        ' leaves everything untouched.
        If Not modPOS.Mensaje.Mensaje("¿Deseas cancelar el ticket seleccionado?", "", , True) Then
            Exit Sub
        End If
        ' A positive DEVOLUCIONES value on any row blocks cancellation. A note with returns has to
        ' be fully returned instead.
        For i = 0 To GridDetalle.Rows.Count - 1
            If GridDetalle(GridDetalle.Columns.Item("DEVOLUCIONES").Index, i).Value > 0 Then
                modPOS.Mensaje.Mensaje("No puedes cancelar una nota que tienes devoluciones.", "Debes hacer devolución total del documento.")
                Exit Sub
            End If
        Next

        ' The balance fields are visible only for notes that carry a balance. A balance below the
        ' total means payments were applied, and cancelling is refused. For example, a total of
        ' 500 with a balance of 300 shows 200 already paid.
        If lblSaldo.Visible = True Then
            If txtSaldo.Valor < txtTotal.Valor Then
                modPOS.Mensaje.Mensaje("La nota ya ha tenido abonos, no es posible cancelarla por esta razón, deberas de hacer una devolución total para que el abono de la nota se considere como saldo a favor del cliente")
                Exit Sub
            End If
        End If

        Dim oData2 As New DataTable
        Dim oRow As DataRow

        Dim bd As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        Dim Qx As New clsNotas
        Dim dt As New DataTable
        Dim transaction As SqlTransaction
        ' Every later read and write that takes cn and transaction belongs to the same unit, so
        ' these changes are committed or rolled back together.
        If Not bd.Conexion(cn) Then
            Exit Sub
        End If
        transaction = cn.BeginTransaction("COMPRA")
        Dim Referencia As String = ""
        ' TIPOCAJA chooses the header table: CABEZAS_PAGOS for COBROS and CABEZAS otherwise. The
        ' update below repeats the same choice.
        If TIPOCAJA = "COBROS" Then

            dt = bd.LeerSQLAtomico("SELECT STATUS, FORMA_PAGO, REFERENCIA FROM CABEZAS_PAGOS WHERE ID=" & IDNota, cn, transaction)
        Else

            dt = bd.LeerSQLAtomico("SELECT STATUS, FORMA_PAGO, REFERENCIA FROM CABEZAS WHERE ID=" & IDNota, cn, transaction)
        End If

        ' The status is re-read inside the transaction rather than taken from the grid, so a note
        ' cancelled or paid since it was listed is caught here. IDNota must match a header row,
        ' because Rows(0) is read without a row count check.
        oRow = dt.Rows(0)
        ' Both early exits roll back and close the connection, since the transaction is already
        ' open at this point.
        If oRow.Item("STATUS") = "C" Then
            modPOS.Mensaje.Mensaje("No puedes cancelar una nota que ya cancelado.")
            transaction.Rollback()
            cn.Close()
            Exit Sub
        End If
        If oRow.Item("STATUS") = "P" Then
            modPOS.Mensaje.Mensaje("No puedes cancelar una nota que ya fue pagada.")
            transaction.Rollback()
            cn.Close()
            Exit Sub
        End If
        ' FORMA_PAGO drives the reversal below. CONT offsets cash entries, CRED reverses credit,
        ' and any other value reverses neither.
        Dim tipo As String = oRow.Item("FORMA_PAGO")
        Referencia = oRow.Item("REFERENCIA")
        Dim Mensaje As String = ""
        Try
            If TIPOCAJA = "COBROS" Then

                Qx.EjecutaSQLAtomico("UPDATE CABEZAS_PAGOS SET STATUS='C' WHERE ID=" & IDNota, cn, transaction)
            Else

                Qx.EjecutaSQLAtomico("UPDATE CABEZAS SET STATUS='C' WHERE ID=" & IDNota, cn, transaction)
            End If


            If tipo = "CONT" Then
                ' Reads the note's cash entries. LeerSQL is called without the open connection and
                ' transaction.
                oData2 = Qx.LeerSQL("SELECT  CONCEPTO, IMPORTE FROM INGRESOS_EGRESOS WHERE IDVENTA=" & IDNota)

                Dim dt2 As New DataTable
                dt2 = New System.Data.DataTable("INGRESOS")
                dt2.Columns.Add("TIPO")
                dt2.Columns.Add("CONCEPTO")
                dt2.Columns.Add("REFERENCIA")
                Dim oDataColumn2 As New DataColumn("CANTIDAD")
                oDataColumn2.DataType = System.Type.GetType("System.Double")
                dt2.Columns.Add(oDataColumn2)
                Dim oDataColumn22 As New DataColumn("IMPORTE")
                oDataColumn22.DataType = System.Type.GetType("System.Double")
                dt2.Columns.Add(oDataColumn22)
                dt2.Columns.Add("STATUS")

                ' Each original entry becomes an opposing E row with negated quantity and amount,
                ' referenced as C- plus the note's reference. For example, an entry of 250 is
                ' written back as -250, netting the cash movement to zero.
                For Each oRow2 As DataRow In oData2.Rows
                    oRow = dt2.NewRow
                    oRow("TIPO") = "E"
                    oRow("CONCEPTO") = oRow2("CONCEPTO")
                    oRow("CANTIDAD") = -oRow2("IMPORTE")
                    oRow("IMPORTE") = -oRow2("IMPORTE")
                    oRow("STATUS") = "A"
                    oRow("REFERENCIA") = "C-" & Referencia
                    dt2.Rows.Add(oRow)
                Next
                ' The offsetting rows are saved with the form's txtFecha date, inside the same
                ' transaction.
                Qx.GrabaIngresoAtomico(dt2, CDate(txtFecha.Fecha), cn, transaction, IDNota, False)
            ElseIf tipo = "CRED" Then
                Dim AplicaCxC As Boolean
                ' CXCPOS in Conf.ini decides whether the credit is reversed through accounts
                ' receivable or only in INGRESOS_EGRESOS.
                AplicaCxC = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CXCPOS", False)
                If AplicaCxC = True Then
                    Dim cCxC As New clsCxC.clsCxC
                    ' The CxC movement is looked up by client and by folio, which is passed twice.
                    ' When no movement is found (IdMovto not above 0), nothing is reversed in
                    ' receivables, but the note is still cancelled.
                    Dim IdMovto As Long = cCxC.ValidaMovimientoCxC(txtCliente.Texto, txtFolio.Texto, txtFolio.Texto)
                    If IdMovto > 0 Then
                        Mensaje = cCxC.CancelaMovimientoCxCAtomico(IdMovto, cn, transaction)
                    Else

                    End If
                Else

                    ' Without CxC, the note's entries are voided in place with status C and a zero
                    ' quantity and amount, rather than offset.
                    Qx.EjecutaSQLAtomico("UPDATE INGRESOS_EGRESOS SET STATUS='C', CANTIDAD=0, IMPORTE=0 WHERE IDVENTA=" & IDNota, cn, transaction)
                End If
            End If

            ' Stock is returned only when TIPOCAJA is not VENTAS and both GloCadaVenta and
            ' gloAfectarInventario are set.
            If (TIPOCAJA <> "VENTAS") And GloCadaVenta Then
                If gloAfectarInventario Then
                    Dim Mi As New clsMinv.clsMinv

                    Dim Costo, Precio As Double
                    Dim sMaterial As String
                    Costo = 0


                    ' The entries built below are costed at average cost, not last cost.
                    Mi.Inicializa(True, False)
                    Mi.CostoPromedio = True
                    Mi.UltimoCosto = False

                    For i As Integer = 0 To GridDetalle.Rows.Count - 1
                        ' An empty CANTIDAD cell ends the loop, so rows after the first blank one
                        ' are ignored.
                        If Len(GridDetalle(GridDetalle.Columns.Item("CANTIDAD").Index, i).Value) = 0 Then
                            Exit For
                        End If
                        sMaterial = GridDetalle(GridDetalle.Columns.Item("CODIGO").Index, i).Value
                        ' Lines coded DESC are skipped and put nothing back into stock.
                        If sMaterial <> "DESC" Then
                            ' The cost is looked up against this line's sale document, formed from
                            ' lblNota.Tag, a dash and the folio, so stock comes back at the cost
                            ' recorded for that document.
                            Costo = Mi.DameCostoPartida(GridDetalle(GridDetalle.Columns.Item("CODIGO").Index, i).Value, lblNota.Tag & "-" & txtFolio.Texto, cn, transaction)

                            Precio = CDbl(GridDetalle(GridDetalle.Columns.Item("PRECIO_POLITICA").Index, i).Value)
                            ' PRECIO_POLITICA is reduced to its pre-IVA value before being
                            ' recorded with the partida.
                            Precio = PrecioSINIVA(Precio, CDbl(GridDetalle(GridDetalle.Columns.Item("%IEPS").Index, i).Value), CDbl(GridDetalle(GridDetalle.Columns.Item("%IVA").Index, i).Value))
                            ' Each line is queued as movement type V with its original quantity, a
                            ' C_ reference built from NotaActual, and warehouse MATRIZ.
                            Mi.AddPartida("V", GridDetalle(GridDetalle.Columns.Item("CODIGO").Index, i).Value,
                          GridDetalle(GridDetalle.Columns.Item("CANTIDAD").Index, i).Value,
                          Costo, Precio, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, "", "C_" & NotaActual, txtFolio.Texto, True, False, "MATRIZ")
                        End If

                    Next
                    ' All queued partidas are written in a single call within the transaction.
                    Mi.EntradaAtomica(txtFecha.Fecha, txtFolio.Texto, cn, transaction)
                    Mi = Nothing
                End If



            End If

            ' With ACUMULA set, every grid row, DESC rows included, is copied with its
            ' undiscounted PRECIO. The rows go to AcumulaPuntosAtomico with the client, IDNota and
            ' the shared transaction.
            Dim Acumula As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACUMULA", False)
            If Acumula Then
                Dim dtPuntos As New DataTable
                dtPuntos.Columns.Add("CODIGO")

                Dim oDataColumn As New DataColumn("PRECIO")
                oDataColumn.DataType = System.Type.GetType("System.Double")
                oDataColumn.DefaultValue = 0
                dtPuntos.Columns.Add(oDataColumn)

                Dim oDataColumn2 As New DataColumn("CANTIDAD")
                oDataColumn2.DataType = System.Type.GetType("System.Double")
                oDataColumn2.DefaultValue = 0
                dtPuntos.Columns.Add(oDataColumn2)

                For i As Integer = 0 To GridDetalle.Rows.Count - 1
                    oRow = dtPuntos.NewRow
                    oRow("CODIGO") = GridDetalle(GridDetalle.Columns.Item("CODIGO").Index, i).Value
                    oRow("PRECIO") = GridDetalle(GridDetalle.Columns.Item("PRECIO").Index, i).Value
                    oRow("CANTIDAD") = GridDetalle(GridDetalle.Columns.Item("CANTIDAD").Index, i).Value
                    dtPuntos.Rows.Add(oRow)
                Next

                AcumulaPuntosAtomico(dtPuntos, Cliente, IDNota, 1, 0, cn, transaction, True)
            End If

            ' Commit is reached only when no step threw; any exception jumps to the rollback
            ' below.
            transaction.Commit()
        Catch ex As Exception

            ' The rollback can itself fail, for example on a dropped connection. The inner Catch
            ' logs that to the console, still closes the connection and shows the original error.
            Try
                transaction.Rollback()
                cn.Close()
                modPOS.Mensaje.Mensaje("Error al cancelar la nota." & vbCrLf & ex.Message)
                Exit Sub
            Catch ex2 As Exception
                Console.WriteLine("Rollback Exception Type: {0}", ex2.GetType())
                Console.WriteLine("  Message: {0}", ex2.Message)
                cn.Close()
                modPOS.Mensaje.Mensaje("Error al cancelar la nota." & vbCrLf & ex.Message)
                Exit Sub
            End Try

        End Try
        ' After a successful commit, the client balance is recalculated and the cancel, CFDI and
        ' return buttons are disabled. The listing row at PosicionC is marked C so the list
        ' matches the database without a reload.
        cn.Close()
        CalculaSaldo(Cliente)
        lblStatus.Text = "DOCUMENTO CANCELADO"
        modPOS.Mensaje.Mensaje("Nota cancelada con éxito.")
        btnCancelar.Enabled = False
        btnCFDI.Enabled = False
        btnDevolucion.Enabled = False
        GridListado.Item("STATUS", PosicionC).Value = "C"

        Qx = Nothing
    End Sub
    ''' <summary>
    ''' Switches the form into return-entry mode. The grid becomes editable on keystroke or F2,
    ''' column 1 and the return amount are shown, and Aceptar replaces the print, return, CFDI and
    ''' cancel buttons.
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


            ' On an empty grid the (0,0) indexer throws and the empty Catch swallows it. The
            ' visibility changes above stay applied.
            GridDetalle.CurrentCell = GridDetalle(0, 0)
            GridDetalle.Focus()

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' The KeyPress handler is removed before it is added each time an editing textbox appears, so
    ''' a reused editing control never receives validar_Keypress twice.
    ''' </summary>
    Private Sub GridDetalle_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles GridDetalle.EditingControlShowing

        RemoveHandler CType(e.Control, TextBox).KeyPress, AddressOf validar_Keypress
        AddHandler CType(e.Control, TextBox).KeyPress, AddressOf validar_Keypress
        cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)
        With CType(e.Control, TextBox)
            With e.CellStyle
                ' Static keeps one bold font for all edits instead of creating a new Font each
                ' time. The edited cell shows white text on red.
                Static Negrita As New Font(.Font.FontFamily, 10, FontStyle.Bold)
                .Font = Negrita
                .BackColor = Color.Red
                .ForeColor = Color.White
            End With
        End With

    End Sub

    Private Sub validar_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Filtering applies only in the DEVOLUCION column. Digits, Backspace and one decimal point
        ' pass, and anything else is swallowed through Handled. For example, 2.5 can be typed, but
        ' a second dot after it is dropped.
        Dim columna As Integer = Me.GridDetalle.CurrentCell.ColumnIndex
        If columna = GridDetalle.Columns("DEVOLUCION").Index Then
            Dim letra As Char = e.KeyChar
            Dim tb = DirectCast(sender, TextBox)
            If Char.IsNumber(letra) Or letra = ChrW(Keys.Back) Or ((letra = ".") And (Not tb.Text.Contains("."))) Then
                e.Handled = False
            Else
                e.Handled = True
            End If

        End If

    End Sub


    Private Sub GridDetalle_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles GridDetalle.CellBeginEdit
        ' Only DEVOLUCION cells can be edited, and not on rows whose TOTAL is negative; every
        ' other column stays read-only.
        Select Case GridDetalle.Columns(e.ColumnIndex).Name
            Case "DEVOLUCION"
                If GridDetalle.Item(GridDetalle.Columns.Item("TOTAL").Index, e.RowIndex).Value < 0 Then
                    e.Cancel = True
                End If
            Case Else
                e.Cancel = True
        End Select


    End Sub

    ''' <summary>
    ''' After any edit, the form-level Total, SubTotal, IVA and IEPS are rebuilt from scratch from
    ''' every row with a DEVOLUCION value. The first pass clamps each return to the sold quantity: 5
    ''' typed against 3 sold resets to 3, with a message.
    ''' </summary>
    Private Sub GridDetalle_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridDetalle.CellEndEdit
        Total = 0
        SubTotal = 0
        IVA = 0
        IEPS = 0


        For i As Integer = 0 To GridDetalle.Rows.Count - 1
            If GridDetalle(GridDetalle.Columns.Item("DEVOLUCION").Index, i).Value IsNot DBNull.Value Then
                Dim Cantidad, Devolucion As Double


                Cantidad = GridDetalle(GridDetalle.Columns.Item("CANTIDAD").Index, i).Value

                Devolucion = GridDetalle(GridDetalle.Columns.Item("DEVOLUCION").Index, i).Value
                If Devolucion > Cantidad Then
                    Mensaje.Mensaje("La cantidad de la devolución no puede ser mayor que la cantidad vendida")
                    GridDetalle(GridDetalle.Columns.Item("DEVOLUCION").Index, i).Value = GridDetalle(GridDetalle.Columns.Item("CANTIDAD").Index, i).Value
                End If
            End If

        Next

        Dim Precio As Double
        For i As Integer = 0 To GridDetalle.Rows.Count - 1
            If GridDetalle(GridDetalle.Columns.Item("DEVOLUCION").Index, i).Value IsNot DBNull.Value Then
                ' Worked example: PRECIO 116, 0% discount, 16% IVA and a return of 2 give a net
                ' price of 100, SubTotal 200, Total 232 and IVA 32. IEPS stays zero.
                Precio = GridDetalle(GridDetalle.Columns.Item("PRECIO").Index, i).Value * (1 - (GridDetalle.Item(GridDetalle.Columns.Item("%DESCTO").Index, i).Value / 100))
                Precio = PrecioSINIVA(Precio, 0, CDbl(GridDetalle.Item(GridDetalle.Columns.Item("%IVA").Index, i).Value))
                SubTotal = SubTotal + (Precio * Val(GridDetalle(GridDetalle.Columns.Item("DEVOLUCION").Index, i).Value))
                Total = Total + (Val(GridDetalle(GridDetalle.Columns.Item("DEVOLUCION").Index, i).Value) * GridDetalle(GridDetalle.Columns.Item("PRECIO").Index, i).Value * (1 - (GridDetalle.Item(GridDetalle.Columns.Item("%DESCTO").Index, i).Value / 100)))
                ' IVA is recomputed from the running totals on each row, so after the loop it
                ' holds the tax for all returned lines.
                IVA = Total - SubTotal
            End If

        Next
        ' txtMontoDevolucion receives the IVA-inclusive total, which NuevaDevolución checks and
        ' sends on.
        txtMontoDevolucion.Valor = Total
        Return
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        ' A non-empty DEVOLUCIONES entry in Ticket.ini requires that password. An empty or
        ' mismatching entry in frmClavel aborts without any message.
        Dim Contraseña = ObtenerDatosIni(AppPath() & "\Ticket.ini", "DATOS", "DEVOLUCIONES", "")
        If Len(Contraseña) > 0 Then
            Dim frmCla As New frmClavel
            frmCla.ShowDialog()
            If frmCla.Clave = "" Then

                Exit Sub
            Else
                If Contraseña <> frmCla.Clave Then

                    Exit Sub
                End If

            End If

        End If

        NuevaDevolución()
    End Sub

    ''' <summary>
    ''' Returns True to proceed. When the balance is hidden it passes straight through. When the
    ''' balance is below the return amount, for example 100 against 150, the user must accept that a
    ''' credit balance will result.
    ''' </summary>
    Private Function DameSaldos() As Boolean

        DameSaldos = True
        If txtSaldo.Visible = False Then
            Exit Function
        End If

        If txtSaldo.Valor < txtMontoDevolucion.Valor Then
            If Not Mensaje.Mensaje("El saldo de la nota es menor que el total de las devoluciones, por lo tanto en esta nota se tendrá un saldo a favor", "¿Deseas continuar?", , True) Then
                DameSaldos = False
                Exit Function
            End If
        End If

    End Function

    Private Sub NuevaDevolución()


        If Not DameSaldos() Then
            Exit Sub
        End If

        ' A zero amount means no return quantities were entered, since the amount comes only from
        ' CellEndEdit.
        If txtMontoDevolucion.Valor = 0 Then

            Mensaje.Mensaje("No se ha especificado la devolución")
            Exit Sub
        End If

        ' dtSurtido carries the returned lines to clsDevolucionesGartevik. Its numeric columns are
        ' typed and default to 0, and CODIGO is text.
        Dim dtSurtido As New DataTable
        dtSurtido.Columns.Add("CODIGO")
        Dim oDataColumn0 As New DataColumn("ID")
        oDataColumn0.DataType = System.Type.GetType("System.Int32")
        oDataColumn0.DefaultValue = 0
        dtSurtido.Columns.Add(oDataColumn0)
        Dim oDataColumn As New DataColumn("CANTIDAD")
        oDataColumn.DataType = System.Type.GetType("System.Double")
        oDataColumn.DefaultValue = 0
        dtSurtido.Columns.Add(oDataColumn)
        Dim oDataColumn10 As New DataColumn("COSTO")
        oDataColumn10.DataType = System.Type.GetType("System.Double")
        oDataColumn10.DefaultValue = 0
        dtSurtido.Columns.Add(oDataColumn10)

        Dim oDataColumn2 As New DataColumn("PRECIO")
        oDataColumn2.DataType = System.Type.GetType("System.Double")
        oDataColumn2.DefaultValue = 0
        dtSurtido.Columns.Add(oDataColumn2)

        Dim oDataColumn4 As New DataColumn("IEPS_PORC")
        oDataColumn4.DataType = System.Type.GetType("System.Double")
        oDataColumn4.DefaultValue = 0
        dtSurtido.Columns.Add(oDataColumn4)

        Dim oDataColumn5 As New DataColumn("IVA_PORC")
        oDataColumn5.DataType = System.Type.GetType("System.Double")
        oDataColumn5.DefaultValue = 0
        dtSurtido.Columns.Add(oDataColumn5)

        ' dtPuntos gets its columns and rows only when ACUMULA is set.
        Dim Acumula As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACUMULA", False)
        Dim dtPuntos As New DataTable

        If Acumula Then
            dtPuntos.Columns.Add("CODIGO")

            Dim oDataColumn21 As New DataColumn("PRECIO")
            oDataColumn21.DataType = System.Type.GetType("System.Double")
            oDataColumn21.DefaultValue = 0
            dtPuntos.Columns.Add(oDataColumn21)

            Dim oDataColumn22 As New DataColumn("CANTIDAD")
            oDataColumn22.DataType = System.Type.GetType("System.Double")
            oDataColumn22.DefaultValue = 0
            dtPuntos.Columns.Add(oDataColumn22)
        End If

        For i As Integer = 0 To GridDetalle.Rows.Count - 1
            If GridDetalle(GridDetalle.Columns.Item("DEVOLUCION").Index, i).Value IsNot DBNull.Value Then
                Dim Devolucion As Double

                Devolucion = GridDetalle(GridDetalle.Columns.Item("DEVOLUCION").Index, i).Value
                ' Only rows with a positive return reach the tables; blank and zero entries are
                ' skipped.
                If Devolucion > 0 Then
                    Dim Precio As Double
                    Dim oRow2 As DataRow
                    Precio = CDbl(GridDetalle(GridDetalle.Columns.Item("PRECIO").Index, i).Value)
                    ' Here PRECIO is only stripped of IVA; %DESCTO does not enter this price.
                    Precio = PrecioSINIVA(Precio, 0, GridDetalle.Item(GridDetalle.Columns.Item("%IVA").Index, i).Value)


                    Dim oRow As DataRow
                    oRow = dtSurtido.NewRow
                    ' ID, CODIGO, COSTO and the tax rates are copied as they stand in the grid
                    ' row.
                    oRow("ID") = GridDetalle.Item(GridDetalle.Columns.Item("ID").Index, i).Value
                    oRow("CANTIDAD") = Devolucion
                    oRow("CODIGO") = GridDetalle.Item(GridDetalle.Columns.Item("CODIGO").Index, i).Value
                    oRow("COSTO") = GridDetalle.Item(GridDetalle.Columns.Item("COSTO").Index, i).Value
                    oRow("IEPS_PORC") = GridDetalle.Item(GridDetalle.Columns.Item("%IEPS").Index, i).Value
                    oRow("IVA_PORC") = GridDetalle.Item(GridDetalle.Columns.Item("%IVA").Index, i).Value
                    oRow("PRECIO") = Precio
                    dtSurtido.Rows.Add(oRow)

                    If Acumula Then
                        oRow2 = dtPuntos.NewRow
                        oRow2("CODIGO") = GridDetalle.Item(GridDetalle.Columns.Item("CODIGO").Index, i).Value
                        oRow2("PRECIO") = Precio
                        oRow2("CANTIDAD") = Devolucion
                        dtPuntos.Rows.Add(oRow2)
                    End If



                End If

            End If

        Next
        ' The wait cursor covers the Devolucion call, which receives the note ID, folio, Area,
        ' client, IVA-inclusive amount and the lines. Afterwards Aceptar is disabled and
        ' btnMostrar reloads the view.
        Me.Cursor = Cursors.WaitCursor

        Dim Dev As New clsDevolucionesGartevik
        Dev.Devolucion(IDNota, txtFolio.Texto, Area, txtCliente.Texto, txtMontoDevolucion.Valor, dtSurtido)

        Me.Cursor = Cursors.Default
        btnAceptar.Enabled = False
        btnMostrar.PerformClick()

    End Sub


    ''' <summary>
    ''' Creates a DEV accounts-receivable movement for the return amount in its own transaction and
    ''' returns the string that CreaMovimientoCxCAtomico produces. Both dates are txtFecha and the
    ''' folio is passed twice. If the connection fails, it exits returning Nothing.
    ''' </summary>
    Private Function CreaAbono() As String
        Dim FechaGlo As Date = txtFecha.Fecha
        Dim Abono As New clsCxC.clsCxC
        Dim CREDCxC As String
        Dim bd As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        If Not bd.Conexion(cn) Then
            Exit Function
        End If
        Dim transaction As SqlTransaction
        transaction = cn.BeginTransaction("COMPRA")
        CREDCxC = Abono.CreaMovimientoCxCAtomico(cn, transaction, "DEV", txtUsuario.Texto, txtCliente.Texto, "", FechaGlo, FechaGlo, True, txtMontoDevolucion.Valor, txtFolio.Texto, txtFolio.Texto, "")

        transaction.Commit()
        cn.Close()

        Return CREDCxC
    End Function

    ''' <summary>
    ''' Removes IVA by dividing by 1 plus the rate; only the IVA argument enters the formula. For
    ''' example, 116 at 16% gives 100, and at 0% the price is unchanged.
    ''' </summary>
    Private Function PrecioSINIVA(ByVal Precio As Double, ByVal IEPS As Double, ByVal IVA As Double) As Double

        PrecioSINIVA = Precio / (1 + (IVA / 100))
        Return PrecioSINIVA

    End Function

End Class
