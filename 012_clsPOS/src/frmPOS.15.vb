' Part of the point-of-sale form: it fills the sale grid, starts new sales, opens secondary
' windows, runs the Y and Z cash cuts and shows a saved ticket read-only. Lines reach the grid in
' two ways. LLenaGrid copies a DataTable through LLenaRenglonReferenciadoCot, and
' btnSimilares_Click reads a code list from Bajar.ini and prices each code with DamePrecio. Both,
' like btnNuevo_Click, finish by setting the shared fields Renglon and Columna before enabling
' tmrPosicionar. btnConsultaTicket_Click binds the grid to a query result and sets Editar, which
' changes how the ticket lookup guard behaves.
Imports ClassLibrary1
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Imports System.Xml.Serialization

Partial Public Class frmPOS
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Appends every row of tabla to the sale grid, tagging each with Ref, then recalculates all
    ''' lines and the totals. The table must have the columns ID, CODIGO, CANTIDAD, PRECIO, %DESCTO,
    ''' DESCRIPCION, %IEPS, %IVA, UMED and TIPO_PROCTO, or the Item lookups throw.
    ''' </summary>
    Private Sub LLenaGrid(ByVal tabla As DataTable, ByVal Ref As String)

        Dim Renglones As Integer
        ' The first write goes to the row two before the end, counted before the new rows are
        ' added, and each later line goes one row further down.
        Renglones = Grid.Rows.Count - 2
        ' Rows.Add with a count below 1 raises an exception, so an empty table adds no rows and
        ' the loop below does not run.
        If tabla.Rows.Count > 0 Then Grid.Rows.Add(tabla.Rows.Count)


        Dim i As Integer
        Dim ID As Long
        Dim Codigo As String
        Dim Cantidad As Double
        Dim Descripcion As String
        Dim PDesct As Double
        Dim Precio As Double
        Dim Pios As Double
        Dim Piva As Double
        Dim Umed As String
        Dim Tipo As String

        Dim PrecioLista As Double

        Dim TarimasString As String
        TarimasString = ""

        For I = 0 To tabla.Rows.Count - 1

            ID = tabla(I).Item("ID")
            Codigo = tabla(I).Item("CODIGO")
            Cantidad = tabla(I).Item("CANTIDAD")
            Precio = tabla(I).Item("PRECIO")
            PDesct = tabla(I).Item("%DESCTO")
            Descripcion = tabla(I).Item("DESCRIPCION")
            Piva = tabla(I).Item("%IEPS")
            Pios = tabla(I).Item("%IVA")
            Umed = tabla(I).Item("UMED")
            Tipo = tabla(I).Item("TIPO_PROCTO")

            ' Piva holds the %IEPS value and Pios the %IVA value. They are passed in the PIEPS and
            ' PIVA positions, so each value lands in the grid column of the same name.
            LLenaRenglonReferenciadoCot(Ref, ID, Renglones, Cantidad, Codigo, Descripcion, Umed, Precio, PrecioLista, PDesct, Piva, Pios, Tipo)
            Renglones = Renglones + 1

        Next


        AjustaGrid()

        ' Calculos already ran once per line inside LLenaRenglonReferenciadoCot. This pass
        ' recalculates every row from index 1 to the last, after AjustaGrid, and then Totales sums
        ' them.
        For R As Integer = 1 To Grid.Rows.Count - 1

            Calculos(R)

        Next
        Totales()

        ' After the loop Renglones is the grid row that follows the appended lines, so Renglon
        ' points there.
        Renglon = Renglones
        ' The same Renglon and Columna assignments come before enabling tmrPosicionar in
        ' btnSimilares_Click and btnNuevo_Click.
        Columna = Grid.Columns.Item("CANTIDAD").Index
        tmrPosicionar.Enabled = True

    End Sub


    ''' <summary>
    ''' Writes one referenced line into row Renglon by column name, then recalculates that row.
    ''' PrecioLista is accepted but not written to any cell.
    ''' </summary>
    Sub LLenaRenglonReferenciadoCot(ByVal Ref As String, ByVal ID As Long, ByVal Renglon As Integer, ByVal Cantidad As Double, ByVal Codigo As String, ByVal Descripcion As String, ByVal Umed As String, ByVal Precio As Double, ByVal PrecioLista As Double, ByVal PDesc As Double, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal Tipo As String)

        ' Only the presence of ID is checked. The first call adds both the ID and REF columns, and
        ' later calls find ID and skip the adding.
        If Me.Grid.Columns("ID") Is Nothing Then
            Me.Grid.Columns.Add("ID", "ID")
            Me.Grid.Columns.Add("REF", "REF")
        End If
        Me.Grid(Me.Grid.Columns("CANTIDAD").Index(), Renglon).Value = Cantidad

        Me.Grid(Me.Grid.Columns("UMED").Index(), Renglon).Value = Umed
        Me.Grid(Me.Grid.Columns("CODIGO").Index(), Renglon).Value = Codigo
        Me.Grid(Me.Grid.Columns("DESCRIPCION").Index(), Renglon).Value = Descripcion
        Me.Grid(Me.Grid.Columns("%DESCTO").Index(), Renglon).Value = PDesc
        Me.Grid(Me.Grid.Columns("PRECIO").Index(), Renglon).Value = Precio
        Me.Grid(Me.Grid.Columns("%IEPS").Index(), Renglon).Value = PIEPS
        Me.Grid(Me.Grid.Columns("%IVA").Index(), Renglon).Value = PIVA
        Me.Grid(Me.Grid.Columns("ID").Index(), Renglon).Value = ID
        Me.Grid(Me.Grid.Columns("REF").Index(), Renglon).Value = Ref
        Me.Grid(Me.Grid.Columns("TIPO").Index(), Renglon).Value = Tipo

        ' Calculos runs after every cell is written, so it sees the full line.
        Calculos(Renglon)
    End Sub


    ''' <summary>
    ''' Reads the price of Codigo from INVENTARIO, using the column whose name is the current text
    ''' of cboPrecio. Quotes in the code are doubled so they stay inside the SQL literal.
    ''' </summary>
    Private Function DamePrecio(ByVal Codigo As String, ByVal cnx As SqlConnection, ByVal cls As clsConexiones.clsConexiones) As Double
        DamePrecio = 0
        Dim NP As New DataTable
        NP = cls.LeerSQL("SELECT " & cboPrecio.Text & " FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", cnx)

        ' Takes the first cell of the first row. If no inventory row matches, NP(0) has no row to
        ' read and this line raises an exception rather than returning 0.
        DamePrecio = NP(0).Item(0)
    End Function


    ''' <summary>
    ''' After the filter dialog closes with Ok, adds one grid line per entry listed in Bajar.ini,
    ''' priced from the current price list.
    ''' </summary>
    Private Sub btnSimilares_Click(sender As System.Object, e As System.EventArgs) Handles btnSimilares.Click

        Dim FV As New frmFiltroVarios
        FV.ShowDialog()

        If FV.Ok = True Then
            Dim cts As Integer
            ' CUANTOS gives the number of entries, with 0 when the key is absent. Grid.Rows.Add
            ' below raises an exception for a count below 1.
            cts = ObtenerDatosIni(AppPath() & "\Bajar.ini", "DATOS", "CUANTOS", 0)
            Dim Renglones As Integer
            ' Filling starts at the row two before the end, counted before the new rows are added,
            ' as in LLenaGrid.
            Renglones = Grid.Rows.Count - 2
            Grid.Rows.Add(cts)


            Dim i As Integer
            Dim ID As Long
            Dim Codigo As String
            Dim Cantidad As Double
            Dim Descripcion As String
            Dim PDesct As Double
            Dim Precio As Double
            Dim Pios As Double
            Dim Piva As Double
            Dim PreciosIva As Double, PreciosIvaIEPS As Double
            Dim Umed As String
            Dim Tipo As String

            Dim PrecioLista, PrecioPolitica As Double
            Dim Cod_Sat As String

            Dim TarimasString As String
            TarimasString = ""

            Dim clsLocal As New clsConexiones.clsConexiones
            Dim cnxLocal As New SqlConnection
            ' One connection is opened for the whole loop and shared by every DamePrecio call,
            ' then closed after the loop.
            clsLocal.Conexion(cnxLocal)

            For i = 0 To cts - 1


                ' Keys are numbered from zero. For example, with CUANTOS=2 it reads
                ' CODIGO0/CANTIDAD0 and CODIGO1/CANTIDAD1.
                Codigo = ObtenerDatosIni(AppPath() & "\Bajar.ini", "DATOS", "CODIGO" & i, "")
                Cantidad = ObtenerDatosIni(AppPath() & "\Bajar.ini", "DATOS", "CANTIDAD" & i, 0)
                Precio = DamePrecio(Codigo, cnxLocal, clsLocal)

                Grid(Me.Grid.Columns("CODIGO").Index(), Renglones).Value = Codigo
                Grid(Me.Grid.Columns("CANTIDAD").Index(), Renglones).Value = Cantidad
                Grid(Me.Grid.Columns("PRECIO").Index(), Renglones).Value = Precio
                ' Each line starts with no discount and TIPO "I". LLenaRenglon then completes the
                ' row from these cells.
                Grid(Me.Grid.Columns("%DESCTO").Index(), Renglones).Value = 0

                Grid(Me.Grid.Columns("TIPO").Index(), Renglones).Value = "I"

                LLenaRenglon(Renglones)

                Renglones = Renglones + 1
            Next

            cnxLocal.Close()

            ' The cursor target is the row two before the end, counted after the rows were added.
            Renglon = Grid.Rows.Count - 2
            Columna = Grid.Columns.Item("CANTIDAD").Index
            tmrPosicionar.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Resets the form for a new sale. This undoes what viewing a ticket locks, such as disabling
    ''' btnGrabar, and fetches a new folio.
    ''' </summary>
    Private Sub btnNuevo_Click(sender As System.Object, e As System.EventArgs) Handles btnNuevo.Click
        btnAnt.Enabled = False
        btnSig.Enabled = False
        txtFecha.Fecha = DameFechaPOS()

        ' With Quanolia set, the three flags B1 to B3 are reset for every new sale.
        If Quanolia = True Then
            B1 = True
            B2 = True
            B3 = True

        End If

        ' Limpiar runs before CargaFolio and CambiaNota, so the folio and sale type are set on the
        ' cleared form. Payment and change are zeroed afterward.
        DescongelaXpago()
        Limpiar()
        CargaFolio()
        lblStatus.Text = ""
        lblStatus.Visible = False
        btnCFDI.Enabled = False
        CambiaNota(NotaDefault)
        btnGrabar.Enabled = True
        txtPago.Valor = 0
        txtCambio.Valor = 0

        Columna = Grid.Columns.Item("CANTIDAD").Index
        Renglon = 0

        ' Only a "COBROS" register starts by entering an ID in txtID. Every other register type
        ' puts the cursor in the CANTIDAD cell of row 0.
        If TIPOCAJA <> "COBROS" Then
            Grid.Focus()
            tmrPosicionar.Enabled = True
        Else
            btnShow.Enabled = True
            txtID.Enabled = True
            txtID.Enfoca()
        End If

    End Sub

    Private Sub btnDevoluciones_Click(sender As System.Object, e As System.EventArgs) Handles btnDevoluciones.Click
        Dim D As New clsFacturas.frmDevoluciones
        D.Show()
    End Sub

    Private Sub btnRetiroSimple_Click(sender As System.Object, e As System.EventArgs) Handles btnRetiroSimple.Click
        Dim RS As New frmIngresosEgresos
        RS.Show()
    End Sub

    ''' <summary>
    ''' The detailed withdrawal window is non-modal but kept above other windows.
    ''' </summary>
    Private Sub btnRetiroDetallado_Click(sender As System.Object, e As System.EventArgs) Handles btnRetiroDetallado.Click
        Dim RD As New frmAutoretiro
        RD.TopMost = True
        RD.Show()
    End Sub


    ''' <summary>
    ''' Requires permission 662. When CORTE2018 is set in Conf.ini, frmCorteAltalix performs the
    ''' cut and the rest of this method is skipped.
    ''' </summary>
    Private Sub btnCorteY_Click(sender As System.Object, e As System.EventArgs) Handles btnCorteY.Click


        ' If access is denied, the method exits before any config is read.
        If Acceso.Acceso(IDAcceso.CorteY, True, "") = False Then Exit Sub


        Dim Rob2018 As Boolean
        Rob2018 = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTE2018", False)


        If Rob2018 = True Then
            Dim CZ As New frmCorteAltalix

            CZ.ShowDialog()
            ' After a completed Y cut, sales, withdrawals and ticket lookup are locked and only
            ' the Z cut button stays enabled.
            If CZ.SehizoCorte = True Then
                Grid.Enabled = False
                btnGrabar.Enabled = False
                btnDevoluciones.Enabled = False
                btnRetiroSimple.Enabled = False
                btnRetiroDetallado.Enabled = False
                btnAbonoCxC.Enabled = False
                btnCorteY.Enabled = False
                btnCorteZ.Enabled = True
                btnCFDI.Enabled = False
                btnConsultaTicket.Enabled = False
            End If
            Exit Sub
        End If


        ' A Y cut is refused while the current sale has a positive total.
        If txtTotal.Valor > 0 Then
            Mensaje.Mensaje("No puedes realizar el corte Y mientras estes elaborando una venta", "", True, False, True)
            Exit Sub
        End If


        ' When cuts are done per day, the Y cut is refused outright.
        If GloCortexDia = True Then
            Mensaje.Mensaje("Solo se pueden hacer corte Z al finalizar el día", "", True, False, True)
            Exit Sub
        End If

        ' The Y cut is carried out by clsPOS.CorteZ with False.
        Dim POS As New clsPOS
        POS.CorteZ(False)
        POS = Nothing

    End Sub

    ''' <summary>
    ''' Requires permission 657. When CORTE2018 is set in Conf.ini, frmCorteAltalix performs the
    ''' cut and the rest of this method is skipped.
    ''' </summary>
    Private Sub btnCorteZ_Click(sender As System.Object, e As System.EventArgs) Handles btnCorteZ.Click

        ' Same flow as the Y cut, but checking permission 657.
        If Acceso.Acceso(657, True, "") = False Then Exit Sub

        Dim Rob2018 As Boolean
        Rob2018 = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTE2018", False)


        If Rob2018 = True Then
            Dim CZ As New frmCorteAltalix
            ' CORTEZ tells frmCorteAltalix that this is a Z cut.
            CZ.CORTEZ = True

            CZ.ShowDialog()
            ' A completed Z cut also disables btnCorteZ and btnGrabar, leaving no cut or sale
            ' action enabled.
            If CZ.SehizoCorte = True Then
                Grid.Enabled = False
                btnDevoluciones.Enabled = False
                btnRetiroSimple.Enabled = False
                btnRetiroDetallado.Enabled = False
                btnAbonoCxC.Enabled = False
                btnCorteY.Enabled = False
                btnCorteZ.Enabled = False
                btnCFDI.Enabled = False
                btnConsultaTicket.Enabled = False
                btnGrabar.Enabled = False

            End If
            Exit Sub
        End If



        If txtTotal.Valor > 0 Then
            Mensaje.Mensaje("No puedes realizar el corte Z mientras estes elaborando una venta", "", True, False, True)
            Exit Sub
        End If

        ' This local variable hides the form field Quanolia and is read from Conf.ini each time. When
        ' it is set, CorteQuanolia replaces the standard cut.
        Dim Quanolia As Boolean
        Quanolia = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "QUANOLIA", False)

        If Quanolia = True Then
            Dim Car As New clsPOS
            Car.CorteQuanolia(True)
            Car = Nothing
            Exit Sub
        End If


        Dim HA_ULTIMO_CORTE As Boolean = False

        ' A per-day cut calls CorteZ(True). A per-cashier cut calls CorteZ(False), because
        ' HA_ULTIMO_CORTE is declared False above. With neither flag set, no cut runs.
        If GloCortexDia = True Then
            Dim POS As New clsPOS
            POS.CorteZ(True)
            POS = Nothing
        ElseIf GloCortexCajero = True Then
            If HA_ULTIMO_CORTE = False Then
                Dim POS As New clsPOS
                POS.CorteZ(False)
                POS = Nothing
            Else
                Dim POS As New clsPOS
                POS.CorteFinal()
                POS = Nothing

            End If

        End If

    End Sub

    Private Sub btnAbonoCxC_Click(sender As System.Object, e As System.EventArgs) Handles btnAbonoCxC.Click
        Dim P As New clsCxC.clsCxC
        P.CrearMovimiento(False)

    End Sub

    Private Sub btnAltaInventario_Click(sender As Object, e As EventArgs) Handles btnAltaInventario.Click
        Dim I As New clsInventario.clsInventario
        I.NuevoCodigo(False)
    End Sub

    Private Sub btnAltaCliente_Click(sender As Object, e As EventArgs) Handles btnAltaCliente.Click
        Dim AC As New clsClientes.clsClientes
        AC.NuevoCliente(False)
    End Sub

    ''' <summary>
    ''' Loads a saved ticket into the form in read-only view mode.
    ''' </summary>
    Private Sub btnConsultaTicket_Click(sender As System.Object, e As System.EventArgs) Handles btnConsultaTicket.Click

        ' With Editar already True, a ticket being viewed does not block opening another one.
        If txtTotal.Valor > 0 And Editar = False Then
            Mensaje.Mensaje("No puedes consultar un ticket mientras estes elaborando una venta", "", True, False, True)
            Exit Sub
        End If

        Dim CT As New frmConsultaTicket
        Dim fecha As String
        Dim Sufijo As String
        Dim dt As New DataTable

        CT.ShowDialog()
        If CT.Ok = True Then

            ' From here the form switches to view mode. Saving, the sale type buttons, payment and
            ' change are disabled or hidden, and printing is offered.
            Editar = True
            ID = CT.ID
            lblID.Enabled = False
            txtID.Enabled = False
            btnShow.Enabled = False
            Me.CancelButton = btnCancelar
            btnGrabar.Enabled = False

            lblStatus.Text = ""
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

            If Cancelar = True Then btnCancelar.Visible = True

            Dim N As New clsNotas
            Dim T As New DataTable

            fecha = Format(GlobalFechaPOS, "yyyyMMdd")

            ' The suffix picks the detail table. It is "_PAGOS" for a COBROS register. Otherwise
            ' Sufijo stays Nothing, which & joins as no text, so the query uses PARTIDAS.
            If TIPOCAJA = "COBROS" Then
                T = N.LeerSQL("SELECT * FROM CABEZAS_PAGOS WHERE ID=" & ID)
                Sufijo = "_PAGOS"
            Else
                T = N.LeerSQL("SELECT * FROM CABEZAS WHERE ID=" & ID)
            End If

            ' The header query must return a row. T(0) raises an exception when none exists for
            ' ID.
            With T(0)
                txtFecha.Fecha = .Item("FECHA")
                txtFolio.Texto = .Item("FOLIO")
                txtUsuario.Texto = .Item("USUARIO")
                lblNota.Tag = .Item("TIPO")

                ' Only a "CRED" payment sets EsCreditazo; nothing here sets it back to False.
                If .Item("FORMA_PAGO") = "CRED" Then
                    EsCreditazo = True
                End If

                ' Status "A" changes nothing. "F" and "C" block cancelling, "P" marks the ticket
                ' as paid, and "M" shows the open label and disables printing.
                Select Case .Item("STATUS")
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

                ' A ticket with a CFDI shows "CFDI EMITIDO", replacing any status text set above.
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

                Observaciones = .Item("OBSERVACIONES")

                ' The stored TIPO is compared with the captions of btnVenta1 to btnVenta8 in
                ' order, and the first match selects that sale type. If none matches, the current
                ' type is kept.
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

                ID = .Item("ID")
                txtCliente.Texto = .Item("CLIENTE")
                txtCliente.Enabled = False

                ' The customer name is filled only when the code exists in CLIENTES.
                dt = N.LeerSQL("SELECT NOMBRE FROM CLIENTES WHERE CLAVE='" & Replace(CStr(.Item("CLIENTE")), "'", "''") & "'")
                If dt.Rows.Count > 0 Then
                    txtNombreCliente.Texto = dt(0).Item(0)
                End If

                ' The aliases rename the columns to the grid's names (UMED, PRECIO, %DESCTO, %IVA,
                ' %IEPS, SUBTOTAL). The inner join leaves out lines whose code has no INVENTARIO
                ' row, and ordering by the line ID keeps the entry order.
                dt = N.LeerSQL("SELECT PARTIDAS" & Sufijo & ".NUM_PARTIDA, INVENTARIO.UMEDIDA AS [UMED], PARTIDAS" & Sufijo & ".CANTIDAD, PARTIDAS" & _
                                  Sufijo & ".CODIGO, INVENTARIO.DESCRIPCION,   PARTIDAS" & Sufijo & ".PRECIO_LISTA AS [PRECIO], PARTIDAS" & Sufijo & ".DESCUENTO_PORC AS [%DESCTO], PARTIDAS" & Sufijo & ".IVA_PORC AS [%IVA], PARTIDAS" & _
                                  Sufijo & ".IEPS_PORC AS [%IEPS],   PARTIDAS" & Sufijo & ".SUBTOTAL_ANTES_DESC AS [SUBTOTAL], PARTIDAS" & Sufijo & ".DESCUENTO, PARTIDAS" & _
                                  Sufijo & ".IVA, PARTIDAS" & Sufijo & ".IEPS,   PARTIDAS" & Sufijo & ".TOTAL, PARTIDAS" & Sufijo & ".PRECIO_POLITICA FROM PARTIDAS" & Sufijo & _
                                  " INNER JOIN  INVENTARIO ON PARTIDAS" & Sufijo & ".CODIGO = INVENTARIO.CODIGO  WHERE PARTIDAS" & Sufijo & ".IDVENTA = " & ID & " ORDER BY PARTIDAS" & Sufijo & ".ID")

            End With

            With Grid
                .CancelEdit() : .Columns.Clear() ' Mono throws clearing the columns of a cell still being edited
                ' Binding with the columns cleared lets the grid build its columns from the query.
                ' Adding, deleting and user editing are then turned off.
                .DataSource = dt
                .Refresh()
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            End With
            AjustaGrid()

            ' With AllowUserToAddRows off there is no blank entry row, so the row count equals the
            ' number of lines.
            txtPartidas.Texto = Grid.Rows.Count
            Dim Articulos As Double
            For I As Integer = 0 To Grid.Rows.Count - 1
                ' Articulos adds up the quantities rather than counting lines. For example,
                ' quantities 2 and 1.5 give 3.5.
                Articulos = Articulos + Val(Grid.Item(Grid.Columns.Item("CANTIDAD").Index, I).Value)
            Next

            txtArticulos.Texto = Articulos
            N = Nothing
            btnCFDI.Enabled = True

            btnNuevo.Visible = True
            btnNuevo.Enabled = True

        End If

    End Sub


    ''' <summary>
    ''' Removes IEPS and then IVA from a tax-included price by dividing by one plus each percentage.
    ''' For example, 125.28 with IEPS 8 and IVA 16 gives 125.28/1.08 = 116, then 116/1.16 = 100.
    ''' Zero percentages return the price unchanged.
    ''' </summary>
    Public Function PrecioMENOSIVA(Precio As Double, IEPS As Double, IVA As Double) As Double
        Dim p1, p2 As Double

        p1 = Precio / (1 + IEPS / 100)

        p2 = p1 / (1 + IVA / 100)
        PrecioMENOSIVA = p2

    End Function

End Class
