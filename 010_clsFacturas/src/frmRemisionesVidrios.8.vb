' Handles the glass delivery-note form's grid, cancellation, customer lookup and field navigation.
' LLenaGrid copies rows from a referenced document into the grid through LLenaRenglonReferenciado,
' and both feed Calculos and Totales. Cancelling reverses, inside one SQL transaction, the linked
' order or quote quantities, the stock, the header status, the receivable and any cash income. The
' cloud stock and receivable are updated only after that commit. DatosCliente reads the customer
' and sets the price list, credit panel, discount and whether the note can be accepted.
Imports System.Data.SqlClient
Imports clsFormasPago

Partial Public Class frmRemisionesVidrios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one grid row per DataTable row and tags each with Ref. R starts at the last index,
    ''' so if the grid keeps its blank new row at the end, the added rows land before it and writing
    ''' starts on the first of them. Example: 3 typed rows plus the new row gives Count 4 and R 3.
    ''' Adding 2 rows puts them at 3 and 4, and the new row moves to 5.
    ''' </summary>
    Private Sub LLenaGrid(ByVal tabla As DataTable, ByVal Ref As String)
        Dim CantidadVend, Precio, Costo, PDesc, PIEPS, PIVA As Double
        Dim CODIGO, UMED, DESCRIPCION As String
        Dim R, fila As Integer
        Dim ID As Long
        Dim TIPO_PROCTO As String 'Tipo de proceso: Producto o Concepto

        R = Grid.Rows.Count - 1
        ' DataGridViewRowCollection.Add(count) rejects a count of zero, so an empty table adds
        ' nothing and the loop below does not run.
        If tabla.Rows.Count > 0 Then Grid.Rows.Add(tabla.Rows.Count)

        For fila = 0 To tabla.Rows.Count - 1
            ' Every named column must exist in the table. A DBNull in any of them fails the
            ' conversion to Long, Double or String and throws.
            ID = tabla.Rows(fila).Item("ID")
            CODIGO = tabla.Rows(fila).Item("CODIGO")
            CantidadVend = tabla.Rows(fila).Item("CANTIDAD")
            Precio = tabla.Rows(fila).Item("PRECIO")
            PDesc = tabla.Rows(fila).Item("%DESCTO")
            DESCRIPCION = tabla.Rows(fila).Item("DESCRIPCION")
            PIEPS = tabla.Rows(fila).Item("%IEPS")
            PIVA = tabla.Rows(fila).Item("%IVA")
            UMED = tabla.Rows(fila).Item("UMED")
            TIPO_PROCTO = tabla.Rows(fila).Item("TIPO_PROCTO")

            ' Writes the cells of row R and recalculates that row; see LLenaRenglonReferenciado.
            LLenaRenglonReferenciado(Ref, ID, R, CantidadVend, CODIGO, DESCRIPCION, UMED, Precio, Costo, PDesc, PIEPS, PIVA, TIPO_PROCTO)
            R += 1
        Next

        ' After the grid is adjusted, the rows from index 1 on are recalculated again and Totales
        ' then refreshes the document totals.
        AjustaGrid()

        For fila = 1 To Grid.Rows.Count - 1
            Calculos(fila)
        Next
        Totales()
    End Sub

    ''' <summary>
    ''' Public so other code can fill a row that already exists at Renglon. ID and REF carry the
    ''' source line and document, and TIPO decides below whether stock moves by pieces or by meters.
    ''' </summary>
    Public Sub LLenaRenglonReferenciado(ByVal Ref As String, ByVal ID As Long, ByVal Renglon As Integer, ByVal Cantidad As Double, ByVal Codigo As String, ByVal Descripcion As String, ByVal Umed As String, ByVal Precio As Double, ByVal PrecioLista As Double, ByVal PDesc As Double, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal Tipo As String)
        ' Grid.Columns(name) is Nothing until a column with that name exists, so ID and REF are
        ' added once and reused by later calls.
        If Grid.Columns("ID") Is Nothing Then
            Grid.CancelEdit() ' Mono gives the new row still being edited no cell of a column added now
            Grid.Columns.Add("ID", "ID")
            Grid.Columns.Add("REF", "REF")
        End If

        ' Each lookup is by column name; a name with no column makes Columns(...) Nothing and
        ' .Index throws.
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
        ' Height, width and meters start at 0 here too, as on a typed line: the save writes them.
        For Each Medida As String In New String() {"ALTO", "ANCHO", "MTS"}
            ' Only empty cells are set, so measures already in the row are kept.
            If Grid(Grid.Columns(Medida).Index, Renglon).Value Is Nothing Then Grid(Grid.Columns(Medida).Index, Renglon).Value = 0.0
        Next
        Calculos(Renglon)
    End Sub

    ''' <summary>
    ''' Cancels the note in stages: confirmation, receivable checks, one transaction for every
    ''' database change, then screen updates and cloud sync after the commit.
    ''' </summary>
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Dim Cuentas As Object
        Dim CXCCteID As Long
        Dim dtRenglon As DataRow
        Dim dt As DataTable
        Dim Inv As clsMinv.clsMinv
        Dim cto As Double
        Dim i As Integer
        Dim Cant As Double
        Dim strMensaje As String
        Dim Ingres As clsFormasPago.clsIngresos

        ' DefaultButton2 makes No the default, so pressing Enter does not cancel.
        If MsgBox("¿Deseas cancelar la Remisión?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub
        ' With receivables off globally, the jump skips creating Cuentas and the lookup. CXCCteID
        ' stays 0, and the CxC cancel below is guarded by the same flag.
        If Not gloAfectarCxC Then GoTo SiguientePaso
        Cuentas = Tardio("clsCxC.clsCxC")
        If AfectaCxC Then
            If lblContado.Text <> "CONTADO" Then
                ' A credit note with payments applied cannot be cancelled here.
                If Abonos <> 0 Then
                    MsgBox("El documento cuenta con Abonos, primero debes cancelar sus abonos.", MsgBoxStyle.Information)
                    Exit Sub
                End If
                ' The movement is searched by customer, Serie-Folio and Concepto-Folio. A result
                ' of 0 or less means not found, and the user may still go on.
                CXCCteID = Cuentas.ValidaMovimientoCxC(txtCliente.Texto, txtSerie.Texto & "-" & txtFolio.Texto, Concepto & "-" & txtFolio.Texto)
                If CXCCteID <= 0 Then
                    If MsgBox("No se encontró el registro de CxC." & vbNewLine & "¿Deseas continuar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub
                End If
            End If
        End If
SiguientePaso:
        Dim CONN = New clsConexiones.clsConexiones
        Dim cn As New SqlConnection


        ' If no connection opens, nothing has been changed yet.
        If Not CONN.Conexion(cn) Then
            Exit Sub
        End If

        ' Every statement up to Commit runs on cn and POSTrans, so they all apply together or are
        ' rolled back together.
        Dim POSTrans As SqlTransaction = cn.BeginTransaction("COMPRA")

        strMensaje = ""

        Try 'PRIMER TRY

            dt = New DataTable
            ' For notes made from an order (P) or a quote (C), only lines with REFERENCIA > 0 are
            ' linked. Their quantity is subtracted from the source line's ENLAZADOS: a source line
            ' with 10 linked and a note line of 4 drops to 6.
            If strTipo = "P" Then
                dt = CONN.LeerSQLAtomico("SELECT CANTIDAD, REFERENCIA FROM FACTURAS_PART WHERE IDDOCTO= " & ID & " AND REFERENCIA>0", cn, POSTrans)
                For Each dtRenglon In dt.Rows
                    CONN.EjecutaSQLAtomico("UPDATE PEDIDOS_PART SET ENLAZADOS=ENLAZADOS - " & dtRenglon("CANTIDAD") & " WHERE ID=" & dtRenglon("REFERENCIA"), cn, POSTrans)
                Next
            ElseIf strTipo = "C" Then
                dt = CONN.LeerSQLAtomico("SELECT CANTIDAD, REFERENCIA FROM FACTURAS_PART WHERE IDDOCTO= " & ID & " AND REFERENCIA>0", cn, POSTrans)
                For Each dtRenglon In dt.Rows
                    CONN.EjecutaSQLAtomico("UPDATE COTIZACIONES_PART SET ENLAZADOS=ENLAZADOS - " & dtRenglon("CANTIDAD") & " WHERE ID=" & dtRenglon("REFERENCIA"), cn, POSTrans)
                Next
            End If

            If gloAfectarInventario Then
                Inv = New clsMinv.clsMinv
                Inv.Inicializa(True, False)
                Inv.CostoPromedio = AfectaCtoPromedio
                Inv.UltimoCosto = AfectaUltCosto

                For i = 0 To Grid.Rows.Count - 1
                    ' The loop stops at the first row with an empty CANTIDAD, including the blank
                    ' new row. Rows after a gap are not returned to stock.
                    If Len(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value) = 0 Then Exit For

                    ' The cost is read per code under the Concepto-Folio key, inside the same
                    ' transaction.
                    cto = Inv.DameCostoPartida(Grid.Item(Grid.Columns("CODIGO").Index, i).Value, Concepto & "-" & txtFolio.Texto, cn, POSTrans)
                    ' Type P moves whole pieces; any other type moves meters times pieces, so 3
                    ' pieces of 1.5 m give 4.5.
                    Select Case CStr(Grid.Item(Grid.Columns("TIPO").Index, i).Value)
                        Case "P"
                            Cant = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value)
                        Case Else
                            Cant = Val(Grid.Item(Grid.Columns("MTS").Index, i).Value) * Val(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value)
                    End Select
                    ' Each line is queued as an FC movement with concept C_ plus Concepto; nothing
                    ' is written until EntradaAtomica.
                    Inv.AddPartida("FC", Grid.Item(Grid.Columns("CODIGO").Index, i).Value, Cant, cto, Grid.Item(Grid.Columns("PRECIO").Index, i).Value, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, "", "C_" & Concepto, txtFolio.Texto, True, False, "MATRIZ", "", False, "", 0)
                Next

                ' Posts the queued lines as one entry inside the transaction, returning the stock.
                Inv.EntradaAtomica(txtFecha.Fecha, txtFolio.Texto, cn, POSTrans, False, True)

                Inv = Nothing
            End If

            ' Single quotes in the serie are doubled for the SQL text, and the folio is forced to
            ' a whole number with CLng(Val()).
            CONN.EjecutaSQLAtomico("UPDATE REMISIONES_CAB SET STATUS='C' WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "' AND FOLIO=" & CLng(Val(txtFolio.Texto)), cn, POSTrans)

            ' With receivables on globally, this runs whenever AfectaCxC is set, including when the
            ' lookup above was skipped or not found. In those cases it receives an ID of 0.
            If AfectaCxC AndAlso gloAfectarCxC Then
                ' The text returned is kept and later compared with the success message to decide
                ' whether the cloud charge is cancelled too.
                strMensaje = Cuentas.CancelaMovimientoCxCAtomico(CXCCteID, cn, POSTrans, "R")
            End If

            ' Cash notes that recorded a payment get an EFECT movement of minus the total as an
            ' egress, offsetting the cash taken in.
            If lblContado.Text = "CONTADO" And FormaPago Then
                'hace movimiento de egreso a la caja
                Ingres = New clsFormasPago.clsIngresos

                Ingres.GrabaIngreso(0, "EFECT", -txtTotal.Valor, txtSerie.Texto & "-" & txtFolio.Texto, txtObservaciones.Text, txtFecha.Fecha, clsFormasPago.clsIngresos.rIngEg.Egreso, False, cn, POSTrans)

                Ingres = Nothing
            End If

            ' Reached only if every step above succeeded; any exception goes to the rollback below
            ' instead.
            POSTrans.Commit()

        Catch ex As Exception 'PRIMER TRY
            ' Whether or not the rollback itself fails, the connection is closed and the original
            ' error is shown.
            Try
                POSTrans.Rollback()
                cn.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            Catch exRoll As Exception
                Console.WriteLine("Rollback Exception Type: {0}", exRoll.GetType())
                Console.WriteLine("  Message: {0}", exRoll.Message)
                cn.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            End Try
        End Try

        ' The screen shows the note as cancelled only after the commit.
        lblCancelado.Visible = True
        btnCancelar.Enabled = False
        Mensaje.Mensaje("Remisión cancelada con éxito.", "", True, False, True)

        ' Runs after every successful cancellation, whatever the inventory setting.
        Dim Prod = New clsProcedures.clsProcedures
        Prod.EnviarExistenciasCloud()
        Prod = Nothing

        ' The cloud charge is cancelled only when the local CxC cancel returned exactly this text
        ' and both cloud flags are on.
        If strMensaje = "Movimiento cancelado con éxito." Then
            If gloCLOUDCxC And gloCLOUDRegistroCxC Then
                Dim Sinc As clsSyncRenreRo.clsSyncRenreRo
                Sinc = New clsSyncRenreRo.clsSyncRenreRo

                Dim mje As clsSyncRenreRo.clsMensaje
                mje = New clsSyncRenreRo.clsMensaje

                mje = Sinc.CancelaCargoCxC(txtSerie.Texto & "-" & txtFolio.Texto, "")
                ' Only the unreachable-server result is reported; any other reply is not shown.
                If mje.Mensaje = "No es posible conectar con el servidor remoto" Then
                    Mensaje.Mensaje("Error al enviar movimiento a CxC a la nube", "No es posible conectar con el servidor remoto", True, False, True)
                End If
                Sinc = Nothing
            End If
        End If

    End Sub

    Private Sub btnCliente_Click(sender As Object, e As EventArgs) Handles btnCliente.Click
        Dim objCliente As Object
        ' Needs permission 1102. An empty name means DatosCliente did not find the code, so
        ' nothing is opened.
        If Not Acceso.Acceso(1102, True, "") Then Exit Sub

        If Len(txtCliente.Texto) = 0 Then
            txtCliente.Enfoca()
            Exit Sub
        End If

        If Len(txtNombreCliente.Texto) = 0 Then
            Mensaje.Mensaje("No se encuentra registrado el ciente que deseas consultar.", "", True, False, True)
            txtCliente.Enfoca()
            Exit Sub
        Else
            objCliente = Tardio("clsClientes.clsClientes")
            objCliente.EditarCliente(txtCliente.Texto, False)
        End If
    End Sub

    ''' <summary>
    ''' Moves focus to the next visible input. Otherwise it puts the target cell (row 0, CANTIDAD)
    ''' in the form-level Renglon and Columna and enables tmrPosicionar.
    ''' </summary>
    Private Sub txtCliente_Avanza() Handles txtCliente.Avanza
        If txtDescuentoGeneral.Visible Then
            txtDescuentoGeneral.Enfoca()
        ElseIf txtDiasCredito.Visible Then
            txtDiasCredito.Focus()
        ElseIf txtVendedor.Visible And txtVendedor.Enabled = True Then
            txtVendedor.Focus()
        Else
            Renglon = 0
            Columna = Grid.Columns("CANTIDAD").Index
            Grid.Focus()
            tmrPosicionar.Enabled = True
        End If
    End Sub

    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        DatosCliente()
    End Sub
    ''' <summary>
    ''' Reads the customer by code on a connection closed right after the read, then sets up the
    ''' form from that row. Single quotes in the code are doubled for the SQL text.
    ''' </summary>
    Private Sub DatosCliente()
        Try
            Dim strsql As String
            Dim dt As DataTable
            Dim objcn As clsConexiones.clsConexiones
            Dim cn As SqlConnection
            Dim dtRenglon As DataRow
            Dim FCredito As Boolean

            If Len(txtCliente.Texto) = 0 Then
                txtCliente.Texto = ""
                btnCliente.Enabled = False
                btnAnalisisCxC.Visible = False
                btnWS.Visible = False
                Exit Sub
            End If

            objcn = New clsConexiones.clsConexiones
            cn = New SqlConnection

            objcn.Conexion(cn)

            strsql = "SELECT NOMBRE, CREDITO, DIAS_CREDITO, DESCTO_CREDITO, DESCTO_CONTADO, SALDO, LIM_CREDITO, STATUS, PRECIO, VENDEDOR FROM CLIENTES WHERE CLAVE='" & Replace(txtCliente.Texto, "'", "''") & "'"
            dt = objcn.LeerSQL(strsql, cn)
            cn.Close()

            ' An unknown code clears the name and hides the credit and cloud controls, and the
            ' error provider marks the field.
            If dt.Rows.Count = 0 Then
                Mensaje.Mensaje("El cliente con la clave " & txtCliente.Texto & " no se encontró.", "", True, False, True)
                ErrorProvider1.SetError(txtCliente, "El cliente con la clave " & txtCliente.Texto & " no se encontró.")
                btnCliente.Enabled = False
                lblContado.Visible = False
                txtNombreCliente.Texto = ""
                btnAnalisisCxC.Visible = False
                btnWS.Visible = False
                txtSaldo.Visible = False
                Exit Sub
            Else
                dtRenglon = dt.Rows(0)
                txtNombreCliente.Texto = dtRenglon("NOMBRE")
                btnCliente.Enabled = True

                ' Default due date; credit customers get it replaced further down.
                txtFechaVencimiento.Fecha = DameFecha()

                If Len(txtNombreCliente.Texto) > 0 Then
                    btnCliente.Enabled = True
                    'LISTA DE PRECIOS
                    If dtRenglon("PRECIO") > 0 Then
                        cboPrecio.SelectedIndex = dtRenglon("PRECIO") - 1
                    Else
                        cboPrecio.SelectedIndex = LISTA_PRECIOS - 1
                    End If
                    'VENDEDOR
                    If txtVendedor.Visible Then txtVendedor.Texto = dtRenglon("VENDEDOR")
                    ' Any status other than A disables Aceptar and stops before the credit and
                    ' discount setup. Only S and C show a message.
                    If dtRenglon("STATUS") <> "A" Then
                        If dtRenglon("STATUS") = "S" Then
                            MsgBox("El Status del cliente es Suspendido, y no se le puede vender.", MsgBoxStyle.Information)
                        ElseIf dtRenglon("STATUS") = "C" Then
                            MsgBox("El Status del cliente es Cancelado, y no se le puede vender.", MsgBoxStyle.Information)
                        End If

                        btnAceptar.Enabled = False
                        Exit Sub
                    Else
                        btnAceptar.Enabled = True
                    End If

                    'la bandera AfectaCxC se carga al cargar el combo de conceptos de remisiones en el evento cboConcepto_SelectedIndexChanged
                    If gloAfectarCxC And AfectaCxC Then
                        lblContado.Visible = True
                        txtDescuentoGeneral.Valor = 0
                        FCredito = dtRenglon("CREDITO")
                        panelCredito.Visible = FCredito
                        lblDiasCredito.Visible = FCredito
                        txtDiasCredito.Visible = FCredito
                        lblFechaVencimiento.Visible = FCredito
                        txtFechaVencimiento.Visible = FCredito
                        If FCredito = True Then
                            lblContado.Text = "CLIENTE DE CREDITO"
                            txtDiasCredito.Texto = dtRenglon("DIAS_CREDITO")
                            btnAnalisisCxC.Visible = True
                            txtlimCredito.Valor = dtRenglon("LIM_CREDITO")
                            txtSaldoTotal.Valor = dtRenglon("SALDO")
                            ' Available credit is the limit minus the balance, floored at 0: a
                            ' limit of 5000 with a balance of 6200 gives -1200, shown as 0.
                            txtMontoMax.Valor = dtRenglon("LIM_CREDITO") - dtRenglon("SALDO")
                            If txtMontoMax.Valor < 0 Then txtMontoMax.Valor = 0
                            panelCredito.Visible = True
                            ' The due date is the note date plus the customer's credit days.
                            txtFechaVencimiento.Fecha = IncrementaFecha(txtFecha.Fecha, txtDiasCredito.Texto)

                            If gloCLOUDCxC Then
                                btnWS.Visible = True
                                txtSaldo.Visible = True
                                imgSync.Visible = True
                                SaldoNube()
                            Else
                                imgSync.Visible = False
                                btnWS.Visible = False
                                txtSaldo.Visible = False
                            End If

                            txtDescuentoGeneral.Valor = dtRenglon("DESCTO_CREDITO")
                        Else
                            txtDescuentoGeneral.Valor = dtRenglon("DESCTO_CONTADO")
                            lblContado.Text = "CLIENTE DE CONTADO"
                            txtDiasCredito.Texto = 0
                        End If
                    Else
                        ' With receivables off, the cash discount applies even to credit
                        ' customers.
                        txtDescuentoGeneral.Valor = dtRenglon("DESCTO_CONTADO")
                    End If
                    ErrorProvider1.Clear()
                End If
            End If
        Catch ex As Exception
            ' Any failure, including a connection or conversion error, is only shown in a message
            ' box.
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub SaldoNube()
    End Sub
    Private Sub txtFecha_Avanza() Handles txtFecha.Avanza
        ' A simulated Tab moves focus to the next control in tab order.
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub DatosVendedor()
        ' With no code entered, the seller name and error mark are left as they are.
        If Len(txtVendedor.Texto) = 0 Then Exit Sub

        Dim objProcedures As clsProcedures.clsProcedures
        objProcedures = New clsProcedures.clsProcedures

        Dim dt As DataRow
        dt = objProcedures.BuscaVendedor(txtVendedor.Texto)

        ' BuscaVendedor's row is treated as invalid when its NOMBRE is empty.
        If Len(dt.Item("NOMBRE")) = 0 Then
            MsgBox("Clave de vendedor invalida.", MsgBoxStyle.Information)
            ErrorProvider1.SetError(txtVendedor, "Clave de vendedor invalida.")
            lblNombreVendedor.Text = ""
        Else
            lblNombreVendedor.Text = dt.Item("NOMBRE")
            ErrorProvider1.Clear()
        End If

        objProcedures = Nothing
    End Sub

    'QUITAR CARACTERES RAROS DE LAS CADENAS'
    Private Function QuitaRaros(ByVal Cadena As String) As String
        ' Replaces each single quote with a space and keeps every other character, so "O'Hara"
        ' becomes "O Hara" with the same length.
        Dim Letra, NuevoNombre As String
        Dim x As Integer

        NuevoNombre = ""
        For x = 1 To Len(Cadena)
            Letra = Mid(Cadena, x, 1)
            If Letra = "'" Then Letra = " "
            NuevoNombre += Letra
        Next
        Return NuevoNombre
    End Function

    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        Dim objAyuda As Object
        objAyuda = Tardio("clsClientes.clsClientes")

        With objAyuda
            .Mostrar()
            ' The code is copied only when the help window ends with OK. Leaving the field
            ' afterwards raises txtLostFocus, which reloads the customer.
            If .OK = True Then
                txtCliente.Texto = .Clave
            End If
        End With

        objAyuda = Nothing
        txtCliente.Enfoca()
    End Sub

    Private Sub cboPrecio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPrecio.SelectedIndexChanged
        ' Reprices the grid for the list now selected.
        CambiaPrecios(False)
    End Sub

    Private Sub Grid_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        ' Each resize saves that column's width to REMISIONES.ini, section DATOS, with the column
        ' name as the key.
        EscribirDatosIni(AppPath() & "\REMISIONES.ini", "DATOS", e.Column.Name, e.Column.Width)
    End Sub

End Class
