' Records a customer return from a point-of-sale screen. For each grid row with a positive return
' quantity, it posts an inventory entry, writes a negative-valued DEVPOS document with its lines,
' and adds the quantity to the sold line's DEVOLUCIONES. Devolucion runs all of this on its own
' connection and transaction, and commits or rolls back itself. Devolucion2 and Retiro2 use the
' caller's connection and transaction, and leave commit, rollback and closing to the caller.
' CargaDocto or CargaDocto2 first reads the Def_Doctos row and fills the form fields Suma, Resta
' and FolioDev that later steps use. Retiro2 records the refund as a negative cash movement and,
' for order or credit sales with a balance, also adjusts the sale's PAGO and the customer's SALDO.
Imports System.Data
Imports System.Data.SqlClient
Partial Public Class frmConsultas2
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Removes IVA from a tax-included price by dividing by 1 + IVA/100; the IEPS argument is not
    ''' used. Example: Precio 116 with IVA 16 gives 116 / 1.16 = 100, and IVA 0 returns the price
    ''' unchanged.
    ''' </summary>
    Private Function PrecioSINIVA(ByVal Precio As Double, ByVal IEPS As Double, ByVal IVA As Double) As Double

        Dim Total As Double

        Total = Precio / (1 + (IVA / 100))

        Return Total

    End Function

    ''' <summary>
    ''' Reads the document configuration on a connection of its own and closes it after the read.
    ''' AFECTA_INV of 1 sets Suma, -1 sets Resta, and any other value clears both; FolioDev takes
    ''' the stored Folio.
    ''' </summary>
    Private Sub CargaDocto(ByVal Documento As String)
        Dim cls As New clsConexiones.clsConexiones
        Dim cnx As New SqlConnection
        Dim dr As DataRow
        Dim dt As New DataTable


        cls.Conexion(cnx)

        dt = cls.LeerSQL("Select * from Def_Doctos where CLAVE='" & Documento & "'", cnx)
        cnx.Close()

        ' When no configuration is found, FolioDev keeps its previous value and only the accept
        ' button is disabled. Devolucion checks that button and stops.
        If dt.Rows.Count = 0 Then
            MsgBox("No se encontro la configuración del documento " & Documento, MsgBoxStyle.Information)
            btnAceptar.Enabled = False
        Else
            ' Only the first returned row is used if more than one has the same clave.
            dr = dt.Rows(0)
            If dr.Item("AFECTA_INV") = 1 Then
                Suma = True : Resta = False
            ElseIf dr.Item("AFECTA_INV") = -1 Then
                Suma = False : Resta = True
            Else
                Suma = False : Resta = False
            End If
            FolioDev = dr.Item("Folio")
        End If


    End Sub

    ''' <summary>
    ''' Does the same reads and settings as CargaDocto, but through the caller's connection and
    ''' transaction, so the read is part of that transaction and the connection is left open.
    ''' </summary>
    Private Sub CargaDocto2(ByVal Documento As String, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlConnection, myTrans As SqlTransaction)
        Dim dr As DataRow
        Dim dt As New DataTable

        dt = cls.LeerSQLAtomico("Select * from Def_Doctos where CLAVE='" & Documento & "'", cnx, myTrans)

        If dt.Rows.Count = 0 Then
            MsgBox("No se encontro la configuración del documento " & Documento, MsgBoxStyle.Information)
            btnAceptar.Enabled = False
        Else
            dr = dt.Rows(0)
            If dr.Item("AFECTA_INV") = 1 Then
                Suma = True : Resta = False
            ElseIf dr.Item("AFECTA_INV") = -1 Then
                Suma = False : Resta = True
            Else
                Suma = False : Resta = False
            End If
            FolioDev = dr.Item("Folio")
        End If


    End Sub

    ''' <summary>
    ''' Adds one to the stored folio of the document with a single UPDATE on its own connection,
    ''' then closes it; nothing is read back.
    ''' </summary>
    Private Sub IncrementaFolio(ByVal Documento As String)
        Dim cls As New clsConexiones.clsConexiones
        Dim cnx As New SqlConnection

        cls.Conexion(cnx)

        cls.EjecutaSQL("UPDATE DEF_DOCTOS SET FOLIO=FOLIO +1 WHERE  CLAVE='" & Documento & "'", cnx)
        cnx.Close()

    End Sub

    ''' <summary>
    ''' Records a return in one transaction named DEVOLUCION: the inventory entries, the DEVPOS
    ''' document with its lines, and the DEVOLUCIONES counters of the sold lines. On success the
    ''' screen switches to print mode and stock is sent out. On any exception inside the Try,
    ''' everything is rolled back and the screen stays editable.
    ''' </summary>
    Private Sub Devolucion()

        Dim NotaCreditoID As Long
        Dim DocumentoClave As String = "DEVPOS"
        Dim Usuario As String
        Dim CostEnt As Double
        CargaDocto(DocumentoClave)
        If btnAceptar.Enabled = False Then Exit Sub

        ' UsuarioElaboro goes on the inventory moves and the document when DevolucionAUsuario is
        ' True, otherwise GlobalUsuario.
        If DevolucionAUsuario = True Then
            Usuario = UsuarioElaboro
        Else
            Usuario = GlobalUsuario
        End If


        Me.Cursor = Cursors.WaitCursor
        Dim cls As New clsConexiones.clsConexiones, cnx As New SqlConnection, myTrans As SqlTransaction
        ' A failed connection ends the return silently, with the cursor set back.
        If cls.Conexion(cnx) = False Then Me.Cursor = Cursors.Default : Exit Sub


        myTrans = cnx.BeginTransaction("DEVOLUCION")


        Dim Folio As Long

        ' Folio keeps the folio read before the transaction and is shown in txtFolio; the same
        ' FolioDev value is used in the inventory moves, the header and the reference.
        Folio = FolioDev

        txtFolio.Texto = Folio

        ' Overrides whatever AFECTA_INV set, so the return is always posted as an addition to
        ' stock. These flags must be set before Inicializa, which receives them.
        Suma = True
        Resta = False

        Try




            Dim dr, drg As DataRow
            Dim dt As DataTable
            Dim dtDetalle As DataTable
            Dim MiMinv As New clsMinv.clsMinv
            MiMinv.Inicializa(Suma, Resta)
            MiMinv.CostoPromedio = False
            MiMinv.UltimoCosto = False

            Dim cancela As Double

            ' Rows whose DEVOLUCION is null or not positive are skipped. Both cost and price are
            ' passed without IVA: with PRECIO 116 and %IVA 16, AddPartida gets a price of 100.
            For f As Integer = 0 To GridDetalle.Rows.Count - 1
                If GridDetalle(GridDetalle.Columns("DEVOLUCION").Index, f).Value IsNot DBNull.Value Then
                    cancela = GridDetalle(GridDetalle.Columns("DEVOLUCION").Index, f).Value
                    CostEnt = GridDetalle(GridDetalle.Columns("COSTO").Index, f).Value
                    If cancela > 0 Then
                        Dim precioreg As Double
                        precioreg = GridDetalle(GridDetalle.Columns("PRECIO").Index, f).Value
                        precioreg = PrecioSINIVA(precioreg, 0, GridDetalle(GridDetalle.Columns("%IVA").Index, f).Value)
                        MiMinv.AddPartida("V", GridDetalle(GridDetalle.Columns("CODIGO").Index, f).Value, cancela, PrecioSINIVA(CostEnt, 0, GridDetalle(GridDetalle.Columns("%IVA").Index, f).Value), precioreg, FechaHoy, txtCliente.Texto, "", Usuario, "", DocumentoClave, FolioDev, Suma, Resta, "MATRIZ", "", False, "", 0)


                    End If
                End If
            Next


            ' Posts all collected lines as stock entries through the open transaction, so a later
            ' failure rolls them back too.
            MiMinv.EntradaAtomica(FechaHoy, FolioDev, cnx, myTrans, False, True)

            'CREAMOS EL DOCTO ORIGEN
            Dim Crear As New clsCrearTablas.clsCrearTablas
            ' Header amounts are the form's SubTotal, IVA and Total with their sign flipped, and
            ' PAGO is the refund amount negated, so the document offsets a sale.
            dt = Crear.Cabeza()
            dr = dt.NewRow

            dr.Item("TIPO") = "DEVPOS"
            dr.Item("FECHA") = FechaHoy
            dr.Item("FOLIO") = FolioDev
            dr.Item("HORA") = TimeOfDay
            dr.Item("USUARIO") = Usuario
            dr.Item("CLIENTE") = txtCliente.Texto

            dr.Item("CAJA") = GlobalCaja
            dr.Item("STATUS") = "A"

            ' REFERENCIA takes the form DEVPOS-<folio>; Retiro2 writes the same text on the cash
            ' movement.
            dr.Item("REFERENCIA") = DocumentoClave & "-" & FolioDev

            dr.Item("SUBTOTAL_ANTES_DESC") = -SubTotal
            dr.Item("DESCUENTO_PORC") = 0
            dr.Item("DESCUENTO_MONTO") = 0
            dr.Item("SUBTOTAL_DESP_DESC") = -SubTotal
            dr.Item("IVA") = -IVA
            dr.Item("IEPS") = 0
            dr.Item("TOTAL") = -Total
            dr.Item("TOTALANTESDESC") = 0
            dr.Item("TOTALPRECIO1") = -Total
            dr.Item("PAGO") = -txtMontoDevolucion.Valor
            dr.Item("CAMBIO") = 0

            ' The payment form comes from the label text here, whereas Devolucion2 receives it as
            ' a parameter.
            dr.Item("FORMA_PAGO") = lblCredito.Text

            dt.Rows.Add(dr)

            dtDetalle = Crear.Partidas(False, False)


            ' Uses the same row filter as the inventory loop, giving one document line per
            ' returned row. The quantity is negative and the amounts follow it: PRECIO 116, %IVA
            ' 16 and a return of 2 give CANTIDAD -2, SUBTOTAL_ANTES_DESC -200, IVA -32 and TOTAL
            ' -232.
            For g As Integer = 0 To GridDetalle.Rows.Count - 1
                If GridDetalle("DEVOLUCION", g).Value IsNot DBNull.Value Then
                    cancela = GridDetalle("DEVOLUCION", g).Value
                    If cancela > 0 Then
                        drg = dtDetalle.NewRow
                        Dim precioreg As Double
                        precioreg = GridDetalle(GridDetalle.Columns("PRECIO").Index, g).Value
                        drg.Item("TIPO_PROCTO") = "I"
                        drg.Item("NUM_PARTIDA") = 0
                        drg.Item("CODIGO") = GridDetalle(GridDetalle.Columns("CODIGO").Index, g).Value
                        drg.Item("PRECIO_LISTA") = precioreg
                        drg.Item("PRECIO_SIVA") = PrecioSINIVA(precioreg, 0, GridDetalle(GridDetalle.Columns("%IVA").Index, g).Value)
                        drg.Item("CANTIDAD") = -cancela
                        drg.Item("SUBTOTAL_ANTES_DESC") = PrecioSINIVA(precioreg, 0, GridDetalle(GridDetalle.Columns("%IVA").Index, g).Value) * drg.Item("CANTIDAD")
                        drg.Item("DESCUENTO_UNI") = 0
                        ' A null %IVA is stored as 0; otherwise Val turns the cell into a number.
                        If GridDetalle(GridDetalle.Columns("%IVA").Index, g).Value Is DBNull.Value Then drg.Item("IVA_PORC") = 0 Else drg.Item("IVA_PORC") = Val(GridDetalle(GridDetalle.Columns("%IVA").Index, g).Value)

                        drg.Item("IEPS_PORC") = 0
                        drg.Item("DESCUENTO_PORC") = 0
                        drg.Item("UMEDIDA") = "PZA"

                        drg.Item("PRECIO_CON_DESC") = PrecioSINIVA(precioreg, 0, GridDetalle(GridDetalle.Columns("%IVA").Index, g).Value)
                        drg.Item("DESCUENTO") = 0
                        drg.Item("SUBTOTAL_DESP_DESC") = PrecioSINIVA(precioreg, 0, GridDetalle(GridDetalle.Columns("%IVA").Index, g).Value) * drg.Item("CANTIDAD")
                        ' The line's IVA is computed from the pre-tax subtotal, so it carries the
                        ' same negative sign.
                        drg.Item("IVA") = (GridDetalle(GridDetalle.Columns("%IVA").Index, g).Value / 100) * drg.Item("SUBTOTAL_ANTES_DESC")
                        drg.Item("IEPS") = 0
                        drg.Item("TOTAL") = precioreg * drg.Item("CANTIDAD")
                        drg.Item("PRECIO1") = precioreg
                        drg.Item("APLICO_POLITICA") = False
                        drg.Item("PRECIO_POLITICA") = PrecioSINIVA(precioreg, 0, GridDetalle(GridDetalle.Columns("%IVA").Index, g).Value)
                        drg.Item("COSTO") = GridDetalle(GridDetalle.Columns("COSTO").Index, g).Value

                        dtDetalle.Rows.Add(drg)
                    End If
                End If
            Next

            ' Raises the DEVOLUCIONES counter of the sold line named by the grid's ID column by
            ' the quantity returned. A TIPOCAJA of COBROS selects PARTIDAS_PAGOS; any other value
            ' selects PARTIDAS.
            For h As Integer = 0 To GridDetalle.Rows.Count - 1
                If GridDetalle(GridDetalle.Columns("DEVOLUCION").Index, h).Value IsNot DBNull.Value Then
                    cancela = GridDetalle(GridDetalle.Columns("DEVOLUCION").Index, h).Value
                    If cancela > 0 Then


                        Dim IDPartida As Long
                        Dim strCad As String

                        IDPartida = GridDetalle(GridDetalle.Columns("ID").Index, h).Value

                        If TIPOCAJA = "COBROS" Then
                            strCad = "UPDATE PARTIDAS_PAGOS SET DEVOLUCIONES = DEVOLUCIONES + " & cancela & " WHERE ID=" & IDPartida

                        Else
                            strCad = "UPDATE PARTIDAS SET DEVOLUCIONES = DEVOLUCIONES + " & cancela & " WHERE ID=" & IDPartida

                        End If

                        cls.EjecutaSQLAtomico(strCad, cnx, myTrans)


                    End If
                End If
            Next

            Dim MiNota As New clsNotas
            Dim CobrosAct As Boolean

            If TIPOCAJA = "COBROS" Then CobrosAct = True Else CobrosAct = False

            ' Saves header and lines in the same transaction; CobrosAct passes whether TIPOCAJA is
            ' COBROS, and NotaCreditoID receives the returned id.
            NotaCreditoID = MiNota.GrabaDoctoAtomico(dt, dtDetalle, cnx, myTrans, CobrosAct, False)

            ' Nothing is stored until this commit, so inventory entries, counters and the document
            ' succeed or fail together.
            myTrans.Commit()

        Catch ex As Exception

            ' Whether or not the rollback succeeds, the method leaves before the screen is switched
            ' to its printed state. The user can then try again.
            Try
                myTrans.Rollback()
                cnx.Close()


                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)


                Exit Sub

            Catch ex2 As Exception
                ' If the rollback itself throws, its type and message go only to the console; the
                ' user still sees the original error, and the connection is closed and the cursor
                ' restored as on the other path.
                Console.WriteLine("Rollback Exception Type: {0}", ex2.GetType())
                Console.WriteLine("  Message: {0}", ex2.Message)
                cnx.Close()
                Me.Cursor = Cursors.Default
                Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                Exit Sub
            End Try

        End Try


        ' Reached only after a successful commit.
        cnx.Close()

        Dim Mensaje1 As String = ""


        ' Mensaje1 is set only when FolioDev no longer equals the folio taken before the
        ' transaction.
        If Folio <> Val(FolioDev) Then
            Mensaje1 = "Por actualización el folio a cambiado a " & txtFolio.Texto

        End If

        ' Disabling accept stops the same return from being saved again from this screen, and
        ' printing is enabled only once the document exists.
        txtFecha.Enabled = False
        btnAceptar.Enabled = False
        btnImprimir.Enabled = True

        Me.Cursor = Cursors.Default


        ' Enviamos las existencias por si tiene código EAN
        Dim PR As New clsProcedures.clsProcedures
        ' Runs after the commit and outside the Try, so an error here cannot undo the saved
        ' return.
        PR.EnviarExistenciasCloud()
        PR = Nothing


    End Sub

    ''' <summary>
    ''' Performs the same steps as Devolucion on the caller's connection and transaction, with the
    ''' payment form passed in. It does not begin, commit or roll back, close the connection or
    ''' change the cursor, and it has no Try, so exceptions reach the caller, which decides whether
    ''' to roll back.
    ''' </summary>
    Private Sub Devolucion2(ByVal FormaPago As String, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlConnection, myTrans As SqlTransaction)

        Dim NotaCreditoID As Long
        Dim DocumentoClave As String = "DEVPOS"
        Dim Usuario As String
        Dim CostEnt As Double

        CargaDocto2(DocumentoClave, cls, cnx, myTrans)

        If DevolucionAUsuario = True Then
            Usuario = UsuarioElaboro
        Else
            Usuario = GlobalUsuario
        End If

        Dim Folio As Long

        Folio = FolioDev

        txtFolio.Texto = Folio

        ' As in Devolucion, the return is always posted as an addition to stock, whatever the
        ' configuration says.
        Suma = True
        Resta = False

        Dim dr, drg As DataRow
        Dim dt As DataTable
        Dim dtDetalle As DataTable
        Dim MiMinv As New clsMinv.clsMinv
        MiMinv.Inicializa(Suma, Resta)
        MiMinv.CostoPromedio = False
        MiMinv.UltimoCosto = False

        Dim cancela As Double

        ' Uses the same row filter and pre-tax conversion as Devolucion.
        For f As Integer = 0 To GridDetalle.Rows.Count - 1
            If GridDetalle(GridDetalle.Columns("DEVOLUCION").Index, f).Value IsNot DBNull.Value Then
                cancela = GridDetalle(GridDetalle.Columns("DEVOLUCION").Index, f).Value
                CostEnt = GridDetalle(GridDetalle.Columns("COSTO").Index, f).Value
                If cancela > 0 Then
                    Dim precioreg As Double
                    precioreg = GridDetalle(GridDetalle.Columns("PRECIO").Index, f).Value
                    precioreg = PrecioSINIVA(precioreg, 0, GridDetalle(GridDetalle.Columns("%IVA").Index, f).Value)
                    MiMinv.AddPartida("V", GridDetalle(GridDetalle.Columns("CODIGO").Index, f).Value, cancela, PrecioSINIVA(CostEnt, 0, GridDetalle(GridDetalle.Columns("%IVA").Index, f).Value), precioreg, FechaHoy, txtCliente.Texto, "", Usuario, "", DocumentoClave, FolioDev, Suma, Resta, "MATRIZ", "", False, "", 0)


                End If
            End If
        Next


        ' Entries go into the caller's transaction and are stored only if the caller commits.
        MiMinv.EntradaAtomica(FechaHoy, FolioDev, cnx, myTrans, False, True)

        'CREAMOS EL DOCTO ORIGEN
        Dim Crear As New clsCrearTablas.clsCrearTablas
        dt = Crear.Cabeza()
        dr = dt.NewRow

        dr.Item("TIPO") = "DEVPOS"
        dr.Item("FECHA") = FechaHoy
        dr.Item("FOLIO") = FolioDev
        dr.Item("HORA") = TimeOfDay
        dr.Item("USUARIO") = Usuario
        dr.Item("CLIENTE") = txtCliente.Texto

        dr.Item("CAJA") = GlobalCaja
        dr.Item("STATUS") = "A"

        dr.Item("REFERENCIA") = DocumentoClave & "-" & FolioDev

        ' Header signs match Devolucion: the totals and PAGO are negated.
        dr.Item("SUBTOTAL_ANTES_DESC") = -SubTotal
        dr.Item("DESCUENTO_PORC") = 0
        dr.Item("DESCUENTO_MONTO") = 0
        dr.Item("SUBTOTAL_DESP_DESC") = -SubTotal
        dr.Item("IVA") = -IVA
        dr.Item("IEPS") = 0
        dr.Item("TOTAL") = -Total
        dr.Item("TOTALANTESDESC") = 0
        dr.Item("TOTALPRECIO1") = -Total
        dr.Item("PAGO") = -txtMontoDevolucion.Valor
        dr.Item("CAMBIO") = 0
        dr.Item("FORMA_PAGO") = FormaPago
        dt.Rows.Add(dr)

        dtDetalle = Crear.Partidas(False, False)


        ' Uses the same negative-quantity line calculation as Devolucion.
        For g As Integer = 0 To GridDetalle.Rows.Count - 1
            If GridDetalle("DEVOLUCION", g).Value IsNot DBNull.Value Then
                cancela = GridDetalle("DEVOLUCION", g).Value
                If cancela > 0 Then
                    drg = dtDetalle.NewRow
                    Dim precioreg As Double
                    precioreg = GridDetalle(GridDetalle.Columns("PRECIO").Index, g).Value
                    drg.Item("TIPO_PROCTO") = "I"
                    drg.Item("NUM_PARTIDA") = 0
                    drg.Item("CODIGO") = GridDetalle(GridDetalle.Columns("CODIGO").Index, g).Value
                    drg.Item("PRECIO_LISTA") = precioreg
                    drg.Item("PRECIO_SIVA") = PrecioSINIVA(precioreg, 0, GridDetalle(GridDetalle.Columns("%IVA").Index, g).Value)
                    drg.Item("CANTIDAD") = -cancela
                    drg.Item("SUBTOTAL_ANTES_DESC") = PrecioSINIVA(precioreg, 0, GridDetalle(GridDetalle.Columns("%IVA").Index, g).Value) * drg.Item("CANTIDAD")
                    drg.Item("DESCUENTO_UNI") = 0
                    If GridDetalle(GridDetalle.Columns("%IVA").Index, g).Value Is DBNull.Value Then drg.Item("IVA_PORC") = 0 Else drg.Item("IVA_PORC") = Val(GridDetalle(GridDetalle.Columns("%IVA").Index, g).Value)

                    drg.Item("IEPS_PORC") = 0
                    drg.Item("DESCUENTO_PORC") = 0
                    drg.Item("UMEDIDA") = "PZA"

                    drg.Item("PRECIO_CON_DESC") = PrecioSINIVA(precioreg, 0, GridDetalle(GridDetalle.Columns("%IVA").Index, g).Value)
                    drg.Item("DESCUENTO") = 0
                    drg.Item("SUBTOTAL_DESP_DESC") = PrecioSINIVA(precioreg, 0, GridDetalle(GridDetalle.Columns("%IVA").Index, g).Value) * drg.Item("CANTIDAD")
                    drg.Item("IVA") = (GridDetalle(GridDetalle.Columns("%IVA").Index, g).Value / 100) * drg.Item("SUBTOTAL_ANTES_DESC")
                    drg.Item("IEPS") = 0
                    drg.Item("TOTAL") = precioreg * drg.Item("CANTIDAD")
                    drg.Item("PRECIO1") = precioreg
                    drg.Item("APLICO_POLITICA") = False
                    drg.Item("PRECIO_POLITICA") = PrecioSINIVA(precioreg, 0, GridDetalle(GridDetalle.Columns("%IVA").Index, g).Value)
                    drg.Item("COSTO") = GridDetalle(GridDetalle.Columns("COSTO").Index, g).Value

                    dtDetalle.Rows.Add(drg)
                End If
            End If
        Next

        ' Counters on the sold lines are raised inside the caller's transaction: PARTIDAS_PAGOS
        ' for COBROS, PARTIDAS otherwise.
        For h As Integer = 0 To GridDetalle.Rows.Count - 1
            If GridDetalle(GridDetalle.Columns("DEVOLUCION").Index, h).Value IsNot DBNull.Value Then
                cancela = GridDetalle(GridDetalle.Columns("DEVOLUCION").Index, h).Value
                If cancela > 0 Then


                    Dim IDPartida As Long
                    Dim strCad As String

                    IDPartida = GridDetalle(GridDetalle.Columns("ID").Index, h).Value

                    If TIPOCAJA = "COBROS" Then
                        strCad = "UPDATE PARTIDAS_PAGOS SET DEVOLUCIONES = DEVOLUCIONES + " & cancela & " WHERE ID=" & IDPartida

                    Else
                        strCad = "UPDATE PARTIDAS SET DEVOLUCIONES = DEVOLUCIONES + " & cancela & " WHERE ID=" & IDPartida

                    End If

                    cls.EjecutaSQLAtomico(strCad, cnx, myTrans)


                End If
            End If
        Next

        Dim MiNota As New clsNotas
        Dim CobrosAct As Boolean
        If TIPOCAJA = "COBROS" Then CobrosAct = True Else CobrosAct = False
        ' Saving the document here does not commit; the caller owns that step.
        NotaCreditoID = MiNota.GrabaDoctoAtomico(dt, dtDetalle, cnx, myTrans, CobrosAct, False)

        Dim Mensaje1 As String = ""

        If Folio <> Val(FolioDev) Then
            Mensaje1 = "Por actualización el folio a cambiado a " & txtFolio.Texto

        End If

        ' The screen switches to print mode before the caller commits.
        txtFecha.Enabled = False
        btnAceptar.Enabled = False
        btnImprimir.Enabled = True

    End Sub


    ''' <summary>
    ''' Writes the refund as one outgoing cash movement in the caller's transaction, linked to the
    ''' sale IDNota. The CONCEPTO and any extra updates depend on the sale's payment form and
    ''' outstanding balance in Auxt.
    ''' </summary>
    Private Sub Retiro2(ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlConnection, myTrans As SqlTransaction, ByVal Auxt As frmConsultas2.SDatosTicket)

        ' Builds a one-row table, later handed to GrabaIngresoEgresoAtomico, in which CAJA is
        ' Int32 and CANTIDAD and IMPORTE are Double; the other columns are untyped.
        Dim dt As New DataTable("INGRESOS")
        Dim dc As DataColumn
        dc = New DataColumn("CAJA")
        dc.DataType = System.Type.GetType("System.Int32")
        dt.Columns.Add(dc)
        dt.Columns.Add("TIPO")
        dt.Columns.Add("CONCEPTO")
        dc = New DataColumn("CANTIDAD")
        dc.DataType = System.Type.GetType("System.Double")
        dt.Columns.Add(dc)
        dc = New DataColumn("IMPORTE")
        dc.DataType = System.Type.GetType("System.Double")
        dt.Columns.Add(dc)
        dt.Columns.Add("STATUS")
        dt.Columns.Add("REFERENCIA")
        dt.Columns.Add("OBSERVACIONES")
        Dim drr As DataRow
        drr = dt.NewRow
        drr.Item("TIPO") = "E"
        drr.Item("OBSERVACIONES") = "DEVOLUCION"


        Dim Usuario As String

        ' For an order with a balance, the refund is added to the sale's PAGO; a settled order is
        ' recorded as a cash movement only.
        If Auxt.FormaPago = "PED" Then
            If Auxt.Saldo = 0 Then
                drr.Item("CONCEPTO") = "EFECT"
            Else
                drr.Item("CONCEPTO") = "PEDIDO"
                cls.EjecutaSQLAtomico("UPDATE CABEZAS SET PAGO = PAGO + " & txtMontoDevolucion.Valor & " WHERE ID=" & IDNota, cnx, myTrans)

            End If
        ElseIf Auxt.FormaPago = "CRED" Then
            ' For credit sales with a balance, the customer's SALDO is lowered and the sale's PAGO
            ' raised by the refund. A settled sale is refunded through the cash movement only.
            If Auxt.Saldo = 0 Then
                ' A settled credit sale uses the first cell of the first row of gridIngreso as the
                ' concept, or EFECTIVO when that grid has no rows.
                If gridIngreso.Rows.Count = 0 Then
                    drr.Item("CONCEPTO") = "EFECTIVO"
                Else
                    drr.Item("CONCEPTO") = gridIngreso.Item(0, 0).Value
                End If
            Else
                drr.Item("CONCEPTO") = "CREDITO"
                'Modificamos el saldo del cliente
                cls.EjecutaSQLAtomico("UPDATE CLIENTES SET SALDO = SALDO - " & txtMontoDevolucion.Valor & " WHERE CLAVE='" & Replace(txtCliente.Texto, "'", "''") & "'", cnx, myTrans)
                cls.EjecutaSQLAtomico("UPDATE CABEZAS SET PAGO = PAGO + " & txtMontoDevolucion.Valor & " WHERE ID=" & IDNota, cnx, myTrans)
            End If


        Else
            ' Any other payment form gets the concept EFECT.
            Dim dtV As DataTable

            dtV = cls.LeerSQLAtomico("SELECT  CONCEPTO, IMPORTE FROM INGRESOS_EGRESOS WHERE IDVENTA=" & IDNota & " ORDER BY IMPORTE DESC", cnx, myTrans)

            drr.Item("CONCEPTO") = "EFECT"

        End If

        ' ff makes the movement negative: a refund of 150 gives CANTIDAD and IMPORTE of -150.
        Dim ff As Integer = -1

        drr.Item("REFERENCIA") = "DEVPOS-" & FolioDev
        drr.Item("CANTIDAD") = txtMontoDevolucion.Valor * ff
        drr.Item("IMPORTE") = txtMontoDevolucion.Valor * ff
        drr.Item("STATUS") = "A"
        drr.Item("CAJA") = GlobalCaja
        dt.Rows.Add(drr)


        ' Makes the same user choice as Devolucion.
        If DevolucionAUsuario = True Then
            Usuario = UsuarioElaboro
        Else
            Usuario = GlobalUsuario
        End If
        Dim MiNota As New clsNotas
        ' Stores the movement within the caller's transaction under FechaHoy and ties it to
        ' IDNota.
        MiNota.GrabaIngresoEgresoAtomico(dt, FechaHoy, cnx, myTrans, IDNota, False, Usuario)
        MiNota = Nothing


    End Sub


End Class
