Imports System.Data.SqlClient

''' <summary>
''' The sale routines of the keyboard POS that its other pieces call: saving a paid note (Grabar), its
''' ticket (Imprimir), the next note (NuevaNota), the freeze while a payment or an air-time sale is open,
''' the quick user switch, the credit sale, the scale, the customer data and filling a line from its code.
''' </summary>
Partial Public Class frmPOS
    Inherits System.Windows.Forms.Form

    ''' <summary>The legend of the note type and price list in use (frmPOS_Load colours it).</summary>
    Friend WithEvents lblLeyendaNota As New System.Windows.Forms.Label
    Private XMONTO_DESC_SOLIC As Double
    Private XMONTO_DESCUENTO As Double
    Private XMONTO_MOV As Double

    ''' <summary>
    ''' Records the note as paid with the payment rows of dtFPago, in one transaction: stock out (when each
    ''' sale moves stock), header, lines and income. Returns the note ID, or 0 when nothing was saved.
    ''' </summary>
    Private Function Grabar(ByVal dtFPago As DataTable) As Long
        Dim oData As New clsConexiones.clsConexiones
        Dim Conn As New SqlConnection
        If oData.Conexion(Conn) = False Then Return 0
        Dim Trans As SqlTransaction = Conn.BeginTransaction("VENTA")
        Try
            Dim n As Integer
            Dim Filas As Integer = 0
            Dim dblTotal As Double = 0
            For n = 0 To Grid.Rows.Count - 1
                If Grid.Item(Grid.Columns("CANTIDAD").Index, n).Value Is Nothing OrElse Grid.Item(Grid.Columns("CANTIDAD").Index, n).Value Is DBNull.Value Then Exit For
                If Val(Grid.Item(Grid.Columns("CANTIDAD").Index, n).Value) = 0 Or Len(Grid.Item(Grid.Columns("DESCRIPCION").Index, n).Value & "") = 0 Then Exit For
                dblTotal += Grid.Item(Grid.Columns("PRECIO").Index, n).Value * Grid.Item(Grid.Columns("CANTIDAD").Index, n).Value
                Filas += 1
            Next

            If GloCadaVenta Then
                Dim Inve As New clsMinv.clsMinv
                Inve.Inicializa(False, True)
                For n = 0 To Filas - 1
                    Inve.AddPartida("V", Grid.Item(Grid.Columns("CODIGO").Index, n).Value, Val(Grid.Item(Grid.Columns("CANTIDAD").Index, n).Value), 0,
                                    Grid.Item(Grid.Columns("PRECIO").Index, n).Value, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, "",
                                    NotaActual, Val(txtFolio.Texto), False, True, "MATRIZ", "", False, "I", 0)
                Next
                Inve.SalidaAtomica(txtFecha.Fecha, Val(txtFolio.Texto), Conn, Trans, False, False, True)
            End If

            Dim clsDocto As New clsCrearTablas.clsCrearTablas
            Dim tblCabeza As DataTable = clsDocto.Cabeza
            Dim rngCabeza As DataRow = tblCabeza.NewRow
            rngCabeza("TIPO") = NotaActual
            rngCabeza("FECHA") = txtFecha.Fecha
            rngCabeza("FOLIO") = txtFolio.Texto
            rngCabeza("HORA") = TimeOfDay
            rngCabeza("USUARIO") = txtUsuario.Texto
            rngCabeza("CLIENTE") = txtCliente.Texto
            rngCabeza("CAJA") = GlobalCaja
            rngCabeza("STATUS") = "A"
            rngCabeza("REFERENCIA") = NotaActual & "-" & txtFolio.Texto
            rngCabeza("OBSERVACIONES") = Observaciones
            rngCabeza("SUBTOTAL_ANTES_DESC") = txtSubtotal.Valor
            rngCabeza("DESCUENTO_PORC") = 0
            rngCabeza("DESCUENTO_MONTO") = txtDescuento.Valor
            rngCabeza("SUBTOTAL_DESP_DESC") = txtSubtotal.Valor - txtDescuento.Valor
            rngCabeza("IVA") = txtIVA.Valor
            rngCabeza("IEPS") = txtIEPS.Valor
            rngCabeza("TOTAL") = txtTotal.Valor
            rngCabeza("TOTALANTESDESC") = dblTotal
            rngCabeza("TOTALPRECIO1") = txtTotal.Valor
            ' A credit sale keeps the down payment as PAGO; a cash sale what was handed over.
            If VentaCredito Then
                rngCabeza("CLIENTE") = ClienteCredito
                rngCabeza("PAGO") = Pagado
                rngCabeza("CAMBIO") = 0
                rngCabeza("FORMA_PAGO") = "CRED"
            Else
                rngCabeza("PAGO") = Pagado
                rngCabeza("CAMBIO") = Cambio
                rngCabeza("FORMA_PAGO") = Fpago
            End If
            tblCabeza.Rows.Add(rngCabeza)

            Dim tblPartidas As DataTable = clsDocto.Partidas(False, False)
            Dim rng As DataRow
            For n = 0 To Filas - 1
                rng = tblPartidas.NewRow
                rng("TIPO_PROCTO") = "I"
                rng("NUM_PARTIDA") = n + 1
                rng("CODIGO") = Grid.Item(Grid.Columns("CODIGO").Index, n).Value
                rng("PRECIO_LISTA") = Grid.Item(Grid.Columns("PRECIO").Index, n).Value
                rng("PRECIO_SIVA") = PrecioSINIVA(Grid.Item(Grid.Columns("PRECIO").Index, n).Value, Val(Grid.Item(Grid.Columns("%IEPS").Index, n).Value & ""), Val(Grid.Item(Grid.Columns("%IVA").Index, n).Value & ""))
                rng("CANTIDAD") = Grid.Item(Grid.Columns("CANTIDAD").Index, n).Value
                rng("SUBTOTAL_ANTES_DESC") = Grid.Item(Grid.Columns("SUBTOTAL").Index, n).Value
                rng("DESCUENTO_UNI") = 0
                rng("IVA_PORC") = Val(Grid.Item(Grid.Columns("%IVA").Index, n).Value & "")
                rng("IEPS_PORC") = Val(Grid.Item(Grid.Columns("%IEPS").Index, n).Value & "")
                rng("DESCUENTO_PORC") = Val(Grid.Item(Grid.Columns("%DESCTO").Index, n).Value & "")
                rng("UMEDIDA") = Grid.Item(Grid.Columns("UMED").Index, n).Value
                rng("PRECIO_CON_DESC") = Grid.Item(Grid.Columns("PREC_DESC").Index, n).Value
                rng("DESCUENTO") = Grid.Item(Grid.Columns("DESCUENTO").Index, n).Value
                rng("SUBTOTAL_DESP_DESC") = Grid.Item(Grid.Columns("SUBTOTAL").Index, n).Value - Grid.Item(Grid.Columns("DESCUENTO").Index, n).Value
                rng("IVA") = Grid.Item(Grid.Columns("IVA").Index, n).Value
                rng("IEPS") = Grid.Item(Grid.Columns("IEPS").Index, n).Value
                rng("TOTAL") = Grid.Item(Grid.Columns("TOTAL").Index, n).Value
                rng("PRECIO1") = Grid.Item(Grid.Columns("PRECIO").Index, n).Value
                rng("COSTO") = oData.DameCosto(Grid.Item(Grid.Columns("CODIGO").Index, n).Value, Conn, Trans, 0)
                rng("APLICO_POLITICA") = False
                rng("PRECIO_POLITICA") = rng("PRECIO_SIVA")
                tblPartidas.Rows.Add(rng)
            Next

            Dim VR As New clsNotas
            ' A loaded open note is replaced by the paid one.
            If AbiertaCargada Then
                VR.EjecutaSQLAtomico("DELETE FROM CABEZAS WHERE ID=" & ID, Conn, Trans)
                VR.EjecutaSQLAtomico("DELETE FROM PARTIDAS WHERE IDVENTA=" & ID, Conn, Trans)
            End If
            ID = VR.GrabaDoctoAtomico(tblCabeza, tblPartidas, Conn, Trans, False, False)
            If dtFPago IsNot Nothing Then VR.GrabaIngresoAtomico(dtFPago, txtFecha.Fecha, Conn, Trans, ID)
            ' A customer's paid sale (not MOSTR) earns its loyalty points with Conf.ini ACUMULA, the points the cancel paths take back;
            ' a credit note (CRED) earns them when it is paid off (frmAbonoTickets).
            If CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ACUMULA", False)) AndAlso rngCabeza("FORMA_PAGO").ToString <> "CRED" Then AcumulaPuntosAtomicoAbonos(rngCabeza("CLIENTE").ToString, ID, 1, 0, Conn, Trans)
            Trans.Commit()
            Conn.Close()
        Catch ex As Exception
            Trans.Rollback()
            Conn.Close()
            Mensaje.Mensaje("No fue posible registrar la venta.", ex.Message, True, False, True)
            Return 0
        End Try
        ' The stock the sale took goes to the cloud when Cloud.ini CAMBIOEXIST asks for it.
        Call New clsProcedures.clsProcedures().EnviarExistenciasCloud()
        Return ID
    End Function

    ''' <summary>The ticket of the saved note on the ticket printer (Conf.ini IMPRESORAPOS).</summary>
    Private Sub Imprimir()
        Call New clsTermica80.clsTermica().Imprime(ID)
    End Sub

    ''' <summary>An empty note, the counter customer and the grid open again.</summary>
    Private Sub NuevaNota()
        Limpiar()
        DescongelaXpago()
        AbiertaCargada = False
        ID = 0
        Pagado = 0
        Cambio = 0
    End Sub

    ''' <summary>While a payment is being taken the note can not be changed.</summary>
    Private Sub CongelaXPago()
        Grid.Enabled = False
        btnGrabar.Enabled = False
    End Sub

    Public Sub DescongelaXpago()
        Grid.Enabled = True
        btnGrabar.Enabled = True
        txtPago.Enabled = False
    End Sub

    ''' <summary>While the air-time program (TA.exe) sells, the note waits; tmrTA opens it again.</summary>
    Private Sub CongelaxTA()
        Me.Cursor = Cursors.WaitCursor
        CongelaXPago()
    End Sub

    ''' <summary>Another cashier signs in without closing the POS.</summary>
    Private Sub CambiazoUsuario()
        Dim F As New frmCambioUsuario
        F.ShowDialog()
        If F.Ok Then txtUsuario.Texto = GlobalUsuario
    End Sub

    ''' <summary>The note goes on credit: frmCreditazo takes the customer and the down payment, tmrRevisaPagoCredito saves it.</summary>
    Private Sub NotaACredito()
        If txtTotal.Valor = 0 Then
            Mensaje.Mensaje("No puedes registrar una venta en 0.", "", True, False, True)
            Exit Sub
        End If
        CongelaXPago()
        TicketPagado = False
        FCredito = New frmCreditazo
        FCredito.TotalAPagar = txtTotal.Valor
        FCredito.Show()
        tmrRevisaPagoCredito.Enabled = True
    End Sub

    ''' <summary>Reads the weight the scale on Conf.ini PUERTO sends; tmrBascula writes it into the quantity.</summary>
    Private Sub LeerPuerto()
        Try
            If Not SerialPort1.IsOpen Then
                SerialPort1.PortName = Puerto
                SerialPort1.Open()
            End If
            ValorRecibido = Val(QuitaRaros(SerialPort1.ReadExisting()))
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Mensaje.Mensaje("No es posible leer la báscula.", ex.Message, True, False, True)
        End Try
    End Sub

    ''' <summary>Name, credit and balance of the customer typed; an unknown key goes back to MOSTR.</summary>
    Private Sub DatosCliente()
        If Len(txtCliente.Texto) = 0 Then txtCliente.Texto = "MOSTR"
        Dim Cn As New clsConexiones.clsConexiones()
        Dim CnA As New SqlConnection
        If Not Cn.Conexion(CnA) Then Exit Sub
        Dim TablaC As DataTable = Cn.LeerSQL("SELECT NOMBRE, CREDITO, SALDO FROM CLIENTES WHERE CLAVE='" & txtCliente.Texto.Replace("'", "''") & "'", CnA)
        CnA.Close()
        If TablaC.Rows.Count = 0 Then
            Mensaje.Mensaje("El cliente con la clave " & txtCliente.Texto & " no se encontró.", "", True, False, True)
            txtCliente.Texto = "MOSTR"
            txtNombreCliente.Texto = ""
            CreditoPermitido = False
        Else
            txtNombreCliente.Texto = TablaC.Rows(0)("NOMBRE") & ""
            CreditoPermitido = Not IsDBNull(TablaC.Rows(0)("CREDITO")) AndAlso CBool(TablaC.Rows(0)("CREDITO"))
            txtSaldo.Visible = CreditoPermitido
            lblSaldo.Visible = CreditoPermitido
            txtSaldo.Valor = Val(TablaC.Rows(0)("SALDO") & "")
        End If
    End Sub

    ''' <summary>Description, taxes and unit of the code on the line, then its amounts.</summary>
    Private Sub LLenaRenglon(ByVal Renglon As Integer)
        Dim Codigo As String = Grid(Grid.Columns("CODIGO").Index, Renglon).Value
        Dim Con As New clsConexiones.clsConexiones
        Dim CnAdmin As New SqlConnection
        If Not Con.Conexion(CnAdmin) Then Exit Sub
        Dim row As DataRow = Con.BuscaCodigo(Codigo, "DESCRIPCION, P_IVA, P_IEPS, UMEDIDA", CnAdmin)
        CnAdmin.Close()
        If row(0) Is DBNull.Value Then
            Mensaje.Mensaje("Código desconocido", "", True, False, True)
            Grid(Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
        Else
            Grid(Grid.Columns("DESCRIPCION").Index, Renglon).Value = row("DESCRIPCION")
            Grid(Grid.Columns("%IVA").Index, Renglon).Value = row("P_IVA")
            Grid(Grid.Columns("%IEPS").Index, Renglon).Value = row("P_IEPS")
            Grid(Grid.Columns("UMED").Index, Renglon).Value = row("UMEDIDA").ToString()
            Calculos(Renglon)
        End If
    End Sub

    ''' <summary>Cash paid in txtPago: it must cover the total; the change is shown and the note saved.</summary>
    Private Sub txtPago_Avanza() Handles txtPago.Avanza
        If txtPago.Valor < txtTotal.Valor Then
            Mensaje.Mensaje("El pago no cubre el total de la venta.", "", True, False, True)
            txtPago.Enfoca()
            Exit Sub
        End If
        Pagado = txtPago.Valor
        Cambio = txtPago.Valor - txtTotal.Valor
        txtCambio.Valor = Cambio
        Fpago = "CONT"
        Dim INGRESOS As New DataTable("INGRESOS")
        INGRESOS.Columns.Add("TIPO")
        INGRESOS.Columns.Add("CONCEPTO")
        INGRESOS.Columns.Add("REFERENCIA")
        INGRESOS.Columns.Add("STATUS")
        INGRESOS.Columns.Add("OBSERVACIONES")
        INGRESOS.Columns.Add("CANTIDAD", GetType(Double))
        INGRESOS.Columns.Add("IMPORTE", GetType(Double))
        INGRESOS.Rows.Add("I", "EFECT", NotaActual & "-" & txtFolio.Texto, "A", "VENTA DE CONTADO " & txtFecha.Texto, txtTotal.Valor, txtTotal.Valor)
        CerrarVenta(INGRESOS)
    End Sub

    ''' <summary>frmFPago (payment forms) closed: with Ok the note is saved with its payment rows.</summary>
    Private Sub tmrRevisaPago_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrRevisaPago.Tick
        ' A sales-only till (VENTAS) saves the note without payment rows: the collecting till charges it.
        If TIPOCAJA = "VENTAS" And TicketPagado Then
            tmrRevisaPago.Enabled = False
            CerrarVenta(Nothing)
            Exit Sub
        End If
        If FP Is Nothing OrElse FP.Visible Then Exit Sub
        tmrRevisaPago.Enabled = False
        If Not FP.Ok Then
            FP = Nothing
            DescongelaXpago()
            Exit Sub
        End If
        Pagado = FP.Pagado
        Cambio = FP.Cambio
        txtPago.Valor = Pagado
        txtCambio.Valor = Cambio
        Dim dtIng As DataTable = FP.dtIng
        FP = Nothing
        CerrarVenta(dtIng)
    End Sub

    ''' <summary>Saves the paid note, prints its ticket, takes the next folio and starts a new note.</summary>
    Private Sub CerrarVenta(ByVal dtFPago As DataTable)
        Me.Cursor = Cursors.WaitCursor
        If Grabar(dtFPago) = 0 Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim Impri As Boolean = True
        If PreguntarImprimir Then
            Dim Frm As New frmPreguntar
            Frm.ShowDialog()
            Impri = Frm.Ok
        End If
        If Impri Then Imprimir()
        GrabaFolio()
        NuevaNota()
        Me.Cursor = Cursors.Default
    End Sub

End Class
