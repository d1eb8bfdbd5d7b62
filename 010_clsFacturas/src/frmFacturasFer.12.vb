' Loads lines from a referenced document into the invoice grid and cancels invoices. LLenaGrid
' writes one grid row per source row through LLenaRenglonReferenciado, then recalculates the rows
' and the totals. btnCancelar_Click chooses the cancellation path. Ticket invoices go to
' CancelaTicket and counter customer "MOSTR" goes to CancelaFacturaMostrador. Every other invoice
' is checked against CxC, then one transaction releases linked order or quote quantities, posts
' the inventory return, marks the header cancelled and reverses CxC and cash. The methods share
' form state such as Grid, RemisionCredito, strTipo, ID, Concepto and the global flags.
Imports System.Data.SqlClient

Partial Public Class frmFacturasFer
    Inherits System.Windows.Forms.Form

    'Renglones Remisiones
    Private Sub LLenaGrid(ByVal tabla As DataTable, ByVal Ref As String)
        ' The first source line goes to index Rows.Count - 1. With a one-row grid, lines land at
        ' 0, 1, 2 and onward, and the rows added below give each of them a target.
        Dim Partidas As Integer = Grid.Rows.Count - 1
        Dim Codigo As String
        Dim Cantidad As Double


        Dim ID As Long
        Dim TIpoProcto As String

        Dim Descripcion As String
        Dim Umed As String
        Dim Precio As Double
        Dim PDesc As Double
        Dim PIVA As Double
        Dim PIEPS As Double

        Dim PrecioLista As Double
        Dim Renglon As Integer

        ' Rows are created before the loop because LLenaRenglonReferenciado writes into existing
        ' rows by index. On an empty table nothing is added, but AjustaGrid, Calculos and Totales
        ' still run.
        If tabla.Rows.Count > 0 Then Grid.Rows.Add(tabla.Rows.Count)

        Dim FormaPago As String = ""

        For Renglon = 0 To tabla.Rows.Count - 1
            ID = tabla(Renglon)("ID")
            Codigo = tabla(Renglon)("CODIGO")
            Cantidad = tabla(Renglon)("CANTIDAD")

            Precio = tabla(Renglon)("PRECIO")
            PDesc = tabla(Renglon)("%DESCTO")
            Descripcion = tabla(Renglon)("DESCRIPCION")
            PIEPS = tabla(Renglon)("%IEPS")
            PIVA = tabla(Renglon)("%IVA")
            Umed = tabla(Renglon)("UMED")

            TIpoProcto = tabla(Renglon)("TIPO_PROCTO")

            ' FORMA_PAGO is read only for remissions ("R"), so other sources need not have that
            ' column. Each credit row overwrites ReferenciaRemision, so the last one wins.
            ' RemisionCredito is never reset here, so it stays True from earlier loads.
            If Ref = "R" Then
                FormaPago = tabla(Renglon)("FORMA_PAGO")
                If FormaPago = "CREDITO" Then
                    RemisionCredito = True
                    ReferenciaRemision = tabla(Renglon)("REFERENCIA")
                End If
            End If
                LLenaRenglonReferenciado(Ref, ID, Partidas, Cantidad, Codigo, Descripcion, Umed, Precio, PrecioLista, PDesc, PIEPS, PIVA, TIpoProcto)

                Partidas = Partidas + 1
        Next

        AjustaGrid()
        ' Calculos runs again from row 1 after AjustaGrid. Row 0 keeps the result computed when it
        ' was filled.
        For Renglon = 1 To Grid.Rows.Count - 1
            Calculos(Renglon)
        Next

        Totales()
        ' Once a credit remission has been loaded, the reference box is locked so another document
        ' cannot be mixed in.
        If RemisionCredito = True Then
            txtDoctoReferencia.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Writes one referenced line into the existing grid row Renglon and recalculates it. The ID
    ''' and REF columns are created together on first use, but only ID is checked.
    ''' </summary>
    Public Sub LLenaRenglonReferenciado(ByVal Ref As String, ByVal ID As Long, ByVal Renglon As Integer, ByVal Cantidad As Double, ByVal Codigo As String, ByVal Descripcion As String, ByVal Umed As String, ByVal Precio As Double, ByVal PrecioLista As Double, ByVal PDesc As Double, ByVal PIEPS As Double, ByVal PIVA As Double, Tipo As String)
        If Grid.Columns("ID") Is Nothing Then
            Grid.CancelEdit() ' Mono gives the new row still being edited no cell of a column added now
            Grid.Columns.Add("ID", "ID")
            Grid.Columns.Add("REF", "REF")
        End If

        Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = Cantidad
        Grid.Item(Grid.Columns("UMED").Index, Renglon).Value = Umed
        Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = Codigo
        Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = Descripcion
        Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = PDesc
        ' When chkIVA is visible, the incoming price is taken as IVA-inclusive and reduced to net.
        ' For example, 116 at 16% gives 116 / 1.16 = 100.
        If chkIVA.Visible = True Then
            Precio = Precio / (1.0# + (PIVA / 100))
        End If
        Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = Precio
        Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = PIEPS
        Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = PIVA
        ' ID and REF keep the source line and its document kind on the row.
        Grid.Item(Grid.Columns("ID").Index, Renglon).Value = ID
        Grid.Item(Grid.Columns("REF").Index, Renglon).Value = Ref
        Grid.Item(Grid.Columns("TIPO").Index, Renglon).Value = Tipo
        Calculos(Renglon)
    End Sub
    ''' <summary>
    ''' Reopens the sales headers (CABEZAS) billed under this serie-folio and marks invoice headers
    ''' that reference it as cancelled. The two updates run without a transaction, and inventory and
    ''' CxC are not touched. If the connection fails, the method exits silently and the button stays
    ''' enabled.
    ''' </summary>
    Private Sub CancelaFacturaMostrador()
        Dim ConSAtomico As New clsConexiones.clsConexiones

        Dim CnSqlAtomico As New SqlConnection
        Dim Tabla As New DataTable

        If Not ConSAtomico.Conexion(CnSqlAtomico) Then Exit Sub

        Dim Sqlstring As String
        ' Serie and folio are joined as "SERIE-FOLIO", and apostrophes are doubled so they remain
        ' inside the SQL literal.
        Sqlstring = "UPDATE CABEZAS SET STATUS='A', FACTURADO=0 WHERE FACTURA='" & Replace(txtSerie.Texto & "-" & txtFolio.Texto, "'", "''") & "'"
        ConSAtomico.EjecutaSQL(Sqlstring, CnSqlAtomico)
        Sqlstring = "UPDATE FACTURAS_CAB SET STATUS='C' WHERE REFERENCIA='" & Replace(txtSerie.Texto & "-" & txtFolio.Texto, "'", "''") & "'"
        ConSAtomico.EjecutaSQL(Sqlstring, CnSqlAtomico)
        CnSqlAtomico.Close()

        btnCancelar.Enabled = False
        MsgBox("Factura del periodo cancelada con éxito")
    End Sub

    ''' <summary>
    ''' Extracts the digits inside each [...] of the observations text and reopens the CABEZAS rows
    ''' with those IDs. For example, "[15] x [2A7]" gives Campos(1)="15" and Campos(2)="27". Empty
    ''' brackets yield an empty string.
    ''' </summary>
    Private Sub CancelaTicket(ByVal Referencia As String)
        Dim ConSAtomico As clsConexiones.clsConexiones
        Dim CnSqlAtomico As SqlConnection
        Dim Sqlstring As String

        Dim Letra As String

        Dim i As Integer = 0
        Dim indice As Integer = 1

        Dim Tabla As DataTable
        Dim Campos() As String

        Dim Con2 As Boolean = False
        Dim Dato As String = ""

        For indice = 1 To Len(Referencia)
            Letra = Mid(Referencia, indice, 1)

            ' Con2 is tested before the current character can change it, so the brackets
            ' themselves are never collected.
            If Con2 = True Then
                If Letra = "1" Or Letra = "2" Or Letra = "3" Or Letra = "4" Or Letra = "5" Or _
                    Letra = "6" Or Letra = "7" Or Letra = "8" Or Letra = "9" Or Letra = "0" Then
                    Dato = Dato & Letra
                End If
            End If

            If Letra = "[" Then
                Con2 = True
            Else
                If Letra = "]" Then
                    Con2 = False
                    i += 1
                    ' The array grows by one for each closing bracket. Index 0 is never used, and
                    ' i ends as the number of bracket groups.
                    ReDim Preserve Campos(i)
                    Campos(i) = Dato
                    Dato = ""

                End If
            End If
        Next

        Tabla = New DataTable

        ConSAtomico = New clsConexiones.clsConexiones
        CnSqlAtomico = New SqlConnection

        If Not ConSAtomico.Conexion(CnSqlAtomico) Then Exit Sub

        Dim j As Integer

        ' When there are no bracket groups (i = 0), no CABEZAS row is touched, but the invoice
        ' header is still cancelled.
        For j = 1 To i
            Sqlstring = "UPDATE CABEZAS SET STATUS='A', FACTURADO=0 WHERE ID=" & Campos(j)
            ConSAtomico.EjecutaSQL(Sqlstring, CnSqlAtomico)
        Next

        Sqlstring = "UPDATE FACTURAS_CAB SET STATUS='C' WHERE REFERENCIA='" & Replace(txtSerie.Texto & "-" & txtFolio.Texto, "'", "''") & "'"
        ConSAtomico.EjecutaSQL(Sqlstring, CnSqlAtomico)
        CnSqlAtomico.Close()

        btnCancelar.Enabled = False
        MsgBox("Factura de Tikets cancelada con éxito")


    End Sub
    ''' <summary>
    ''' Confirms with the user, routes ticket and counter invoices to their own routines, and checks
    ''' CxC. It then performs the remaining cancellation in one transaction and syncs stock and CxC
    ''' to the cloud only after a successful commit.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Dim oCxC As Object
        Dim IdMovCardex As Long

        If MsgBox("¿Deseas cancelar la Factura?", MsgBoxStyle.YesNo + vbQuestion + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
            Exit Sub
        End If

        ' The ticket path is taken only when all four markers are present. It is tested before the
        ' MOSTR check.
        If InStr(txtObservaciones.Text, "ID:") > 0 And InStr(txtObservaciones.Text, "CAJA:") > 0 And InStr(txtObservaciones.Text, "[") > 0 And InStr(txtObservaciones.Text, "]") > 0 Then
            Call CancelaTicket(txtObservaciones.Text)
            Exit Sub
        End If

        If txtCliente.Texto = "MOSTR" Then
            CancelaFacturaMostrador()
            Exit Sub
        End If

        ' With CxC disabled, validation is skipped, oCxC stays Nothing and IdMovCardex stays 0.
        ' The gloAfectarCxC test further down keeps oCxC from being called.
        If gloAfectarCxC = False Then GoTo Saltar
        oCxC = Tardio("clsCxC.clsCxC")

        If AfectaCxC = True Then
            If lblContado.Text <> "CONTADO" Then
                ' Existing payments block cancellation before anything is written.
                If Abonos <> 0 Then
                    MsgBox("El documento cuenta con Abonos, primero debes cancelar sus abonos.", MsgBoxStyle.Information)
                    Exit Sub
                End If
                ' The returned ID is used later to cancel the CxC movement. A zero result only
                ' shows a message, and cancellation continues.
                IdMovCardex = oCxC.ValidaMovimientoCxC(txtCliente.Texto, txtSerie.Texto & "-" & txtFolio.Texto, Concepto & "-" & txtFolio.Texto)
                If IdMovCardex > 0 Then

                Else
                    MsgBox("No se encontró el registro de CxC")
                End If
            End If
        End If
Saltar:
        'Procesar los movimientos de cancelacion
        Dim oConSQL_Local As New clsConexiones.clsConexiones
        Dim CnLocal As New SqlConnection

        If oConSQL_Local.Conexion(CnLocal) = False Then Exit Sub

        Dim TransLocal As SqlTransaction
        ' Every write up to Commit shares this transaction, so any exception rolls back all of
        ' them.
        TransLocal = CnLocal.BeginTransaction("COMPRA")

        Dim MsgCancelaCxC As String = ""
        Try
            Dim Dtb As New DataTable
            Dim Sqlstring As String = ""
            'Cancelar Documentos
            If strTipo = "P" Then
                ' For order-based invoices, each linked line gives back its quantity. For example,
                ' 5 units lowers the order line's ENLAZADOS by 5 and raises the item's PENDXSURTIR
                ' by 5.
                Dtb = oConSQL_Local.LeerSQLAtomico("SELECT CODIGO, CANTIDAD, REFERENCIA FROM FACTURAS_PART WHERE IDDOCTO= " & ID & " AND REFERENCIA>0", CnLocal, TransLocal)

                Dim RowRall As DataRow
                For Each RowRall In Dtb.Rows
                    oConSQL_Local.EjecutaSQLAtomico("UPDATE PEDIDOS_PART SET ENLAZADOS=ENLAZADOS - " & RowRall("CANTIDAD") & " WHERE ID=" & RowRall("REFERENCIA"), CnLocal, TransLocal)
                    oConSQL_Local.EjecutaSQLAtomico("UPDATE INVENTARIO SET PENDXSURTIR=PENDXSURTIR + " & RowRall("CANTIDAD") & " WHERE CODIGO='" & Replace(RowRall("CODIGO").ToString(), "'", "''") & "'", CnLocal, TransLocal)

                Next
            ElseIf strTipo = "C" Then
                ' Quote-based invoices only release ENLAZADOS on the quote lines, with no
                ' inventory pending change.
                Dtb = oConSQL_Local.LeerSQLAtomico("SELECT CANTIDAD, REFERENCIA FROM COTIZACIONES_PART WHERE IDDOCTO= " & ID & " AND REFERENCIA>0", CnLocal, TransLocal)

                Dim RowRall As DataRow
                For Each RowRall In Dtb.Rows
                    oConSQL_Local.EjecutaSQLAtomico("UPDATE COTIZACIONES_PART SET ENLAZADOS=ENLAZADOS - " & RowRall("CANTIDAD") & " WHERE ID=" & RowRall("REFERENCIA"), CnLocal, TransLocal)
                Next
            End If

            If gloAfectarInventario = True Then
                Dim oMov_Local As New clsMinv.clsMinv
                Dim Costo As Double
                Dim Precio As Double

                oMov_Local.Inicializa(True, False)
                oMov_Local.CostoPromedio = AfectaCtoPromedio
                oMov_Local.UltimoCosto = AfectaUltCosto

                Dim k As Integer
                ' The loop stops at the first row with an empty CANTIDAD, so trailing blank rows
                ' are ignored.
                For k = 0 To Grid.Rows.Count - 1
                    If Len(Grid.Item(Grid.Columns("CANTIDAD").Index, k).Value) = 0 Then Exit For

                    Costo = oMov_Local.DameCostoPartida(Grid.Item(Grid.Columns("CODIGO").Index, k).Value, Concepto & "-" & txtFolio.Texto, CnLocal, TransLocal)
                    ' Without Paper, the grid price has IEPS and IVA removed through
                    ' PrecioMENOSIVA. With Paper, the grid price is used as is, and Val turns
                    ' non-numeric text into 0.
                    If Paper = False Then
                        Precio = PrecioMENOSIVA(Grid.Item(Grid.Columns("PRECIO").Index, k).Value, Grid.Item(Grid.Columns("%IEPS").Index, k).Value, Grid.Item(Grid.Columns("%IVA").Index, k).Value)
                    ElseIf Paper = True Then
                        Precio = Val(Grid.Item(Grid.Columns("PRECIO").Index, k).Value)
                    End If

                    ' Each line is queued under concept "C_" plus Concepto, and EntradaAtomica
                    ' then posts all of them as a stock entry inside the same transaction.
                    oMov_Local.AddPartida("F", Grid.Item(Grid.Columns("CODIGO").Index, k).Value, Grid.Item(Grid.Columns("CANTIDAD").Index, k).Value, Costo, Precio, txtFecha.Fecha, txtCliente.Texto, "", txtUsuario.Texto, txtVendedor.Texto, "C_" & Concepto, txtFolio.Texto, True, False, "MATRIZ", "", False, "", 0)
                Next

                oMov_Local.EntradaAtomica(txtFecha.Fecha, txtFolio.Texto, CnLocal, TransLocal, False, True)

                oMov_Local = Nothing
            End If
            ' The invoice header is found by its separate serie and folio fields.
            Sqlstring = "UPDATE FACTURAS_CAB SET STATUS='C' WHERE SERIE='" & Replace(txtSerie.Texto, "'", "''") & "' AND FOLIO='" & Replace(txtFolio.Texto, "'", "''") & "'"
            oConSQL_Local.EjecutaSQLAtomico(Sqlstring, CnLocal, TransLocal)

            If AfectaCxC = True AndAlso gloAfectarCxC = True Then MsgCancelaCxC = oCxC.CancelaMovimientoCxCAtomico(IdMovCardex, CnLocal, TransLocal, "")

            'Afectar Formas de Pago
            If lblContado.Text = "CONTADO" And FormaPago = True Then
                Dim oFP As New clsFormasPago.clsIngresos
                oFP.GrabaIngreso(0, "EFECT", -txtTotal.Valor, txtSerie.Texto & "-" & txtFolio.Texto, txtObservaciones.Text, txtFecha.Fecha, clsFormasPago.clsIngresos.rIngEg.Egreso, False, CnLocal, TransLocal)
                oFP = Nothing
            End If

            TransLocal.Commit()
            CnLocal.Close()
        Catch ex As Exception
            ' The rollback has its own Try. If it fails as well, the failure is logged to the
            ' console, and both paths close the connection, report the original error and leave
            ' the form uncancelled.
            Try
                TransLocal.Rollback()
                CnLocal.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            Catch exRollback As Exception
                Console.WriteLine("Rollback Exception Type: {0}", exRollback.GetType())
                Console.WriteLine("  Message: {0}", exRollback.Message)
                CnLocal.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            End Try
        End Try

        ' Reached only after a successful commit.
        lblCancelado.Visible = True
        btnCancelar.Enabled = False

        Mensaje.Mensaje("Factura cancelado con éxito.", "", True, False, True)

        Dim oProc As New clsProcedures.clsProcedures

        ' Stock is pushed to the cloud after every successful cancellation, whether or not CxC was
        ' involved.
        oProc.EnviarExistenciasCloud()


        oProc = Nothing

        ' The cloud CxC cancellation runs only when the returned text matches exactly. Of the sync
        ' errors, only the connection failure is shown to the user.
        If MsgCancelaCxC = "Movimiento cancelado con éxito." Then
            'Actualizar CxC a la nube
            If gloCLOUDCxC = True And gloCLOUDRegistroCxC = True Then

                Dim oCloudSyncSap As New clsSyncRenreRo.clsSyncRenreRo
                Dim oMsgError As New clsSyncRenreRo.clsMensaje

                oMsgError = oCloudSyncSap.CancelaCargoCxC(txtSerie.Texto & "-" & txtFolio.Texto, "")
                If oMsgError.Mensaje = "No es posible conectar con el servidor remoto" Then
                    Mensaje.Mensaje("Error al enviar movimiento a CxC a la nube", "No es posible conectar con el servidor remoto", True, False, True)
                End If

                oCloudSyncSap = Nothing
            End If
        End If

        Exit Sub


    End Sub
    ''' <summary>
    ''' Requires permission 1102, a client code and a loaded client name, since an empty name means
    ''' the code was not found. Only then does it open the client editor with False.
    ''' </summary>
    Private Sub btnCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCliente.Click
        If Acceso.Acceso(1102, True, "") = False Then Exit Sub
        If Len(txtCliente.Texto) = 0 Then txtCliente.Enfoca() : Exit Sub
        If Len(txtNombreCliente.Texto) = 0 Then Mensaje.Mensaje("No se encuentra registrado el ciente que deseas consultar.", "", True, False, True) : txtCliente.Enfoca() : Exit Sub

        Dim oCte As Object = Tardio("clsClientes.clsClientes")
        oCte.EditarCliente(txtCliente.Texto, False)

        Exit Sub

    End Sub
    ''' <summary>
    ''' Reloads the client data whenever the code field loses focus.
    ''' </summary>
    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus

        DatosCliente()

    End Sub
End Class
