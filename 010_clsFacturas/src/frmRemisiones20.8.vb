' Fills and edits the line grid of a remission form, checks price entry, opens client editing,
' switches the grid into a returns mode, and cancels a remission. LLenaGrid adds grid rows for a
' table of referenced lines, hands each row to LLenaRenglonReferenciado, then recalculates and
' totals. Returns mode makes the DEVOLUCIONES column editable, and the editing-control handler
' attaches a key filter that keeps that column numeric. Cancellation checks accounts receivable
' first, then runs every database change in one transaction, and updates the form only after the
' commit.
Imports System.Data.SqlClient
Imports clsFormasPago
Imports clsReportesCxC
Imports clsReportesFacturas
Imports clsConexiones.clsConexiones
Imports clsCalculos
Imports clsAccesos.clsAccesos
Imports clsCxC.clsCxC
Imports clsInventario.clsInventario
Imports clsMinv.clsMinv
Imports clsMensaje.clsMensaje
Imports clsCFDI.clsCFD
Imports clsFiltroVistas.clsFiltroVistas
Partial Public Class frmRemisiones20
    Inherits System.Windows.Forms.Form

'    Private Property cellTextBox As DataGridViewTextBoxEditingControl

    Private Sub LLenaGrid(tabla As DataTable, Ref As String)
        Dim i As Integer

        Dim ID As Long
        Dim Renglon As Integer
        Dim Codigo As String
        Dim Cantidad As Double
        Dim Precio, PrecioLista As Double
        Dim PDescuento As Double
        Dim Descripcion As String
        Dim IEPSPorc As Double
        Dim IVAPorc As Double
        Dim Umed As String
        Dim Tipo As String

        ' Writing starts at the first row the Add makes (the grid keeps no new row). Rows for the
        ' whole table are added first so every index used below exists. For example, a grid with 3
        ' rows and a table of 2 gets rows 3 and 4 filled, leaving 5 rows.
        Renglon = Grid.Rows.Count
        If tabla.Rows.Count > 0 Then Grid.Rows.Add(tabla.Rows.Count)

        For i = 0 To tabla.Rows.Count - 1
            ID = tabla.Rows(i).Item("ID")
            Codigo = tabla.Rows(i).Item("CODIGO")
            Cantidad = tabla.Rows(i).Item("CANTIDAD")
            PrecioLista = tabla.Rows(i).Item("PRECIO")
            PDescuento = tabla.Rows(i).Item("%DESCTO")
            Descripcion = tabla.Rows(i).Item("DESCRIPCION")
            IEPSPorc = tabla.Rows(i).Item("%IEPS")
            IVAPorc = tabla.Rows(i).Item("%IVA")
            Umed = tabla.Rows(i).Item("UMED")
            Tipo = tabla.Rows(i).Item("TIPO_PROCTO")

            ' The table's PRECIO value goes into the callee's Precio parameter, so it is what
            ' lands in the grid's PRECIO cell. Renglon then moves to the next row that was added
            ' above.
            LLenaRenglonReferenciado(Ref, ID, Renglon, Cantidad, Codigo, Descripcion, Umed, PrecioLista, Precio, PDescuento, IEPSPorc, IVAPorc, Tipo)
            Renglon += 1
        Next i

        AjustaGrid()

        ' Calculos runs for indexes 1 through the last row, after every row has been filled.
        ' Totales then runs once, so the totals include all rows.
        For i = 1 To Grid.Rows.Count - 1
            Calculos(i, True)
        Next i

        Totales()

    End Sub
    Public Sub LLenaRenglonReferenciado(Ref As String, ID As Long, Renglon As Integer, Cantidad As Double, Codigo As String, Descripcion As String, Umed As String, Precio As Double, PrecioLista As Double, PDesc As Double, PIEPS As Double, PIVA As Double, Tipo As String)
        ' Si no existe la columna, la genera
        If Grid.Columns("ID") Is Nothing Then
            Grid.CancelEdit() ' Mono gives the new row still being edited no cell of a column added now
            Grid.Columns.Add("ID", "ID")
            Grid.Columns.Add("REF", "REF")
        End If

        Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = Cantidad
        Grid.Item(Grid.Columns("UMED").Index, Renglon).Value = Umed
        Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = Codigo
        Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = Descripcion
        Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = PDesc
        Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = Precio
        Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = PIEPS
        Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = PIVA
        Grid.Item(Grid.Columns("ID").Index, Renglon).Value = ID
        Grid.Item(Grid.Columns("REF").Index, Renglon).Value = Ref
        Grid.Item(Grid.Columns("TIPO").Index, Renglon).Value = Tipo

        ' Each filled row is recalculated right away, so a single call from outside LLenaGrid also
        ' leaves its row consistent.
        Calculos(Renglon, True)

    End Sub
    Private Sub txtPrecio_Avanza() Handles txtPrecio.Avanza
        ' The order of checks matters. An amount over 999999 needs explicit confirmation, and a
        ' zero or negative price is always rejected before the row can be added.
        If txtPrecio.Valor > 999999 Then
            If Not Mensaje.Mensaje("El monto del precio es mayor a 999999", "¿Deseas continuar?", False, True, True) Then
                txtPrecio.Enfoca()
                Exit Sub
            End If
        End If

        If txtPrecio.Valor <= 0 Then
            Mensaje.Mensaje("No puedes capturar un precio igual o menor a 0", "", True, False, True)
            txtPrecio.Enfoca()
            Exit Sub
        End If
        ' When the discount box is hidden the line is added at once with the general discount.
        ' Otherwise focus moves to the discount box, and entry finishes there.
        If Not txtPDescto.Visible Then
            ' Val returns 0 for empty or non-numeric text, so "abc" is rejected here the same way
            ' as "0".
            If Val(txtCantidad.Texto) = 0 Then
                Mensaje.Mensaje("La cantidad no puede ser 0", "", True, False, True)
                txtCantidad.Enfoca()
                Exit Sub
            End If
            Meter(txtCodigo.Texto, lblDescripcion.Text, UMEDIDA, Val(txtCantidad.Texto), txtPrecio.Valor, IEPS_PORC, IVA_PORC, txtDescuentoGeneral.Valor)
        Else
            txtPDescto.Enfoca()
        End If
    End Sub
    Private Sub txtCosto_Load(sender As Object, e As EventArgs) Handles txtPrecio.Load

    End Sub
    Private Sub btnCliente_Click(sender As Object, e As EventArgs) Handles btnCliente.Click
        ' Permission 1102 is checked before anything else, so a user without it gets no further
        ' prompts.
        If Not Acceso.Acceso(1102, True, "") Then
            Exit Sub
        End If

        If Len(txtCliente.Texto) = 0 Then
            txtCliente.Enfoca()
            Exit Sub
        End If

        ' The client code can be filled while the name is empty; the message treats that as a
        ' client that is not registered.
        If Len(txtNombreCliente.Texto) = 0 Then
            Mensaje.Mensaje("No se encuentra registrado el ciente que deseas consultar.", "", True, False, True)
            txtCliente.Enfoca()
            Exit Sub
        End If

        Dim Ver As Object

        ' Ver is typed Object, so the EditarCliente call is bound at run time.
        Ver = Tardio("clsClientes.clsClientes")
        Ver.EditarCliente(txtCliente.Texto, False)

    End Sub
    Private Sub btnDevoluciones_Click(sender As Object, e As EventArgs) Handles btnDevoluciones.Click
        ' Entering returns mode cannot be undone here because the button disables itself. Printing
        ' is disabled, and Aceptar becomes the way to finish.
        EsDevolucion = True

        Grid.Columns("DEVOLUCIONES").Visible = True
        ' EditOnEnter with cell selection lets the user type into a DEVOLUCIONES cell as soon as
        ' it gets focus.
        Grid.EditMode = DataGridViewEditMode.EditOnEnter
        Grid.SelectionMode = DataGridViewSelectionMode.CellSelect

        btnDevoluciones.Enabled = False
        btnImprimir.Enabled = False

        btnAceptar.Enabled = True
        btnAceptar.Visible = True

    End Sub
    Private Sub grid_EditingControlShowing(ByVal sender As System.Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles Grid.EditingControlShowing
        ' CType throws if the editing control is not a TextBox, so every editable column is
        ' expected to be a text column.
        Dim tb As TextBox = CType(e.Control, TextBox)

        ' The grid can hand back the same editing control for each edit. Removing the handler
        ' before adding it keeps validar_Keypress from being attached more than once.
        RemoveHandler tb.KeyPress, AddressOf validar_Keypress
        AddHandler tb.KeyPress, AddressOf validar_Keypress
        cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)
        Dim datatb As TextBox = CType(e.Control, TextBox)
        With e

            With .CellStyle
                .Font = New System.Drawing.Font(.Font.FontFamily, 10, FontStyle.Bold)
                .BackColor = Color.Red
                .ForeColor = Color.White
            End With
        End With

    End Sub

    Private Sub validar_Keypress(sender As Object, e As KeyPressEventArgs)
        ' The filter only acts in the DEVOLUCIONES column; keys typed in other columns pass
        ' through untouched.
        If Grid.CurrentCell.ColumnIndex = Grid.Columns("DEVOLUCIONES").Index Then
            Dim key As Char = e.KeyChar
            Dim txtbox As TextBox = CType(sender, TextBox)
            ' Digits and Backspace are always allowed, and a point only if the text has none yet.
            ' For example, "12" then "." gives "12.", but a second "." is blocked.
            If Char.IsNumber(key) Or key = ControlChars.Back Or (key = "." And Not txtbox.Text.Contains(".")) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If

    End Sub
    Private Sub btnCFDI_Click(sender As Object, e As EventArgs) Handles btnCFDI.Click

    End Sub
#Region "Barra Menu"

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Dim CLib As Object
        Dim folio As Long

        If MsgBox("¿Deseas cancelar la Remisión?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
            Exit Sub
        End If

        ' The receivable checks only run when the global CxC flag is on. CLib is created only on
        ' this branch.
        If gloAfectarCxC = False Then
        Else
            CLib = Tardio("clsCxC.clsCxC")

            If AfectaCxC Then
                ' A credit document that already has payments cannot be cancelled until those
                ' payments are removed. Cash documents skip this check.
                If lblContado.Text <> "CONTADO" And Not Abonos = 0 Then
                    MsgBox("El documento cuenta con Abonos, primero debes cancelar sus abonos.", MsgBoxStyle.Information)
                    Exit Sub
                End If
                ' The receivable movement is looked up by client, serie-folio and concept-folio.
                ' The folio found here is the one cancelled inside the transaction below.
                folio = CLib.ValidaMovimientoCxC(txtCliente.Texto, txtSerie.Texto & "-" & txtFolio.Texto, Concepto & "-" & txtFolio.Texto)

                ' A zero or negative folio means no movement was found. The user may still
                ' continue, and the cancellation then uses that folio value.
                If Not folio > 0 Then
                    If MsgBox("No se encontró el registro de CxC." & vbCrLf & "¿Deseas continuar?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
            End If
        End If

        Dim CnSQL As clsConexiones.clsConexiones
        Dim Conn As SqlConnection
        Dim Trans As SqlTransaction
        CnSQL = New clsConexiones.clsConexiones
        Conn = New SqlConnection

        If Not CnSQL.Conexion(Conn) Then
            Exit Sub
        End If

        ' Every atomic call below takes Conn and Trans, so the quantity reversals, inventory
        ' entry, status change, receivable cancellation and cash offset commit or roll back
        ' together.
        Trans = Conn.BeginTransaction("COMPRA")
        Dim Msj_Cobrado As String = ""


        Try

            Dim Tabla As New DataTable
            Dim R As DataRow

            ' For a remission made from orders (P) or quotes (C), each linked line with REFERENCIA
            ' > 0 subtracts its quantity from the source line's ENLAZADOS. This frees that
            ' quantity to be linked again.
            If strTipo = "P" Then
                Tabla = CnSQL.LeerSQLAtomico("SELECT CANTIDAD, REFERENCIA FROM FACTURAS_PART WHERE IDDOCTO= " & ID & " AND REFERENCIA>0", Conn, Trans)
                For Each R In Tabla.Rows
                    CnSQL.EjecutaSQLAtomico("UPDATE PEDIDOS_PART SET ENLAZADOS=ENLAZADOS - " & R.Item("CANTIDAD") & " WHERE ID=" & R.Item("REFERENCIA"), Conn, Trans)
                Next
            Else
                If strTipo = "C" Then
                    Tabla = CnSQL.LeerSQLAtomico("SELECT CANTIDAD, REFERENCIA FROM FACTURAS_PART WHERE IDDOCTO= " & ID & " AND REFERENCIA>0", Conn, Trans)
                    For Each R In Tabla.Rows
                        CnSQL.EjecutaSQLAtomico("UPDATE COTIZACIONES_PART SET ENLAZADOS=ENLAZADOS - " & R.Item("CANTIDAD") & " WHERE ID=" & R.Item("REFERENCIA"), Conn, Trans)
                    Next
                End If
            End If

            If gloAfectarInventario Then

                Dim Devolucion As clsMinv.clsMinv
                Dim Costo As Double
                Dim I As Integer
                Devolucion = New clsMinv.clsMinv
                Devolucion.Inicializa(True, False)
                Devolucion.CostoPromedio = AfectaCtoPromedio
                Devolucion.UltimoCosto = AfectaUltCosto

                ' Grid rows are read until the first one with an empty CANTIDAD. Rows after that
                ' gap are not re-entered into inventory.
                For I = 0 To Grid.Rows.Count - 1
                    If Len(Grid.Item(Grid.Columns("CANTIDAD").Index, I).Value) = 0 Then
                        Exit For
                    End If
                    ' Each line gets its cost from the movement recorded under concept-folio, so
                    ' the stock goes back at that cost rather than at the sale price.
                    Costo = Devolucion.DameCostoPartida(Grid.Item(Grid.Columns("CODIGO").Index, I).Value, Concepto & "-" & txtFolio.Texto, Conn, Trans)
                    Devolucion.AddPartida("FC", Grid.Item(Grid.Columns("CODIGO").Index, I).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, I).Value, Costo, Grid.Item(Grid.Columns("PRECIO").Index, I).Value, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, txtVendedor.Texto, "C_" & Concepto, CLng(txtFolio.Texto), True, False, "MATRIZ", "", False, "", 0)
                Next
                ' All collected lines are posted as one inventory entry inside the shared
                ' transaction.
                Devolucion.EntradaAtomica(txtFecha.Fecha, txtFolio.Texto, Conn, Trans, False, True)
                Devolucion = Nothing
            End If

            CnSQL.EjecutaSQLAtomico("UPDATE REMISIONES_CAB SET STATUS='C' WHERE SERIE='" & txtSerie.Texto.Replace("'", "''") & "' AND FOLIO=" & CLng(txtFolio.Texto), Conn, Trans)
            ' CLib and folio are only set under these same two flags, so this call uses the
            ' movement found before the transaction started.
            If AfectaCxC AndAlso gloAfectarCxC Then
                Msj_Cobrado = CLib.CancelaMovimientoCxCAtomico(folio, Conn, Trans, "R")
            End If
            ' PAGOFACT is read from Conf.ini and defaults to False. The cash offset below
            ' therefore only happens when it is set there.
            Dim PagoFact As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGOFACT", False))
            'descontar en caja
            If lblContado.Text = "CONTADO" And PagoFact Then
                Dim RegistraIngreso As New clsFormasPago.clsIngresos
                RegistraIngreso.GrabaIngreso(0, "REM", -txtTotal.Valor, "", txtObservaciones.Text, DameFecha(), clsFormasPago.clsIngresos.rIngEg.Ingreso, False, Conn, Trans)
                RegistraIngreso = Nothing
            End If
            ' Nothing on the form changes unless the commit succeeds.
            Trans.Commit()
        Catch Ex As Exception
            ' If Rollback itself fails, the error goes to the console and the user is also shown
            ' a message.
            Try
                Trans.Rollback()
                Conn.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & Ex.Message, "", True, False, True)
                Exit Sub
            Catch ex2 As Exception

                Console.WriteLine("Rollback Exception Type: {0}", ex2.GetType())
                Console.WriteLine("  Message: {0}", ex2.Message)
                Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & Ex.Message & vbCrLf & ex2.Message, "", True, False, True)
                Conn.Close()
                Exit Sub
            End Try

        End Try

        ' This point is reached only after a successful commit, because both error paths exit
        ' early after closing the connection.
        Conn.Close()

        lblCancelado.Visible = True
        btnCancelar.Enabled = False
        btnDevoluciones.Enabled = False

        Mensaje.Mensaje("Remisión cancelada con éxito.", "", True, False, True)

    End Sub

#End Region

    ''' <summary>
    ''' Groups a price with its IEPS and IVA amounts.
    ''' </summary>
    Private Structure DetalleImpuestos

        Dim Precio As Double
        Dim IEPS As Double
        Dim IVA As Double

    End Structure

    Public Structure Documentos
        Dim Clave As String
        Dim Descripcion As String
    End Structure
    ''' <summary>
    ''' Holds one grid line's code, price, quantity, discount and tax percentages, and description.
    ''' </summary>
    Private Structure RenglonLLeno

        Dim Codigo As String
        Dim Precio As Double
        Dim Cantidad As Double
        Dim PDescto As Double
        Dim PIVA As Double
        Dim PIEPS As Double
        Dim Descripcion As String

    End Structure
End Class
