Imports System.Data.SqlClient

Partial Public Class frmPOS2024
    Inherits System.Windows.Forms.Form

    'Funcion que se ejecuta cuando el usuario desea ver un ticket anterior
    Private Sub btnUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUltimo.Click
        Dim L As New clsNotas
        Dim tabla As New DataTable
        Dim Tablas As String
        Dim Articulos As Double

        ' Viewing a saved ticket puts the form in read-only mode. Search, sale type, payment and
        ' item entry are all disabled.
        lblID.Enabled = False
        txtID.Enabled = False
        btnShow.Enabled = False

        ' Pressing Esc while viewing a saved ticket triggers the cancel button.
        CancelButton = btnCancelar
        btnGrabar.Enabled = False
        btnVenta1.Enabled = False
        btnVenta2.Enabled = False
        btnVenta3.Enabled = False
        btnVenta4.Enabled = False
        btnVenta5.Enabled = False
        btnVenta6.Enabled = False
        btnVenta7.Enabled = False
        btnVenta8.Enabled = False
        lblPago.Visible = False
        txtPago.Visible = False
        lblCambio.Visible = False
        txtCambio.Visible = False
        btnImprimir.Visible = True

        If Cancelar = True Then
            btnCancelar.Visible = True
        End If

        txtCodigo.Enabled = False
        lblCodigo.Enabled = False
        txtCantidad.Enabled = False
        lblCantidad.Enabled = False
        txtPrecio.Enabled = False
        lblPrecio.Enabled = False
        txtPDescto.Enabled = False
        lblPDescto.Enabled = False
        Borde.BorderColor = Color.Gray
        btnNuevo.Visible = True
        btnCFDI.Enabled = True

        Grid.Rows.Clear()
        Grid.Columns.Clear()

        'Obtiene el ID maximo para obtener la ultima nota generada
        If TIPOCAJA = "COBROS" Then
            ' This needs at least one ticket for this user. With none, MAX returns NULL and
            ' the screen goes back to a new sale.
            tabla = L.LeerSQL("SELECT MAX(ID) FROM CABEZAS_PAGOS WHERE USUARIO='" & Replace(txtUsuario.Texto, "'", "''") & "'")
            If IsDBNull(tabla(0)(0)) Then btnNuevo_Click(Nothing, EventArgs.Empty) : Exit Sub
            ID = tabla(0)(0) 'Este ID es el que le voy a mandar al usp para sacar los datos del ultimo ticket
        Else
            ' This needs at least one ticket for this user. With none, MAX returns NULL and
            ' the screen goes back to a new sale.
            tabla = L.LeerSQL("SELECT MAX(ID) FROM CABEZAS WHERE USUARIO='" & Replace(txtUsuario.Texto, "'", "''") & "'")
            If IsDBNull(tabla(0)(0)) Then btnNuevo_Click(Nothing, EventArgs.Empty) : Exit Sub
            ID = tabla(0)(0) 'Este ID es el que le voy a mandar al usp para sacar los datos del ultimo ticket
        End If

        'Esta consulta no varia, las partidas si
        If TIPOCAJA = "COBROS" Then
            tabla = L.LeerSQL("SELECT * FROM CABEZAS_PAGOS WHERE ID=" & ID) 'Ahora si tengo los tablemax
            ' Tablas is set only for COBROS. In the other branch it stays Nothing, which
            ' concatenates as an empty string, so the line queries below read from PARTIDAS.
            Tablas = "_PAGOS"
        Else
            tabla = L.LeerSQL("SELECT * FROM CABEZAS WHERE ID=" & ID) 'Ahora si tengo los tablemax
        End If

        Dim dr As DataRow = tabla(0)

        'Obtengo las caracteristicas del ticket final
        txtFecha.Fecha = dr.Item("FECHA")
        txtFolio.Texto = dr.Item("FOLIO")
        txtUsuario.Texto = dr.Item("USUARIO")
        lblNota.Tag = dr.Item("TIPO")

        If dr.Item("FORMA_PAGO") = "CRED" Then 'El CRED no existe en la base de datos, sirve en este programa para mostrar
            'que es un credito. En la BD se guarda como TRANS. El GartevikWin toma las ventas a credito de status P, EFE
            'y TRANS
        End If

        ' Only F and C disable cancelling. P shows the banner but leaves cancel as it was, and M
        ' blocks printing instead.
        Select Case dr.Item("STATUS") 'Para saber si se muestra o no la advertencia
            Case "A"
            Case "F" 'Ticket ya facturado
                lblStatus.Visible = True
                lblStatus.Text = "DOCUMENTO FACTURADO"
                btnCancelar.Enabled = False
            Case "C" 'Ticket cancelado
                lblStatus.Visible = True
                lblStatus.Text = "DOCUMENTO CANCELADO"
                btnCancelar.Enabled = False
            Case "P" 'Ticket cobrado
                lblStatus.Visible = True
                lblStatus.Text = "DOCUMENTO PAGADO"
                lblStatus.BackColor = Color.AliceBlue
            Case "M" 'Ticket no contabilizado ni afectado
                lblAbierta.Visible = True
                btnImprimir.Enabled = False
        End Select

        txtSubtotal.Valor = dr.Item("SUBTOTAL_ANTES_DESC")
        txtDescuento.Valor = dr.Item("DESCUENTO_MONTO")
        txtIVA.Valor = dr.Item("IVA")
        txtIEPS.Valor = dr.Item("IEPS")
        txtTotal.Valor = dr.Item("TOTAL")
        ' For example, 1234.5 shows as "1,234.50".
        lblTotal.Text = Format(dr.Item("TOTAL"), "#,##0.00")
        Observaciones = dr.Item("OBSERVACIONES")

        'Selecciono la nota que se vendio actualmente
        If btnVenta1.Text = dr.Item("TIPO") Then
            CambiaNota(1)
        ElseIf btnVenta2.Text = dr.Item("TIPO") Then
            CambiaNota(2)
        ElseIf btnVenta3.Text = dr.Item("TIPO") Then
            CambiaNota(3)
        ElseIf btnVenta4.Text = dr.Item("TIPO") Then
            CambiaNota(4)
        ElseIf btnVenta5.Text = dr.Item("TIPO") Then
            CambiaNota(5)
        ElseIf btnVenta6.Text = dr.Item("TIPO") Then
            CambiaNota(6)
        ElseIf btnVenta7.Text = dr.Item("TIPO") Then
            CambiaNota(7)
        ElseIf btnVenta8.Text = dr.Item("TIPO") Then
            CambiaNota(8)
        End If

        ID = dr.Item("ID")

        txtCliente.Texto = dr.Item("CLIENTE")
        txtCliente.Enabled = False

        Dim TablaCte As DataTable
        ' Quotes in the client key are doubled so the key stays one SQL literal.
        TablaCte = L.LeerSQL("SELECT NOMBRE FROM CLIENTES WHERE CLAVE='" & Replace(dr.Item("CLIENTE").ToString(), "'", "''") & "'")

        If TablaCte.Rows.Count > 0 Then
            txtNombreCliente.Texto = TablaCte(0)(0)
        End If

        'Generamos la consulta dependiendo de si lleva o no codigo de barras
        If ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMODINPOS", False) = False Then

            tabla = L.LeerSQL("SELECT PARTIDAS" & Tablas & ".NUM_PARTIDA, INVENTARIO.UMEDIDA AS [UMED], PARTIDAS" & Tablas & _
            ".CANTIDAD, PARTIDAS" & Tablas & ".CODIGO, INVENTARIO.DESCRIPCION,   PARTIDAS" & Tablas & _
            ".PRECIO_LISTA AS [PRECIO], PARTIDAS" & Tablas & _
            ".DESCUENTO_PORC AS [%DESCTO], PARTIDAS" & Tablas & _
            ".IVA_PORC AS [%IVA], PARTIDAS" & Tablas & _
            ".IEPS_PORC AS [%IEPS],   PARTIDAS" & Tablas & _
            ".SUBTOTAL_ANTES_DESC AS [SUBTOTAL], PARTIDAS" & Tablas & _
            ".DESCUENTO, PARTIDAS" & Tablas & _
            ".IVA, PARTIDAS" & Tablas & _
            ".IEPS,   PARTIDAS" & Tablas & _
            ".TOTAL, PARTIDAS" & Tablas & _
            ".PRECIO_POLITICA FROM PARTIDAS" & Tablas & _
            " INNER JOIN  INVENTARIO ON PARTIDAS" & Tablas & ".CODIGO = INVENTARIO.CODIGO " & _
            " WHERE PARTIDAS" & Tablas & ".IDVENTA = " & ID & " ORDER BY PARTIDAS" & Tablas & ".ID")
        Else

            tabla = L.LeerSQL("SELECT PARTIDAS" & Tablas & ".NUM_PARTIDA, INVENTARIO.UMEDIDA AS [UMED], PARTIDAS" & Tablas & _
            ".CANTIDAD, PARTIDAS" & Tablas & ".CODIGO, PARTIDAS" & Tablas & ".DESCRIPCION,   PARTIDAS" & Tablas & _
            ".PRECIO_LISTA AS [PRECIO], PARTIDAS" & Tablas & _
            ".DESCUENTO_PORC AS [%DESCTO], PARTIDAS" & Tablas & _
            ".IVA_PORC AS [%IVA], PARTIDAS" & Tablas & _
            ".IEPS_PORC AS [%IEPS],   PARTIDAS" & Tablas & _
            ".SUBTOTAL_ANTES_DESC AS [SUBTOTAL], PARTIDAS" & Tablas & _
            ".DESCUENTO, PARTIDAS" & Tablas & _
            ".IVA, PARTIDAS" & Tablas & _
            ".IEPS,   PARTIDAS" & Tablas & _
            ".TOTAL, PARTIDAS" & Tablas & _
            ".PRECIO_POLITICA FROM PARTIDAS" & Tablas & _
            " INNER JOIN  INVENTARIO ON PARTIDAS" & Tablas & ".CODIGO = INVENTARIO.CODIGO " & _
            " WHERE PARTIDAS" & Tablas & ".IDVENTA = " & ID & " ORDER BY PARTIDAS" & Tablas & ".ID")
        End If

        'Mostramos en el Grid
        With Grid
            .DataSource = tabla
            .Refresh()
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With

        AjustaGrid()
        ' This marks the form as showing an already saved ticket.
        Editar = True 'Agregado sept 19 2013. Servira luego para evitar duplicados
        'Sin embaro creo que si es necesario porque no podemos facturar este tipo de ventas
        txtPartidas.Texto = Grid.Rows.Count

        For i As Integer = 0 To Grid.Rows.Count - 1
            ' Val turns an empty or non-numeric cell into 0. For example, quantities 2 and 1.5
            ' give 3.5 articles.
            Articulos = Articulos + Val(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value)
        Next

        txtArticulos.Texto = Articulos

        btnUltimo.Enabled = False

        btnEnvio.Enabled = False

        L = Nothing

        ' DEVPOS tickets cannot be cancelled, even for a user allowed to cancel.
        If dr.Item("TIPO") = "DEVPOS" And Cancelar Then
            btnCancelar.Enabled = False
            Mensaje.Mensaje("Una devolución de punto de venta no se puede cancelar.", "", True, False, True)
        End If
    End Sub

    Private Sub imgSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgSync.Click
        ' IDP is reset before the dialog, so a cancelled dialog leaves no order linked to the
        ' sale.
        IDP = 0
        Dim Modulo As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "EMPRESA", "")
        ' EMPRESA prefixes the remote table name. For example, "ABC" reads ABC_DETALLE_PEDIDOS.
        ' Without it the order cannot be read, so nothing is done.
        If Modulo = "" Then Exit Sub

        Dim frm As New frmBajaPedido
        frm.ShowDialog()

        If frm.Ok = True Then

            IDP = frm.ID
            ' Both parts are kept in one field, for example "R1" and "urgente" give "R1/urgente".
            Observaciones = frm.Referencia & "/" & frm.Observaciones
            lblObservaciones.Visible = True
            lblObservaciones.Text = frm.Observaciones

            lblReferencia.Visible = True
            lblReferencia.Text = frm.Referencia

            Dim Sql As String = "SELECT CODIGO, CANTIDAD, PRECIO  FROM " & Modulo & "_DETALLE_PEDIDOS" & _
                " WHERE IDPEDIDO= " & IDP & " ORDER BY ID"

            Dim Servicio As New ws.wsPedidosOff
            Dim JSon As String = Servicio.LeerSQL(Sql)
            ' Only the first table of the returned DataSet is used. Its rows must carry CODIGO,
            ' CANTIDAD and PRECIO.
            Dim Tablas As DataSet = Newtonsoft.Json.JsonConvert.DeserializeObject(Of DataSet)(JSon)
            Dim Tabla As DataTable = Tablas.Tables(0)

            LLenaGridWS(Tabla)

            frm = Nothing

            ' After an order is loaded, its lines and price list can no longer be changed on
            ' screen.
            Grid.Enabled = False
            cboPrecio.Enabled = False

            DatosCliente()

        Else
        End If
    End Sub

    Private Sub LLenaGridWS(ByVal tabla As DataTable)

        Dim FT As New clsConexiones.clsConexiones
        Dim CT As New SqlClient.SqlConnection
        FT.Conexion(CT)

        Dim CODIGO, DESCRIPCION, UMEDIDA As String
        Dim DESCUENTO As Double
        Dim IVAPORC, IEPSPORC As Double
        Dim tmp As DataTable
        Dim Renglones As Integer

        Try
        For i As Integer = 0 To tabla.Rows.Count - 1
            'Consulto la descripcion
            tmp = FT.LeerSQL("SELECT DESCRIPCION, P_IVA, P_IEPS, UMEDIDA FROM INVENTARIO WHERE CODIGO='" & Replace(tabla(i)("CODIGO").ToString(), "'", "''") & "'", CT)

            CODIGO = tabla(i)("CODIGO")
            Dim CANTIDAD As Double = tabla(i)("CANTIDAD")
            Dim PRECIO As Double = tabla(i)("PRECIO")
            ' Lines loaded from a web order always start with no discount.
            DESCUENTO = 0

            If tmp.Rows.Count > 0 Then
                DESCRIPCION = tmp(0)("DESCRIPCION")
                IEPSPORC = tmp(0)("P_IEPS")
                IVAPORC = tmp(0)("P_IVA")
                UMEDIDA = tmp(0)("UMEDIDA")
            Else
                DESCRIPCION = ""
                IEPSPORC = 0
                IVAPORC = 0
                UMEDIDA = ""
            End If

            Meter(CODIGO, DESCRIPCION, UMEDIDA, CANTIDAD, PRECIO, IEPSPORC, IVAPORC, DESCUENTO)

            Renglones = Renglones + 1

        Next

        ' All inventory lookups share the one connection opened above, and it is closed only after
        ' the loop.
        Finally
            CT.Close()
        End Try

        AjustaGrid()

        For i As Integer = 0 To Grid.Rows.Count - 1
            Calculos(i, True)
        Next

        Totales()

    End Sub

    Private Sub frmPOS2018_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Focus returns to the code box only while it accepts input, not while a saved ticket is
        ' shown.
        If txtCodigo.Enabled = True Then txtCodigo.Enfoca()
    End Sub

    Private Sub btnTouch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim frm As New frmTouch
        frm.strPrecio = cboPrecio.Text
        frm.ShowDialog()

        txtCodigo.Enfoca()

    End Sub

    Private Sub btnPagar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPagar.Click

        'Cuando el Grid esta vacio
        If txtTotal.Valor = 0 Then
            Exit Sub
        End If

        Dim FP As New frmPantallaCobroNormal
        FP.Total = txtTotal.Valor
        FP.ShowDialog()
        ' If the payment screen is closed without confirming, nothing is saved or printed.
        If FP.Ok = False Then Exit Sub

        txtPago.Valor = FP.Pagado
        txtCambio.Valor = FP.Cambio
        Dim dtIng As DataTable = FP.dtIng
        dtIng.Rows(0)("REFERENCIA") = NotaActual & "-" & txtFolio.Texto
        Dim TOTALNOTA As Double = txtTotal.Valor

        lblCambio.Text = Format(Cambio, "#,##0.00")
        lblPago.Text = Format(Pagado, "#,##0.00")

        Cursor = Cursors.WaitCursor

        ' A return of 0 means nothing was saved, so printing, opening the drawer and taking the
        ' folio are all skipped.
        If Grabar(dtIng, "CONT") = 0 Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        'Si estoy en configuraciones de caja que NO imprimen vales por default, significa que la configuración del documento
        'LLAMADO fueron impresiones configurables, que NO incluian VALES IMPRESOS y por tanto me guié por el ID de la impresora
        'de vales. Ahora en este caso, que efectivamente si desean impresion de vales, tambien se sigue ese criterio
        'que hasta el dia de hoy sigue siendo verdadero.
        Dim Imprimir As Boolean = FP.Imprimir

        ' When no printed ticket is requested, only the drawer on the IMPRESORAPOS printer is
        ' opened.
        If Imprimir = True Then
            Me.Imprimir()
        Else
            Dim Ticket As New LibPrintTicketMatriz.Class1.CreaTicket
            Dim vImpresora As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
            Ticket.impresora = vImpresora
            Ticket.AbreCajon()
        End If

        ' The folio is recorded only after the save and the print or drawer step, and before the
        ' form is reset for the next note.
        GrabaFolio()

        NuevaNota()
        DameFolio()
        txtCodigo.Texto = ""
        txtCodigo.Enfoca()
        Total = 0
        txtTotal.Tag = 0
        txtTotal.Text = "0.00"
        Cursor = Cursors.Default

    End Sub

    Private Sub txtCliente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCliente.Load

    End Sub


    Private Sub lblCredi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCredi.Click

        Dim J As New clsConexiones.clsConexiones
        Dim C As New SqlClient.SqlConnection
        J.Conexion(C)
        ' This always updates CABEZAS, even in a COBROS till, and uses whatever ID the form holds.
        ' If no ticket was loaded, no row matches.
        J.EjecutaSQL("UPDATE CABEZAS SET PAGO=0, CAMBIO=0, FORMA_PAGO='CRED' WHERE ID=" & ID, C)
        C.Close()

        MsgBox("Ticket enviado a crédito")

    End Sub

    ''' <summary>
    ''' With right alignment, the text is right-aligned inside an 80-pixel-wide box that starts at
    ''' X. Any other alignment draws from X, Y with no box.
    ''' </summary>
    Private Sub ImprimeTexto(ByVal Texto As String, ByVal X As Integer, ByVal Y As Integer, ByVal Alineación As sAlineacion, ByVal e As System.Drawing.Printing.PrintPageEventArgs, Optional ByVal Tamaño As Integer = 12)

        Dim objFont As New Font("Arial", Tamaño)

        Dim t As New StringFormat

        If Alineación = sAlineacion.Derecha Then
            t.Alignment = StringAlignment.Far
            t.LineAlignment = StringAlignment.Far
            e.Graphics.DrawString(Texto, objFont, Brushes.Black, New Rectangle(X, Y, 80, objFont.Height), t)
        Else
            e.Graphics.DrawString(Texto, objFont, Brushes.Black, X, Y)
        End If
        objFont.Dispose() : t.Dispose()
    End Sub
End Class
