' Pulls the pending line items of earlier documents (quotes, orders or remissions) for the chosen
' customer into the invoice grid, and cancels an invoice built from tickets. The reference button
' opens frmReferencias, reads back the selected header IDs, document type, price list and credit
' flag, queries those documents' items and hands the table to LLenaGrid. LLenaGrid appends grid
' rows and fills each one through LLenaRenglonReferenciado, then runs AjustaGrid, Calculos for the
' rows and Totales. Shared form state set here (strTipo, Grid.Tag, NoCambiarPrecios,
' RemisionCredito, ReferenciaRemision) carries the origin of the items to the rest of the form.
' CancelaTicket extracts bracketed ticket numbers from a reference string, returns those tickets
' to status 'A' and marks the current serie-folio invoice as 'C'.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports ClassLibrary1.UserControl1
Imports System.Data
Imports Newtonsoft.Json
Imports clsFacturas.clsFacturas
Imports clsMensaje.clsMensaje
Imports clsClientes.clsClientes
Imports clsAccesos.clsAccesos
Imports clsCFDI.clsCFDI
Imports clsDocto.clsDocto
Imports clsCrearTablas.clsCrearTablas
Imports clsCxC.clsCxC
Imports clsSyncRenreRo.clsServCFDI
Imports clsCrypto.clsCrypto
Imports System.Net.Mail
Imports clsTermica80.clsTermica80
Imports clsFormasPago.clsFormasPago

Partial Public Class frmFacturasVidrios
    Inherits System.Windows.Forms.Form

#Region "BUSCADOR DE CLIENTES"

    ''' <summary>
    ''' A customer name must already be resolved before picking references, because the dialog is
    ''' filtered by txtCliente and items can only be linked to that customer's documents.
    ''' </summary>
    Private Sub txtDoctoReferencia_btnClick() Handles txtDoctoReferencia.btnClick
        If Len(txtNombreCliente.Texto) = 0 Then
            MsgBox("Debes especificar un cliente valido.", MsgBoxStyle.Information)
            txtCliente.Focus()
            Exit Sub
        End If

        Dim Referencia, strID As String
        Dim ListaPrecios As Integer
        Dim esCredito As Boolean
        Referencia = ""
        Dim frm As New frmReferencias
        frm.Cliente = txtCliente.Texto  '*****************NUEVO
        frm.txtNombreCliente.Texto = txtNombreCliente.Texto
        frm.Factura = True
        frm.ShowDialog()
        ' Nothing changes on the form unless the dialog is confirmed; cancelling leaves the grid
        ' and controls as they were.
        If frm.Ok Then
            esCredito = frm.EsCredito
            Referencia = frm.Referencia
            ListaPrecios = frm.ListaPrecios
            strID = frm.strID


            ' strID is a comma-separated list of header IDs that is placed directly inside the IN
            ' (...) clause, so an empty list means nothing was selected and the routine stops
            ' before opening a connection.
            If Len(strID) = 0 Then Exit Sub

            ' Aqui es donde obtenemos todos los datos de la cotizacion
            ' Todas la partidas de la misma, y se llena el DataGrid
            Dim Conn As New clsConexiones.clsConexiones
            Dim MyConn As New SqlConnection
            If Not Conn.Conexion(MyConn) Then Exit Sub
            Dim TablaPartidas As New DataTable
            ' The source document type letter is kept on the grid so it stays available after the
            ' dialog is released.
            Grid.Tag = frm.TD

            ' Quotes return only the quantity not yet linked, e.g. CANTIDAD 10 with ENLAZADOS 4
            ' brings 6, and items with ENLAZADOS equal to CANTIDAD are left out entirely.
            If frm.TD = "C" Then  '****************************************************
                strTipo = "C"
                TablaPartidas = Conn.LeerSQL("SELECT dbo.COTIZACIONES_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS [UMED], dbo.COTIZACIONES_PART.CANTIDAD - dbo.COTIZACIONES_PART.ENLAZADOS AS [CANTIDAD], dbo.COTIZACIONES_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,  " & _
                                         " dbo.COTIZACIONES_PART.PRECIO_LISTA AS [PRECIO], dbo.COTIZACIONES_PART.DESCUENTO_PORC AS [%DESCTO], dbo.COTIZACIONES_PART.PRECIO_CON_DESC AS [PREC_DESC], " & _
                                         " dbo.COTIZACIONES_PART.IVA_PORC AS [%IVA], dbo.COTIZACIONES_PART.IEPS_PORC AS [%IEPS],  " & _
                                         " dbo.COTIZACIONES_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.COTIZACIONES_PART.DESCUENTO AS [DESCUENTO], dbo.COTIZACIONES_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC]  " & _
                                         ", dbo.COTIZACIONES_PART.IVA, dbo.COTIZACIONES_PART.IEPS,  " & _
                                         " dbo.COTIZACIONES_PART.TOTAL,  dbo.COTIZACIONES_PART.ID as [ID], dbo.COTIZACIONES_PART.ENLAZADOS, dbo.COTIZACIONES_PART.TIPO_PROCTO " & _
                                         "FROM  dbo.COTIZACIONES_CAB INNER JOIN  dbo.COTIZACIONES_PART ON dbo.COTIZACIONES_CAB.ID = dbo.COTIZACIONES_PART.IDDOCTO INNER JOIN  dbo.INVENTARIO ON dbo.COTIZACIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO  " & _
                                         "WHERE dbo.COTIZACIONES_CAB.ID IN (" & strID & ")  AND dbo.COTIZACIONES_PART.ENLAZADOS<dbo.COTIZACIONES_PART.CANTIDAD", MyConn)

            ElseIf frm.TD = "P" Then     '****************************************************
                strTipo = "P"
                TablaPartidas = Conn.LeerSQL("SELECT dbo.PEDIDOS_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS [UMED], dbo.PEDIDOS_PART.CANTIDAD - dbo.PEDIDOS_PART.ENLAZADOS AS [CANTIDAD] , dbo.PEDIDOS_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,  " & _
                                      " dbo.PEDIDOS_PART.PRECIO_LISTA AS [PRECIO], dbo.PEDIDOS_PART.DESCUENTO_PORC AS [%DESCTO], dbo.PEDIDOS_PART.PRECIO_CON_DESC AS [PREC_DESC], " & _
                                      " dbo.PEDIDOS_PART.IVA_PORC AS [%IVA], dbo.PEDIDOS_PART.IEPS_PORC AS [%IEPS],  " & _
                                      " dbo.PEDIDOS_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.PEDIDOS_PART.DESCUENTO AS [DESCUENTO], dbo.PEDIDOS_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC]  " & _
                                      ", dbo.PEDIDOS_PART.IVA, dbo.PEDIDOS_PART.IEPS,  " & _
                                      " dbo.PEDIDOS_PART.TOTAL, dbo.PEDIDOS_PART.ID as [ID], dbo.PEDIDOS_PART.ENLAZADOS, dbo.PEDIDOS_PART.TIPO_PROCTO " & _
                                      " FROM   dbo.PEDIDOS_CAB INNER JOIN  dbo.PEDIDOS_PART ON dbo.PEDIDOS_CAB.ID = dbo.PEDIDOS_PART.IDDOCTO INNER JOIN  dbo.INVENTARIO ON dbo.PEDIDOS_PART.CODIGO = dbo.INVENTARIO.CODIGO  " & _
                                      "WHERE dbo.PEDIDOS_CAB.ID IN(" & strID & ")  AND dbo.PEDIDOS_PART.ENLAZADOS<dbo.PEDIDOS_PART.CANTIDAD", MyConn)
            ElseIf frm.TD = "R" Then     '****************************************************
                ' Remissions also return the header's FORMA_PAGO and REFERENCIA, which LLenaGrid
                ' reads only when the type is "R".
                strTipo = "R"
                TablaPartidas = Conn.LeerSQL("SELECT dbo.REMISIONES_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS [UMED], dbo.REMISIONES_PART.CANTIDAD - dbo.REMISIONES_PART.ENLAZADOS AS [CANTIDAD] , dbo.REMISIONES_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,  " & _
                                      " dbo.REMISIONES_PART.PRECIO_LISTA AS [PRECIO], dbo.REMISIONES_PART.DESCUENTO_PORC AS [%DESCTO], dbo.REMISIONES_PART.PRECIO_CON_DESC AS [PREC_DESC], " & _
                                      " dbo.REMISIONES_PART.IVA_PORC AS [%IVA], dbo.REMISIONES_PART.IEPS_PORC AS [%IEPS],  " & _
                                      " dbo.REMISIONES_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.REMISIONES_PART.DESCUENTO AS [DESCUENTO], dbo.REMISIONES_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC]  " & _
                                      ", dbo.REMISIONES_PART.IVA, dbo.REMISIONES_PART.IEPS,  " & _
                                      " dbo.REMISIONES_PART.TOTAL, dbo.REMISIONES_PART.ID as [ID], dbo.REMISIONES_PART.ENLAZADOS, dbo.REMISIONES_CAB.FORMA_PAGO, dbo.REMISIONES_CAB.REFERENCIA, dbo.REMISIONES_PART.TIPO_PROCTO " & _
                                      " FROM   dbo.REMISIONES_CAB INNER JOIN  dbo.REMISIONES_PART ON dbo.REMISIONES_CAB.ID = dbo.REMISIONES_PART.IDDOCTO INNER JOIN  dbo.INVENTARIO ON dbo.REMISIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO  " & _
                                      "WHERE dbo.REMISIONES_CAB.ID IN (" & strID & ") AND dbo.REMISIONES_PART.ENLAZADOS<dbo.REMISIONES_PART.CANTIDAD", MyConn)

            ElseIf frm.TD = "F" Then
                ' Type "F" reads the same remission tables but without the ENLAZADOS filter, so
                ' fully linked items come back too, with a remaining quantity of zero. For a type
                ' letter other than C, P, R or F, TablaPartidas stays an empty table and LLenaGrid
                ' adds no rows but still recalculates totals.
                strTipo = "F"
                TablaPartidas = Conn.LeerSQL("SELECT dbo.REMISIONES_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS [UMED], dbo.REMISIONES_PART.CANTIDAD - dbo.REMISIONES_PART.ENLAZADOS AS [CANTIDAD] , dbo.REMISIONES_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,  " & _
                                      " dbo.REMISIONES_PART.PRECIO_LISTA AS [PRECIO], dbo.REMISIONES_PART.DESCUENTO_PORC AS [%DESCTO], dbo.REMISIONES_PART.PRECIO_CON_DESC AS [PREC_DESC], " & _
                                      " dbo.REMISIONES_PART.IVA_PORC AS [%IVA], dbo.REMISIONES_PART.IEPS_PORC AS [%IEPS],  " & _
                                      " dbo.REMISIONES_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.REMISIONES_PART.DESCUENTO AS [DESCUENTO], dbo.REMISIONES_PART.SUBTOTAL_DESP_DESC AS [SUB_DESC]  " & _
                                      ", dbo.REMISIONES_PART.IVA, dbo.REMISIONES_PART.IEPS,  " & _
                                      " dbo.REMISIONES_PART.TOTAL, dbo.REMISIONES_PART.ID as [ID], dbo.REMISIONES_PART.ENLAZADOS, dbo.REMISIONES_CAB.FORMA_PAGO, dbo.REMISIONES_CAB.REFERENCIA, dbo.REMISIONES_PART.TIPO_PROCTO " & _
                                      " FROM   dbo.REMISIONES_CAB INNER JOIN  dbo.REMISIONES_PART ON dbo.REMISIONES_CAB.ID = dbo.REMISIONES_PART.IDDOCTO INNER JOIN  dbo.INVENTARIO ON dbo.REMISIONES_PART.CODIGO = dbo.INVENTARIO.CODIGO  " & _
                                      "WHERE dbo.REMISIONES_CAB.ID IN (" & strID & ")", MyConn)
            End If
            '***************************************************************************

            MyConn.Close()

            ' Llenamos el Grid
            LLenaGrid(TablaPartidas, frm.TD)

            ' frm.TD is read before this point; the dialog reference is not used afterwards.
            frm = Nothing


            ' Only a single selected document (no comma in strID) copies its reference, fixes the
            ' price list and locks the customer and price controls; several documents leave them
            ' editable.
            If InStr(strID, ",") = 0 Then

                txtDoctoReferencia.Texto = Referencia
                NoCambiarPrecios = True

                ' ListaPrecios is one-based against the zero-based combo index, so list 3 selects
                ' index 2 and a value of 0 gives -1, which leaves no item selected.
                cboPrecio.SelectedIndex = ListaPrecios - 1
                cboElaboracion.Enabled = False
                btnFactNotas.Enabled = False
                btnFactDia.Enabled = False
                cboPrecio.Enabled = False
                txtCliente.Enabled = False                 '*********************
            End If

            ' With these settings the user cannot add, delete or type into rows; cell values can
            ' only be changed by code.
            If esCredito Then   ' Para bloquear la posibilidad de que el usuario agregue articulos, ya que es un cambio forsoso
                With Grid
                    .AllowUserToAddRows = False
                    .AllowUserToDeleteRows = False
                    .EditMode = DataGridViewEditMode.EditProgrammatically
                    .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends one grid row per table row and fills them starting at the grid's last index. When
    ''' the grid shows its new-row placeholder, that index is the placeholder's, and Rows.Add
    ''' inserts before it, e.g. 2 data rows plus placeholder gives UltimaFila 2, four items land in
    ''' rows 2 to 5 and the placeholder moves to 6.
    ''' </summary>
    Private Sub LLenaGrid(ByVal tabla As DataTable, ByVal Ref As String)

        ' Guardamos la ultima fila que tiene el grid
        Dim UltimaFila As Integer

        ' Colocamos la longitud del Datagrid
        UltimaFila = Grid.Rows.Count - 1

        ' Rows.Add with a count requires at least one row, hence the guard for an empty result.
        If tabla.Rows.Count > 0 Then Grid.Rows.Add(tabla.Rows.Count)


        Dim ID As Long
        Dim Codigo, Descripcion As String
        Dim Precio As Double
        Dim PrecioLista As Double
        Dim PDesc, PIEPS, PIVA As Double
        Dim Cantidad As Double

        Dim Umed As String

        Dim Tipo As String

        Dim ResultadoBuscaRef As Long
        Dim F As String
        Dim R As String
        Dim D As String

        D = ""

        ' Llenamos los datos de las Partidas en el Grid
        For Fila As Integer = 0 To tabla.Rows.Count - 1
            ' Each field is converted implicitly from the DataRow, so these columns must come back
            ' non-null from the query.
            ID = tabla(Fila)("ID")        'ID
            Codigo = tabla(Fila)("CODIGO")
            Cantidad = tabla(Fila)("CANTIDAD")
            Precio = tabla(Fila)("PRECIO")                'PRECIO unitario 
            PDesc = tabla(Fila)("%DESCTO")
            Descripcion = tabla(Fila)("DESCRIPCION")
            PIEPS = tabla(Fila)("%IEPS")
            PIVA = tabla(Fila)("%IVA")
            Umed = tabla(Fila)("UMED")
            Tipo = tabla(Fila)("TIPO_PROCTO")

            ' Checked per row, so any credit remission among the selected ones sets
            ' RemisionCredito, and ReferenciaRemision keeps the reference of the last credit row
            ' read.
            If Ref = "R" Then

                D = tabla(Fila)("FORMA_PAGO")

                If D = "CREDITO" Then
                    RemisionCredito = True
                    ReferenciaRemision = tabla(Fila)("REFERENCIA")
                End If
            End If

            ' AQUI es donde escribimos realmente en el DATAGRID
            LLenaRenglonReferenciado(Ref, ID, UltimaFila, Cantidad, Codigo, Descripcion, Umed, Precio, PrecioLista, PDesc, PIEPS, PIVA, Tipo)

            ' Moves to the next appended row so each table row maps to its own grid row.
            UltimaFila = UltimaFila + 1
        Next

        ' Calculamos los Renglones
        AjustaGrid()
        ' After AjustaGrid, Calculos runs again over rows from index 1 through the last index,
        ' then Totales aggregates the grid.
        For i As Integer = 1 To Grid.Rows.Count - 1
            Calculos(i)
        Next i
        Totales()

        ' Once a credit remission is loaded the reference picker is disabled, so no further
        ' documents can be mixed into this invoice.
        If RemisionCredito Then
            txtDoctoReferencia.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Writes one referenced item into grid row Renglon by column name and recalculates that row;
    ''' the CANTIDAD, UMED, CODIGO, DESCRIPCION, %DESCTO, PRECIO, %IEPS, %IVA and TIPO columns must
    ''' already exist.
    ''' </summary>
    Public Sub LLenaRenglonReferenciado(ByVal Ref As String, ByVal ID As Long, ByVal Renglon As Integer, ByVal Cantidad As Double, ByVal Codigo As String, ByVal Descripcion As String, ByVal Umed As String, ByVal Precio As Double, ByVal PrecioLista As Double, ByVal PDesc As Double, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal Tipo As String)


        If Grid.Columns("ID") Is Nothing Then    'para que la columna id sólo se agreg una vez
            Grid.CancelEdit() ' Mono gives the new row still being edited no cell of a column added now
            Grid.Columns.Add("ID", "ID")
            Grid.Columns.Add("REF", "REF") 'aqui paraque guarde la referencia en el datagrid 
        End If

        'LLenamos la grid
        Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = Cantidad
        Grid.Item(Grid.Columns("UMED").Index, Renglon).Value = Umed
        Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = Codigo
        Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = Descripcion
        Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = PDesc

        ' When chkIVA is visible the incoming price has its IVA percent removed, e.g. 116 at 16%
        ' becomes 116 / 1.16 = 100.
        If chkIVA.Visible Then
            Precio = Precio / (1 + (PIVA / 100))
        End If
        Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = Precio
        Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = PIEPS
        Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = PIVA
        Grid.Item(Grid.Columns("ID").Index, Renglon).Value = ID
        ' REF stores the source type letter on each row, so rows coming from different document
        ' types remain distinguishable.
        Grid.Item(Grid.Columns("REF").Index, Renglon).Value = Ref
        Grid.Item(Grid.Columns("TIPO").Index, Renglon).Value = Tipo

        ' Calculos del Renglon
        Calculos(Renglon)
    End Sub


#End Region

#Region "Tickets"

    ' ESta rutina sirve para darle de baja los tiquets a una factura que se esta eliminando
    ' y que bien pudo ser hecha con tikets
    Private Sub CancelaTicket(ByVal Referencia As String)
        ' R counts the tickets found and indexes Tickets from 1 through ReDim Preserve, so element
        ' 0 is never filled.
        Dim R As Integer
        Dim Caracter As String
        Dim S As Boolean
        Dim Numero As String
        Dim Tickets() As String


        ' Extraemos por partes de la factura cada uno de los tickets
        ' que la conforman
        R = 0
        Dim I As Integer
        S = False
        Numero = ""
        ' Digits are collected only between '[' and ']' and anything else inside is dropped, e.g.
        ' "X[12][3a05]" gives Tickets(1) = "12" and Tickets(2) = "305"; text outside brackets is
        ' ignored.
        For I = 1 To Len(Referencia)
            Caracter = Mid(Referencia, I, 1)

            If S Then
                If Caracter = "1" Or Caracter = "2" Or Caracter = "3" Or Caracter = "4" Or Caracter = "5" Or Caracter = "6" Or Caracter = "7" Or Caracter = "8" Or Caracter = "9" Or Caracter = "0" Then
                    Numero = Numero + Caracter
                End If

            End If

            If Caracter = "[" Then S = True


            ' Each ']' closes one ticket number and resets the buffer for the next bracket.
            If Caracter = "]" Then
                S = False
                R = R + 1
                ReDim Preserve Tickets(R)

                Tickets(R) = Numero
                Numero = ""
            End If
        Next

        'Una vez extraidos los numeros de cada uno de los Tickets los desbloqueamos
        ' y actualizamos el status de la factura. así lo cancelamos
        Dim TablaTickets As New DataTable
        Dim Conn As New clsConexiones.clsConexiones
        Dim MyConn As New SqlConnection
        Dim SQL As String
        ' If no connection can be opened, neither the tickets nor the invoice are updated and no
        ' message is shown.
        If Not Conn.Conexion(MyConn) Then Exit Sub
        For I = 1 To R
            ' Each extracted ticket header goes back to status 'A'.
            SQL = "UPDATE CABEZAS SET STATUS='A' WHERE ID=" & Tickets(I)
            Conn.EjecutaSQL(SQL, MyConn)
        Next

        ' The invoice is located by the form's serie and folio joined with a dash, e.g. serie A
        ' and folio 15 give 'A-15', not by the Referencia parameter; single quotes are doubled for
        ' the SQL literal.
        SQL = "UPDATE FACTURAS_CAB SET STATUS='C' WHERE REFERENCIA='" & Replace(txtSerie.Texto, "'", "''") & "-" & Replace(txtFolio.Texto, "'", "''") & "'"
        Conn.EjecutaSQL(SQL, MyConn)
        MyConn.Close()


        ' The message appears whenever the connection opened, whether or not any rows matched the
        ' updates.
        MsgBox("Factura de Tikets cancelada con éxito")
    End Sub
#End Region

End Class
