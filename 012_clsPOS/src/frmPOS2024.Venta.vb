Imports System.Data.SqlClient

''' <summary>
''' The sale routines of POS 2024 that its other pieces call: paying (Pagar -> btnPagar), saving the note
''' paid (Grabar), open (GrabarAbierta) or laid away (Apartalo), its ticket, the folio in Folios.fol, the
''' next note, open notes shown and cancelled, a line's price, the pack multiple, the quick user switch,
''' and the sale switched off after the Z cut.
''' </summary>
Partial Public Class frmPOS2024
    Inherits System.Windows.Forms.Form

    Private Sub Pagar()
        btnPagar_Click(btnPagar, EventArgs.Empty)
    End Sub

    ''' <summary>Records the note paid with the payment rows of dtIng. Returns its ID, or 0 when nothing was saved.</summary>
    Private Function Grabar(ByVal dtIng As DataTable, ByVal TipoNota As String) As Long
        Return GuardaNota("A", TipoNota, dtIng)
    End Function

    ''' <summary>
    ''' Header and lines of the grid in one transaction (stock out first when each sale moves stock and the
    ''' note is not left open); a loaded open note is replaced. Returns the note ID or 0.
    ''' </summary>
    Private Function GuardaNota(ByVal Estado As String, ByVal FormaPago As String, ByVal dtIng As DataTable) As Long
        Dim oData As New clsConexiones.clsConexiones
        Dim Conn As New SqlConnection
        If oData.Conexion(Conn) = False Then Return 0
        Dim Trans As SqlTransaction = Conn.BeginTransaction("VENTA")
        Try
            Dim Filas As New List(Of Integer)
            Dim dblTotal As Double = 0
            For n As Integer = 0 To Grid.Rows.Count - 1
                If Len(Grid.Item(Grid.Columns("CODIGO").Index, n).Value & "") = 0 Or Val(Grid.Item(Grid.Columns("CANTIDAD").Index, n).Value & "") = 0 Then Continue For
                dblTotal += Val(Grid.Item(Grid.Columns("PRECIO").Index, n).Value & "") * Val(Grid.Item(Grid.Columns("CANTIDAD").Index, n).Value & "")
                Filas.Add(n)
            Next

            If GloCadaVenta And Estado = "A" Then
                Dim Inve As New clsMinv.clsMinv
                Inve.Inicializa(False, True)
                For Each n As Integer In Filas
                    Inve.AddPartida("V", Grid.Item(Grid.Columns("CODIGO").Index, n).Value, Val(Grid.Item(Grid.Columns("CANTIDAD").Index, n).Value), 0,
                                    Val(Grid.Item(Grid.Columns("PRECIO").Index, n).Value & ""), txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, "",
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
            rngCabeza("STATUS") = Estado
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
            rngCabeza("PAGO") = txtPago.Valor
            rngCabeza("CAMBIO") = txtCambio.Valor
            rngCabeza("FORMA_PAGO") = FormaPago
            tblCabeza.Rows.Add(rngCabeza)

            Dim tblPartidas As DataTable = clsDocto.Partidas(False, False)
            Dim rng As DataRow
            Dim Num As Integer = 0
            For Each n As Integer In Filas
                Num += 1
                Dim Precio As Double = Val(Grid.Item(Grid.Columns("PRECIO").Index, n).Value & "")
                Dim Cantidad As Double = Val(Grid.Item(Grid.Columns("CANTIDAD").Index, n).Value & "")
                rng = tblPartidas.NewRow
                rng("TIPO_PROCTO") = "I"
                rng("NUM_PARTIDA") = Num
                rng("CODIGO") = Grid.Item(Grid.Columns("CODIGO").Index, n).Value
                rng("PRECIO_LISTA") = Precio
                rng("PRECIO_SIVA") = PrecioSINIVA(Precio, Val(Grid.Item(Grid.Columns("%IEPS").Index, n).Value & ""), Val(Grid.Item(Grid.Columns("%IVA").Index, n).Value & ""))
                rng("CANTIDAD") = Cantidad
                ' The 2024 grid keeps the percentages only: the amounts are worked out from the price without taxes.
                Dim PDescto As Double = Val(Grid.Item(Grid.Columns("%DESCTO").Index, n).Value & "")
                Dim PIEPS As Double = Val(Grid.Item(Grid.Columns("%IEPS").Index, n).Value & "")
                Dim PIVA As Double = Val(Grid.Item(Grid.Columns("%IVA").Index, n).Value & "")
                rng("SUBTOTAL_ANTES_DESC") = rng("PRECIO_SIVA") * Cantidad
                rng("DESCUENTO_UNI") = 0
                rng("IVA_PORC") = PIVA
                rng("IEPS_PORC") = PIEPS
                rng("DESCUENTO_PORC") = PDescto
                rng("UMEDIDA") = Grid.Item(Grid.Columns("UMED").Index, n).Value & ""
                rng("PRECIO_CON_DESC") = Precio * (1 - PDescto / 100)
                rng("DESCUENTO") = rng("SUBTOTAL_ANTES_DESC") * PDescto / 100
                rng("SUBTOTAL_DESP_DESC") = rng("SUBTOTAL_ANTES_DESC") - rng("DESCUENTO")
                rng("IEPS") = rng("SUBTOTAL_DESP_DESC") * PIEPS / 100
                rng("IVA") = (rng("SUBTOTAL_DESP_DESC") + rng("IEPS")) * PIVA / 100
                rng("TOTAL") = Val(Grid.Item(Grid.Columns("TOTAL").Index, n).Value & "")
                rng("PRECIO1") = Precio
                rng("COSTO") = oData.DameCosto(Grid.Item(Grid.Columns("CODIGO").Index, n).Value, Conn, Trans, 0)
                rng("APLICO_POLITICA") = False
                rng("PRECIO_POLITICA") = rng("PRECIO_SIVA")
                ' The service line keeps the description frmPagoServicios captured, the others their line note.
                rng("OBSERVACIONES") = If(rng("CODIGO") = "SERV", Grid.Item(Grid.Columns("DESCRIPCION").Index, n).Value, Grid.Item(Grid.Columns("OBSERVACIONES").Index, n).Value) & ""
                tblPartidas.Rows.Add(rng)
            Next

            Dim VR As New clsNotas
            If AbiertaCargada Then
                VR.EjecutaSQLAtomico("DELETE FROM CABEZAS WHERE ID=" & ID, Conn, Trans)
                VR.EjecutaSQLAtomico("DELETE FROM PARTIDAS WHERE IDVENTA=" & ID, Conn, Trans)
            End If
            ID = VR.GrabaDoctoAtomico(tblCabeza, tblPartidas, Conn, Trans, False, False)
            If dtIng IsNot Nothing Then VR.GrabaIngresoAtomico(dtIng, txtFecha.Fecha, Conn, Trans, ID)
            If Len(Direccion) > 0 Then
                Dim cmdDir As New SqlCommand("UPDATE CABEZAS SET DIRECCION=@DIRECCION WHERE ID=@ID", Conn, Trans)
                cmdDir.Parameters.AddWithValue("@DIRECCION", Direccion)
                cmdDir.Parameters.AddWithValue("@ID", ID)
                cmdDir.ExecuteNonQuery()
            End If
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
        If Estado = "A" Then
            ' The stock the sale took goes to the cloud when Cloud.ini CAMBIOEXIST asks for it.
            Call New clsProcedures.clsProcedures().EnviarExistenciasCloud()
            ' A sold order of the order app is marked delivered (STATUS E), as 010 does with its orders.
            If IDP > 0 Then
                Call New ws.wsPedidosOff().EjecutaSQL("UPDATE " & ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "EMPRESA", "") & "_PEDIDOS SET STATUS='E' WHERE ID=" & IDP)
                IDP = 0
            End If
        End If
        Return ID
    End Function

    ''' <summary>Keeps the note open (status M) under the reference typed in frmAbierta, when Conf.ini ABIERTAS allows it.</summary>
    Private Function GrabarAbierta() As Long
        If Not CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABIERTAS", False)) Then Return 0
        If txtTotal.Valor = 0 Then
            Mensaje.Mensaje("No puedes registrar una venta en 0.", "", True, False, True)
            Return 0
        End If
        Dim frm As New frmAbierta
        frm.ShowDialog()
        If frm.Ok = False Then Return 0
        Observaciones = frm.Referencia
        Dim IDAbierta As Long = GuardaNota("M", "", Nothing)
        If IDAbierta > 0 Then
            Mensaje.Mensaje("Nota abierta registrada con éxito.", "", True, False, True)
            GrabaFolio()
            NuevaNota()
            DameFolio()
        End If
        Return IDAbierta
    End Function

    ''' <summary>Lays the note away (open, payment form APART) after frmApartado confirmed it, and prints it.</summary>
    Private Sub Apartalo()
        Observaciones = "APARTADO " & FAP.Referencia
        If GuardaNota("M", "APART", Nothing) = 0 Then Exit Sub
        Imprimir()
        GrabaFolio()
        NuevaNota()
        DameFolio()
    End Sub

    ''' <summary>Loads one of the open notes when Conf.ini ABIERTAS allows them and no sale is in progress.</summary>
    Private Sub MostrarAbiertas()
        If Not CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABIERTAS", False)) Then Exit Sub
        If Not txtTotal.Valor = 0 Then
            Mensaje.Mensaje("No puedes cargar una nota mientras estes elaborando una", "", True, False, True)
            Exit Sub
        End If
        Dim Form As New frmAbiertas
        Form.ShowDialog()
        If Form.Ok Then
            AbiertaCargada = True
            ID = Form.ID
            CargarNota(True)
        End If
    End Sub

    ''' <summary>Cancels the open note on screen (status C) and starts a new one.</summary>
    Private Sub CancelaAbierta()
        If Not Mensaje.Mensaje("¿Deseas cancelar la nota abierta?", "", False, True, True) Then Exit Sub
        Dim Conexiones As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Conexiones.Conexion(Cnn) Then Exit Sub
        Dim Cmd As New SqlCommand("UPDATE CABEZAS SET STATUS='C' WHERE ID=@ID", Cnn)
        Cmd.Parameters.AddWithValue("@ID", ID)
        Cmd.ExecuteNonQuery()
        Cnn.Close()
        NuevaNota()
        DameFolio()
    End Sub

    ''' <summary>The ticket of the saved note on the ticket printer (Conf.ini IMPRESORAPOS).</summary>
    Private Sub Imprimir()
        Call New clsTermica80.clsTermica().Imprime(ID)
    End Sub

    Private Sub NuevaNota()
        Limpiar()
    End Sub

    ''' <summary>Empty grid and totals, the counter customer, nothing loaded, the next folio.</summary>
    Private Sub Limpiar()
        Grid.DataSource = Nothing
        Grid.Rows.Clear()
        ColumnasGrid()
        Totales()
        txtPago.Valor = 0
        txtCambio.Valor = 0
        lblPago.Text = "0.00"
        lblCambio.Text = "0.00"
        Observaciones = ""
        Direccion = ""
        AbiertaCargada = False
        TicketPagado = False
        ID = 0
        txtID.Texto = ""
        txtCliente.Texto = "MOSTR"
        DatosCliente()
        btnImprimir.Visible = False
        Grid.Enabled = True
        txtCodigo.Enabled = True
        DameFolio()
    End Sub

    ''' <summary>The next folio, kept in Folios.fol; 1 when the file or key is missing.</summary>
    Private Sub DameFolio()
        txtFolio.Texto = ObtenerDatosIni(AppPath() & "\Folios.fol", "DATOS", "FOLIO", "1")
    End Sub

    ''' <summary>Stores the shown folio plus one; runs once, after the note is saved.</summary>
    Private Sub GrabaFolio()
        EscribirDatosIni(AppPath() & "\Folios.fol", "DATOS", "FOLIO", Val(txtFolio.Texto) + 1)
    End Sub

    ''' <summary>True when the quantity is a whole number of packs: 24 with 12 a pack is, 18 is not.</summary>
    Private Function ValidaMultiplo(ByVal Cantidad As Double, ByVal PiezaxPaquete As Double) As Boolean
        Return Cantidad Mod PiezaxPaquete = 0
    End Function

    ''' <summary>Another cashier signs in without closing the POS.</summary>
    Private Sub CambiazoUsuario()
        Dim F As New frmCambioUsuario
        F.ShowDialog()
        If F.Ok Then txtUsuario.Texto = GlobalUsuario
    End Sub

    ''' <summary>Price and discount of a line through frmOtrosDesc (access 664), then its amounts.</summary>
    Private Sub ActualizaPrecio(ByVal Renglon As Integer)
        If Acceso.Acceso(664, False, "") = False Then Exit Sub
        Dim OtroDesc As New frmOtrosDesc
        OtroDesc.CapturaDescto = TNotas(IDentificadorNota).CapturarDesctoPartidas
        OtroDesc.ListaPrecio = Val(Mid(cboPrecio.Text, 7, 1))
        OtroDesc.Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
        OtroDesc.ShowDialog()
        If OtroDesc.Ok = True Then
            Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = OtroDesc.PDescto
            Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = OtroDesc.Precio
            Calculos(Renglon, True)
        End If
        txtCodigo.Enfoca()
    End Sub

    ''' <summary>After the Z cut no more sales are taken on this screen.</summary>
    Public Sub Desactivar()
        txtCodigo.Enabled = False
        Grid.Enabled = False
        btnPagar.Enabled = False
    End Sub

    ''' <summary>Credit customers (frmCreditos), as the touch POS opens them.</summary>
    Private Sub btnCreditos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCreditos.Click
        Call New frmCreditos().Show()
    End Sub

End Class
