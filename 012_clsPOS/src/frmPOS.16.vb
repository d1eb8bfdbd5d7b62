' Loads a saved sale or collection note into the POS form for viewing and holds a few small event
' handlers and data structures for the form. CargarNota reads the header from CABEZAS or
' CABEZAS_PAGOS (chosen by TIPOCAJA), fills the totals and status labels, looks up the client
' name, binds the note's items to a read-only grid and sums the quantities. DesbloqueoFecha is
' shared so other forms can call it: after a time-based key is entered, it moves future-dated
' sales and income/expense rows back to the POS date. The remaining handlers edit observations,
' open the orders dialog, zero a ticket's payment and reprice on a list change.
Imports ClassLibrary1
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports clsAccesos.clsAccesos
Imports clsPOS.modPOS
Imports clsMensaje.clsMensaje
Imports clases.clsCrearTablas
Imports clases.clsInventario
Imports clases.clsNotas
Imports clases.clsBanco
Imports clases.clsCliente
Imports clases.clsCalculos
Imports clases.clsAuxiliar
Imports clases.clsLotes
Imports clases.clsProveedor
Imports clases.clsCorte
Imports clases.clsRegla


Partial Public Class frmPOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts the form into view mode for one stored note; the ID argument shadows the form's own ID
    ''' member, which is set from the row further down.
    ''' </summary>
    Private Sub CargarNota(ByVal ID As Long)
        Grid.CancelEdit() : Grid.Columns.Clear() ' Mono throws clearing the columns of a cell still being edited

        ' Cons.Conexion prepares Con, which is closed both on the not-found exit and after the
        ' items are loaded.
        Dim Cons As New clsConexiones.clsConexiones

        Dim Con As New SqlClient.SqlConnection
        Cons.Conexion(Con)

        Dim CaEncabezado As String

        Dim dr As DataRow
        Dim dt As New DataTable

        btnCFDI.Enabled = True


        ' Locks the form for viewing: no ID lookup, no saving, no switching sale type, and no
        ' payment or change fields.
        lblID.Enabled = False
        txtID.Enabled = False
        btnShow.Enabled = False
        Me.CancelButton = btnCancelar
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

        ' The cancel button is only shown when the Cancelar flag is set; a canceled note disables
        ' it again below.
        If Cancelar = True Then
            btnCancelar.Visible = True
        End If

        ' For any cash type other than COBROS, CaEncabezado stays unset, and concatenating it adds
        ' nothing, so the item query below reads plain PARTIDAS instead of PARTIDAS_PAGOS.
        If TIPOCAJA = "COBROS" Then
            dt = Cons.LeerSQL("SELECT * FROM CABEZAS_PAGOS WHERE ID=" & ID, Con)
            CaEncabezado = "_PAGOS"
        Else
            dt = Cons.LeerSQL("SELECT * FROM CABEZAS WHERE ID=" & ID, Con)
        End If


        ' With no header row, the grid has already been cleared, so the form is left empty apart
        ' from the message.
        If dt.Rows.Count = 0 Then
            Mensaje.Mensaje("No existe la nota", "", True, False, True)
            Con.Close()
            Exit Sub
        End If

        dr = dt(0)
        txtFecha.Fecha = dr("FECHA")
        txtFolio.Texto = dr("FOLIO")
        txtUsuario.Texto = dr("USUARIO")
        lblNota.Tag = dr("TIPO")

        ' Credit sales set EsCreditazo and show the credit caption on lblAbierta.
        If dr("FORMA_PAGO") = "CRED" Then
            EsCreditazo = True
            lblAbierta.Visible = True
            lblAbierta.Text = "VENTA A CREDITO"
        End If


        ' Status A shows nothing extra. M shows lblAbierta with whatever caption it already has
        ' (the credit text if set just above) and disables printing.
        Select Case dr("STATUS")
            Case "A"

            Case "F"
                lblStatus.Visible = True
                lblStatus.Text = "DOCUMENTO FACTURADO"

            Case "C"
                lblStatus.Visible = True
                lblStatus.Text = "DOCUMENTO CANCELADO"
                btnCancelar.Enabled = False

            Case "P"
                lblStatus.Visible = True
                lblStatus.Text = "DOCUMENTO PAGADO"
                lblStatus.BackColor = Color.AliceBlue

            Case "M"
                lblAbierta.Visible = True
                btnImprimir.Enabled = False

        End Select

        ' Runs after the status switch, so an emitted CFDI overwrites the status caption.
        ' Observaciones is loaded only in this case.
        If dr("CFDI") = True Then
            lblStatus.Visible = True
            lblStatus.Text = "CFDI EMITIDO"

            Observaciones = dr("OBSERVACIONES")
        End If

        txtSubtotal.Valor = dr("SUBTOTAL_ANTES_DESC")
        txtDescuento.Valor = dr("DESCUENTO_MONTO")
        txtIVA.Valor = dr("IVA")
        txtIEPS.Valor = dr("IEPS")
        txtTotal.Valor = dr("TOTAL")

        lblTotal.Text = Format(dr("TOTAL"), "#,##0.00")

        ' The note's TIPO is matched against the captions of the eight sale buttons, first match
        ' wins; if no caption matches, CambiaNota is not called.
        If btnVenta1.Text = dr("TIPO") Then
            CambiaNota(1)
        ElseIf btnVenta2.Text = dr("TIPO") Then
            CambiaNota(2)
        ElseIf btnVenta3.Text = dr("TIPO") Then
            CambiaNota(3)
        ElseIf btnVenta4.Text = dr("TIPO") Then
            CambiaNota(4)
        ElseIf btnVenta5.Text = dr("TIPO") Then
            CambiaNota(5)
        ElseIf btnVenta6.Text = dr("TIPO") Then
            CambiaNota(6)
        ElseIf btnVenta7.Text = dr("TIPO") Then
            CambiaNota(7)
        ElseIf btnVenta8.Text = dr("TIPO") Then
            CambiaNota(8)
        End If

        ' Me is needed because the parameter named ID hides the form member.
        Me.ID = dr("ID")
        txtCliente.Texto = dr("CLIENTE")
        txtCliente.Enabled = False

        ' Single quotes in the client key are doubled for the SQL literal; if no client row is
        ' found, the name box keeps its previous text.
        dt = Cons.LeerSQL("SELECT NOMBRE FROM CLIENTES WHERE CLAVE='" & Replace(CStr(dr("CLIENTE")), "'", "''") & "'", Con)
        If dt.Rows.Count > 0 Then
            txtNombreCliente.Texto = dt(0)(0)
        End If

        ' The inner join drops any item whose CODIGO has no INVENTARIO row, and ordering by the
        ' item table's ID keeps capture order. The aliases (UMED, PRECIO, %DESCTO and so on)
        ' become the grid's column names.
        dt = Cons.LeerSQL("SELECT PARTIDAS" & CaEncabezado & ".NUM_PARTIDA, " & _
            "INVENTARIO.UMEDIDA AS [UMED], " & _
            "PARTIDAS" & CaEncabezado & ".CANTIDAD, " & _
            "PARTIDAS" & CaEncabezado & ".CODIGO, " & _
            "INVENTARIO.DESCRIPCION,  " & _
            " PARTIDAS" & CaEncabezado & ".PRECIO_LISTA AS [PRECIO], " & _
            "PARTIDAS" & CaEncabezado & ".DESCUENTO_PORC AS [%DESCTO], " & _
            "PARTIDAS" & CaEncabezado & ".IVA_PORC AS [%IVA], " & _
            "PARTIDAS" & CaEncabezado & ".IEPS_PORC AS [%IEPS],  " & _
            " PARTIDAS" & CaEncabezado & ".SUBTOTAL_ANTES_DESC AS [SUBTOTAL], " & _
            "PARTIDAS" & CaEncabezado & ".DESCUENTO, " & _
            "PARTIDAS" & CaEncabezado & ".IVA, " & _
            "PARTIDAS" & CaEncabezado & ".IEPS,  " & _
            " PARTIDAS" & CaEncabezado & ".TOTAL, " & _
            "PARTIDAS" & CaEncabezado & ".PRECIO_POLITICA " & _
            "FROM PARTIDAS" & CaEncabezado & _
            " INNER JOIN  INVENTARIO ON PARTIDAS" & CaEncabezado & _
            ".CODIGO = INVENTARIO.CODIGO " & _
            " WHERE PARTIDAS" & CaEncabezado & ".IDVENTA = " & _
            ID & " ORDER BY PARTIDAS" & CaEncabezado & ".ID", Con)


        ' Binding regenerates the columns cleared at the top; editing is limited to code and whole
        ' rows are selected.
        With Grid
            .DataSource = dt
            .Refresh()
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

        End With

        ajustaGrid()
        ' AllowUserToAddRows was switched off first, so Rows.Count is the number of items with no
        ' blank new-row counted.
        txtPartidas.Texto = Grid.Rows.Count

        ' Adds up CANTIDAD across rows, skipping nulls; quantities 2 and 1.5 give 3.5 articles.
        Dim cont As Integer, Acum As Double
        For cont = 0 To Grid.Rows.Count - 1
            If Grid(Grid.Columns("CANTIDAD").Index, cont).Value Is DBNull.Value = False Then
                Acum = Acum + Val(Grid(Grid.Columns("CANTIDAD").Index, cont).Value)
            End If
        Next
        txtArticulos.Texto = Acum
        Con.Close()

        ' QUANOLIA is read from the DATOS section of Conf.ini next to the program, defaulting to
        ' False when absent.
        Dim Quanolia As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "QUANOLIA", False)
        If Quanolia = True Then
            btnNuevo.Visible = True
            btnNuevo.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' An empty answer (blank text or Cancel) keeps the current Observaciones, so this box cannot
    ''' clear it.
    ''' </summary>
    Private Sub btnObservaciones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnObservaciones.Click
        Dim Obser As String = InputBox("Observaciones del anticipo", "", Observaciones)
        If Obser <> "" Then Observaciones = Obser
    End Sub

    Private Sub lblAbierta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAbierta.Click
        DesbloqueoFecha(lblAbierta.Text)
    End Sub

    ''' <summary>The date lock's unlock, shared with POS 2024's label of the same lock.</summary>
    Friend Shared Sub DesbloqueoFecha(ByVal Leyenda As String)

        ' Only acts when the label shows the exact date-lock message; any other caption, such as
        ' the credit one, does nothing.
        If Leyenda = "NO PUEDES VENDER CON UNA FECHA INFERIOR A LA ULTIMA VENTA" Then
            Dim clave As String, CLAVESEC As String

            clave = InputBox("¿Clave de desbloqueo por fecha?", "¿Clave de desbloqueo por fecha?")
            If clave = "" Then Exit Sub
            ' The key is the current month, hour, day and minute, two digits each; at 14:05 on day
            ' 09 of month 03 it is 03140905, so it only matches within that minute.
            CLAVESEC = Format(Now, "MM")
            CLAVESEC = CLAVESEC & Now.ToString("HH")
            CLAVESEC = CLAVESEC & Format(Now, "dd")
            CLAVESEC = CLAVESEC & Now.ToString("mm")

            If clave = CLAVESEC Then
                Dim Cons As New clsConexiones.clsConexiones
                Dim Con As New SqlClient.SqlConnection
                Cons.Conexion(Con)

                ' Every CABEZAS and INGRESOS_EGRESOS row dated after the POS date is set to that
                ' date, comparing against the yyyyMMdd text.
                Dim Fecha As String = Format(DameFechaPOS, "yyyyMMdd")
                Cons.EjecutaSQL("UPDATE CABEZAS SET FECHA='" & Fecha & "' WHERE FECHA>'" & Fecha & "'", Con)
                Cons.EjecutaSQL("UPDATE INGRESOS_EGRESOS SET FECHA='" & Fecha & "' WHERE FECHA>'" & Fecha & "'", Con)
                Con.Close()

                ' The form has to be reopened to pick up the moved rows.
                Mensaje.Mensaje("Las ventas fuera de fecha se añadieron a la venta de hoy", "Cierra el punto de venta y vuelve a abrir", True, False, True)
            Else
                Mensaje.Mensaje("Clave de desbloqueo incorrecta", "", True, False, True)
            End If
        End If

    End Sub

    Private Sub txtID_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtID.Load

    End Sub

    Private Sub txtDescuentoGeneral_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescuentoGeneral.Load

    End Sub

    Private Sub Panel4_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint

    End Sub

    ''' <summary>
    ''' The orders dialog receives the note currently held in ID and is shown modally.
    ''' </summary>
    Private Sub btnQuanolia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuanolia.Click
        Dim frm2 As New frmOrdenes
        frm2.IDVenta = ID
        frm2.ShowDialog()

    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCredi.Click
        'En caso de que se olvide marcar el ticket a crédito

        Dim Cons As New clsConexiones.clsConexiones
        Dim Con As New SqlClient.SqlConnection
        Cons.Conexion(Con)
        ' Only PAGO and CAMBIO are zeroed for the current ID; FORMA_PAGO and the on-screen labels
        ' are left as they are.
        Cons.EjecutaSQL("UPDATE CABEZAS SET PAGO=0, CAMBIO=00 WHERE ID=" & ID, Con)
        Con.Close()

        MsgBox("Ticket enviado a crédito")

    End Sub

    Private Sub cboPrecio_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPrecio.SelectedIndexChanged
        ' Changing the selection while the combo is disabled does not reprice the items.
        If cboPrecio.Enabled = False Then Exit Sub
        CambiaPrecios()

    End Sub

    ''' <summary>
    ''' These are value types, so copying one out of an array or list gives a separate copy; changes
    ''' must be assigned back to take effect.
    ''' </summary>
    Public Structure PromoCabezas
        Public Clave As String
        Public Aplica As Boolean
        Public Precio As Double
        Public Descto As Double
        Public PrecioOferta As Double
        Public Acumulativa As Boolean
        Public Sustitutiva As Boolean
        ''' <summary>
        ''' Arrays inside the structure are references, so copies of the structure share the same
        ''' array contents.
        ''' </summary>
        Public Doctos() As String
    End Structure

    Private Structure PromoDesctos
        Public Clave As String
        Public Vigencia As Boolean
        Public FechaI As Date
        Public FechaF As Date
        Public Cantidad As Double
        Public Codigos() As String
        Public Doctos() As String
        Public Acumulados As Double
        Public PDescto As Double
    End Structure

    ''' <summary>
    ''' Contenido holds one PromoKittsDetalle per component, and each component has its own price
    ''' and tax rates.
    ''' </summary>
    Private Structure PromoKitts
        Public Clave As String
        Public Vigencia As Boolean
        Public FechaI As Date
        Public FechaF As Date
        Public Contenido() As PromoKittsDetalle
        Public Doctos() As String
        Public Acumulados As Double
        Public MontoReal As Double
        Public CantidadKitts As Double
        Public PrecioOferta As Double
        Public HayPromocion As Boolean
    End Structure

    Private Structure PromoKittsDetalle
        Public Codigo As String
        Public Cantidad As Double
        Public Precio As Double
        Public PIEPS As Double
        Public PIVA As Double
        Public Encontrado As Boolean
    End Structure

    ''' <summary>
    ''' Carries both the offer price and per-row tracking data (Renglon, Acumulados, MontoReal)
    ''' alongside the tax rates.
    ''' </summary>
    Private Structure PromoParts
        Public Clave As String
        Public Descripcion As String
        Public Vigencia As Boolean
        Public FechaI As Date
        Public FechaF As Date
        Public Cantidad As Double
        Public PrecioOferta As Double
        Public SeAplica As String
        Public Codigos() As String
        Public Doctos() As String
        Public Acumulados As Double
        Public MontoReal As Double
        Public PrecioPromedio As Double
        Public HayPromocion As Boolean
        Public Renglon As Integer
        Public Costo As Double
        Public PIEPS As Double
        Public PIVA As Double
    End Structure

    Private Structure PromoPrecios
        Public Clave As String
        Public Vigencia As Boolean
        Public FechaI As Date
        Public FechaF As Date
        Public Cantidad As Double
        Public ListaPrecios As Integer
        Public Codigos() As String
        Public Doctos() As String
        Public Acumulados As Double
    End Structure

    ''' <summary>
    ''' Holds the values of one item row, including its discount, VAT and IEPS rates.
    ''' </summary>
    Private Structure RenglonLLeno
        Public Codigo As String
        Public Precio As Double
        Public Cantidad As Double
        Public PDescto As Double
        Public PIVA As Double
        Public PIEPS As Double
        Public Descripcion As String
    End Structure

    ''' <summary>
    ''' Dim inside a Structure declares Public fields, the same as the Public members of the other
    ''' structures.
    ''' </summary>
    Private Structure TallayColor
        Dim Talla As String
        Dim Color As String
    End Structure

    ''' <summary>
    ''' Holds the settings of one sale type: price list, which discounts may be captured, whether
    ''' the client is captured, and the document used for accounts receivable.
    ''' </summary>
    Private Structure TiposNota
        Public Nota As String
        Public Descripcion As String
        Public Precio As Integer
        Public CapturarDesctoPartidas As Boolean
        Public CapturarDesctoCabezas As Boolean
        Public PRECIO_CABEZA As Boolean
        Public MODIFICAR_PRECIOS As Boolean
        Public LISTA_PRECIOS As Integer
        Public DesctoGeneral As Double
        Public CapturarCliente As Boolean
        Public CxC As Boolean
        Public Docto_CxC As String
    End Structure

    ''' <summary>
    ''' Pairs an item code with a size-and-color text and its quantity.
    ''' </summary>
    Private Structure sTallaColor
        Public Codigo As String
        Public strTallaColor As String
        Public Cantidad As Double
    End Structure
End Class
