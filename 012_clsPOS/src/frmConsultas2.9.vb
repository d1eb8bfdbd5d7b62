' Prints a sales note and an order picking sheet, and loads the note chosen in GridListado into
' the side panel. GridListado_SelectionChanged sets shared fields such as IDNota, which both print
' handlers read to query the database. Each print handler runs once per page and rebuilds the page
' from fresh queries. It resumes where the last page stopped through a field that survives between
' calls: IDDetalle for the note and RenglonesSysalor for the picking sheet.
Imports System.Drawing.Printing
Imports System.Data.SqlClient

Partial Public Class frmConsultas2
    Inherits System.Windows.Forms.Form

    Private Structure SDatosTicket
        Dim ID As Long
        Dim Fecha As DateTime
        Dim Total As Double
        Dim Pago As Double
        Dim Saldo As Double
        Dim FormaPago As String
        Dim CorteZ As Boolean
    End Structure

    ''' <summary>
    ''' Alignment passed to ImprimeTexto. The handlers use Derecha for the number columns and
    ''' Izquierda for text.
    ''' </summary>
    Private Enum sAlineacion
        Izquierda = 1
        Centro = 2
        Derecha = 3
    End Enum


    ''' <summary>
    ''' Runs once per page. Each call re-reads the header and only the lines whose ID is above
    ''' IDDetalle, so a page begins after the last line drawn. For example, a note with 45 lines
    ''' prints 30 lines and asks for another page, and then prints the remaining 15 with the total.
    ''' </summary>
    Private Sub PrintNordavio_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintNordavio.PrintPage
        Dim fuente As New Font("Arial", 12)
        Dim Y As Double = e.MarginBounds.Top
        Dim subTotal As Double = 0.0
        Dim YInicio As Double = 12
        Dim XInicio As Integer = 100


        Dim Descripcion As String
        Dim Cantidad As Double
        Dim Precio As Double
        Dim Total As Double

        YInicio = 122 - XInicio
        ImprimeTexto(gloEMPRESA, 200, 40, sAlineacion.Izquierda, e, 20)

        'CONSULTA DE DATOS DE LA NOTA 
        Dim Conexion As New clsConexiones.clsConexiones()
        Dim ConnSQL As New SqlClient.SqlConnection()
        Dim sSQL As String
        Dim DatosEmpresa As New DataTable()

        Dim TotalGeneral As Double
        Dim dtDetalle As New DataTable()

        Conexion.Conexion(ConnSQL)
        Try

            ' Joins the note header to its client. Row 0 supplies TOTAL and the client fields
            ' printed below. If the note has no header row, indexing row 0 throws after Finally
            ' closes the connection, and the page is not drawn.
            sSQL = "SELECT        dbo.CLIENTES.*, dbo.CABEZAS.* FROM            dbo.CABEZAS INNER JOIN " & _
            " dbo.CLIENTES ON dbo.CABEZAS.CLIENTE = dbo.CLIENTES.CLAVE " & _
            "WHERE ID=" & IDNota

            DatosEmpresa = Conexion.LeerSQL(sSQL, ConnSQL)

            TotalGeneral = DatosEmpresa(0).Item("TOTAL")

            ' Lines come back in PARTIDAS.ID order, so comparing against IDDetalle works as a
            ' cursor across pages.
            sSQL = "SELECT   PARTIDAS.*, INVENTARIO.* FROM  PARTIDAS INNER JOIN  dbo.INVENTARIO ON PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO" & _
            " WHERE dbo.PARTIDAS.IDVENTA = " & IDNota & " AND ID>" & IDDetalle & " ORDER BY PARTIDAS.ID"
            dtDetalle = Conexion.LeerSQL(sSQL, ConnSQL)
        Finally
            ' Closes the connection whether or not a query or the TOTAL read threw.
            ConnSQL.Close()
        End Try


        ImprimeTexto("FOLIO: " & txtFolio.Texto, 540, 40, sAlineacion.Izquierda, e, 12)
        Dim fech As String
        ' The printed date is the moment of printing, not the note's own date.
        fech = Format(DateTime.Now, "dd/MMM/yy")
        e.Graphics.DrawString(fech, fuente, Brushes.Black, 540, 80)

        ImprimeTexto(DatosEmpresa(0).Item("NOMBRE"), 200, 70, sAlineacion.Izquierda, e, 12)
        ImprimeTexto(DatosEmpresa(0).Item("CALLE") & " " & DatosEmpresa(0).Item("NO_EXT"), 200, 90, sAlineacion.Izquierda, e, 12)
        ImprimeTexto(DatosEmpresa(0).Item("COLONIA") & " " & DatosEmpresa(0).Item("CP"), 200, 110, sAlineacion.Izquierda, e, 12)

        Dim altocodigo As Integer = 25
        Dim CodigoBarras As Bitmap
        CodigoBarras = clsCodigo.Codigo128(IDNota, False, altocodigo)
        If Not IsNothing(CodigoBarras) Then CodigoBarras.Dispose()
        ImprimeTexto(DatosEmpresa(0).Item("OBSERVACIONES"), 200, 120, sAlineacion.Izquierda, e, 12)


        YInicio = 160
        Dim cuenta As Integer = 0

        ' IDDetalle is updated before the line is drawn, so on the 30th line it already holds that
        ' line's ID when the page ends.
        For Each row As DataRow In dtDetalle.Rows

            'Tomar datos
            IDDetalle = row.Item("ID")
            Cantidad = row.Item("CANTIDAD")
            Descripcion = Trim(row.Item("DESCRIPCION"))
            Precio = row.Item("PRECIO_LISTA")
            Total = row.Item("TOTAL")
            ImprimeTexto(Format(Cantidad, "#,##0.00"), 150, YInicio, sAlineacion.Derecha, e, 12)
            ImprimeTexto(Descripcion, 250, YInicio, sAlineacion.Izquierda, e, 12)
            ImprimeTexto(Format(Precio, "#,##0.00"), 450, YInicio, sAlineacion.Derecha, e, 12)
            ImprimeTexto(Format(Total, "#,##0.00"), 560, YInicio, sAlineacion.Derecha, e, 12)

            YInicio = YInicio + 20

            cuenta = cuenta + 1
            ' After 30 lines the page shows the count at Y=700 and ends early. Only the last page
            ' reaches the total below.
            If cuenta = 30 Then
                ImprimeTexto("Partidas: " & cuenta, 400, 700, sAlineacion.Derecha, e, 12)
                cuenta = 0

                e.HasMorePages = True
                'Seteas esto si quieres qu ese imprima las siguientes paginas
                Exit Sub
            End If

        Next
        ' The total printed is the header's TOTAL column, not a sum of the lines printed on this
        ' page.
        ImprimeTexto("Total:", 400, 760, sAlineacion.Derecha, e, 12)
        ImprimeTexto(Format(TotalGeneral, "#,##0.00"), 560, 760, sAlineacion.Derecha, e, 12)

    End Sub

    ''' <summary>
    ''' Loads the selected document into the panel and sets which buttons are enabled. Any
    ''' exception, such as CurrentRow being Nothing while the grid rebinds, is caught and disables
    ''' the action buttons, so a partly updated panel cannot act on the note.
    ''' </summary>
    Private Sub GridListado_SelectionChanged(sender As Object, e As EventArgs) Handles GridListado.SelectionChanged
        Try

            Dim Status As String
            ' This row index is used for every cell read below.
            PosicionC = GridListado.CurrentRow.Index

            IDNota = GridListado.Item("ID", PosicionC).Value
            NotaActual = GridListado.Item("TIPO", PosicionC).Value
            UsuarioElaboro = GridListado.Item("USUARIO", PosicionC).Value
            Status = GridListado.Item("STATUS", PosicionC).Value
            FP = GridListado.Item("FORMA_PAGO", PosicionC).Value

            txtCliente.Texto = GridListado.Item("CLIENTE", PosicionC).Value
            txtFolio.Texto = GridListado.Item("FOLIO", PosicionC).Value
            txtSubtotal.Valor = GridListado.Item("SUBTOTAL_ANTES_DESC", PosicionC).Value
            txtDescuento.Valor = GridListado.Item("DESCUENTO_MONTO", PosicionC).Value
            txtIVA.Valor = GridListado.Item("IVA", PosicionC).Value
            txtIEPS.Valor = GridListado.Item("IEPS", PosicionC).Value
            txtTotal.Valor = GridListado.Item("TOTAL", PosicionC).Value

            Cliente = GridListado.Item("CLIENTE", PosicionC).Value
            Observaciones = GridListado.Item("OBSERVACIONES", PosicionC).Value


            lblNota.Text = NotaActual
            ' Status codes: A active, F invoiced, C cancelled, P paid, M (print disabled). Print is
            ' enabled for every other code, which changes no other buttons.
            btnImprimir.Enabled = True
            Select Case Status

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

                ' P enables only CFDI. Cancelar and Devolucion keep whatever state the previously
                ' selected row left them in, and the AliceBlue back colour is not reset by the
                ' other cases.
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

            'SI ES DEVOLUCIÓN NO PUEDES CANCELAR
            If NotaActual = "DEVPOS" Then
                ' A DEVPOS note overrides the status result, even for C or M: cancelling and
                ' returns are turned off and CFDI is turned on.
                btnCancelar.Enabled = False
                btnCFDI.Enabled = True
                btnDevolucion.Enabled = False
            End If

            ' CRED is the only payment form that shows the balance. Any value other than CRED or
            ' PED, including an empty one, is labelled CONT.
            If FP = "CRED" Then
                lblCredito.Visible = True
                lblCredito.Text = "CRED"
                lblSaldo.Visible = True
                txtSaldo.Visible = True
            ElseIf FP = "PED" Then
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
            ' If MostrarNota throws, the Catch disables the action buttons and skips the
            ' visibility reset below.
            MostrarNota(IDNota)

            ' Restores the normal button layout and hides the return amount entry left from a
            ' return in progress.
            btnCancelar.Visible = True
            btnImprimir.Visible = True
            txtMontoDevolucion.Visible = False
            lblDevolucion.Visible = False
            btnAceptar.Visible = False
            btnDevolucion.Visible = True
            btnCFDI.Visible = True

        Catch Exc As Exception
            btnImprimir.Enabled = False
            btnCFDI.Enabled = False
            btnCancelar.Enabled = False
            btnDevolucion.Enabled = False
        End Try

    End Sub

    ' Order lines already printed on the earlier pages of the sheet being printed.
    Private RenglonesSysalor As Integer

    ''' <summary>
    ''' Prints an order picking sheet in two columns with a signature line per item. Lines that do
    ''' not fit in the two columns go on to further pages.
    ''' </summary>
    Private Sub PrintSysalor_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintSysalor.PrintPage

        Dim fuente As New Font("Arial", 12)
        Dim Y As Double = e.MarginBounds.Top
        Dim subTotal As Double = 0.0
        Dim YInicio As Double = 12
        Dim XInicio As Integer = 50


        Dim Descripcion As String
        Dim Cantidad As Double
        Dim Total As Double

        YInicio = 150


        'CONSULTA DE DATOS DE LA NOTA
        Dim Conexion As New clsConexiones.clsConexiones()
        Dim ConnSQL As New SqlClient.SqlConnection()
        Dim sSQL As String
        Dim DatosEmpresa As New DataTable()

        Conexion.Conexion(ConnSQL)

        ' The order header supplies REFERENCIA and OBSERVACIONES from row 0.
        sSQL = "SELECT  * FROM   PEDIDOS WHERE ID=" & IDNota
        DatosEmpresa = Conexion.LeerSQL(sSQL, ConnSQL)

        Dim dtDetalle As New DataTable()
        sSQL = "SELECT        TOP (100) PERCENT dbo.DETALLE_PEDIDOS.CANTIDAD, dbo.INVENTARIO.DESCRIPCION " & _
               "FROM dbo.INVENTARIO INNER JOIN  dbo.DETALLE_PEDIDOS ON dbo.INVENTARIO.CODIGO = dbo.DETALLE_PEDIDOS.CODIGO " & _
               "WHERE dbo.DETALLE_PEDIDOS.IDPEDIDO = " & IDNota & "ORDER BY dbo.DETALLE_PEDIDOS.IDPEDIDO"

        dtDetalle = Conexion.LeerSQL(sSQL, ConnSQL)

        ConnSQL.Close()
        ' Lines already printed on earlier pages are left off this one.
        For i As Integer = 1 To RenglonesSysalor
            ' Always removing row 0 drops the first RenglonesSysalor rows, which relies on each
            ' read returning rows in the same order. With 20 lines per column, page 2 drops 40
            ' rows. If fewer rows come back than the count, RemoveAt throws.
            dtDetalle.Rows.RemoveAt(0)
        Next

        Dim altocodigo As Integer = 25
        Dim CodigoBarras As Bitmap
        CodigoBarras = clsCodigo.Codigo128(IDNota, False, altocodigo)
        ' If Codigo128 returns Nothing, whatever image pbCodigos already holds is drawn instead.
        If Not IsNothing(CodigoBarras) Then pbCodigos.Image = CodigoBarras
        e.Graphics.DrawImage(pbCodigos.Image, 540, 50)

        ImprimeTexto(IDNota, 540, 80, sAlineacion.Izquierda, e, 12)

        ' The date comes from DameFechaPOS while the time beside it is the current clock.
        ImprimeTexto(Format(DameFechaPOS, "dd/MMM/yy"), 400, 20, sAlineacion.Izquierda, e, 12)
        ImprimeTexto(Format(DateTime.Now, "HH:mm"), 500, 20, sAlineacion.Izquierda, e, 12)

        ImprimeTexto(DatosEmpresa(0).Item("REFERENCIA"), 30, 50, sAlineacion.Izquierda, e, 12)
        ImprimeTexto(DatosEmpresa(0).Item("OBSERVACIONES"), 30, 70, sAlineacion.Izquierda, e, 12)

        ' Lines per column are read from RENGLONESPEDIDO in the DATOS section of Conf.ini in the
        ' application folder.
        Dim numRenglonesPedido As Integer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RENGLONESPEDIDO", 20)
        YInicio = 150
        ' X of the first column. The second column is at 400.
        Dim Posicion As Integer = 10

        Dim cuenta As Integer = 0

        For Each row As DataRow In dtDetalle.Rows

            'Tomar datos
            Cantidad = row.Item("CANTIDAD")
            Descripcion = Trim(row.Item("DESCRIPCION"))


            ImprimeTexto(Format(Cantidad, "#,##0.00"), Posicion, YInicio, sAlineacion.Derecha, e, 12)
            ImprimeTexto(Descripcion, Posicion + 100, YInicio, sAlineacion.Izquierda, e, 12)
            ImprimeTexto("_____________", Posicion + 280, YInicio, sAlineacion.Derecha, e, 12)
            YInicio = YInicio + 20
            cuenta = cuenta + 1
            ' Once a column is full, Y resets to 150 and printing moves to X=400 for the second
            ' column. Once the second is full too, the lines left go on a new page.
            If cuenta = numRenglonesPedido Then
                cuenta = 0
                YInicio = 150
                ' A new page is requested only when the second column is full and rows remain.
                ' With 20 per column, 40 rows fit exactly on one page. With 41 rows,
                ' RenglonesSysalor becomes 40 and page 2 prints the last row.
                If Posicion = 400 AndAlso row IsNot dtDetalle.Rows(dtDetalle.Rows.Count - 1) Then
                    RenglonesSysalor += numRenglonesPedido * 2
                    e.HasMorePages = True
                    Exit Sub
                End If
                Posicion = 400
            End If

        Next
        ' Reset on the final page so the next print job starts from the first line.
        RenglonesSysalor = 0

    End Sub

    Private Sub GridListado_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridListado.CellContentClick

    End Sub
    Private Sub GridDetalle_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridDetalle.CellContentClick

    End Sub
End Class
