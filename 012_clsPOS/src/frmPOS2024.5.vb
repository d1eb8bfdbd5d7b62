' Configures the point-of-sale screen when it loads. Flags read from Conf.ini and Tema.ini set
' which controls show, the tab order, the scale and credit options, the grid font and the splitter
' width, and access checks enable the buttons. The POS note types in DEF_DOCTOS fill up to eight
' note buttons and the TNotas array, and a starting note is chosen from them. Then one of two
' paths runs. With Editar off it prepares a new sale, checks the opening amount and guards the
' date. With Editar on it loads the sale whose number is in ID into a read-only grid. The order
' matters: TNotas and the button texts must be filled before CambiaNota runs and before the saved
' TIPO is matched to a button.
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Data.SqlClient
Imports clsConexiones
Imports clsCalculos
Imports clsCrearTablas
Imports clsProcedures
Imports clsMinv
Imports clsProveedores
Imports clsClientes
Imports clsTermica80
Imports clsIngresos
Imports clsFiltroVistas
Imports clsDocto
Partial Public Class frmPOS2024
    Inherits Form

    ''' <summary>
    ''' Runs once as the form loads. Editar picks the branch near the end: off prepares a new sale,
    ''' on shows the document whose number is in ID. Every setting is read with ObtenerDatosIni from
    ''' the file, section and key given, plus a final argument of matching type.
    ''' </summary>
    Private Sub frmPOS2018_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Variables locales
        Dim B As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "POS2024", False)
        PanelTouch.Visible = B
        btnPagar.Visible = B
        ' P20 (key POSVISIBLE) shows or hides the date, user and client labels and fields
        ' together.
        Dim P20 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "POSVISIBLE", True)
        lblFecha.Visible = P20
        lblUsuario.Visible = P20
        lblCliente.Visible = P20
        txtCliente.Visible = P20
        txtNombreCliente.Visible = P20
        btnCliente.Visible = P20

        ' When those labels are hidden, the date and user boxes move left into the label column so
        ' no gap is left.
        If P20 = False Then
            txtFecha.Left = lblFecha.Left
            txtUsuario.Left = lblFecha.Left
        End If

        'Leer configuraciones
        Multiplo = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MULTIPLO", False)
        APP = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "APP", False)
        Bascula = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BASCULA", False)
        ' The scale is marked as not open on every load, whatever the BASCULA setting says.
        BasculaAbierta = False
        ComodinPOS = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COMODINPOS", False)
        ' Both flags are declared here and read further down. ENLACEPOS shows the link and route
        ' buttons. DRAVORIO changes the starting note and the grid's edit mode.
        Dim ENLACEPOS As Boolean
        Dim DRAVORIO As Boolean
        PagoServicios = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAGOSERVICIOS", False)
        CreditoPOS = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CREDITOPOS", False)
        Dim PEDIDOS As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PEDIDOS", False)
        btnPedidos.Visible = PEDIDOS
        Dim Imprime2020 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRIME2020", False)
        btnSelectivo.Visible = Imprime2020
        ' The envio button is only ever shown here, never hidden. If neither flag is on, it keeps
        ' whatever visibility it already had.
        If PEDIDOS Or CreditoPOS Then btnEnvio.Visible = True

        ' Without PEDIDOS, the same button becomes a Devoluciones button with its own image, and
        ' access 660 decides whether it is enabled.
        If PEDIDOS = False Then
            btnPedidos.Visible = True
            btnPedidos.Text = "Devoluciones"
            btnPedidos.Image = imgDevolucion.Image
            btnPedidos.Enabled = Acceso.Acceso(660)
        End If
        ' Both vendor controls read the same key. lblVendedor.Visible is tested again further down
        ' to decide whether CargaVendedores runs.
        lblVendedor.Visible = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VENDEDOR", False)
        cboVendedor.Visible = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "VENDEDOR", False)

        ' Each button is enabled from Acceso.Acceso for its id. The simple and detailed withdrawal
        ' buttons share id 656.
        btnCorteY.Enabled = Acceso.Acceso(IDAcceso.CorteY)
        btnCorteZ.Enabled = Acceso.Acceso(657)
        btnAltaInventario.Enabled = Acceso.Acceso(481)
        btnAltaCliente.Enabled = Acceso.Acceso(1101)
        btnRapida.Enabled = Acceso.Acceso(668)
        btnRetiroSimple.Enabled = Acceso.Acceso(656)
        btnRetiroDetallado.Enabled = Acceso.Acceso(656)

        If B = True Then ComienzanLineas()
        ENLACEPOS = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ENLACEPOS", False)
        If ENLACEPOS = True Then
            btnEnlazar.Visible = True
            btnRutas.Visible = True
        End If
        DRAVORIO = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DRAVORIO", False)
        ' CapturarCantidad shows the quantity label and box, and it is also needed for
        ' PrimeroCantidad to take effect.
        CapturarCantidad = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CAPTURARCANTIDAD", False)
        CapturarPrecio = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CAPTURARPRECIO", False)
        PrimeroCantidad = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PRIMEROCANTIDAD", False)
        MostrarExistencias = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MOSTRAREXISTENCIAS", False)
        Dim CFDI33 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CFDI33", False)
        btnCFDI.Visible = CFDI33
        lblCantidad.Visible = CapturarCantidad
        txtCantidad.Visible = CapturarCantidad
        VenderAbajo = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABAJO", False)
        EtiquetaBascula = ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "ETIQUETABASCULA", False)
        PrecioBascula = ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "PRECIO", False)
        CobrarComision = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COBRARCOMISION", False)
        lblComision.Visible = CobrarComision
        txtComision.Visible = CobrarComision

        'validar CorteY
        btnCorteY.Visible = ObtenerDatosIni(AppPath() & "\Conf.ini", "CORTEY", "CORTEY", False)

        ' PrimeroCantidad survives only when CapturarCantidad is also on. For example,
        ' PRIMEROCANTIDAD=True with CAPTURARCANTIDAD=False gives False, and the tab order is left
        ' as it was. When both are on, quantity comes before the code in the tab order.
        If PrimeroCantidad = True And CapturarCantidad = True Then
            PrimeroCantidad = True
            lblCantidad.TabIndex = 1
            txtCantidad.TabIndex = 2
            lblCodigo.TabIndex = 3
            txtCodigo.TabIndex = 4
        Else
            PrimeroCantidad = False
        End If

        ' Quantity takes the code field's original place, then the code is moved to fixed points.
        ' The quantity lines must run first, or they would copy the code's new position.
        If PrimeroCantidad = True Then
            lblCantidad.Location = lblCodigo.Location
            txtCantidad.Location = txtCodigo.Location
            lblCodigo.Location = New Point(130, 43)
            txtCodigo.Location = New Point(130, 60)
            Borde.Location = New Point(109, 37)
        End If

        ' Showing stock moves the description label and starts the stock label empty.
        If MostrarExistencias = True Then
            lblDescripcion.Location = New Point(94, 6)
            lblExistencia.Visible = True
            lblExistencia.Text = ""
        End If

        ' Scale-label limits come from the BASCULA section as strings, and Val turns any missing
        ' or non-numeric value into 0. LongitudDigitos is 6 with scale labels and 7 without.
        If EtiquetaBascula = True Then
            CodigoI = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "CODIGOI", "0"))
            CodigoF = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "CODIGOF", "0"))
            DigitoI = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "DIGITOI", "0"))
            DigitoF = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "DIGITOF", "0"))
            LongitudDigitos = 6
        Else
            LongitudDigitos = 7
        End If
        btnAdicionales.Visible = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ADICIONALESPOS", False)
        Agrupar = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AGRUPAR", True)
        CxCPOS = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CXCPOS", False)
        ' BASCULA is read again with the same key as before, so the result is the same unless the
        ' file changed in between.
        Bascula = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BASCULA", False)
        AutoConversiones = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AUTOCONVERSIONES", True)

        'Posponer de lado de créditos al de CxC
        If CreditoPOS = True Then CxCPOS = False

        ' CreditoPOS has already cleared CxCPOS, so the CxC branch runs only when CxCPOS is on and
        ' CreditoPOS is off. For example, with both on, Créditos shows and the CxC payment button
        ' stays hidden. With both off, both are hidden.
        If CxCPOS = True Then
            btnCreditos.Visible = False
            btnAbonoCxC.Visible = True
        ElseIf CreditoPOS = True Then
            btnCreditos.Visible = True
            btnAbonoCxC.Visible = False
        Else
            btnCreditos.Visible = False
            btnAbonoCxC.Visible = False
        End If
        ' The port is read only when there is a scale. Otherwise Puerto keeps whatever value it
        ' had before.
        If Bascula Then Puerto = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PUERTO", "")

        'Revisar si el precio se puede capturar
        PrecioPOS = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PRECIOCAPTURABLE", False)
        ' PRECIOCAPTURABLE is passed straight to the price box's PoderEscribir property.
        txtPrecio.PoderEscribir = PrecioPOS

        ' Only for a new sale: the three promotion arrays are reset to one element (index 0)
        ' before the policies load into them.
        If Editar = False Then
            imgSync.Visible = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "NUBE", False)
            ReDim PromoPart(0)
            ReDim PromoPrecio(0)
            ReDim PromoCabeza(0)
            CargaPoliticasCabeza()
            CargaPoliticasPartidas()
            CargaPoliticasKitts()
            ' This test depends on the VENDEDOR flag read earlier, so that read must stay above
            ' this point.
            If lblVendedor.Visible = True Then
                CargaVendedores()
            End If
            ' With JALVIRO on, a message shows the working date from DameFechaPOS.
            Dim Eltevel As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "JALVIRO", False)
            If Eltevel = True Then
                Mensaje.Mensaje("Fecha de trabajo", DameFechaPOS)
            End If
        End If

        'TAMAÑO DE LETRA DEL POS
        TamFuente = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TFUENTE", 15)
        ' Font size (default 15) and row height (default 40) go into the grid's default style and
        ' row template, so they apply to rows created from now on.
        AltoRenglon = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ALTORENGLON", 40)
        Grid.DefaultCellStyle.Font = New Font("Arial", TamFuente)
        Grid.RowTemplate.Height = AltoRenglon

        'Propiedades de splitcontainer
        SplitContainer1.Panel1MinSize = 10
        ' The minimum sizes are set before SplitterDistance. WinForms throws if the distance falls
        ' outside what those minimums allow.
        SplitContainer1.Panel2MinSize = 50


        Dim ANCHO As New Integer
        ' The panel width comes from Tema.ini, defaulting to 120 pixels.
        ANCHO = ObtenerDatosIni(AppPath() & "\Tema.ini", "PANEL", "ANCHO", 120)
        SplitContainer1.SplitterDistance = ANCHO
        SplitContainer1.SplitterIncrement = 10
        SplitContainer1.SplitterWidth = 4


        ''Aplicar Tema''
        CargaTema()

        DatosINI()
        ' User and station are shown from GlobalUsuario and GlobalCaja. GlobalCaja is used again
        ' below for the DRAVORIO rule and the opening query.
        txtUsuario.Texto = GlobalUsuario
        txtCaja.Texto = GlobalCaja


        ' COBROS hides all eight note buttons and shows the collector group. VENTAS and
        ' VENTASCOBRO only hide the group, and any other value leaves it as it is. The note loop
        ' below sets Visible back to True for each configured note.
        If TIPOCAJA = "COBROS" Then
            btnVenta1.Visible = False
            btnVenta2.Visible = False
            btnVenta3.Visible = False
            btnVenta4.Visible = False
            btnVenta5.Visible = False
            btnVenta6.Visible = False
            btnVenta7.Visible = False
            btnVenta8.Visible = False
            groupCobrador.Visible = True
        ElseIf TIPOCAJA = "VENTAS" Then
            groupCobrador.Visible = False
        ElseIf TIPOCAJA = "VENTASCOBRO" Then
            groupCobrador.Visible = False
        End If

        'Llena combo precios
        With cboPrecio
            ' Lists are added in order, and SelectedIndex 0 at the end selects PRECIO1.
            .Items.Add("PRECIO1")
            .Items.Add("PRECIO2")
            .Items.Add("PRECIO3")
            .Items.Add("PRECIO4")
            .Items.Add("PRECIO5")
            .Items.Add("PRECIO6")
            ' With JALVIRO on, only six price lists are offered.
            Dim Eltevel As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "JALVIRO", False)
            If Eltevel = False Then
                .Items.Add("PRECIO7")
                .Items.Add("PRECIO8")
            End If
            .SelectedIndex = 0
        End With

        'Llenar operaciones de venta: notas
        Dim Data As New clsNotas
        ' The same DataTable variable is reused for the default-note query and, when viewing a
        ' document, for the client name.
        Dim DT As New DataTable
        Dim DR As DataRow
        Dim i As Integer
        ' Notes come back in FOLIO order, and DEVPOS is left out, so a return can never be a note
        ' button or a TNotas entry.
        DT = Data.LeerSQL("SELECT * FROM DEF_DOCTOS WHERE TIPO='VENTAS' AND FAMILIA='POS' AND CLAVE <>'DEVPOS'  ORDER BY FOLIO")

        ' With no notes, only the message shows. Everything after this, including both the
        ' new-sale and the viewing paths, sits in the Else and is skipped.
        If DT.Rows.Count = 0 Then
            'Se tiene que llegan las notas de venta...
            Mensaje.Mensaje("No se han configurado documentos para el Punto de Venta (Notas).")
        Else

            'Llenamos los botones con las notas de venta
            i = 1
            For Each DR In DT.Rows
                ' Only the first eight rows get a button, but every row goes into TNotas. For
                ' example, ten rows give TNotas(1..10) and buttons 1 through 8.
                Select Case i
                    Case 1
                        btnVenta1.Visible = True
                        btnVenta1.Text = DR("CLAVE")
                    Case 2
                        btnVenta2.Text = DR("CLAVE")
                        btnVenta2.Visible = True
                    Case 3
                        btnVenta3.Text = DR("CLAVE")
                        btnVenta3.Visible = True
                    Case 4
                        btnVenta4.Text = DR("CLAVE")
                        btnVenta4.Visible = True
                    Case 5
                        btnVenta5.Text = DR("CLAVE")
                        btnVenta5.Visible = True
                    Case 6
                        btnVenta6.Text = DR("CLAVE")
                        btnVenta6.Visible = True
                    Case 7
                        btnVenta7.Text = DR("CLAVE")
                        btnVenta7.Visible = True
                    Case 8
                        btnVenta8.Text = DR("CLAVE")
                        btnVenta8.Visible = True
                End Select
                'Redimencionamos el arreglo que cotendrá los datos de los tipos de nota de venta...
                ReDim Preserve TNotas(i)

                TNotas(i).Descripcion = DR("CONCEPTO")
                TNotas(i).Nota = DR("CLAVE")
                TNotas(i).Precio = DR("LISTA_PRECIOS")
                TNotas(i).CapturarDesctoPartidas = DR("CAPTURA_DESC_PART")
                TNotas(i).CapturarDesctoCabezas = DR("CAPTURA_DESC_CAB")
                TNotas(i).PRECIO_CABEZA = DR("PRECIO_CABEZA")
                TNotas(i).MODIFICAR_PRECIOS = DR("MODIFICAR_PRECIOS")
                TNotas(i).CapturarCliente = DR("CAPTURA_VENDEDOR")
                ' CxC is always set False here. Docto_CxC is filled only when AFECTA_CXC is true
                ' and otherwise keeps the new element's default.
                TNotas(i).CxC = False
                If DR("AFECTA_CXC") = True Then
                    TNotas(i).Docto_CxC = DR("CONCEPTOCXCP")
                End If
                i = i + 1
            Next

            ' With DRAVORIO on, station 6 or any station whose number is above 20 starts on the
            ' PUBLICO note and skips the default lookup below. A non-numeric GlobalCaja gives Val
            ' 0, so only the literal "6" qualifies then. If no PUBLICO note exists, the default
            ' lookup still runs.
            If DRAVORIO = True And (GlobalCaja = "6" Or Val(GlobalCaja) > 20) Then
                ' The loop starts at 1 because index 0 is the unused slot.
                For i = 1 To TNotas.Length - 1
                    If "PUBLICO" = TNotas(i).Nota Then
                        NotaDefault = i
                        IDentificadorNota = i
                        CambiaNota(i)
                        ' The jump skips the default-note query, so a PUBLICO note takes priority
                        ' over the DEFAULT flag.
                        GoTo NotaAsignada
                    End If
                Next
            End If
            ' DEFAULT is bracketed because it is a reserved word in SQL Server.
            DT = Data.LeerSQL("SELECT CLAVE FROM DEF_DOCTOS WHERE TIPO='VENTAS' AND FAMILIA='POS' AND [DEFAULT]=1")
            ' With no default configured, the first note in FOLIO order is used.
            If DT.Rows.Count = 0 Then
                MsgBox("No se ha configurado la Nota de Venta Default")
                IDentificadorNota = 1
                NotaDefault = 1
                CambiaNota(1)
            Else
                ' Only the first default row is compared, and the loop does not stop at a match.
                ' If the default's CLAVE matches no note, CambiaNota is not called and NotaDefault
                ' is not changed.
                For i = 1 To TNotas.Length - 1
                    If DT(0).Item("CLAVE") = TNotas(i).Nota Then
                        NotaDefault = i
                        IDentificadorNota = i
                        CambiaNota(i)
                    End If
                Next

            End If
' Both the PUBLICO jump and the default lookup continue from here.
NotaAsignada:

            ' New sale: the date, columns, folio and opening checks are set up.
            If Editar = False Then

                txtFecha.Fecha = DameFechaPOS()

                ' The columns must exist before the CANTIDAD column's index is read further down.
                ColumnasGrid()
                Data = Nothing
                If DRAVORIO = True Then
                    Grid.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
                End If
                ' DameFolio is called, and Renglon starts at row 0.
                DameFolio()
                Renglon = 0
                'validar solo cobro
                If TIPOCAJA = "COBROS" Then
                    ' A collection station turns on tmrID. With PRECIOSCOBRADOR on, the grid can
                    ' also be edited by typing or F2.
                    tmrID.Enabled = True
                    Dim pago20 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PRECIOSCOBRADOR", False)
                    If pago20 = True Then
                        Grid.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
                    End If
                Else
                    IniciarEdicion = False
                    Dim Apertura As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "APERTURA", False)
                    '----------------- validar caja y apertura-------------------    
                    If Apertura = True Then
                        Dim BDT As New clsConexiones.clsConexiones
                        Dim DTBarras As New DataTable
                        Dim cnxBarra As New SqlClient.SqlConnection
                        Dim fecha As String
                        ' The opening lookup uses today's system date as yyyyMMdd, not the POS
                        ' working date shown in txtFecha.
                        fecha = Format(Date.Now, "yyyyMMdd")
                        BDT.Conexion(cnxBarra)

                        ' Looks for an opening amount still in status P for today and this
                        ' station. A non-numeric GlobalCaja becomes station 0 through Val.
                        DTBarras = BDT.LeerSQL("SELECT ID, IMPORTE FROM INGRESOS_EGRESOS WHERE CONCEPTO='APERTURA' AND STATUS='P' AND FECHA='" & fecha & "' AND CAJA=" & Val(GlobalCaja), cnxBarra)
                        Dim IDSpos As Long

                        ' Only the first pending opening is marked A, with the current user and
                        ' single quotes doubled. Any other rows stay P. An amount of 1500 shows as
                        ' "1,500.00".
                        If DTBarras.Rows.Count > 0 Then
                            IDSpos = DTBarras(0)(0)
                            BDT.LeerSQL("UPDATE INGRESOS_EGRESOS SET STATUS='A', USUARIO='" & Replace(GlobalUsuario, "'", "''") & "' WHERE ID =" & IDSpos, cnxBarra)
                            cnxBarra.Close()
                            MsgBox("Hay un monto de Apertura de " & Format(DTBarras(0)(1), "#,##0.00"))
                        Else
                            cnxBarra.Close()
                        End If
                    End If
                    ''--------------------------------------------------------------
                    Columna = Grid.Columns.Item("CANTIDAD").Index
                    Grid.Focus()
                End If

                ' The automatic withdrawal amount (default 0) is read only when AUTORETIRO is on.
                ' Otherwise MontoRetiro keeps whatever it held.
                Retiros = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AUTORETIRO", False)
                If Retiros = True Then
                    MontoRetiro = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MONTOAUTORETIRO", 0)
                End If

                ' When ErrorFecha reports true, saving and all entry controls are locked, the note
                ' buttons are hidden, a red notice shows, and the rest of the load is skipped,
                ' including the cash-fund check.
                If ErrorFecha() = True Then
                    btnGrabar.Enabled = False
                    txtCodigo.Enabled = False
                    txtCantidad.Enabled = False
                    txtPrecio.Enabled = False
                    txtPDescto.Enabled = False
                    Grid.Enabled = False
                    lblAbierta.Text = "NO PUEDES VENDER CON UNA FECHA INFERIOR A LA ULTIMA VENTA"
                    lblAbierta.BackColor = Color.Red
                    lblAbierta.ForeColor = Color.White
                    lblAbierta.Visible = True
                    btnVenta1.Visible = False
                    btnVenta2.Visible = False
                    btnVenta3.Visible = False
                    btnVenta4.Visible = False
                    btnVenta5.Visible = False
                    btnVenta6.Visible = False
                    btnVenta7.Visible = False
                    btnVenta8.Visible = False
                    Exit Sub
                End If

                Dim FondoCaja As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FONDOCAJA", False)
                ' The cash-fund check runs last, only for a new sale that passed the date check.
                If FondoCaja Then ValidaFondoCaja()

            Else

                'DesHabilitar Controles'
                lblID.Enabled = False
                txtID.Enabled = False
                btnShow.Enabled = False
                ' Setting the form's CancelButton makes the Esc key click btnCancelar.
                CancelButton = btnCancelar
                btnGrabar.Enabled = False

                'Se ha deshabilitado el formulario para ver la factura (claro esta...)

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
                ' The cancel button is shown only when Cancelar is set.
                If Cancelar Then btnCancelar.Visible = True

                txtCodigo.Enabled = False
                lblCodigo.Enabled = False
                txtCantidad.Enabled = False
                lblCantidad.Enabled = False
                txtPrecio.Enabled = False
                lblPrecio.Enabled = False

                Borde.BorderColor = Color.Gray

                Dim DTCabeza As DataTable
                Dim DTDetalle As DataTable
                Dim Tpago As String

                ' A collection station reads CABEZAS_PAGOS and sets Tpago to "_PAGOS", so the
                ' detail query uses PARTIDAS_PAGOS. Otherwise Tpago stays Nothing, which joins as
                ' an empty string and gives PARTIDAS.
                If TIPOCAJA = "COBROS" Then
                    DTCabeza = Data.LeerSQL("SELECT * FROM CABEZAS_PAGOS WHERE ID=" & ID)
                    Tpago = "_PAGOS"
                Else
                    DTCabeza = Data.LeerSQL("SELECT * FROM CABEZAS WHERE ID=" & ID)
                End If

                Dim DRCabeza As DataRow

                ' ID must match an existing header row, because row 0 is taken without a count
                ' check.
                DRCabeza = DTCabeza(0)

                'Llenamos los datos de la Cabeza...
                txtFecha.Fecha = DRCabeza("FECHA")
                txtFolio.Texto = DRCabeza("FOLIO")
                txtUsuario.Texto = DRCabeza("USUARIO")

                lblNota.Tag = DRCabeza("TIPO")

                If DRCabeza("FORMA_PAGO") = "CRED" Then
                End If

                ' Status F or C shows a label and disables cancelling. P shows a paid label but
                ' leaves cancelling enabled. M shows lblAbierta and disables printing. A and any
                ' other value change nothing.
                Select Case DRCabeza("STATUS")
                    Case "A"
                    Case "F"
                        lblStatus.Visible = True
                        lblStatus.Text = "DOCUMENTO FACTURADO"
                        btnCancelar.Enabled = False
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

                ' Totals are copied from the saved header, not recomputed from the lines.
                txtSubtotal.Valor = DRCabeza("SUBTOTAL_ANTES_DESC")
                txtDescuento.Valor = DRCabeza("DESCUENTO_MONTO")
                txtIVA.Valor = DRCabeza("IVA")
                txtIEPS.Valor = DRCabeza("IEPS")
                txtTotal.Valor = DRCabeza("TOTAL")
                lblTotal.Text = Format(DRCabeza("TOTAL"), "#,##0.00")
                Observaciones = DRCabeza("OBSERVACIONES")

                ' The saved TIPO is matched against the eight button texts set by the note loop. A
                ' type beyond the eighth note, or DEVPOS, matches no button, and the note is not
                ' changed.
                If btnVenta1.Text = DRCabeza("TIPO") Then
                    CambiaNota(1)
                ElseIf btnVenta2.Text = DRCabeza("TIPO") Then
                    CambiaNota(2)
                ElseIf btnVenta3.Text = DRCabeza("TIPO") Then
                    CambiaNota(3)
                ElseIf btnVenta4.Text = DRCabeza("TIPO") Then
                    CambiaNota(4)
                ElseIf btnVenta5.Text = DRCabeza("TIPO") Then
                    CambiaNota(5)
                ElseIf btnVenta6.Text = DRCabeza("TIPO") Then
                    CambiaNota(6)
                ElseIf btnVenta7.Text = DRCabeza("TIPO") Then
                    CambiaNota(7)
                ElseIf btnVenta8.Text = DRCabeza("TIPO") Then
                    CambiaNota(8)
                End If
                ID = DRCabeza("ID")


                'Cliente Receptor'

                txtCliente.Texto = DRCabeza("CLIENTE")
                txtCliente.Enabled = False

                DT = Data.LeerSQL("SELECT NOMBRE FROM CLIENTES WHERE CLAVE='" & Replace(DRCabeza("CLIENTE").ToString(), "'", "''") & "'")
                If DT.Rows.Count > 0 Then txtNombreCliente.Texto = DT(0).Item(0)


                'Llenar grid:
                If ComodinPOS = False Then
                    DTDetalle = Data.LeerSQL("SELECT PARTIDAS" & Tpago & ".NUM_PARTIDA, INVENTARIO.UMEDIDA AS [UMED], " _
                                             & "PARTIDAS" & Tpago & ".CANTIDAD, " _
                                             & "PARTIDAS" & Tpago & ".CODIGO, INVENTARIO.DESCRIPCION, " _
                                             & "  PARTIDAS" & Tpago & ".PRECIO_LISTA AS [PRECIO], " _
                                             & "PARTIDAS" & Tpago & ".DESCUENTO_PORC AS [%DESCTO], " _
                                             & "PARTIDAS" & Tpago & ".IVA_PORC AS [%IVA], " _
                                             & "PARTIDAS" & Tpago & ".IEPS_PORC AS [%IEPS], " _
                                             & "  PARTIDAS" & Tpago & ".SUBTOTAL_ANTES_DESC AS [SUBTOTAL], " _
                                             & "PARTIDAS" & Tpago & ".DESCUENTO, " _
                                             & "PARTIDAS" & Tpago & ".IVA, " _
                                             & "PARTIDAS" & Tpago & ".IEPS, " _
                                             & "  PARTIDAS" & Tpago & ".TOTAL, " _
                                             & "PARTIDAS" & Tpago & ".PRECIO_POLITICA, " _
                                             & "PARTIDAS" & Tpago & ".OBSERVACIONES FROM PARTIDAS" & Tpago _
                                             & " INNER JOIN  INVENTARIO ON PARTIDAS" & Tpago & ".CODIGO = INVENTARIO.CODIGO " _
                                             & " WHERE PARTIDAS" & Tpago & ".IDVENTA = " & ID _
                                             & " ORDER BY PARTIDAS" & Tpago & ".ID")
                Else
                    DTDetalle = Data.LeerSQL("SELECT PARTIDAS" & Tpago & ".NUM_PARTIDA, INVENTARIO.UMEDIDA AS [UMED], " _
                                             & "PARTIDAS" & Tpago & ".CANTIDAD, " _
                                             & "PARTIDAS" & Tpago & ".CODIGO, PARTIDAS" & Tpago & ".DESCRIPCION, " _
                                             & "  PARTIDAS" & Tpago & ".PRECIO_LISTA AS [PRECIO], " _
                                             & "PARTIDAS" & Tpago & ".DESCUENTO_PORC AS [%DESCTO], " _
                                             & "PARTIDAS" & Tpago & ".IVA_PORC AS [%IVA], " _
                                             & "PARTIDAS" & Tpago & ".IEPS_PORC AS [%IEPS], " _
                                             & "  PARTIDAS" & Tpago & ".SUBTOTAL_ANTES_DESC AS [SUBTOTAL], " _
                                             & "PARTIDAS" & Tpago & ".DESCUENTO, " _
                                             & "PARTIDAS" & Tpago & ".IVA, " _
                                             & "PARTIDAS" & Tpago & ".IEPS, " _
                                             & "  PARTIDAS" & Tpago & ".TOTAL, " _
                                             & "PARTIDAS" & Tpago & ".PRECIO_POLITICA FROM PARTIDAS" & Tpago _
                                             & " INNER JOIN  INVENTARIO ON PARTIDAS" & Tpago & ".CODIGO = INVENTARIO.CODIGO " _
                                             & " WHERE PARTIDAS" & Tpago & ".IDVENTA = " & ID _
                                             & " ORDER BY PARTIDAS" & Tpago & ".ID")
                End If
                ' The grid is bound to the saved lines and made read-only, with whole-row
                ' selection.
                With Grid
                    .DataSource = DTDetalle
                    .Refresh()
                    .AllowUserToAddRows = False
                    .AllowUserToDeleteRows = False
                    .EditMode = DataGridViewEditMode.EditProgrammatically
                    .SelectionMode = DataGridViewSelectionMode.FullRowSelect  'FullRowSelect
                End With

                AjustaGrid()

                Dim ALTALIX As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ALTALIX", False)
                If ALTALIX Then lblCredi.Visible = True
                ' AllowUserToAddRows is already off, so Rows.Count does not include a blank
                ' new-row line.
                txtPartidas.Texto = Grid.Rows.Count
                Dim C As Integer
                Dim S As Double
                ' Quantities are added up through Val. For example, lines of 2 and 1.5 give 3.5
                ' articles.
                For C = 0 To Grid.Rows.Count - 1
                    S = S + Val(Grid.Item(Grid.Columns.Item("CANTIDAD").Index, C).Value)
                Next
                txtArticulos.Texto = S
                Data = Nothing
                'Sólo documentos pueden ser cancelados'
                If DRCabeza("TIPO") = "DEVPOS" And Cancelar = True Then
                    btnCancelar.Enabled = False
                    Mensaje.Mensaje("Una Devolución de Punto de Venta NO se puede cancelar.")
                    Exit Sub
                End If
            End If
        End If

    End Sub
End Class
