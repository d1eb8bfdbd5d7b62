' Sets up the point-of-sale form when it loads. It reads switches and sizes from Conf.ini and
' Tema.ini and fills the sale-document buttons and the 1-based TNotas array from DEF_DOCTOS. It
' then selects a starting document through CambiaNota. After that it takes one of two paths. For a
' new sale it builds the grids, loads the folio, handles any pending opening amount and blocks
' sales when ErrorFecha reports a date problem. When Editar is set it loads the sale whose number
' is in ID and shows it read-only. Editar, ID, Cancelar and TIPOCAJA must already hold their
' values before the form loads, because every step here branches on them.
Imports ClassLibrary1.Extend

Imports clsCrearTablas
Imports clsConexiones
Imports clsClientes
Imports clsInventario
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports clsImpresoras
Imports clsCFDI

Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports LibPrintTicketMatriz

Imports clsPrinter

Partial Public Class frmPOS
    Inherits System.Windows.Forms.Form

#Region "EVENTOS Y FUNCIONES DE INICIO"

    ''' <summary>
    ''' Each setting is read through modPOS.ObtenerDatosIni with a fallback value, and CBool or Val
    ''' converts the result. The setting reads come first, before any of the branches that use the
    ''' flags.
    ''' </summary>
    Private Sub frmPOS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Quanolia = CBool(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "QUANOLIA", False))
        panelMagic.Visible = CBool(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BARRAPOS", False))
        VenderAbajo = CBool(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABAJO", False))
        EtiquetaBascula = CBool(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "ETIQUETABASCULA", False))
        PrecioBascula = CBool(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "PRECIO", False))
        CobrarComision = CBool(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "COBRARCOMISION", True))
        lblComision.Visible = CobrarComision
        txtComision.Visible = CobrarComision

        btnCorteY.Visible = CBool(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "CORTEY", "CORTEY", False))
        btnAbonoCxC.Visible = CBool(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CXCPOS ", False))

        Dim Paper As Boolean = CBool(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAPER", False))
        Dim Enlace As Boolean = CBool(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ENLACEPOS", False))
        ' btnEnlazar is only ever switched on here, when either PAPER or ENLACEPOS is set.
        ' Otherwise it keeps its designer visibility.
        If Paper Or Enlace Then
            btnEnlazar.Visible = True
        End If

        btnFiltro.Visible = Quanolia

        btnAnt.Visible = Quanolia
        btnSig.Visible = Quanolia

        ' The date can be changed only on a new sale, and only under Quanolia.
        If Quanolia And Not Editar Then
            txtFecha.Enabled = True
        End If

        If Quanolia And TIPOCAJA = "VENTAS" Then
            btnSimilares.Visible = True
            btnObservaciones.Visible = True
        End If

        ' Under Quanolia the CxC button is shown whatever the CXCPOS setting says.
        If Quanolia Then
            btnAbonoCxC.Visible = True
            btnQuanolia.Visible = True
        End If

        ' The four scale-label limits are read only when ETIQUETABASCULA is on. Val turns a
        ' missing or non-numeric value into 0. LongitudDigitos is 6 in that mode and 7 otherwise.
        If EtiquetaBascula Then
            CodigoI = Val(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "CODIGOI", "0"))
            CodigoF = Val(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "CODIGOF", "0"))

            DigitoI = Val(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "DIGITOI", "0"))
            DigitoF = Val(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "BASCULA", "DIGITOF", "0"))

            LongitudDigitos = 6
        Else
            LongitudDigitos = 7
        End If

        btnAdicionales.Visible = CBool(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ADICIONALESPOS", False))
        Agrupar = CBool(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AGRUPAR", False))
        CreditoPOS = CBool(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CREDITOPOS", False))
        Bascula = CBool(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "BASCULA", False))

        AutoConversiones = CBool(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AUTOCONVERSIONES", True))
        If Bascula Then
            ' Puerto is read only when the scale is enabled. Otherwise it keeps whatever value it
            ' already had.
            Puerto = modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PUERTO", "")
        End If

        PrecioPOS = CBool(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PRECIOCAPTURABLE", False))

        ' Each promotion array is reset to a single element (index 0) before the policy loaders
        ' run.
        ReDim PromoPart(0)
        ReDim PromoPrecio(0)
        ReDim PromoCabeza(0)

        ' Pricing policies are loaded only for a new sale. An edited sale shows the amounts
        ' already stored in its rows.
        If Not Editar Then
            CargaPoliticasCabeza()
            CargaPoliticasPartidas()
            CargaPoliticasKitts()
        End If


        ' Font size (fallback 15) and row height (fallback 40) are applied to both grids.
        ' RowTemplate affects only rows created afterwards, so this must run before any data is
        ' bound.
        TamFuente = modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TFUENTE", 15)
        AltoRenglon = modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ALTORENGLON", 40)
        Grid.DefaultCellStyle.Font = New Font("Arial", TamFuente)
        Grid.RowTemplate.Height = AltoRenglon
        gridDescuento.DefaultCellStyle.Font = New Font("Arial", TamFuente)
        gridDescuento.RowTemplate.Height = AltoRenglon

        SplitContainer1.Panel1MinSize = 10
        SplitContainer1.Panel2MinSize = 50

        ' The left panel width comes from Tema.ini, with a fallback of 120 pixels.
        Dim Ancho As Integer = modPOS.ObtenerDatosIni(AppPath() & "\Tema.ini", "PANEL", "ANCHO", 120)
        SplitContainer1.SplitterDistance = Ancho


        SplitContainer1.SplitterIncrement = 10
        SplitContainer1.SplitterWidth = 4

        CargaTema()

        modPOS.DatosINI()

        txtUsuario.Texto = modPOS.GlobalUsuario

        txtCaja.Texto = modPOS.GlobalCaja

        lblLeyendaNota.Tag = "PRECIO-1"
        lblLeyendaNota.BackColor = System.Drawing.Color.Black
        lblLeyendaNota.ForeColor = System.Drawing.Color.White

        ' A COBROS till cannot start sales, so all eight document buttons are disabled and the
        ' collector group is shown. Any TIPOCAJA value not listed here leaves groupCobrador as it
        ' was in the designer.
        If modPOS.TIPOCAJA = "COBROS" Then
            btnVenta1.Enabled = False
            btnVenta2.Enabled = False
            btnVenta3.Enabled = False
            btnVenta4.Enabled = False
            btnVenta5.Enabled = False
            btnVenta6.Enabled = False
            btnVenta7.Enabled = False
            btnVenta8.Enabled = False
            groupCobrador.Visible = True
        ElseIf modPOS.TIPOCAJA = "VENTAS" Then
            groupCobrador.Visible = False
        ElseIf modPOS.TIPOCAJA = "VENTASCOBRO" Then
            groupCobrador.Visible = False
        End If

        ' Index 0 of the combo is PRECIO1, so the first price list starts selected.
        With cboPrecio
            .Items.Add("PRECIO1")
            .Items.Add("PRECIO2")
            .Items.Add("PRECIO3")
            .Items.Add("PRECIO4")
            .Items.Add("PRECIO5")
            .Items.Add("PRECIO6")
            .Items.Add("PRECIO7")
            .Items.Add("PRECIO8")
            .SelectedIndex = 0
        End With

        Dim N As New clsNotas
        Dim DTable As New DataTable
        Dim DRow As DataRow
        Dim Col As String
        Dim C As Integer

        ' The DEVPOS document is left out, so it never gets a button or a TNotas entry. Ordering
        ' by FOLIO sets the button order.
        DTable = N.LeerSQL("SELECT * FROM DEF_DOCTOS WHERE TIPO='VENTAS' AND FAMILIA='POS' AND CLAVE <>'DEVPOS'  ORDER BY FOLIO")

        ' Leaving here means no default document, no grid columns and no folio have been set up.
        If DTable.Rows.Count = 0 Then
            modPOS.Mensaje.Mensaje("No se han configurado documentos para el Punto de Venta (Notas).", "", True, False, True)
            Return
        End If

        ' C starts at 1, so TNotas(0) stays empty. Only btnVenta1 is made visible here; the other
        ' buttons only get their text. Rows past the eighth still go into TNotas but have no
        ' button. For example, three rows fill TNotas(1) to TNotas(3) and leave C at 4.
        C = 1
        For Each DRow In DTable.Rows
            Select Case C
                Case 1
                    btnVenta1.Visible = True
                    btnVenta1.Text = DRow("CLAVE")

                Case 2
                    btnVenta2.Text = DRow("CLAVE")
                Case 3
                    btnVenta3.Text = DRow("CLAVE")
                Case 4
                    btnVenta4.Text = DRow("CLAVE")
                Case 5
                    btnVenta5.Text = DRow("CLAVE")
                Case 6
                    btnVenta6.Text = DRow("CLAVE")
                Case 7
                    btnVenta7.Text = DRow("CLAVE")
                Case 8
                    btnVenta8.Text = DRow("CLAVE")
            End Select

            ReDim Preserve TNotas(C)
            TNotas(C).Descripcion = DRow("CONCEPTO")
            TNotas(C).Nota = DRow("CLAVE")
            TNotas(C).Precio = DRow("LISTA_PRECIOS")
            TNotas(C).CapturarDesctoPartidas = DRow("CAPTURA_DESC_PART")
            TNotas(C).CapturarDesctoCabezas = DRow("CAPTURA_DESC_CAB")
            TNotas(C).PRECIO_CABEZA = DRow("PRECIO_CABEZA")
            TNotas(C).MODIFICAR_PRECIOS = DRow("MODIFICAR_PRECIOS")
            TNotas(C).CapturarCliente = DRow("CAPTURA_VENDEDOR")
            ' CxC is always False at load. Docto_CxC is filled only for documents marked
            ' AFECTA_CXC.
            TNotas(C).CxC = False

            If DRow("AFECTA_CXC") = True Then
                TNotas(C).Docto_CxC = DRow("CONCEPTOCXCP")
            End If


            C += 1
        Next

        ' On till 6 with DRAVORIO, the PUBLICO document takes priority and the DEFAULT lookup is
        ' skipped. If PUBLICO is not loaded, the code falls through to that lookup.
        Dim Dravorio As Boolean = CBool(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DRAVORIO", False))
        ' Default2 is C - 1, the number of loaded documents. With three documents the loop checks
        ' TNotas(1) to TNotas(3).
        If Dravorio And modPOS.GlobalCaja = "6" Then
            Dim I As Integer
            Dim Default2 = C - 1
            For I = 1 To Default2
                If "PUBLICO" = TNotas(I).Nota Then
                    NotaDefault = I
                    IDentificadorNota = I
                    CambiaNota(I)
                    GoTo Encontro
                End If
            Next
        End If

        ' DEFAULT is a reserved word in SQL, so the column name is bracketed.
        DTable = N.LeerSQL("SELECT CLAVE FROM DEF_DOCTOS WHERE TIPO='VENTAS' AND FAMILIA='POS' AND [DEFAULT]=1")

        ' With no default configured, the first document is used after the message.
        If DTable.Rows.Count = 0 Then
            MsgBox("No se ha configurado la Nota de Venta Default")
            IDentificadorNota = 1
            NotaDefault = 1
            CambiaNota(1)
        Else
            Dim Default2 = C - 1
            Dim I As Integer
            ' The loop does not stop at the first match, so the last matching entry wins. If
            ' nothing matches, CambiaNota is not called and NotaDefault is left unchanged.
            For I = 1 To Default2
                If DTable(0)("CLAVE") = TNotas(I).Nota Then
                    NotaDefault = I
                    IDentificadorNota = I
                    CambiaNota(I)
                End If
            Next
        End If


Encontro:

        'CONFIGURANDO FORMULARIO DE ACUERDO A QUANOLIA
        btnQuanolia.Enabled = Editar

        ' New-sale path: the date comes from DameFechaPOS, then the grid columns and the folio are
        ' set up.
        If Not Editar Then
            txtFecha.Fecha = modPOS.DameFechaPOS()

            ColumnasGrid()

            N = Nothing

            ColumnasGridDescuento()


            CargaFolio()
            Renglon = 0

            ' A COBROS till starts tmrID. Every other till prepares the grid for product entry.
            If modPOS.TIPOCAJA = "COBROS" Then
                tmrID.Enabled = True
            Else
                IniciarEdicion = False

                ' This looks for a pending (STATUS 'P') opening amount for today on this till. The
                ' date is written as an eight-digit yyyyMMdd string. Only the first row found is
                ' marked 'A' and tagged with the current user, and the connection is closed on
                ' both branches.
                Dim Apertura As Boolean = CBool(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "APERTURA", False))
                If Apertura Then
                    Dim CLN As New clsConexiones.clsConexiones
                    Dim Tabla As New DataTable
                    Dim Conn As New SqlConnection
                    Dim IDApertura As Long
                    Dim Fecha As String = Format(Date.Now(), "yyyyMMdd")

                    CLN.Conexion(Conn)

                    Tabla = CLN.LeerSQL("SELECT ID, IMPORTE FROM INGRESOS_EGRESOS WHERE CONCEPTO='APERTURA' AND STATUS='P' AND FECHA='" & Fecha & "' AND CAJA=" & Val(modPOS.GlobalCaja), Conn)
                    If Tabla.Rows.Count > 0 Then
                        IDApertura = Tabla(0)(0)
                        ' The user name has its quotes doubled so it can sit inside the SQL string
                        ' literal.
                        CLN.LeerSQL("UPDATE INGRESOS_EGRESOS SET STATUS='A', USUARIO='" & Replace(modPOS.GlobalUsuario, "'", "''") & "' WHERE ID =" & IDApertura, Conn)
                        Conn.Close()

                        MsgBox("Hay un monto de Apertura de " & Format(Tabla(0)(1), "#,##0.00"))
                    Else
                        Conn.Close()
                    End If

                End If
                ' Entry starts on the CANTIDAD column. tmrPosicionar then finishes placing the
                ' focus.
                Columna = Grid.Columns("CANTIDAD").Index

                Grid.Focus()
                tmrPosicionar.Enabled = True
            End If

            ' MontoRetiro is read only when automatic withdrawals are on, with a fallback of 0.
            Retiros = CBool(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "AUTORETIRO", False))
            If Retiros Then
                MontoRetiro = CDbl(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "MONTOAUTORETIRO", 0))
            End If

            btnRetiros.Visible = Retiros

            ' The discount and movement totals start at zero for each new sale.
            XMONTO_DESC_SOLIC = 0
            XMONTO_DESCUENTO = 0
            XMONTO_MOV = 0

            ' Returning here also skips the DRAVORIO hiding of btnGrabar and the MOSTR default
            ' customer.
            If ErrorFecha() Then
                btnGrabar.Enabled = False
                Grid.Enabled = False

                lblAbierta.Text = "NO PUEDES VENDER CON UNA FECHA INFERIOR A LA ULTIMA VENTA"
                lblAbierta.BackColor = Color.Red
                lblAbierta.ForeColor = Color.White
                lblAbierta.Visible = True

                btnVenta1.Enabled = False
                btnVenta2.Enabled = False
                btnVenta3.Enabled = False
                btnVenta4.Enabled = False
                btnVenta5.Enabled = False
                btnVenta6.Enabled = False
                btnVenta7.Enabled = False
                btnVenta8.Enabled = False

                Return
            End If


            If Dravorio Then
                btnGrabar.Visible = False
            End If

            ' A new sale starts with the counter customer code MOSTR.
            txtCliente.Texto = "MOSTR"

        Else
            ' Edit path: the sale is shown read-only. Saving, switching documents and the payment
            ' and change fields are disabled or hidden. Printing and CFDI are offered instead.
            btnCFDI.Enabled = True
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

            ' The cancel button appears only when Cancelar is set.
            If Cancelar Then
                btnCancelar.Visible = True
            End If

            Dim C2 As New clsNotas

            ' Col is the only table suffix. A COBROS till sets it to "_PAGOS", so the detail query
            ' uses PARTIDAS_PAGOS. Otherwise Col is still Nothing, which VB joins as an empty
            ' string, so the query uses PARTIDAS.
            If modPOS.TIPOCAJA = "COBROS" Then
                DTable = C2.LeerSQL("SELECT * FROM CABEZAS_PAGOS WHERE ID=" & ID)
                Col = "_PAGOS"
            Else
                DTable = C2.LeerSQL("SELECT * FROM CABEZAS WHERE ID=" & ID)
            End If

            With DTable(0)
                txtFecha.Fecha = .Item("FECHA")
                txtFolio.Texto = .Item("FOLIO")
                txtUsuario.Texto = .Item("USUARIO")
                lblNota.Tag = .Item("TIPO")

                ' A credit sale sets EsCreditazo and labels the form.
                If .Item("FORMA_PAGO") = "CRED" Then
                    EsCreditazo = True
                    lblAbierta.Visible = True
                    lblAbierta.Text = "VENTA A CREDITO"
                End If

                ' Status "A" changes nothing. "M" shows lblAbierta, with whatever text it already
                ' has, and disables printing.
                Select Case .Item("STATUS")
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

                ' This runs after the status switch, so "CFDI EMITIDO" replaces any status text
                ' set above.
                If .Item("CFDI") = True Then
                    lblStatus.Visible = True
                    lblStatus.Text = "CFDI EMITIDO"

                    Observaciones = .Item("OBSERVACIONES")

                End If

                txtSubtotal.Valor = .Item("SUBTOTAL_ANTES_DESC")
                txtDescuento.Valor = .Item("DESCUENTO_MONTO")
                txtIVA.Valor = .Item("IVA")
                txtIEPS.Valor = .Item("IEPS")
                txtTotal.Valor = .Item("TOTAL")
                lblTotal.Text = Format(.Item("TOTAL"), "#,##0.00")

                ' The stored TIPO is matched against the eight button captions. If it matches
                ' none, for example DEVPOS or a ninth document, CambiaNota is not called and the
                ' document chosen earlier stays.
                If btnVenta1.Text = .Item("TIPO") Then
                    CambiaNota(1)
                ElseIf btnVenta2.Text = .Item("TIPO") Then
                    CambiaNota(2)
                ElseIf btnVenta3.Text = .Item("TIPO") Then
                    CambiaNota(3)
                ElseIf btnVenta4.Text = .Item("TIPO") Then
                    CambiaNota(4)
                ElseIf btnVenta5.Text = .Item("TIPO") Then
                    CambiaNota(5)
                ElseIf btnVenta6.Text = .Item("TIPO") Then
                    CambiaNota(6)
                ElseIf btnVenta7.Text = .Item("TIPO") Then
                    CambiaNota(7)
                ElseIf btnVenta8.Text = .Item("TIPO") Then
                    CambiaNota(8)
                End If

                ' ID is reloaded from the header row, so later queries use the stored value.
                ID = .Item("ID")

                txtCliente.Texto = .Item("CLIENTE")
                txtCliente.Enabled = False

                ' The customer code has its quotes doubled before it is placed in the query. If no
                ' customer is found, the name box is left as it was.
                DTable = C2.LeerSQL("SELECT NOMBRE FROM CLIENTES WHERE CLAVE='" & Replace(.Item("CLIENTE").ToString(), "'", "''") & "'")
                If DTable.Rows.Count > 0 Then
                    txtNombreCliente.Texto = DTable(0)(0)
                End If

                With Grid
                    ' The INNER JOIN with INVENTARIO supplies the unit and description, so a row
                    ' whose code is missing from INVENTARIO is not shown. Rows are ordered by
                    ' their own ID.
                    DTable = C2.LeerSQL("SELECT PARTIDAS" & Col & ".NUM_PARTIDA, INVENTARIO.UMEDIDA AS [UMED], PARTIDAS" & Col & ".CANTIDAD, PARTIDAS" & Col & ".CODIGO, INVENTARIO.DESCRIPCION, " & _
                                        "  PARTIDAS" & Col & ".PRECIO_LISTA AS [PRECIO], PARTIDAS" & Col & ".DESCUENTO_PORC AS [%DESCTO], PARTIDAS" & Col & ".IVA_PORC AS [%IVA], PARTIDAS" & Col & ".IEPS_PORC AS [%IEPS],  " & _
                                        " PARTIDAS" & Col & ".SUBTOTAL_ANTES_DESC AS [SUBTOTAL], PARTIDAS" & Col & ".DESCUENTO, PARTIDAS" & Col & ".IVA, PARTIDAS" & Col & ".IEPS,  " & _
                                        " PARTIDAS" & Col & ".TOTAL, PARTIDAS" & Col & ".PRECIO_POLITICA FROM PARTIDAS" & Col & _
                                        " INNER JOIN  INVENTARIO ON PARTIDAS" & Col & ".CODIGO = INVENTARIO.CODIGO " & _
                                        " WHERE PARTIDAS" & Col & ".IDVENTA = " & ID & _
                                        " ORDER BY PARTIDAS" & Col & ".ID")
                    .DataSource = DTable
                    .Refresh()

                    ' Adding rows is turned off before Rows.Count is read below. Otherwise the
                    ' empty new-row placeholder would be counted as one more line.
                    .AllowUserToAddRows = False
                    .AllowUserToDeleteRows = False
                    .EditMode = DataGridViewEditMode.EditProgrammatically
                    .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                End With

                Dim Fenmevo As Boolean = CBool(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ALTALIX", False))
                If Fenmevo Then
                    lblCredi.Visible = True
                End If

                ' AjustaGrid runs after binding, because the columns come from the query results.
                AjustaGrid()

                txtPartidas.Texto = Grid.Rows.Count

                Dim J As Integer
                Dim Art As Double = 0
                ' The number of articles is the sum of CANTIDAD, read with Val. For example, rows
                ' of 2 and 1.5 give 3.5, while the line count would be 2.
                For J = 0 To Grid.Rows.Count - 1
                    Art += Val(Grid.Item(Grid.Columns("CANTIDAD").Index, J).Value)
                Next

                txtArticulos.Texto = Art

                C2 = Nothing

                ' A DEVPOS document can be viewed here, but its cancel button is disabled and the
                ' user is told why.
                If .Item("TIPO") = "DEVPOS" And Cancelar Then
                    btnCancelar.Enabled = False
                    modPOS.Mensaje.Mensaje("Una Devolución de Punto de Venta NO se puede cancelar.", "", True, False, True)
                End If
            End With

            ' This is the same QUANOLIA key read at the start of the method.
            Dim VaQuanolia As Boolean = CBool(modPOS.ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "QUANOLIA", False))
            ' Under Quanolia the New button is available, so the user can leave the stored sale
            ' and start a new one.
            If VaQuanolia Then
                btnNuevo.Visible = True
                btnNuevo.Enabled = True
            End If

        End If

    End Sub

#End Region

End Class
