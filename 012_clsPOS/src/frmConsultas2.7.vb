' Turns the selected ticket into a return document and can then stamp it as a CFDI. NC asks for
' confirmation and a customer, then runs one SQL transaction. In it, it gets a folio, builds
' header and line tables from the form totals and GridDetalle, saves them as a DEVOLUCIONES
' document and marks the source ticket with the return reference and status 'F'. After the commit
' it updates GridListado and the buttons, builds a separate line table for clsTimbrado and, if
' stamping succeeds, sets CFDI=1 on the ticket and the return. It relies on form state set
' elsewhere: IDNota, NotaActual, PosicionC, TIPOCAJA and GridDetalle's rows.
Imports clsPOS.modPOS
Imports clsFiltroVistas
Imports clsConexiones
Imports clsCrearTablas
Imports clsInventario
Imports clsMinv
Imports clsClientes
Imports clsCxC
Imports clsIngresos
Imports clsProcedures.clsProcedures
Imports clsDocto
Imports clsCalculos
Imports Newtonsoft
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json
Imports clsPOS.clsCFDI
Imports EASendMail

Imports clsPOS.clsNetCFDI
Imports System.Data.SqlClient
Imports clsPOS.clsTermica80

Partial Public Class frmConsultas2
    Inherits System.Windows.Forms.Form

#Region "Nota Crédito"
    ''' <summary>
    ''' Serie is fixed at "A". The starting Folio of 2000 is always replaced by the folio computed
    ''' inside the transaction before it is used.
    ''' </summary>
    Private Sub NC()
        Dim Serie As String = "A"
        Dim Folio As Long = 2000
        Dim Cliente As String
        Dim Factura As Boolean = False

        ' Declining the confirmation leaves before any dialog or database work.
        If modPOS.Mensaje.Mensaje("¿Deseas realizar la nota de crédito del ticket seleccionado?", "", True, True, True) = False Then Exit Sub

        Dim frm As New frmClienteCFDI

        ' The dialog starts with the ticket's customer, and the customer it returns is what the
        ' return and the CFDI use.
        frm.Cliente = txtCliente.Texto
        frm.ShowDialog()

        If frm.Ok = False Then Exit Sub

        Cliente = frm.Cliente

        Dim Pro As New clsProcedures.clsProcedures
        ' Leaves if ValidaCliente100 returns False, before the wait cursor or any connection.
        If Pro.ValidaCliente100(Cliente) = False Then Exit Sub

        Cursor = Cursors.WaitCursor
        ' FolioNC is the source ticket's folio taken from txtFolio; Val gives 0 for non-numeric
        ' text, so the ticket updates would then match folio=0.
        Dim FolioNC As Long = Val(txtFolio.Texto)

        Dim Con1 As New clsConexiones.clsConexiones
        Dim cmd As SqlClient.SqlCommand
        Dim conn As New SqlClient.SqlConnection
        Dim Dt As DataTable
        Dim docto As String
        Dim Fila As DataRow
        Dim DtPartidas As DataTable
        Dim Folio2 As Long
        Dim ArtActualizado As Boolean
        Dim fila2, fila3 As DataRow
        Dim Retorno As Integer

        If Con1.Conexion(conn) = False Then
            Exit Sub
        End If
        '21 DE MAYO DEL 2014
        Dim TR As SqlTransaction

        ' Every atomic call below receives both conn and TR, so the commit or the rollback covers
        ' the folio, the saved document and both ticket updates together.
        TR = conn.BeginTransaction("COMPRA")
        Try

        Dim Consulta As String = ""

        Dim mCancelacion As New clsMinv.clsMinv

        docto = "DEV"

        Dim DtDevoluciones As New DataTable
        ' MAX(FOLIO) is taken over the whole DEVOLUCIONES_CAB table with no SERIE filter; on an
        ' empty table it comes back as DBNull, which selects Folio = 1.
        DtDevoluciones = Con1.LeerSQLAtomico("SELECT MAX(FOLIO) FROM DEVOLUCIONES_CAB", conn, TR)

        If DtDevoluciones.Rows(0)(0) Is DBNull.Value Then
            Folio = 1
        Else
            Folio = DtDevoluciones.Rows(0)(0)
        End If

        ' The folio returned by IncrementaFolioAtomicoFacturas becomes the return's folio
        ' everywhere below: header, REFERENCIA, ticket OBSERVACIONES, timbrado and the
        ' DEVOLUCIONES_CAB CFDI flag.
        Folio2 = Con1.IncrementaFolioAtomicoFacturas("DEVOLUCIONES", Serie, Folio, conn, TR)

        Folio = Folio2

        Dim CrearTabla As New clsCrearTablas.clsCrearTablas

        '---------- CREAR TABLA DE CABEZAS
        Dt = CrearTabla.FacturasCabeza(False)

        Fila = Dt.NewRow
        ' Header of type "D", document "DEV", which does not affect receivables; SALDO carries the
        ' full total even though SALDADO is True.
        Fila("TIPO") = "D"
        Fila("FECHA") = txtFecha.Fecha
        Fila("FECHAV") = txtFecha.Fecha
        Fila("DOCUMENTO") = docto
        Fila("SERIE") = Serie
        Fila("FOLIO") = Folio
        Fila("USUARIO") = txtUsuario.Texto
        Fila("STATUS") = "A"
        Fila("REFERENCIA") = Serie & "-" & Folio
        Fila("AFECTA_CXC") = False

        Fila("CARGOS") = Val(txtTotal.Valor)
        Fila("ABONOS") = 0
        Fila("SALDO") = Val(txtTotal.Valor)
        Fila("SALDADO") = True
        Fila("CLIENTE") = Cliente
        Fila("SUBTOTAL_ANTES_DESC") = Val(txtSubtotal.Valor)
        Fila("DESCUENTO_PORC") = 0
        Fila("DESCUENTO_MONTO") = Val(txtDescuento.Valor)
        ' For example, a subtotal of 100 with a discount of 10 stores 90.
        Fila("SUBTOTAL_DESP_DESC") = Val(txtSubtotal.Valor) - Val(txtDescuento.Valor)
        Fila("IVA") = Val(txtIVA.Valor)
        Fila("IEPS") = Val(txtIEPS.Valor)
        Fila("TOTAL") = Val(txtTotal.Valor)

        Fila("VENDEDOR") = GlobalUsuario
        ' The source ticket's ID is stored in the return's observations so the two can be linked.
        Fila("OBSERVACIONES") = "ID NC: " & IDNota
        Fila("FORMA_PAGO") = "CONTADO"
        Fila("SALDADO") = True
        Fila("LISTA_PRECIOS") = 1

        'y la agreg a la tabla
        Dt.Rows.Add(Fila)

        DtPartidas = New DataTable

        DtPartidas = CrearTabla.FacturasPart(False)

        For i As Integer = 0 To GridDetalle.Rows.Count - 1

            Dim Cant As Double

            ' Math.Abs makes negative quantities positive, so a grid quantity of -3 is returned as
            ' 3.
            Cant = Math.Abs(Val(GridDetalle.Item(GridDetalle.Columns("CANTIDAD").Index, i).Value))
            Dim Articulo As String = GridDetalle.Item(GridDetalle.Columns("DESCRIPCION").Index, i).Value
            Dim Codigo As String = GridDetalle.Item(GridDetalle.Columns("CODIGO").Index, i).Value
            If Cant > 0 And Articulo <> "" Then

                fila3 = DtPartidas.NewRow
                fila3("IDDOCTO") = 0
                fila3("NUM_PARTIDA") = i + 1
                fila3("CODIGO") = GridDetalle.Item(GridDetalle.Columns("CODIGO").Index, i).Value
                fila3("TIPO_PROCTO") = "I"

                fila3("UMEDIDA") = GridDetalle.Item(GridDetalle.Columns("UMED").Index, i).Value
                fila3("CANTIDAD") = Math.Abs(GridDetalle.Item(GridDetalle.Columns("CANTIDAD").Index, i).Value)
                fila3("PRECIO_LISTA") = GridDetalle.Item(GridDetalle.Columns("PRECIO").Index, i).Value

                If GridDetalle.Item(GridDetalle.Columns("%IVA").Index, i).Value Is DBNull.Value Then
                    fila3("IVA_PORC") = 0
                Else
                    fila3("IVA_PORC") = Val(GridDetalle.Item(GridDetalle.Columns("%IVA").Index, i).Value)
                End If

                If GridDetalle.Item(GridDetalle.Columns("%IEPS").Index, i).Value Is DBNull.Value Then
                    fila3("IEPS_PORC") = 0
                Else
                    fila3("IEPS_PORC") = Val(GridDetalle.Item(GridDetalle.Columns("%IEPS").Index, i).Value)
                End If

                fila3("PRECIO_LISTA") = GridDetalle.Item(GridDetalle.Columns("PRECIO").Index, i).Value
                ' PRECIO_SIVA is the grid price passed through PrecioMENOSIVA with this line's
                ' IEPS and IVA rates; a null rate column has already become 0.
                fila3("PRECIO_SIVA") = PrecioMENOSIVA(GridDetalle.Item(GridDetalle.Columns("PRECIO").Index, i).Value, fila3("IEPS_PORC"), fila3("IVA_PORC"))

                If GridDetalle.Item(GridDetalle.Columns("%DESCTO").Index, i).Value Is DBNull.Value Then
                    fila3("DESCUENTO_PORC") = 0
                Else
                    fila3("DESCUENTO_PORC") = Val(GridDetalle.Item(GridDetalle.Columns("%DESCTO").Index, i).Value)
                End If

                fila3("IVA") = Math.Abs(GridDetalle.Item(GridDetalle.Columns("IVA").Index, i).Value)
                fila3("IEPS") = Math.Abs(GridDetalle.Item(GridDetalle.Columns("IEPS").Index, i).Value)
                fila3("DESCUENTO") = Math.Abs(GridDetalle.Item(GridDetalle.Columns("DESCUENTO").Index, i).Value)
                ' The discount is applied after PrecioMENOSIVA: with a 20% discount the factor is
                ' 0.8, so a result of 50 gives 40.
                fila3("PRECIO_CON_DESC") = PrecioMENOSIVA(GridDetalle.Item(GridDetalle.Columns("PRECIO").Index, i).Value, fila3("IEPS_PORC"), fila3("IVA_PORC")) * (1 - fila3("DESCUENTO_PORC") / 100)
                fila3("SUBTOTAL_ANTES_DESC") = Math.Abs(GridDetalle.Item(GridDetalle.Columns("SUBTOTAL").Index, i).Value)
                fila3("SUBTOTAL_DESP_DESC") = Math.Abs(GridDetalle.Item(GridDetalle.Columns("SUBTOTAL").Index, i).Value)
                fila3("TOTAL") = GridDetalle.Item(GridDetalle.Columns("TOTAL").Index, i).Value

                fila3("DEVOLUCIONES") = 0

                '12 AGOSTO 2015
                'AGREGAR LA COLUMNA DE ID DEL GRID
                If ExisteColumna("ID") = True Then
                    '3 octubre 2015
                    If GridDetalle.Item(GridDetalle.Columns("ID").Index, i).Value Is DBNull.Value = False Then
                        ' When the ID column exists and is filled, its value becomes the line's
                        ' REFERENCIA; otherwise REFERENCIA is 0.
                        Dim IdCxC As Long = Val(GridDetalle.Item(GridDetalle.Columns("ID").Index, i).Value)
                        fila3("REFERENCIA") = IdCxC
                    Else
                        fila3("REFERENCIA") = 0
                    End If

                Else
                    fila3("REFERENCIA") = 0
                End If
                Dim CosteoLote As Double
                CosteoLote = Math.Abs(GridDetalle.Item(GridDetalle.Columns("PRECIO").Index, i).Value)

                'agrgar las partidas a la tabla
                'APLICO POLITICA DE DESCUENTO NO ?
                fila3("APLICO_POLITICA") = False
                ' PRECIO_POLITICA holds the absolute grid price passed through PrecioMENOSIVA,
                ' with APLICO_POLITICA always False.
                CosteoLote = PrecioMENOSIVA(CosteoLote, fila3("IEPS_PORC"), fila3("IVA_PORC"))
                fila3("PRECIO_POLITICA") = CosteoLote
                DtPartidas.Rows.Add(fila3)

            End If

        Next

        Dim ConsultaD As New clsDocto.clsDocto

        'traer id del docto

        Retorno = ConsultaD.GrabaDoctoAtomico(Dt, DtPartidas, "DEVOLUCIONES", conn, TR)

        ' Observaciones gets the return reference, for example "A-15" for folio 15.
        Observaciones = Serie & "-" & Folio

        ' This update runs inside TR, so it is rolled back with the return document. COBROS
        ' boxes keep tickets in CABEZAS_PAGOS and all others in CABEZAS.
        If TIPOCAJA = "COBROS" Then
            ' NotaActual has its quotes doubled before it goes into the SQL text; FolioNC is
            ' numeric and is concatenated as is.
            Con1.EjecutaSQLAtomico("Update CABEZAS_PAGOS set OBSERVACIONES='" & Serie & "-" & Folio & "' where TIPO='" & Replace(NotaActual, "'", "''") & "' and folio=" & FolioNC, conn, TR)
        Else
            Con1.EjecutaSQLAtomico("Update CABEZAS set OBSERVACIONES='" & Serie & "-" & Folio & "' where TIPO='" & Replace(NotaActual, "'", "''") & "' and folio=" & FolioNC, conn, TR)
        End If

        ArtActualizado = False
        '' hacer commit
        cmd = New SqlClient.SqlCommand

        If TIPOCAJA = "COBROS" Then
            '2 OCTUBRE 2015
            'CAMBIAR STATUS DE LA FACTURA YA QUE UNA VEZ QUE SE PONE PARCIALMENTE LA NOTA YA NO VA A PODER ACTUALIZAR EL STATUS
            Con1.EjecutaSQLAtomico("UPDATE CABEZAS_PAGOS SET STATUS='F' WHERE ID=" & IDNota, conn, TR)

        Else
            '27 SEPTIEMBRE 2015
            'CAMBIAR STATUS DE LA FACTURA YA QUE UNA VEZ QUE SE PONE PARCIALMENTE LA NOTA YA NO VA A PODER ACTUALIZAR EL STATUS
            Con1.EjecutaSQLAtomico("UPDATE CABEZAS SET STATUS='F' WHERE ID=" & IDNota, conn, TR)
        End If
        ' The commit comes only after all four steps. Any exception rolls everything back, closes
        ' the connection, restores the cursor and rethrows, so the grid and buttons below are left
        ' unchanged.
        TR.Commit()
        Catch
            TR.Rollback()
            conn.Close()
            Cursor = Cursors.Default
            Throw
        End Try

        btnCFDI.Enabled = True

        ' Row PosicionC of GridListado is updated in place to show the new status and reference
        ' without reloading the list.
        GridListado.Item("STATUS", PosicionC).Value = "F"
        GridListado.Item("OBSERVACIONES", PosicionC).Value = Serie & "-" & Folio

        conn.Close()

        lblStatus.Text = "DOCUMENTO FACTURADO"
        lblStatus.Visible = True

        btnCancelar.Enabled = False
        btnCFDI.Enabled = False

        Factura = True

        Cursor = Cursors.Default

        ' Subto is the pre-discount subtotal; the discount and taxes are applied to it in the
        ' total given to the stamping class.
        Dim Subto As Double = Val(txtSubtotal.Valor)

        Dim DtPartidasCFDI As DataTable

        DtPartidasCFDI = New DataTable

        ' These columns are added without a type, so every value is stored as a string.
        DtPartidasCFDI.Columns.Add("CODIGO")
        DtPartidasCFDI.Columns.Add("CANTIDAD")
        DtPartidasCFDI.Columns.Add("UMEDIDA")
        DtPartidasCFDI.Columns.Add("DESCRIPCION")
        DtPartidasCFDI.Columns.Add("PRECIONETO")
        DtPartidasCFDI.Columns.Add("PRECIOSINIMP")
        DtPartidasCFDI.Columns.Add("SUBTOTAL")
        DtPartidasCFDI.Columns.Add("DESCTO")
        DtPartidasCFDI.Columns.Add("%DESCTO")
        DtPartidasCFDI.Columns.Add("IEPS")
        DtPartidasCFDI.Columns.Add("IVA")
        DtPartidasCFDI.Columns.Add("TOTAL")
        DtPartidasCFDI.Columns.Add("%IEPS")
        DtPartidasCFDI.Columns.Add("%IVA")
        DtPartidasCFDI.Columns.Add("PRECIOCONDESC")

        ' This loop skips rows whose quantity is null or empty, as the first loop does.
        For i As Integer = 0 To GridDetalle.Rows.Count - 1
            'validar cantidad a devolver
            If GridDetalle.Item(GridDetalle.Columns("CANTIDAD").Index, i).Value Is DBNull.Value = True Then
                Continue For
            End If

            If Len(GridDetalle.Item(GridDetalle.Columns("CANTIDAD").Index, i).Value) = 0 Then
                Continue For
            End If

            If Math.Abs(GridDetalle.Item(GridDetalle.Columns("CANTIDAD").Index, i).Value) > 0 Then

                fila2 = DtPartidasCFDI.NewRow
                fila2("CODIGO") = GridDetalle.Item(GridDetalle.Columns("CODIGO").Index, i).Value
                fila2("CANTIDAD") = Math.Abs(GridDetalle.Item(GridDetalle.Columns("CANTIDAD").Index, i).Value)
                fila2("UMEDIDA") = GridDetalle.Item(GridDetalle.Columns("UMED").Index, i).Value
                fila2("DESCRIPCION") = GridDetalle.Item(GridDetalle.Columns("DESCRIPCION").Index, i).Value
                fila2("PRECIONETO") = GridDetalle.Item(GridDetalle.Columns("PRECIO").Index, i).Value
                fila2("%DESCTO") = GridDetalle.Item(GridDetalle.Columns("%DESCTO").Index, i).Value
                ' PRECIOSINIMP and SUBTOTAL are always 0 here. IEPS is first set to 0 and then
                ' overwritten with the grid's absolute IEPS.
                fila2("PRECIOSINIMP") = 0
                fila2("SUBTOTAL") = 0
                fila2("IEPS") = 0
                fila2("DESCTO") = Math.Abs(GridDetalle.Item(GridDetalle.Columns("DESCUENTO").Index, i).Value)
                fila2("IVA") = Math.Abs(GridDetalle.Item(GridDetalle.Columns("IVA").Index, i).Value)
                fila2("IEPS") = Math.Abs(GridDetalle.Item(GridDetalle.Columns("IEPS").Index, i).Value)
                fila2("TOTAL") = Math.Abs(GridDetalle.Item(GridDetalle.Columns("TOTAL").Index, i).Value)
                fila2("%IVA") = GridDetalle.Item(GridDetalle.Columns("%IVA").Index, i).Value
                fila2("%IEPS") = GridDetalle.Item(GridDetalle.Columns("%IEPS").Index, i).Value

                DtPartidasCFDI.Rows.Add(fila2)
            End If

        Next

        Dim frmFacturacion3 As New clsCFDI.clsTimbrado

        ' Every property is set before Mostrar, and Ok is read only after Mostrar returns.
        With frmFacturacion3
            .FacturaPeriodo = False
            .TipoComprobante = clsCFDI.clsTimbrado.tipoTimbrado.Normal
            .Cliente = Cliente
            .Serie = Serie
            .Folio = Folio
            .Vendedor = ""
            .FechaVenc = txtFecha.Fecha
            .ListaPrecio = txtPrecio.Texto
            Dim dDesc As Double = txtDescuento.Valor
            Dim dIVA As Double = txtIVA.Valor
            Dim dIEPS As Double = txtIEPS.Valor
            ' The total is recomputed rather than read from txtTotal: 100 - 10 + 14.4 + 0 gives
            ' 104.4.
            Dim dTotal As Double = Subto - dDesc + dIVA + dIEPS

            .Subtotal = Subto.ToString
            .Descuento = dDesc.ToString
            .IVA = dIVA.ToString
            .IEPS = dIEPS.ToString
            .Total = dTotal.ToString
            .dtPartidas = DtPartidasCFDI


            .PDescto1 = 0
            .PDescto2 = 0
            .PDescto3 = 0

            .Mostrar()

            If .Ok Then

                btnImprimir.Enabled = False
                btnCFDI.Enabled = False

                ' The connection closed after the commit is reopened. These updates run without a
                ' transaction, each applied on its own.
                If Con1.Conexion(conn) = False Then Exit Sub

                If TIPOCAJA = "COBROS" Then
                    Con1.EjecutaSQL("Update CABEZAS_PAGOS set CFDI=1, OBSERVACIONES='" & Serie & "-" & Folio & "' where TIPO='" & Replace(NotaActual, "'", "''") & "' and folio=" & FolioNC, conn)
                Else
                    Con1.EjecutaSQL("Update CABEZAS set CFDI=1, OBSERVACIONES='" & Serie & "-" & Folio & "' where TIPO='" & Replace(NotaActual, "'", "''") & "' and folio=" & FolioNC, conn)
                End If

                ' The return is located by its folio and the fixed serie "A".
                Con1.EjecutaSQL("UPDATE DEVOLUCIONES_CAB SET CFDI=1 WHERE FOLIO=" & Folio & " AND SERIE='" & Serie & "'", conn)

                conn.Close()

            End If

        End With

    End Sub

#End Region

End Class
