''' <summary>
''' A picker dialog that lists one customer's active quotes, orders, delivery notes or invoices, so
''' the caller can link the checked ones as references. The caller sets Cliente and the Cotizacion,
''' Pedido, Remision and Factura flags before showing it. Load enables and preselects an option, and
''' its CheckedChanged handler runs Refrescada to fill the grid and set strEnlace. Accept runs
''' Regresar, which fills Documento, Serie, Folio, strID and possibly Referencia, ListaPrecios and
''' EsCredito, then sets Ok and closes. F8 marks the current row's header as 'C' and drops the row,
''' and F2 on a CODIGO cell opens an inventory lookup.
''' </summary>
Public Class frmReferencias
    ''' <summary>
    ''' Customer code used in every WHERE filter of Refrescada, with single quotes doubled; Load
    ''' also shows it in txtCliente.
    ''' </summary>
    Public Cliente As String
    ''' <summary>
    ''' One-letter type of the listed documents, set by the option handlers to C, P, R or F; it
    ''' stays "P" until an option handler runs.
    ''' </summary>
    Public TD As String = "P"
    Public Documento As String
    Public Serie As String
    Public Folio As String
    ''' <summary>
    ''' Table prefix of the family shown in the grid (COTIZACIONES, PEDIDOS, REMISIONES or
    ''' FACTURAS), assigned together with the query in Refrescada.
    ''' </summary>
    Public strEnlace As String
    ''' <summary>
    ''' Comma-separated IDs of the checked rows, e.g. "12,15", built by Regresar with the trailing
    ''' comma removed.
    ''' </summary>
    Public strID As String
    ''' <summary>
    ''' True only after Regresar found at least one checked row and closed the form; the caller
    ''' reads it once the dialog returns.
    ''' </summary>
    Public Ok As Boolean = False
    ''' <summary>
    ''' The four flags below are set by the caller and decide, in Load, which options are enabled
    ''' and which one starts checked.
    ''' </summary>
    Public Cotizacion As Boolean = False
    Public Pedido As Boolean = False
    Public Remision As Boolean = False
    Public Factura As Boolean = False
    ''' <summary>
    ''' Set only when exactly one checked delivery note has FORMA_PAGO "CREDITO"; Regresar resets it
    ''' to False on every call.
    ''' </summary>
    Public EsCredito As Boolean
    ''' <summary>
    ''' "SERIE-FOLIO" of the credit delivery note or the last checked quote, e.g. SERIE "A" and
    ''' FOLIO 105 give "A-105".
    ''' </summary>
    Public Referencia As String
    ''' <summary>
    ''' LISTA_PRECIOS taken from the same row as Referencia.
    ''' </summary>
    Public ListaPrecios As Integer

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click

    End Sub
    ''' <summary>
    ''' Lists only this customer's documents with STATUS 'A'; quotes, orders and delivery notes also
    ''' need at least one line where CANTIDAD &gt; ENLAZADOS (invoice lines keep no ENLAZADOS). GROUP
    ''' BY keeps one row per header, so a quote with three lines, two of them pending, shows once.
    ''' </summary>
    Private Sub Refrescada()
        Dim Consulta As String

        ' Only the quote, delivery note and invoice queries select LISTA_PRECIOS, and only
        ' delivery notes and invoices select FORMA_PAGO. Regresar reads those columns only in the
        ' branches for those types.
        If optCotizaciones.Checked Then
            Consulta = "SELECT   dbo.COTIZACIONES_CAB.ID,  " & _
" dbo.COTIZACIONES_CAB.DOCUMENTO, dbo.COTIZACIONES_CAB.SERIE, dbo.COTIZACIONES_CAB.FOLIO, dbo.COTIZACIONES_CAB.FECHA, dbo.COTIZACIONES_CAB.SUBTOTAL_DESP_DESC, " & _
" dbo.COTIZACIONES_CAB.IVA, dbo.COTIZACIONES_CAB.TOTAL, dbo.COTIZACIONES_CAB.LISTA_PRECIOS" & _
" FROM    dbo.COTIZACIONES_CAB INNER JOIN " & _
" dbo.COTIZACIONES_PART ON dbo.COTIZACIONES_CAB.ID = dbo.COTIZACIONES_PART.IDDOCTO " & _
" WHERE dbo.COTIZACIONES_PART.CANTIDAD > dbo.COTIZACIONES_PART.ENLAZADOS AND dbo.COTIZACIONES_CAB.CLIENTE = '" & Replace(Cliente, "'", "''") & "' " & _
" AND dbo.COTIZACIONES_CAB.STATUS='A' " & _
" GROUP BY dbo.COTIZACIONES_CAB.ID, dbo.COTIZACIONES_CAB.DOCUMENTO, dbo.COTIZACIONES_CAB.SERIE, dbo.COTIZACIONES_CAB.FOLIO, dbo.COTIZACIONES_CAB.FECHA, dbo.COTIZACIONES_CAB.SUBTOTAL_DESP_DESC, " & _
" dbo.COTIZACIONES_CAB.IVA, dbo.COTIZACIONES_CAB.TOTAL, dbo.COTIZACIONES_CAB.LISTA_PRECIOS"
            ' strEnlace is assigned in the same branch as the query, so it names the family the
            ' grid is about to show.
            strEnlace = "COTIZACIONES"
        Else
            If optPedidos.Checked Then
                Consulta = "SELECT   dbo.PEDIDOS_CAB.ID, " & _
" dbo.PEDIDOS_CAB.DOCUMENTO, dbo.PEDIDOS_CAB.SERIE, dbo.PEDIDOS_CAB.FOLIO, dbo.PEDIDOS_CAB.FECHA, dbo.PEDIDOS_CAB.SUBTOTAL_DESP_DESC, " & _
" dbo.PEDIDOS_CAB.IVA, dbo.PEDIDOS_CAB.TOTAL" & _
" FROM    dbo.PEDIDOS_CAB INNER JOIN " & _
" dbo.PEDIDOS_PART ON dbo.PEDIDOS_CAB.ID = dbo.PEDIDOS_PART.IDDOCTO " & _
" WHERE dbo.PEDIDOS_PART.CANTIDAD > dbo.PEDIDOS_PART.ENLAZADOS AND dbo.PEDIDOS_CAB.CLIENTE = '" & Replace(Cliente, "'", "''") & "' AND dbo.PEDIDOS_CAB.STATUS='A' " & _
" GROUP BY dbo.PEDIDOS_CAB.ID,dbo.PEDIDOS_CAB.DOCUMENTO, dbo.PEDIDOS_CAB.SERIE, dbo.PEDIDOS_CAB.FOLIO, dbo.PEDIDOS_CAB.FECHA, dbo.PEDIDOS_CAB.SUBTOTAL_DESP_DESC, " & _
" dbo.PEDIDOS_CAB.IVA, dbo.PEDIDOS_CAB.TOTAL"
                strEnlace = "PEDIDOS"
            Else
                If optRemisiones.Checked Then
                    Consulta = "SELECT    dbo.REMISIONES_CAB.ID, dbo.REMISIONES_CAB.DOCUMENTO, dbo.REMISIONES_CAB.SERIE, dbo.REMISIONES_CAB.FOLIO, dbo.REMISIONES_CAB.FECHA, dbo.REMISIONES_CAB.SUBTOTAL_DESP_DESC, " & _
" dbo.REMISIONES_CAB.IVA, dbo.REMISIONES_CAB.TOTAL, dbo.REMISIONES_CAB.FORMA_PAGO, dbo.REMISIONES_CAB.LISTA_PRECIOS FROM    dbo.REMISIONES_CAB INNER JOIN " & _
" dbo.REMISIONES_PART ON dbo.REMISIONES_CAB.ID = dbo.REMISIONES_PART.IDDOCTO " & _
" WHERE dbo.REMISIONES_PART.CANTIDAD > dbo.REMISIONES_PART.ENLAZADOS AND dbo.REMISIONES_CAB.CLIENTE = '" & Replace(Cliente, "'", "''") & "' AND dbo.REMISIONES_CAB.STATUS='A' " & _
" GROUP BY dbo.REMISIONES_CAB.ID, dbo.REMISIONES_CAB.DOCUMENTO, dbo.REMISIONES_CAB.SERIE, dbo.REMISIONES_CAB.FOLIO, dbo.REMISIONES_CAB.FECHA, dbo.REMISIONES_CAB.SUBTOTAL_DESP_DESC, " & _
" dbo.REMISIONES_CAB.IVA, dbo.REMISIONES_CAB.TOTAL, dbo.REMISIONES_CAB.FORMA_PAGO, dbo.REMISIONES_CAB.LISTA_PRECIOS"
                    strEnlace = "REMISIONES"
                Else
                    If optFacturas.Checked Then
                        Consulta = "SELECT    dbo.FACTURAS_CAB.ID, dbo.FACTURAS_CAB.DOCUMENTO, dbo.FACTURAS_CAB.SERIE, dbo.FACTURAS_CAB.FOLIO, dbo.FACTURAS_CAB.FECHA, dbo.FACTURAS_CAB.SUBTOTAL_DESP_DESC, " & _
 " dbo.FACTURAS_CAB.IVA, dbo.FACTURAS_CAB.TOTAL, dbo.FACTURAS_CAB.FORMA_PAGO, dbo.FACTURAS_CAB.LISTA_PRECIOS FROM    dbo.FACTURAS_CAB INNER JOIN " & _
 " dbo.FACTURAS_PART ON dbo.FACTURAS_CAB.ID = dbo.FACTURAS_PART.IDDOCTO " & _
" WHERE dbo.FACTURAS_CAB.CLIENTE = '" & Replace(Cliente, "'", "''") & "' AND dbo.FACTURAS_CAB.STATUS='A' " & _
" GROUP BY dbo.FACTURAS_CAB.ID, dbo.FACTURAS_CAB.DOCUMENTO, dbo.FACTURAS_CAB.SERIE, dbo.FACTURAS_CAB.FOLIO, dbo.FACTURAS_CAB.FECHA, dbo.FACTURAS_CAB.SUBTOTAL_DESP_DESC, " & _
" dbo.FACTURAS_CAB.IVA, dbo.FACTURAS_CAB.TOTAL, dbo.FACTURAS_CAB.FORMA_PAGO, dbo.FACTURAS_CAB.LISTA_PRECIOS"
                        strEnlace = "FACTURAS"
                    End If
                End If
            End If
        End If


        Dim Datos As DataTable

        'Instrucciones para leer la base de datos para la consulta
        Datos = New DataTable
        Dim Conexion As clsConexiones.clsConexiones = New clsConexiones.clsConexiones
        Dim Cm As SqlClient.SqlConnection = New SqlClient.SqlConnection

        ' When the connection fails, the grid keeps its previous rows, although strEnlace has
        ' already changed.
        If Not (Conexion.Conexion(Cm)) Then
            Exit Sub
        End If

        ' The rows are read into a DataTable, so the connection can be closed right away while the
        ' grid stays bound to the in-memory data.
        Datos = Conexion.LeerSQL(Consulta, Cm)

        Cm.Close()



        'Instrucciones para mostrar los datos de la consulta
        Grid.Columns.Clear()

        ' The unbound checkbox column is added before DataSource is set, so it comes ahead of the
        ' generated columns. Unchecked cells keep an empty value, which Regresar tests.
        Dim Col As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn
        Grid.Columns.Add(Col)
        Col.HeaderText = "SEL"
        Col.Name = "SEL"
        Grid.DataSource = Datos
        Grid.Refresh()

        ' These lookups by name need the column in the result; all four queries select FECHA,
        ' SUBTOTAL_DESP_DESC, IVA, TOTAL and ID.
        Grid.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        Grid.Columns("SUBTOTAL_DESP_DESC").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("SUBTOTAL_DESP_DESC").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("IVA").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' ID is hidden but still read by Regresar to build strID and by the F8 handler.
        Grid.Columns("ID").Visible = False

    End Sub
    ''' <summary>
    ''' CheckedChanged fires on uncheck as well as check. Refrescada reads the options' Checked
    ''' state rather than TD, so the grid always follows the option that is checked.
    ''' </summary>
    Private Sub optCotizaciones_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCotizaciones.CheckedChanged
        TD = "C"
        Refrescada()

    End Sub

    Private Sub optPedidos_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPedidos.CheckedChanged
        TD = "P"
        Refrescada()
    End Sub

    Private Sub optRemisiones_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optRemisiones.CheckedChanged
        TD = "R"
        Refrescada()
    End Sub

    Private Sub optFacturas_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optFacturas.CheckedChanged
        TD = "F"
        Refrescada()
    End Sub

    ''' <summary>
    ''' Collects the user's choice into the public fields. Delivery notes are first checked for
    ''' credit payment and quotes give Referencia. The header fields come from the current row, and
    ''' strID gathers every checked ID.
    ''' </summary>
    Private Sub Regresar()
        EsCredito = False
        If optRemisiones.Checked Then

            Try

                Dim forma_pago As String
                Dim contador As Integer = 0

                strID = ""
                For i As Integer = 0 To (Grid.Rows.Count - 1)
                    If Grid(Grid.Columns("SEL").Index, i).Value = Nothing Then
                        Continue For
                    End If
                    ' FORMA_PAGO is read only in this branch, which runs only when delivery notes
                    ' are listed, the type whose query selects it.
                    forma_pago = Grid(Grid.Columns("FORMA_PAGO").Index, i).Value
                    If forma_pago = "CREDITO" Then
                        contador += 1
                        Referencia = Grid(Grid.Columns("SERIE").Index, i).Value & "-" & Grid(Grid.Columns("FOLIO").Index, i).Value
                        ListaPrecios = Grid(Grid.Columns("LISTA_PRECIOS").Index, i).Value
                    End If

                Next

                ' Two or more checked credit delivery notes stop the accept here. Ok keeps its
                ' value and the dialog stays open.
                If contador > 1 Then
                    Mensaje.Mensaje("No puedes enlazar dos remisiones de crédito a una factura.", "", True, False, True)
                    Exit Sub
                End If

                If contador = 1 Then
                    EsCredito = True
                End If

            Catch ex As Exception
                ' Any failure while reading the cells shows its message and leaves the dialog open
                ' without touching Ok.
                Mensaje.Mensaje(ex.Message, "", True, False, True)
                Exit Sub
            End Try

        Else
            ' For quotes, Referencia and ListaPrecios end up from the last checked row; with rows
            ' 2 and 5 checked, row 5 wins.
            If optCotizaciones.Checked Then
                'Obtener Referencia de la cotizacion
                For i As Integer = 0 To (Grid.Rows.Count - 1)
                    Dim contador As Integer = 0
                    If Grid(Grid.Columns("SEL").Index, i).Value = Nothing Then
                        Continue For
                    End If
                    contador += 1
                    Referencia = Grid(Grid.Columns("SERIE").Index, i).Value & "-" & Grid(Grid.Columns("FOLIO").Index, i).Value
                    ListaPrecios = Grid(Grid.Columns("LISTA_PRECIOS").Index, i).Value
                Next
            End If
        End If

        Try
            ' Documento, Serie and Folio come from the grid's current row, which need not be one
            ' of the checked rows.
            Documento = Grid(Grid.Columns("DOCUMENTO").Index, Grid.CurrentRow.Index).Value
            Serie = Grid(Grid.Columns("SERIE").Index, Grid.CurrentRow.Index).Value
            Folio = Grid(Grid.Columns("FOLIO").Index, Grid.CurrentRow.Index).Value

            strID = ""
            ' With IDs 12 and 15 checked, the loop builds "12,15," and the Mid call below trims it
            ' to "12,15".
            For i As Integer = 0 To (Grid.Rows.Count - 1)
                If Grid(Grid.Columns("SEL").Index, i).Value = Nothing Then
                    Continue For
                End If
                strID = strID & Grid(Grid.Columns("ID").Index, i).Value & ","
            Next
            ' With nothing checked, Ok is set False and the form stays open so the user can pick
            ' again.
            If Len(strID) = 0 Then
                Mensaje.Mensaje("Debes seleccionar un documento por lo menos para la referencia.", "", True, False, True)
                Ok = False
                Exit Sub
            End If
            strID = Mid(strID, 1, Len(strID) - 1)
            Ok = True
            ' The form closes only on this path, leaving the public fields for the caller to read.
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmReferencias_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Shows which customer the list is filtered by.
        txtCliente.Texto = Cliente

        ' The invoices option is visible only when the PAPER key in the DATOS section of Conf.ini
        ' reads true; it is False when the key is absent.
        Dim OmitirCFDI As Boolean = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAPER", False))
        optFacturas.Visible = OmitirCFDI

        ' The flags set the enabled state first, and the cascade below overrides it for the first
        ' flag that is set, in the order Cotizacion, Pedido, Remision, Factura.
        optRemisiones.Enabled = Remision
        optPedidos.Enabled = Pedido
        optCotizaciones.Enabled = Cotizacion

        ' With Cotizacion set, only the flag-based enabling applies and no option is checked here.
        If Cotizacion Then
        Else
            If Pedido Then
                optRemisiones.Enabled = False
                optPedidos.Enabled = True
                optCotizaciones.Enabled = True
                ' Setting Checked raises CheckedChanged, which runs Refrescada, so the grid is
                ' filled during Load. An order starts from quotes, a delivery note from orders and
                ' an invoice from delivery notes.
                optCotizaciones.Checked = True
            Else
                If Remision Then
                    optRemisiones.Enabled = False
                    optPedidos.Enabled = True
                    optPedidos.Checked = True
                    optCotizaciones.Enabled = True
                Else
                    If Factura Then
                        optRemisiones.Enabled = True
                        optRemisiones.Checked = True
                        optPedidos.Enabled = True
                        optCotizaciones.Enabled = True
                    End If

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Accepting runs Regresar, which closes the form only when the selection is valid.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        Regresar()
    End Sub

    Private Sub Grid_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs)
        Regresar()
    End Sub

    ''' <summary>
    ''' Only the SEL checkbox may be edited; cancelling every other column keeps the document data
    ''' read-only.
    ''' </summary>
    Private Sub Grid_CellBeginEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        Dim str_col As String = Grid.Columns(e.ColumnIndex).Name
        Select Case str_col
            Case "SEL"
                'Permite editar
            Case Else
                e.Cancel = True
        End Select

    End Sub



    Private Sub Grid_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub txtCliente_Load(sender As System.Object, e As System.EventArgs) Handles txtCliente.Load

    End Sub

    Private Sub Grid_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        ' F8 marks the current row's header with status 'C' in the table of the listed family.
        If e.KeyCode = Keys.F8 Then
            'Cancelar documento y quitarlo de la lista
            If Grid.Rows.Count >= 1 Then
                Dim Conexion As clsConexiones.clsConexiones = New clsConexiones.clsConexiones
                Dim Cm As SqlClient.SqlConnection = New SqlClient.SqlConnection
                Dim Id As Long

                If Not (Conexion.Conexion(Cm)) Then
                    Exit Sub
                End If
                ' The ID comes from the hidden ID column of the current row.
                Id = Grid("ID", Grid.CurrentRow.Index).Value

                If optCotizaciones.Checked Then
                    ' After the status changes to 'C', the STATUS='A' filter leaves this document
                    ' out of later refreshes.
                    Conexion.EjecutaSQL("update cotizaciones_cab set status='C' WHERE ID=" & Id, Cm)
                Else
                    If optPedidos.Checked Then
                        'Update CabeceraPedido
                        Conexion.EjecutaSQL("update PEDIDOS_cab set status='C' WHERE ID=" & Id, Cm)
                    Else
                        If optRemisiones.Checked Then
                            Conexion.EjecutaSQL("update REMISIONES_cab set status='C' WHERE ID=" & Id, Cm)
                        Else
                            If optFacturas.Checked Then
                                Conexion.EjecutaSQL("update FACTURAS_cab set status='C' WHERE ID=" & Id, Cm)
                            End If
                        End If
                    End If
                End If


                ' The row is removed locally without querying the database again; the next
                ' Refrescada rebuilds the list from the database.
                Grid.Rows.Remove(Grid.CurrentRow)

                Cm.Close()
            End If
            Exit Sub
        End If
        If e.KeyCode = Keys.F2 Then
            ' F2 acts only when the grid has a CODIGO column and the current cell is in it.
            If Grid.Columns.Contains("CODIGO") AndAlso Grid.Columns("CODIGO").Index = Grid.CurrentCell.ColumnIndex Then
                ' Creates an object by class name with late binding. If its lookup ends with OK,
                ' the chosen Codigo is written into the current row's CODIGO cell.
                Dim Mov As Object = Tardio("clsInventario.clsInventario")
                Mov.Mostrar("")
                If Mov.OK Then
                    Grid(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value = Mov.Codigo
                End If
                Mov = Nothing
                Exit Sub
            End If
        End If
    End Sub
End Class
