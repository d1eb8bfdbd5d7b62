' Turns a selected point-of-sale ticket into an invoice and then opens CFDI stamping for it; it
' also keeps list column widths in an INI file and draws text on print pages. The invoice click
' handler takes the totals from the form's text boxes and the lines from GridDetalle. In one SQL
' transaction it writes the invoice header and lines, the ticket's new observations and its 'F'
' status. Only after that commit does it build a separate line table for clsTimbrado. Column
' widths go into POS.ini through the width-changed handler and come back through AjustaGrid.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports clsCFDI.clsTimbrado
Imports clsDocto.clsDocto
Imports clsProcedures.clsProcedures
Imports System.Web
Imports clsCrearTablas.clsCrearTablas
Imports clsCFDI
Imports clsMinv.clsMinv

Partial Public Class frmConsultas2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Invoices the ticket shown on the form. It asks for confirmation and a client, then writes
    ''' everything inside one transaction. It updates the list grid and opens the stamping form only
    ''' once that transaction has committed.
    ''' </summary>
    Private Sub btnCFDI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCFDI.Click
        ' A negative total goes to NC() instead, so none of the invoice steps below run for it.
        If txtTotal.Valor < 0 Then
            NC()
            Exit Sub
        End If

        ' The series labels the folio counter, the REFERENCIA and OBSERVACIONES texts, and the
        ' later CFDI flag update on FACTURAS_CAB.
        Dim Serie As String = "A"
        Dim Folio As Long = 2000
        Dim GeneroVenta As Boolean = False

        ' *** Preguntar si desea realizar el proceso ***
        If Mensaje.Mensaje("¿Deseas realizar la factura del ticket seleccionado?", "", True, True, True) = False Then
            Exit Sub
        End If

        ' *** Solicitar el cliente ***
        Dim c As New frmClienteCFDI
        ' The current ticket's client fills in the dialog beforehand; c.Ok being False means the
        ' user backed out.
        c.Cliente = txtCliente.Texto
        c.ShowDialog()

        ' *** Si no agregó cliente, salir del procedimiento ***
        If c.Ok = False Then
            Exit Sub
        End If

        ' *** Obtiene el cliente seleccionado ***
        Dim NCliente As String = c.Cliente

        ' *** Validar el cliente ***
        Dim Pr As New clsProcedures.clsProcedures
        ' A failed client check ends the handler before any connection or transaction is opened.
        If Pr.ValidaCliente100(NCliente) = False Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        Dim X As Integer
        ' The ticket folio comes from the text box through Val, so non-numeric text becomes 0 in
        ' the WHERE clauses below.
        Dim IDCab As Long = Val(txtFolio.Texto)
        Dim Cx As New clsConexiones.clsConexiones

        ' *** Obtiene el folio ***
        Dim Con As New SqlConnection
        If Cx.Conexion(Con) = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Dim TRAN As SqlTransaction
        ' Every database write up to the commit goes through this transaction, so the invoice, its
        ' lines and the ticket updates are saved together or not at all.
        TRAN = Con.BeginTransaction("COMPRA")
        Try

        Dim Leyenda As String = ""

        Dim I As New clsMinv.clsMinv
        Dim Documento As String = "FACT"

        Dim DT As New DataTable
        ' The highest invoice folio is read inside the transaction. An empty table returns a
        ' single DBNull cell, so the seed becomes 1.
        DT = Cx.LeerSQLAtomico("SELECT MAX(FOLIO) FROM FACTURAS_CAB", Con, TRAN)
        If DT(0)(0) Is DBNull.Value Then
            Folio = 1
        Else
            Folio = DT(0)(0)
        End If

        ' The value returned here, not the MAX read above, becomes the invoice folio used in the
        ' header, the ticket observations and the stamping form.
        Dim FacturaEntrada As Long = Cx.IncrementaFolioAtomicoFacturas("FACTURAS", Serie, Folio, Con, TRAN)
        Folio = FacturaEntrada

        Dim dtdoctos As DataTable
        Dim CT As New clsCrearTablas.clsCrearTablas
        dtdoctos = CT.FacturasCabeza(False)
        Dim drEnc As DataRow
        drEnc = dtdoctos.NewRow
        drEnc("TIPO") = "D"
        drEnc("FECHA") = txtFecha.Fecha
        drEnc("FECHAV") = txtFecha.Fecha
        drEnc("DOCUMENTO") = Documento
        drEnc("SERIE") = Serie
        drEnc("FOLIO") = Folio
        drEnc("USUARIO") = txtUsuario.Texto
        drEnc("STATUS") = "A"

        ' REFERENCIA holds series and folio joined by a dash, for example "A-15" for folio 15.
        drEnc("REFERENCIA") = Serie & "-" & Folio
        drEnc("AFECTA_CXC") = False
        drEnc("CARGOS") = txtTotal.Valor
        drEnc("ABONOS") = 0
        drEnc("SALDO") = txtTotal.Valor
        drEnc("SALDADO") = True
        drEnc("CLIENTE") = NCliente
        drEnc("SUBTOTAL_ANTES_DESC") = txtSubtotal.Valor
        drEnc("DESCUENTO_PORC") = 0
        drEnc("DESCUENTO_MONTO") = txtDescuento.Valor
        ' Header amounts copy the form totals. The post-discount subtotal is subtotal minus
        ' discount, for example 200 - 20 = 180.
        drEnc("SUBTOTAL_DESP_DESC") = txtSubtotal.Valor - txtDescuento.Valor
        drEnc("IVA") = txtIVA.Valor
        drEnc("IEPS") = txtIEPS.Valor
        drEnc("TOTAL") = txtTotal.Valor
        drEnc("VENDEDOR") = GlobalUsuario
        drEnc("OBSERVACIONES") = "ID FACTURADO: " & IDNota
        drEnc("FORMA_PAGO") = "CONTADO"
        drEnc("SALDADO") = True
        drEnc("LISTA_PRECIOS") = 1
        dtdoctos.Rows.Add(drEnc)

        Dim dtMov As New DataTable
        dtMov = CT.FacturasPart(False)

        Dim drMov As DataRow
        Dim Cant As Double
        Dim Desc, Codigo As String
        ' Builds one invoice line for each grid row that has a positive quantity and a non-empty
        ' description. Rows that fail the test are skipped.
        For X = 0 To GridDetalle.Rows.Count - 1

            Cant = Val(GridDetalle.Item(GridDetalle.Columns("CANTIDAD").Index, X).Value)
            Desc = GridDetalle.Item(GridDetalle.Columns("DESCRIPCION").Index, X).Value
            Codigo = GridDetalle.Item(GridDetalle.Columns("CODIGO").Index, X).Value

            If Cant > 0 And Desc <> "" Then

                drMov = dtMov.NewRow
                drMov("IDDOCTO") = 0
                drMov("NUM_PARTIDA") = X + 1
                drMov("CODIGO") = GridDetalle.Item(GridDetalle.Columns("CODIGO").Index, X).Value
                drMov("TIPO_PROCTO") = "I"
                drMov("UMEDIDA") = GridDetalle.Item(GridDetalle.Columns("UMED").Index, X).Value
                drMov("CANTIDAD") = GridDetalle.Item(GridDetalle.Columns("CANTIDAD").Index, X).Value
                drMov("PRECIO_LISTA") = GridDetalle.Item(GridDetalle.Columns("PRECIO").Index, X).Value


                If GridDetalle.Item(GridDetalle.Columns("%IVA").Index, X).Value Is DBNull.Value Then
                    drMov("IVA_PORC") = 0
                Else
                    drMov("IVA_PORC") = Val(GridDetalle.Item(GridDetalle.Columns("%IVA").Index, X).Value)
                End If


                If GridDetalle.Item(GridDetalle.Columns("%IEPS").Index, X).Value Is DBNull.Value Then
                    drMov("IEPS_PORC") = 0
                Else
                    drMov("IEPS_PORC") = Val(GridDetalle.Item(GridDetalle.Columns("%IEPS").Index, X).Value)
                End If

                drMov("PRECIO_LISTA") = GridDetalle.Item(GridDetalle.Columns("PRECIO").Index, X).Value

                ' PRECIO_SIVA is computed from the grid price and the IEPS and IVA percentages
                ' just stored on this row, so those two fields must be filled first.
                drMov("PRECIO_SIVA") = PrecioMENOSIVA(GridDetalle.Item(GridDetalle.Columns("PRECIO").Index, X).Value, drMov("IEPS_PORC"), drMov("IVA_PORC"))

                If GridDetalle.Item(GridDetalle.Columns("%DESCTO").Index, X).Value Is DBNull.Value Then
                    drMov("DESCUENTO_PORC") = 0
                Else
                    drMov("DESCUENTO_PORC") = Val(GridDetalle.Item(GridDetalle.Columns("%DESCTO").Index, X).Value)
                End If

                drMov("IVA") = GridDetalle.Item(GridDetalle.Columns("IVA").Index, X).Value
                drMov("IEPS") = GridDetalle.Item(GridDetalle.Columns("IEPS").Index, X).Value
                drMov("DESCUENTO") = GridDetalle.Item(GridDetalle.Columns("DESCUENTO").Index, X).Value
                ' Applies the row discount percentage to the PrecioMENOSIVA result. For example, a
                ' result of 100 with a 10% discount gives 100 × (1 - 10/100) = 90.
                drMov("PRECIO_CON_DESC") = PrecioMENOSIVA(GridDetalle.Item(GridDetalle.Columns("PRECIO").Index, X).Value, drMov("IEPS_PORC"), drMov("IVA_PORC")) * (1 - drMov("DESCUENTO_PORC") / 100)
                drMov("SUBTOTAL_ANTES_DESC") = GridDetalle.Item(GridDetalle.Columns("SUBTOTAL").Index, X).Value
                drMov("SUBTOTAL_DESP_DESC") = GridDetalle.Item(GridDetalle.Columns("SUBTOTAL").Index, X).Value
                drMov("TOTAL") = GridDetalle.Item(GridDetalle.Columns("TOTAL").Index, X).Value
                drMov("DEVOLUCIONES") = 0

                ' REFERENCIA links the line to the ticket line ID when the grid has an ID column
                ' and the cell is not null; otherwise it is 0.
                If ExisteColumna("ID") = True Then
                    If Not GridDetalle.Item(GridDetalle.Columns("ID").Index, X).Value Is DBNull.Value Then
                        Dim IDPart As Long = Val(GridDetalle.Item(GridDetalle.Columns("ID").Index, X).Value)
                        drMov("REFERENCIA") = IDPart
                    Else
                        drMov("REFERENCIA") = 0
                    End If
                Else
                    drMov("REFERENCIA") = 0
                End If

                Dim nuevoPrecio As Double = GridDetalle.Item(GridDetalle.Columns("PRECIO").Index, X).Value
                drMov("APLICO_POLITICA") = False
                nuevoPrecio = PrecioMENOSIVA(nuevoPrecio, drMov("IEPS_PORC"), drMov("IVA_PORC"))

                drMov("PRECIO_POLITICA") = nuevoPrecio

                dtMov.Rows.Add(drMov)

            End If
        Next

        Dim PD As New clsDocto.clsDocto
        Dim ResAtomico As Integer

        ' Header and lines are saved in the same transaction; IDDOCTO is 0 on every line built
        ' above.
        ResAtomico = PD.GrabaDoctoAtomico(dtdoctos, dtMov, "FACTURAS", Con, TRAN)
        Observaciones = Serie & "-" & Folio

        ' *** Actualizar los datos de las observaciones de BD local ***
        If TIPOCAJA = "COBROS" Then
            ' The ticket is found by TIPO and folio; NotaActual has its single quotes doubled so
            ' it fits inside the SQL literal.
            Cx.EjecutaSQLAtomico("Update CABEZAS_PAGOS set OBSERVACIONES='" & Serie & "-" & Folio & "' where TIPO='" & Replace(NotaActual, "'", "''") & "' and folio=" & IDCab, Con, TRAN)
        Else
            Cx.EjecutaSQLAtomico("Update CABEZAS set OBSERVACIONES='" & Serie & "-" & Folio & "' where TIPO='" & Replace(NotaActual, "'", "''") & "' and folio=" & IDCab, Con, TRAN)
        End If
        Dim cmd2 As New SqlCommand
        Dim bErrorAct As Boolean

        ' *** Actualizar el folio del punto de venta ***
        bErrorAct = False

        If TIPOCAJA = "COBROS" Then
            ' The 'F' status is set by the ticket's ID (IDNota), not by the TIPO and folio pair
            ' used just above.
            Cx.EjecutaSQLAtomico("UPDATE CABEZAS_PAGOS SET STATUS='F' WHERE ID=" & IDNota, Con, TRAN)
        Else
            Cx.EjecutaSQLAtomico("UPDATE CABEZAS SET STATUS='F' WHERE ID=" & IDNota, Con, TRAN)
        End If
        ' Nothing reaches the database permanently until this commit.
        TRAN.Commit()
        Catch
            ' Any failure in the block undoes every write, closes the connection, restores the
            ' cursor and rethrows. The grid, labels and stamping steps below then never run.
            TRAN.Rollback()
            Con.Close()
            Me.Cursor = Cursors.Default
            Throw
        End Try

        btnCFDI.Enabled = True
        ' Updates the selected list row in place so it shows the invoiced status and the new
        ' series-folio without a requery.
        GridListado.Item("STATUS", PosicionC).Value = "F"
        GridListado.Item("OBSERVACIONES", PosicionC).Value = (Serie & "-" & Folio)

        Con.Close()

        lblStatus.Text = "DOCUMENTO FACTURADO"
        lblStatus.Visible = True
        btnCancelar.Enabled = False
        btnCFDI.Enabled = False
        GeneroVenta = True

        Me.Cursor = Cursors.Default

        ' Columns added by name only are string-typed, so every value below is stored as text for
        ' the stamping form.
        Dim dtTimbre As New DataTable
        dtTimbre.Columns.Add("CODIGO")
        dtTimbre.Columns.Add("CANTIDAD")
        dtTimbre.Columns.Add("UMEDIDA")
        dtTimbre.Columns.Add("DESCRIPCION")
        dtTimbre.Columns.Add("PRECIONETO")
        dtTimbre.Columns.Add("PRECIOSINIMP")
        dtTimbre.Columns.Add("SUBTOTAL")
        dtTimbre.Columns.Add("DESCTO")
        dtTimbre.Columns.Add("%DESCTO")
        dtTimbre.Columns.Add("IEPS")
        dtTimbre.Columns.Add("IVA")
        dtTimbre.Columns.Add("TOTAL")
        dtTimbre.Columns.Add("%IEPS")
        dtTimbre.Columns.Add("%IVA")
        dtTimbre.Columns.Add("PRECIOCONDESC")

        Dim drTimbre As DataRow

        ' This loop skips rows with a null or empty quantity, rows with quantity zero or less and rows
        ' with an empty description, as the loop above does.
        For X = 0 To GridDetalle.Rows.Count - 1

            If GridDetalle.Item(GridDetalle.Columns("CANTIDAD").Index, X).Value Is DBNull.Value Then
                Continue For
            End If

            If Len(GridDetalle.Item(GridDetalle.Columns("CANTIDAD").Index, X).Value) = 0 Then
                Continue For
            End If

            ' The quantity cell is compared directly here, while the earlier loop used Val. The
            ' Continue For checks above keep null and empty cells out of this comparison.
            If GridDetalle.Item(GridDetalle.Columns("CANTIDAD").Index, X).Value > 0 And GridDetalle.Item(GridDetalle.Columns("DESCRIPCION").Index, X).Value & "" <> "" Then


                drTimbre = dtTimbre.NewRow
                drTimbre("CODIGO") = GridDetalle.Item(GridDetalle.Columns("CODIGO").Index, X).Value
                drTimbre("CANTIDAD") = GridDetalle.Item(GridDetalle.Columns("CANTIDAD").Index, X).Value
                drTimbre("UMEDIDA") = GridDetalle.Item(GridDetalle.Columns("UMED").Index, X).Value
                drTimbre("DESCRIPCION") = GridDetalle.Item(GridDetalle.Columns("DESCRIPCION").Index, X).Value
                drTimbre("PRECIONETO") = GridDetalle.Item(GridDetalle.Columns("PRECIO").Index, X).Value
                drTimbre("%DESCTO") = GridDetalle.Item(GridDetalle.Columns("%DESCTO").Index, X).Value
                ' PRECIOSINIMP and SUBTOTAL are sent as 0. The IEPS 0 is replaced a few lines
                ' later by the grid value.
                drTimbre("PRECIOSINIMP") = 0
                drTimbre("SUBTOTAL") = 0
                drTimbre("IEPS") = 0
                drTimbre("DESCTO") = GridDetalle.Item(GridDetalle.Columns("DESCUENTO").Index, X).Value
                drTimbre("IVA") = GridDetalle.Item(GridDetalle.Columns("IVA").Index, X).Value
                drTimbre("IEPS") = GridDetalle.Item(GridDetalle.Columns("IEPS").Index, X).Value
                drTimbre("TOTAL") = GridDetalle.Item(GridDetalle.Columns("TOTAL").Index, X).Value
                drTimbre("%IVA") = GridDetalle.Item(GridDetalle.Columns("%IVA").Index, X).Value
                drTimbre("%IEPS") = GridDetalle.Item(GridDetalle.Columns("%IEPS").Index, X).Value

                dtTimbre.Rows.Add(drTimbre)

            End If

        Next

        ' *** Despliega la forma para el timbrado ***
        Dim T As New clsTimbrado
        ' Fills clsTimbrado as an income voucher for the new series and folio, then opens it with
        ' Mostrar. Ok afterwards tells whether stamping went through.
        With T
            .FacturaPeriodo = False
            .TipoComprobante = clsCFDI.clsTimbrado.tipoTimbrado.ingreso
            .Cliente = NCliente
            .Serie = Serie
            .Folio = Folio
            .Vendedor = ""
            .FechaVenc = txtFecha.Fecha
            .ListaPrecio = txtPrecio.Texto

            Dim dDescuento As Double = txtDescuento.Valor
            Dim dIVA As Double = txtIVA.Valor
            Dim dIEPS As Double = txtIEPS.Valor
            Dim dSubtotal As Double = txtSubtotal.Valor

            ' The total sent for stamping is rebuilt from the parts rather than read from
            ' txtTotal, for example 200 - 20 + 28.8 + 0 = 208.8.
            Dim dTotalN As Double = dSubtotal - dDescuento + dIVA + dIEPS
            ' Amounts are passed as text through ToString, so their format follows the current
            ' culture.
            .Subtotal = dSubtotal.ToString
            .Descuento = dDescuento.ToString
            .IVA = dIVA.ToString
            .IEPS = dIEPS.ToString
            .Total = dTotalN.ToString

            .dtPartidas = dtTimbre

            .PDescto1 = 0
            .PDescto2 = 0
            .PDescto3 = 0
            .Mostrar()

            ' *** Actualizar la tabla de nota, indicar que fue timbrada ***
            If .Ok Then
                btnImprimir.Enabled = False
                btnCFDI.Enabled = False

                If Cx.Conexion(Con) = False Then
                    Exit Sub
                End If

                If TIPOCAJA = "COBROS" Then
                    Cx.EjecutaSQL("Update CABEZAS_PAGOS set CFDI=1, OBSERVACIONES='" & Serie & "-" & Folio & "' where TIPO='" & Replace(NotaActual, "'", "''") & "' and folio=" & IDCab, Con)
                Else
                    Cx.EjecutaSQL("Update CABEZAS set CFDI=1, OBSERVACIONES='" & Serie & "-" & Folio & "' where TIPO='" & Replace(NotaActual, "'", "''") & "' and folio=" & IDCab, Con)
                End If

                ' The invoice is found by folio and series; the ticket above is found by TIPO and
                ' folio.
                Cx.EjecutaSQL("UPDATE FACTURAS_CAB SET CFDI=1 WHERE FOLIO=" & Folio & " AND SERIE='" & Serie & "'", Con)
                Con.Close()

            End If

        End With

    End Sub

    ''' <summary>
    ''' Saves each resized column's width in POS.ini under section DATOSLISTADO, keyed by the column
    ''' name; AjustaGrid reads these keys back.
    ''' </summary>
    Private Sub GridListado_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles GridListado.ColumnWidthChanged
        EscribirDatosIni(AppPath() & "\POS.ini", "DATOSLISTADO", e.Column.Name, e.Column.Width)
    End Sub

    ''' <summary>
    ''' Restores list column widths saved by GridListado_ColumnWidthChanged.
    ''' </summary>
    Private Sub AjustaGrid()

        Dim V As Integer
        Dim Valor As Integer
        Dim Columna As String

        For V = 0 To GridListado.Columns.Count - 1
            Columna = GridListado.Columns.Item(V).Name
            ' "-1" is the fallback for a column with no saved width, and such a column keeps its
            ' current width.
            Valor = Val(ObtenerDatosIni(AppPath() & "\POS.ini", "DATOSLISTADO", Columna, "-1"))
            If Valor <> -1 Then
                GridListado.Columns.Item(V).Width = Valor
            End If
        Next

    End Sub


'    Enum sAlineacion
'        Derecha
'        Izquierda
'    End Enum

    Private Sub ImprimeTexto(ByVal Texto As String, ByVal X As Integer, ByVal Y As Integer, ByVal Alineación As sAlineacion, ByVal e As PrintPageEventArgs, _
                             Optional ByVal Tamaño As Integer = 12)

        ' The font size is in points, 12 unless given; the font and format are disposed at the end
        ' of each call.
        Dim Fuente As New Font("Arial", Tamaño)
        Dim StringFormat As New StringFormat(StringFormatFlags.NoClip)

        ' Right alignment draws into a box 80 wide starting at X, so the text's right edge ends at
        ' X + 80, for example at 480 when X is 400.
        If Alineación = sAlineacion.Derecha Then
            StringFormat.Alignment = StringAlignment.Far
            StringFormat.LineAlignment = StringAlignment.Far
            e.Graphics.DrawString(Texto, Fuente, Brushes.Black, New Rectangle(X, Y, 80, _
                                  Fuente.Height), StringFormat)
        Else
            ' Left alignment treats X and Y as the text's top-left point.
            e.Graphics.DrawString(Texto, Fuente, Brushes.Black, X, Y)
        End If

        Fuente.Dispose() : StringFormat.Dispose()
    End Sub


End Class
