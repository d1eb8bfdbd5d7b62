' Prints sale notes and order sheets and keeps the action panel in step with the selected row of
' the notes grid. A grid selection stores IDNota, the folio, total, area and client, and enables
' buttons by the note's status. IDNota is the key both print handlers query, so a row must be
' selected before printing. PrintNordavio pages through sale lines with IDDetalle as a cursor, and
' PrintSysalor pages through order lines with RenglonesSysalor as a count of lines already
' printed. The day-print button gathers every grid row not in status "C" into a table and sends it
' to the thermal printer class.
Partial Public Class frmConsultasGartevik
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints one page of the sale note IDNota: header, client data and up to 30 lines. Each page
    ''' runs the line query again and relies on IDDetalle to skip lines already printed, so
    ''' IDDetalle must be below the first line's ID when the print job starts.
    ''' </summary>
    Private Sub PrintNordavio_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintNordavio.PrintPage
        Dim sFont As New Font("Arial", 12)
        Dim yPosition As Double = e.MarginBounds.Top
        Dim Totalizador As Double = 0.0
        Dim yTemp As Double = 12
        Dim Factor As Integer = 100

        Dim Cantidad As Double
        Dim Descripcion As String

        Dim Total As Double
        Dim P_Unitario As Double
        Dim Q As String
        Dim Fecha As String

        Factor = 100

        yTemp = 122 - Factor

        ImprimeTexto(gloEMPRESA, 200, 40, sAlineacion.Izquierda, e, 20)

        Dim dt As New DataTable
        Dim dP2 As New DataTable
        Dim Cli As New clsConexiones.clsConexiones


        Dim cn2 As New SqlClient.SqlConnection
        Dim TotalFactura As Double

        '****************** Cliente *********************

        Cli.Conexion(cn2)
        ' The inner join returns a row only if the note's CLIENTE matches a CLIENTES.CLAVE, and
        ' dt(0) below throws if no row comes back.
        Q = "SELECT        dbo.CLIENTES.*, dbo.CABEZAS.* FROM            dbo.CABEZAS INNER JOIN  dbo.CLIENTES ON dbo.CABEZAS.CLIENTE = dbo.CLIENTES.CLAVE WHERE ID=" & IDNota
        dt = Cli.LeerSQL(Q, cn2)
        ' The printed total comes from the header's TOTAL column and is not summed from the lines.
        TotalFactura = dt(0).Item("TOTAL")
        '************ Diseño de Orden de Compra ************

        dP2 = New DataTable

        ' Filtering on ID > IDDetalle and ordering by ID turns IDDetalle into a cursor, so each
        ' page starts right after the last line the previous page printed.
        Q = "SELECT   PARTIDAS.*, INVENTARIO.* " & _
            "FROM  PARTIDAS INNER JOIN  dbo.INVENTARIO ON PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO " & _
            "WHERE dbo.PARTIDAS.IDVENTA = " & IDNota & " AND ID>" & IDDetalle & _
            " ORDER BY PARTIDAS.ID"
        dP2 = Cli.LeerSQL(Q, cn2)
        ' Both reads are done, so the connection is closed before drawing and the rest of the page
        ' works from the two tables.
        cn2.Close()

        ImprimeTexto("FOLIO: " & txtFolio.Texto, 540, 40, sAlineacion.Izquierda, e, 12)

        Fecha = Format(Date.Now, "dd/MMM/yy")
        e.Graphics.DrawString(Fecha, sFont, Brushes.Black, 540, 80)
        sFont.Dispose()

        'Razon Social
        ImprimeTexto(dt(0).Item("NOMBRE"), 200, 70, sAlineacion.Izquierda, e, 12)
        'Calle
        ImprimeTexto(dt(0).Item("CALLE") & " " & dt(0).Item("NO_EXT"), 200, 90, sAlineacion.Izquierda, e, 12)
        'Colonia
        ImprimeTexto(dt(0).Item("COLONIA") & " " & dt(0).Item("CP"), 200, 110, sAlineacion.Izquierda, e, 12)

        '********************* ID de atencion se usa codigo de barras **********

        Dim Alto As Integer = 25
        Dim bCDB As Bitmap

        bCDB = clsCodigo.Codigo128(IDNota, False, Alto)
        If Not IsNothing(bCDB) Then bCDB.Dispose()

        ImprimeTexto(dt(0).Item("OBSERVACIONES"), 200, 120, sAlineacion.Izquierda, e, 12)

        yTemp = 160

        Dim cont As Integer = 0

        For Each dr As DataRow In dP2.Rows
            ' Updated before drawing, so when the page breaks IDDetalle holds the last line
            ' printed on it.
            IDDetalle = dr.Item("ID")
            Cantidad = dr.Item("CANTIDAD")

            Descripcion = Trim(dr.Item("DESCRIPCION"))

            P_Unitario = dr.Item("PRECIO_LISTA")
            Total = dr.Item("TOTAL")

            ImprimeTexto(Format(Cantidad, "#,##0.00"), 150, yTemp, sAlineacion.Derecha, e, 12)

            ImprimeTexto(Descripcion, 250, yTemp, sAlineacion.Izquierda, e, 12)

            ImprimeTexto(Format(P_Unitario, "#,##0.00"), 450, yTemp, sAlineacion.Derecha, e, 12)

            ImprimeTexto(Format(Total, "#,##0.00"), 560, yTemp, sAlineacion.Derecha, e, 12)

            yTemp = yTemp + 20

            cont = cont + 1
            ' With 45 lines, page one prints 30 and asks for another page, and page two queries
            ' IDs after the 30th, prints the last 15 and then the total.
            If CBool(cont = 30) Then
                e.HasMorePages = True
                ImprimeTexto("Partidas: " & cont, 400, 700, sAlineacion.Derecha, e, 12)
                cont = 0
                Return
            End If

        Next
        ' Reached only when the remaining lines fit on this page, so the total appears on the last
        ' page alone.
        ImprimeTexto("Total:", 400, 760, sAlineacion.Derecha, e, 12)
        ImprimeTexto(Format(TotalFactura, "#,##0.00"), 560, 760, sAlineacion.Derecha, e, 12)

    End Sub

    Private Sub GridListado_SelectionChanged(sender As Object, e As EventArgs) Handles GridListado.SelectionChanged
        Try
            ' CurrentRow is Nothing when the grid has no current row. The catch below then
            ' disables the action buttons, so a partly updated panel cannot act on the note.
            PosicionC = GridListado.CurrentRow.Index
            ' IDNota set here is the key that both print handlers and MostrarNota receive.
            IDNota = GridListado.Item("ID", PosicionC).Value
            Dim StatusActual As String = GridListado.Item("STATUS", PosicionC).Value
            txtFolio.Texto = GridListado.Item("FOLIO", PosicionC).Value
            ' The description searches return CLIENTE but no AREA or CLAVE column.
            Area = If(GridListado.Columns.Contains("AREA"), GridListado.Item("AREA", PosicionC).Value, "")
            txtTotal.Valor = GridListado.Item("TOTAL", PosicionC).Value
            Cliente = GridListado.Item(If(GridListado.Columns.Contains("CLAVE"), "CLAVE", "CLIENTE"), PosicionC).Value
            txtCliente.Texto = Cliente
            lblNota.Text = NotaActual

            btnImprimir.Enabled = True
            ' Each case sets only the controls it names, so any button a case leaves untouched
            ' keeps the state the previous selection gave it.
            Select Case StatusActual
                Case "A"
                    lblStatus.Visible = False
                    btnCFDI.Enabled = True
                    btnCancelar.Enabled = True
                    btnDevolucion.Enabled = True


                Case "F"
                    lblStatus.Visible = True
                    lblStatus.Text = "DOCUMENTO FACTURADO"
                    btnCancelar.Enabled = False
                    btnCFDI.Enabled = False
                    btnDevolucion.Enabled = False


                Case "C"
                    lblStatus.Visible = True
                    lblStatus.Text = "DOCUMENTO CANCELADO"
                    btnCancelar.Enabled = False
                    btnCFDI.Enabled = False
                    btnDevolucion.Enabled = False


                Case "P"
                    lblStatus.Visible = True
                    lblStatus.Text = "DOCUMENTO PAGADO"
                    lblStatus.BackColor = Color.AliceBlue
                    btnCFDI.Enabled = True

                Case "M"
                    btnImprimir.Enabled = False
                    btnCFDI.Enabled = False
                    btnCancelar.Enabled = False
                    btnDevolucion.Enabled = False

            End Select

            ' Checked after the status Select, so a DEVPOS note has these buttons disabled
            ' whatever its status.
            If CBool(NotaActual = "DEVPOS") Then
                btnCancelar.Enabled = False
                btnCFDI.Enabled = False
                btnDevolucion.Enabled = False
            End If

            ' FP picks the payment label: CRED also shows the balance fields, PED hides them, and
            ' any other value shows CONT with the balance hidden.
            If CBool(FP = "CRED") Then
                lblCredito.Visible = True
                lblCredito.Text = "CRED"
                lblSaldo.Visible = True
                txtSaldo.Visible = True

            ElseIf CBool(FP = "PED") Then
                lblCredito.Visible = True
                lblCredito.Text = "PED"
                lblSaldo.Visible = False
                txtSaldo.Visible = False
            Else
                lblCredito.Visible = True
                lblCredito.Text = "CONT"
                lblSaldo.Visible = False
                txtSaldo.Visible = False


            End If

            MostrarNota(IDNota)

            ' The refund entry controls are hidden on every new selection, and the normal action
            ' buttons return.
            btnCancelar.Visible = True
            btnImprimir.Visible = True
            txtMontoDevolucion.Visible = False
            lblDevolucion.Visible = False
            btnAceptar.Visible = False
            btnDevolucion.Visible = True
            btnCFDI.Visible = True

        Catch ex As Exception
            btnImprimir.Enabled = False
            btnCFDI.Enabled = False
            btnCancelar.Enabled = False
            btnDevolucion.Enabled = False
        End Try
    End Sub

    ' Order lines already printed on the earlier pages of the sheet being printed.
    Private RenglonesSysalor As Integer

    ''' <summary>
    ''' Prints one page of the order IDNota as a checklist of quantity and description in two
    ''' columns. RenglonesSysalor carries the lines already printed from page to page, and it is set
    ''' back to zero when the last line is printed.
    ''' </summary>
    Private Sub PrintSysalor_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintSysalor.PrintPage
        Dim sFont As New Font("Arial", 12)
        Dim yPosition As Double = e.MarginBounds.Top
        Dim Totalizador As Double = 0.0
        Dim xRefcli As Integer
        Dim yTemp As Double = 12
        Dim Factor As Integer = 100

        Dim Cantidad As Double
        Dim Descripcion As String

        Dim Total As Double
        Dim P_Unitario As Double
        Dim Q As String
        Dim Fecha As String

        Factor = 50

        yTemp = 150

        Dim dt As New DataTable(), dP2 As New DataTable
        Dim Cli As New clsConexiones.clsConexiones
        Dim cn2 As New SqlClient.SqlConnection

        '****************** Cliente *********************

        Cli.Conexion(cn2)
        ' The order header is looked up with the same IDNota the grid selection stored, and dt(0)
        ' below needs that order to exist.
        Q = "SELECT  * FROM   PEDIDOS WHERE ID=" & IDNota
        dt = Cli.LeerSQL(Q, cn2)

        '************ Diseño de Orden de Compra ************

        dP2 = New DataTable
        ' The full line list is read again on every page, and the lines printed on earlier pages
        ' are then removed from the front.
        Q = "SELECT        TOP (100) PERCENT dbo.DETALLE_PEDIDOS.CANTIDAD, dbo.INVENTARIO.DESCRIPCION FROM dbo.INVENTARIO INNER JOIN  dbo.DETALLE_PEDIDOS ON dbo.INVENTARIO.CODIGO = dbo.DETALLE_PEDIDOS.CODIGO WHERE dbo.DETALLE_PEDIDOS.IDPEDIDO = " & IDNota & "ORDER BY dbo.DETALLE_PEDIDOS.IDPEDIDO"
        dP2 = Cli.LeerSQL(Q, cn2)
        cn2.Close()
        ' Lines already printed on earlier pages are left off this one.
        For i As Integer = 1 To RenglonesSysalor
            dP2.Rows.RemoveAt(0)
        Next

        Dim Alto As Integer = 25
        Dim bCDB As Bitmap

        ' The barcode is placed in pbCodigos and drawn from there, at x 540 beside the order ID.
        bCDB = clsCodigo.Codigo128(IDNota, False, Alto)
        If Not IsNothing(bCDB) Then
            pbCodigos.Image = bCDB
        End If

        e.Graphics.DrawImage(pbCodigos.Image, 540, 50)

        '**************** ID de atencion se usa codigo de barras **********

        ImprimeTexto(IDNota, 540, 80, sAlineacion.Izquierda, e, 12)

        ImprimeTexto(Format(DameFechaPOS(), "dd/MMM/yy"), 400, 20, sAlineacion.Izquierda, e, 12)

        ImprimeTexto(Format(Date.Now, "HH:mm"), 500, 20, sAlineacion.Izquierda, e, 12)

        ImprimeTexto(dt(0).Item("REFERENCIA"), 30, 50, sAlineacion.Izquierda, e, 12)

        ImprimeTexto(dt(0).Item("OBSERVACIONES"), 30, 70, sAlineacion.Izquierda, e, 12)

        Dim ImpreRenglones As Integer

        ' Rows per column come from Conf.ini, DATOS section, key RENGLONESPEDIDO, falling back to
        ' 20.
        ImpreRenglones = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RENGLONESPEDIDO", 20)

        yTemp = 150

        xRefcli = 10
        Dim cont As Integer = 0

        For Each dr As DataRow In dP2.Rows
            Cantidad = dr.Item("CANTIDAD")

            Descripcion = Trim(dr.Item("DESCRIPCION"))

            ' Order sheets carry no prices; a blank rule is printed in their place.
            P_Unitario = 0
            Total = 0

            ImprimeTexto(Format(Cantidad, "#,##0.00"), xRefcli, yTemp, sAlineacion.Derecha, e, 12)

            ImprimeTexto(Descripcion, xRefcli + 100, yTemp, sAlineacion.Izquierda, e, 12)

            ImprimeTexto("_____________", xRefcli + 280, yTemp, sAlineacion.Derecha, e, 12)

            yTemp = yTemp + 20

            cont = cont + 1

            ' After ImpreRenglones rows the list moves to a second column at x 400, starting again
            ' at y 150. With 20 rows the first column runs from y 150 to 530. Once the second
            ' column is full too, the lines left go on a new page.
            If CBool(cont = ImpreRenglones) Then
                cont = 0
                yTemp = 150
                ' With 20 rows per column and 50 lines, the 40th line fills the second column and
                ' is not the last, so 40 is added to RenglonesSysalor and page two prints the
                ' remaining 10. With exactly 40 lines the 40th is the last one, so no empty page
                ' is requested.
                If xRefcli = 400 AndAlso dr IsNot dP2.Rows(dP2.Rows.Count - 1) Then
                    RenglonesSysalor += ImpreRenglones * 2
                    e.HasMorePages = True
                    Exit Sub
                End If
                xRefcli = 400
            End If

        Next
        ' Reset once every line is printed, so the next print job of an order starts from its
        ' first line.
        RenglonesSysalor = 0
        Exit Sub
    End Sub

    Private Sub GridListado_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridListado.CellContentClick

    End Sub

    Private Sub GridDetalle_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridDetalle.CellContentClick

    End Sub

    ''' <summary>
    ''' Builds a summary table (client, area, folio, amount) from the rows the grid holds and hands
    ''' it to the 80 mm thermal printer class with the search date range as its title.
    ''' </summary>
    Private Sub btnImpDia_Click(sender As Object, e As System.EventArgs) Handles btnImpDia.Click

        Dim TableP As New DataTable 'Creamos nuestra tabla
        TableP.Columns.Add("CLIENTE")
        TableP.Columns.Add("AREA")
        Dim ColumFolio As New DataColumn("FOLIO") '1ra columna de datos
        ColumFolio.DataType = Type.GetType("System.Int32")
        ColumFolio.DefaultValue = 0
        TableP.Columns.Add(ColumFolio)

        Dim ColumMonto As New DataColumn("MONTO") '2da columna de datos
        ColumMonto.DataType = Type.GetType("System.Double")
        ColumMonto.DefaultValue = 0

        TableP.Columns.Add(ColumMonto) 'Agregamos todas las columnas a nuestra tabla
        Dim RowNew As DataRow
        For i = 0 To GridListado.Rows.Count - 1
            ' Rows in status "C" are left out of the summary. The loop reads NOMBRE and AREA
            ' directly, so the grid must hold both columns.
            If GridListado.Item("STATUS", i).Value <> "C" Then

                RowNew = TableP.NewRow
                RowNew("FOLIO") = GridListado.Item("FOLIO", i).Value
                RowNew("MONTO") = GridListado.Item("TOTAL", i).Value
                RowNew("CLIENTE") = GridListado.Item("NOMBRE", i).Value
                RowNew("AREA") = GridListado.Item("AREA", i).Value
                TableP.Rows.Add(RowNew)
            End If
        Next

        Dim Termica As New clsTermica80.clsTermica
        ' The title is built from both date pickers in dd/MMM/yy form.
        Termica.ImprimeConcentradoGartevik(TableP, "Del " & txtFechaIni.Fecha.ToString("dd/MMM/yy") & " al " & txtFechaFin.Fecha.ToString("dd/MMM/yy"))

    End Sub

'    Private Structure SDatosTicket
'        Public ID As Long
'        Public Fecha As Date
'        Public Total As Double
'        Public Pago As Double
'        Public Saldo As Double
'        Public FormaPago As String
'        Public CorteZ As Boolean
'    End Structure

    Private Enum sAlineacion As Integer
        Izquierda = 1
        Centro = 2
        Derecha = 3
    End Enum

End Class
