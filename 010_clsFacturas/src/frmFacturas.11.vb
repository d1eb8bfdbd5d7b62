' Loads pending lines from earlier documents into the invoice grid, and cancels invoices by
' reopening their source records. The reference button opens frmReferencias and turns the chosen
' IDs into a checked numeric list with ListaIDs. It then reads the open lines of the chosen
' document type and hands the table to LLenaGrid. LLenaGrid writes each row through
' LLenaRenglonReferenciado, then recalculates the rows and the totals. Form-level fields shared
' with the rest of the class (strTipo, Grid.Tag, NoCambiarPrecios, RemisionCredito,
' ReferenciaRemision) are set along this path. CancelaFacturaMostrador and CancelaTicket set rows
' in CABEZAS back to STATUS 'A' with FACTURADO 0, and set STATUS 'C' on the FACTURAS_CAB row whose
' REFERENCIA is serie-folio.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports clsProcedures.clsProcedures
Imports ClassLibrary1
Imports clsMensaje.clsMensaje
Imports clsAccesos.clsAccesos

Partial Public Class frmFacturas
    Inherits System.Windows.Forms.Form

    Private Sub txtDoctoReferencia_btnClick() Handles txtDoctoReferencia.btnClick
        ' The name box is tested, not the code box, so a typed code that never resolved to a
        ' customer name is rejected, and focus returns to the code box for correction.
        If Len(txtNombreCliente.Texto) = 0 Then
            MsgBox("Debes especificar un cliente valido.", MsgBoxStyle.Information)
            txtCliente.Focus()
            Exit Sub
        End If
        Dim Origen As String = ""
        Dim Destino As String = ""
        Dim Existencia As Boolean = False
        Dim Referencia As String
        Dim ListaPrecios As Integer
        Dim strID As String
        Dim Ref As New frmReferencias
        Ref.Cliente = txtCliente.Texto
        Ref.txtNombreCliente.Texto = txtNombreCliente.Texto
        Ref.Factura = True
        ' ShowDialog blocks until the dialog closes, so every property read below reflects the
        ' user's final choice; Ok False means the dialog was left without one and nothing changes.
        Ref.ShowDialog()
        If Not Ref.Ok Then
            Exit Sub
        End If
        Dim EsCredito As Boolean
        EsCredito = Ref.EsCredito
        Referencia = Ref.Referencia
        ListaPrecios = Ref.ListaPrecios
        strID = Ref.strID
        ' strID holds one document ID or several separated by commas; the comma test further down
        ' uses it to tell a single reference from a batch.
        If Len(strID) = 0 Then
            Exit Sub
        End If
        ' ListaIDs rebuilds the list from parsed numbers, so only digits, signs and commas reach
        ' the IN clause below. A non-numeric piece, or a list with no pieces at all, yields an
        ' empty string, and the method stops before opening a connection.
        Dim listaID As String = ListaIDs(strID)
        If Len(listaID) = 0 Then
            Exit Sub
        End If

        Dim on2 As New clsConexiones.clsConexiones
        Dim cn2 As New SqlConnection
        ' Conexion opens cn2 and reports success; on failure nothing has been read and the grid is
        ' left as it was.
        If Not on2.Conexion(cn2) Then
            Exit Sub
        End If

        Dim tblx As New DataTable
        ' Grid.Tag and strTipo both record which kind of source document the loaded lines came
        ' from.
        Grid.Tag = Ref.TD
        If Ref.TD = "C" Then
            strTipo = "C"
            ' All branches alias their columns to the same names, because LLenaGrid reads them by
            ' name. CANTIDAD is the quantity still pending, CANTIDAD minus ENLAZADOS, and fully
            ' linked lines are excluded; for example, 10 units with 4 already linked load as 6.
            tblx = on2.LeerSQL("SELECT dbo.COTIZACIONES_PART.NUM_PARTIDA, " + _
                                       "dbo.COTIZACIONES_PART.UMEDIDA AS [UMED], " + _
                                       "dbo.COTIZACIONES_PART.CANTIDAD - dbo.COTIZACIONES_PART.ENLAZADOS AS [CANTIDAD], " + _
                                       "dbo.COTIZACIONES_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,  " + _
                                       "dbo.COTIZACIONES_PART.PRECIO_LISTA AS [PRECIO], " + _
                                       "dbo.COTIZACIONES_PART.DESCUENTO_PORC AS [%DESCTO], " + _
                                       "dbo.COTIZACIONES_PART.PRECIO_CON_DESC AS [PREC_DESC], " + _
                                       "dbo.COTIZACIONES_PART.IVA_PORC AS [%IVA], " + _
                                       "dbo.COTIZACIONES_PART.IEPS_PORC AS [%IEPS],  " + _
                                       "dbo.COTIZACIONES_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], " + _
                                       "dbo.COTIZACIONES_PART.DESCUENTO AS [DESCUENTO], " + _
                                       "dbo.COTIZACIONES_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC]  , " + _
                                       "dbo.COTIZACIONES_PART.IVA, " + _
                                       "dbo.COTIZACIONES_PART.IEPS,  " + _
                                       "dbo.COTIZACIONES_PART.TOTAL,  " + _
                                       "dbo.COTIZACIONES_PART.ID as [ID], " + _
                                       "dbo.COTIZACIONES_PART.ENLAZADOS, " + _
                                       "dbo.COTIZACIONES_PART.TIPO_PROCTO " + _
                                "FROM  dbo.COTIZACIONES_CAB INNER JOIN " + _
                                       "dbo.COTIZACIONES_PART ON dbo.COTIZACIONES_CAB.ID = dbo.COTIZACIONES_PART.IDDOCTO INNER JOIN " + _
                                       "dbo.INVENTARIO ON dbo.COTIZACIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO " + _
                                "WHERE dbo.COTIZACIONES_CAB.ID IN (" + listaID + ") " + _
                                " AND dbo.COTIZACIONES_PART.ENLAZADOS<dbo.COTIZACIONES_PART.CANTIDAD", cn2)
        ElseIf Ref.TD = "P" Then
            strTipo = "P"
            tblx = on2.LeerSQL("SELECT dbo.PEDIDOS_PART.NUM_PARTIDA, " + _
                                   "dbo.PEDIDOS_PART.UMEDIDA AS [UMED], " + _
                                   "dbo.PEDIDOS_PART.CANTIDAD - dbo.PEDIDOS_PART.ENLAZADOS AS [CANTIDAD] , " + _
                                   "dbo.PEDIDOS_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,  " + _
                                   "dbo.PEDIDOS_PART.PRECIO_LISTA AS [PRECIO], " + _
                                   "dbo.PEDIDOS_PART.DESCUENTO_PORC AS [%DESCTO], " + _
                                   "dbo.PEDIDOS_PART.PRECIO_CON_DESC AS [PREC_DESC], " + _
                                   "dbo.PEDIDOS_PART.IVA_PORC AS [%IVA], " + _
                                   "dbo.PEDIDOS_PART.IEPS_PORC AS [%IEPS],  " + _
                                   "dbo.PEDIDOS_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], " + _
                                   "dbo.PEDIDOS_PART.DESCUENTO AS [DESCUENTO], " + _
                                   "dbo.PEDIDOS_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC]  , " + _
                                   "dbo.PEDIDOS_PART.IVA, " + _
                                   "dbo.PEDIDOS_PART.IEPS,  " + _
                                   "dbo.PEDIDOS_PART.TOTAL, " + _
                                   "dbo.PEDIDOS_PART.ID as [ID], " + _
                                   "dbo.PEDIDOS_PART.ENLAZADOS, " + _
                                   "dbo.PEDIDOS_PART.TIPO_PROCTO " + _
                            " FROM   dbo.PEDIDOS_CAB INNER JOIN " + _
                                   "dbo.PEDIDOS_PART ON dbo.PEDIDOS_CAB.ID = dbo.PEDIDOS_PART.IDDOCTO INNER JOIN " + _
                                   "dbo.INVENTARIO ON dbo.PEDIDOS_PART.CODIGO = dbo.INVENTARIO.CODIGO " + _
                            " WHERE dbo.PEDIDOS_CAB.ID IN(" + listaID + ") " + _
                             " AND dbo.PEDIDOS_PART.ENLAZADOS<dbo.PEDIDOS_PART.CANTIDAD", cn2)
        ElseIf Ref.TD = "R" Then
            strTipo = "R"
            ' Unlike C and P, this query also returns the header's FORMA_PAGO and REFERENCIA,
            ' which LLenaGrid uses to detect a credit delivery.
            tblx = on2.LeerSQL("SELECT dbo.REMISIONES_PART.NUM_PARTIDA, " + _
                                       "dbo.REMISIONES_PART.UMEDIDA AS [UMED], " + _
                                       "dbo.REMISIONES_PART.CANTIDAD - dbo.REMISIONES_PART.ENLAZADOS AS [CANTIDAD] , " + _
                                       "dbo.REMISIONES_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,  " + _
                                       "dbo.REMISIONES_PART.PRECIO_LISTA AS [PRECIO], " + _
                                       "dbo.REMISIONES_PART.DESCUENTO_PORC AS [%DESCTO], " + _
                                       "dbo.REMISIONES_PART.PRECIO_CON_DESC AS [PREC_DESC], " + _
                                       "dbo.REMISIONES_PART.IVA_PORC AS [%IVA], " + _
                                       "dbo.REMISIONES_PART.IEPS_PORC AS [%IEPS],  " + _
                                       "dbo.REMISIONES_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], " + _
                                       "dbo.REMISIONES_PART.DESCUENTO AS [DESCUENTO], " + _
                                       "dbo.REMISIONES_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC]  , " + _
                                       "dbo.REMISIONES_PART.IVA, " + _
                                       "dbo.REMISIONES_PART.IEPS,  " + _
                                       "dbo.REMISIONES_PART.TOTAL, " + _
                                       "dbo.REMISIONES_PART.ID as [ID], " + _
                                       "dbo.REMISIONES_PART.ENLAZADOS, " + _
                                       "dbo.REMISIONES_CAB.FORMA_PAGO, " + _
                                       " dbo.REMISIONES_CAB.REFERENCIA, " + _
                                       "dbo.REMISIONES_PART.TIPO_PROCTO " + _
                                " FROM   dbo.REMISIONES_CAB INNER JOIN " + _
                                       "dbo.REMISIONES_PART ON dbo.REMISIONES_CAB.ID = dbo.REMISIONES_PART.IDDOCTO INNER JOIN " + _
                                       "dbo.INVENTARIO ON dbo.REMISIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO " + _
                                " WHERE dbo.REMISIONES_CAB.ID IN (" + listaID + ")" + _
                                 " AND dbo.REMISIONES_PART.ENLAZADOS<dbo.REMISIONES_PART.CANTIDAD", cn2)
        ElseIf Ref.TD = "F" Then
            strTipo = "F"
            ' This branch reads the same REMISIONES tables as R but has no ENLAZADOS filter. Lines
            ' already fully linked therefore come back with a CANTIDAD of zero or below.
            tblx = on2.LeerSQL("SELECT dbo.REMISIONES_PART.NUM_PARTIDA, " + _
                              "dbo.REMISIONES_PART.UMEDIDA AS [UMED], " + _
                              "dbo.REMISIONES_PART.CANTIDAD - dbo.REMISIONES_PART.ENLAZADOS AS [CANTIDAD] , " + _
                              "dbo.REMISIONES_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,  " + _
                              "dbo.REMISIONES_PART.PRECIO_LISTA AS [PRECIO], " + _
                              "dbo.REMISIONES_PART.DESCUENTO_PORC AS [%DESCTO], " + _
                              "dbo.REMISIONES_PART.PRECIO_CON_DESC AS [PREC_DESC], " + _
                              "dbo.REMISIONES_PART.IVA_PORC AS [%IVA], " + _
                              "dbo.REMISIONES_PART.IEPS_PORC AS [%IEPS],  " + _
                              "dbo.REMISIONES_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], " + _
                              "dbo.REMISIONES_PART.DESCUENTO AS [DESCUENTO], " + _
                              "dbo.REMISIONES_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC]  , " + _
                              "dbo.REMISIONES_PART.IVA, " + _
                              "dbo.REMISIONES_PART.IEPS,  " + _
                              "dbo.REMISIONES_PART.TOTAL, " + _
                              "dbo.REMISIONES_PART.ID as [ID], " + _
                              "dbo.REMISIONES_PART.ENLAZADOS, " + _
                              "dbo.REMISIONES_CAB.FORMA_PAGO, " + _
                              " dbo.REMISIONES_CAB.REFERENCIA, " + _
                              "dbo.REMISIONES_PART.TIPO_PROCTO " + _
                       " FROM   dbo.REMISIONES_CAB INNER JOIN " + _
                              "dbo.REMISIONES_PART ON dbo.REMISIONES_CAB.ID = dbo.REMISIONES_PART.IDDOCTO INNER JOIN " + _
                              "dbo.INVENTARIO ON dbo.REMISIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO " + _
                       " WHERE dbo.REMISIONES_CAB.ID IN (" + listaID + ")", cn2)
        End If
        ' The connection is needed only for the read, so it is closed before the grid is filled.
        cn2.Close()
        ' Any TD other than C, P, R or F leaves tblx as a table with no rows, which LLenaGrid
        ' skips.
        LLenaGrid(tblx, Ref.TD)
        Ref = Nothing

        ' When strID has no comma, this invoice is tied to one reference. The client, elaboration
        ' type and the batch buttons are locked, and NoCambiarPrecios is set.
        If InStr(strID, ",") = 0 Then
            ' Only a single chosen document has one reference text to show; after a batch the box
            ' keeps its previous value.
            txtDoctoReferencia.Texto = Referencia
            NoCambiarPrecios = True
            cboElaboracion.Enabled = False
            btnFactNotas.Enabled = False
            btnFactDia.Enabled = False
            txtCliente.Enabled = False
        End If
        ' For credit documents the grid becomes read-only to the user, with no added or deleted
        ' rows and no cell edits, while code can still write its cells.
        If EsCredito Then
            With Grid
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            End With
        End If
    End Sub

    ''' <summary>
    ''' Normalises a comma list of IDs; for example "12, 7,,30" gives "12,7,30". Blank pieces are
    ''' skipped, but any piece that is not a whole Long, such as "12,x", makes the whole result
    ''' empty. Invariant formatting keeps each number free of group separators.
    ''' </summary>
    Private Function ListaIDs(ByVal valor As String) As String
        Dim ids As New System.Collections.Generic.List(Of String)
        For Each parte As String In valor.Split(","c)
            If Len(Trim(parte)) = 0 Then Continue For
            Dim n As Long
            If Not Long.TryParse(Trim(parte), n) Then
                Return ""
            End If
            ids.Add(n.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next
        Return String.Join(",", ids)
    End Function

    Private Sub LLenaGrid(ByVal tabla As DataTable, ByVal Ref As String)
        Dim UMedida As String
        Dim Cantidad As Double
        Dim Codigo As String
        Dim Descripcion As String
        Dim IEPS As Double
        Dim IVA As Double
        Dim ID As Long
        Dim Contador As Integer
        Dim Precio As Double
        Dim PrecioLista As Double
        Dim PDesc As Double
        Dim Tipo As String
        ' When the grid shows its trailing new-row placeholder, Rows.Add inserts before it, so the
        ' first added row takes the placeholder's old index, Count - 1. For example, 2 data rows
        ' plus the placeholder give Contador 2, and three added lines land in rows 2 to 4.
        Contador = Grid.Rows.Count - 1
        ' Rows.Add(count) throws for a count below 1, so a query that returns no line leaves the
        ' grid as it is.
        If tabla.Rows.Count = 0 Then
            Exit Sub
        End If
        ' All blank rows are added in one call, then filled by index through Contador.
        Grid.Rows.Add(tabla.Rows.Count)
        Dim Forma_pago As String = ""
        For i As Integer = 0 To tabla.Rows.Count - 1
            ' Values are converted implicitly to the local types, so a DBNull in any of these
            ' columns raises a cast exception.
            ID = tabla(i)("ID")
            Codigo = tabla(i)("CODIGO")
            Cantidad = tabla(i)("CANTIDAD")
            Precio = tabla(i)("PRECIO")
            PDesc = tabla(i)("%DESCTO")
            Descripcion = tabla(i)("DESCRIPCION")
            IEPS = tabla(i)("%IEPS")
            IVA = tabla(i)("%IVA")
            UMedida = tabla(i)("UMED")
            Tipo = tabla(i)("TIPO_PROCTO")
            ' Credit is detected only for R loads. If several lines are on credit, the REFERENCIA
            ' of the last one is kept, and RemisionCredito is never set back to False here.
            If Ref = "R" Then
                Forma_pago = tabla(i)("FORMA_PAGO")
                If Forma_pago = "CREDITO" Then
                    RemisionCredito = True
                    ReferenciaRemision = tabla(i)("REFERENCIA")
                End If
            End If
            LLenaRenglonReferenciado(Ref, ID, Contador, Cantidad, Codigo, Descripcion, UMedida, Precio, PrecioLista, PDesc, IEPS, IVA, Tipo)
            Contador = Contador + 1
        Next
        ' After all rows are written, AjustaGrid runs. Calculos is then applied again to rows 1 to
        ' Count - 1, so each line is recomputed once the grid is adjusted, before Totales sums
        ' them.
        AjustaGrid()

        For R As Integer = 1 To Grid.Rows.Count - 1
            Calculos(R)
        Next
        Totales()
        ' Once a credit delivery has been loaded, the reference box is disabled, so another
        ' document cannot be added on top of it.
        If RemisionCredito Then
            txtDoctoReferencia.Enabled = False
        End If
    End Sub

    Public Sub LLenaRenglonReferenciado(ByVal Ref As String, ByVal ID As Long, ByVal Renglon As Integer, _
                                        ByVal Cantidad As Double, ByVal Codigo As String, ByVal Descripcion As String, _
                                        ByVal Umed As String, ByVal Precio As Double, ByVal PrecioLista As Double, _
                                        ByVal PDesc As Double, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal Tipo As String)
        ' The ID and REF columns are created on the first referenced fill only. They keep each
        ' grid row's source line ID and source document type.
        If Grid.Columns("ID") Is Nothing Then
            Grid.CancelEdit() ' Mono gives the new row still being edited no cell of a column added now
            Grid.Columns.Add("ID", "ID")
            Grid.Columns.Add("REF", "REF")
        End If
        Grid(Grid.Columns("CANTIDAD").Index, Renglon).Value = Cantidad
        Grid(Grid.Columns("UMED").Index, Renglon).Value = Umed
        Grid(Grid.Columns("CODIGO").Index, Renglon).Value = Codigo
        Grid(Grid.Columns("DESCRIPCION").Index, Renglon).Value = Descripcion
        Grid(Grid.Columns("%DESCTO").Index, Renglon).Value = PDesc

        ' When chkIVA is visible, the tax-inclusive price is reduced to its pre-IVA base; for
        ' example, 116 at 16% IVA becomes 116 / 1.16 = 100.
        If chkIVA.Visible Then
            Precio = Precio / (1 + (PIVA / 100))
        End If
        Grid(Grid.Columns("PRECIO").Index, Renglon).Value = Precio
        Grid(Grid.Columns("%IEPS").Index, Renglon).Value = PIEPS
        Grid(Grid.Columns("%IVA").Index, Renglon).Value = PIVA
        Grid(Grid.Columns("ID").Index, Renglon).Value = ID
        Grid(Grid.Columns("REF").Index, Renglon).Value = Ref
        Grid(Grid.Columns("TIPO").Index, Renglon).Value = Tipo
        ' Each row is calculated as soon as its cells are written, so its derived values exist
        ' before the next row is filled.
        Calculos(Renglon)
    End Sub

    Private Sub CancelaFacturaMostrador()
        Dim tbl As New DataTable
        Dim on2 As New clsConexiones.clsConexiones
        Dim cn2 As New SqlConnection
        If Not on2.Conexion(cn2) Then
            Exit Sub
        End If

        Dim strSql As String
        ' Single quotes in the series and folio are doubled so the literal stays intact; series A
        ' and folio 15 match FACTURA = 'A-15'. Every CABEZAS row carrying that invoice gets STATUS
        ' 'A' and FACTURADO 0.
        strSql = "UPDATE CABEZAS SET STATUS='A', FACTURADO=0 WHERE FACTURA='" + Replace(txtSerie.Texto, "'", "''") + "-" + Replace(txtFolio.Texto, "'", "''") + "'"
        on2.EjecutaSQL(strSql, cn2)

        ' The invoice's own FACTURAS_CAB row is matched by the same serie-folio text in REFERENCIA
        ' and gets STATUS 'C'.
        strSql = "UPDATE FACTURAS_CAB SET STATUS='C' WHERE REFERENCIA='" + Replace(txtSerie.Texto, "'", "''") + "-" + Replace(txtFolio.Texto, "'", "''") + "'"
        on2.EjecutaSQL(strSql, cn2)
        cn2.Close()
        ' The cancel button is disabled so the same invoice is not processed a second time from
        ' this form.
        btnCancelar.Enabled = False
        MsgBox("Factura del periodo cancelada con éxito")
    End Sub


    Private Sub CancelaTicket(ByVal Referencia As String)
        Dim R As Integer = 0
        Dim cod As Integer = 1
        Dim SW As Boolean = False
        Dim resultado As String = ""
        Dim Car As String
        Dim Car1 As String
        Dim TicketCancelaID As String
        Dim Articulos() As String
        Dim i As Integer

        ' Collects the digits found between each "[" and the next "]", so "T[12] T[34]" yields the
        ' IDs 12 and 34. Characters outside brackets are ignored, and non-digits inside them are
        ' dropped, so "[1-2]" gives 12.
        For cod = 1 To Len(Referencia)
            Car = Mid$(Referencia, cod, 1)
            If SW Then
                If Car = "1" Or Car = "2" Or Car = "3" Or Car = "4" Or Car = "5" Or Car = "6" Or Car = "7" Or Car = "8" Or Car = "9" Or Car = "0" Then
                    resultado = resultado + Car
                End If
            End If

            ' The bracket test runs after the digit test; the bracket characters themselves are
            ' never digits, so they never enter resultado.
            If Car = "[" Then
                SW = True
            ElseIf Car = "]" Then
                SW = False
                R += 1
                ' R is incremented before the array grows, so IDs occupy indexes 1 to R and index
                ' 0 is never filled. A bracket pair with no digits stores an empty string.
                ReDim Preserve Articulos(R)
                Articulos(R) = resultado
                resultado = ""
            End If
        Next

        'Hay que cancelar los tickets y ponerlos de nuevo en la matriz de tickets normal
        Dim Tbla As New DataTable
        Dim on2 As New clsConexiones.clsConexiones
        Dim cn2 As New SqlConnection
        If Not on2.Conexion(cn2) Then Exit Sub
        ' One UPDATE runs per extracted ID. With no bracket pairs R stays 0, this loop is skipped,
        ' and only the FACTURAS_CAB update below runs.
        For i = 1 To R
            TicketCancelaID = "UPDATE CABEZAS SET STATUS='A', FACTURADO=0 WHERE ID=" + Articulos(i)
            on2.EjecutaSQL(TicketCancelaID, cn2)
        Next

        ' After the tickets are reopened, the invoice row whose REFERENCIA is serie-folio gets
        ' STATUS 'C', matched the same way as in CancelaFacturaMostrador.
        TicketCancelaID = "UPDATE FACTURAS_CAB SET STATUS='C' WHERE REFERENCIA='" + Replace(txtSerie.Texto, "'", "''") + "-" + Replace(txtFolio.Texto, "'", "''") + "'"
        on2.EjecutaSQL(TicketCancelaID, cn2)
        cn2.Close()
        btnCancelar.Enabled = False
        MsgBox("Factura de Tikets cancelada con éxito")
    End Sub

End Class
