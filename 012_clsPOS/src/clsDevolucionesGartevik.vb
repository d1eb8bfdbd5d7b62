''' <summary>
''' Records the return of goods from a sale ticket as one SQL transaction. Devolucion opens the
''' connection and transaction, then calls its helpers in order. DatosTicket reads the ticket
''' header. Devolucion2 puts the items back into stock, writes a negative DEVPOS document with its
''' lines, and adds to each sold line's return counter. Retiro2 records a negative cash movement
''' and, for tickets still owing, lowers what is owed. Devolucion then bumps the DEVPOS folio and
''' commits, or rolls back and rethrows on any error. TIPOCAJA = "COBROS" switches every query to
''' the *_PAGOS tables. Suma and Resta are fields shared between CargaDocto2 and Devolucion2.
''' </summary>
Public Class clsDevolucionesGartevik
    ''' <summary>
    ''' Inventory direction flags, set by CargaDocto2 from the document configuration and then
    ''' overwritten by Devolucion2 before being handed to clsMinv.
    ''' </summary>
    Private Suma, Resta As Boolean

    ''' <summary>
    ''' Snapshot of the ticket header, taken inside the transaction before any change, so Devolucion
    ''' and Retiro2 branch on the same values.
    ''' </summary>
    Private Structure SDatosTicket
        Public ID As Long
        Public Fecha As Date
        Public Total As Double
        Public Pago As Double
        Public Saldo As Double
        Public FormaPago As String
        Public CorteZ As Boolean
        Public Vendedor As String
    End Structure
    'La devolucion genera retiros y movimientos al inventario
    'Tambien existe la opcionolo de retiro (retiro caja)

    Private Function DatosTicket(ByVal ID As Long,
                                 ByVal cls As clsConexiones.clsConexiones,
                                 ByVal cnx As SqlClient.SqlConnection, ByVal myTrans As SqlClient.SqlTransaction) As SDatosTicket
        ' Reads the header of ticket ID from CABEZAS_PAGOS when TIPOCAJA is "COBROS", otherwise
        ' from CABEZAS; it expects one row, and dt(0) throws when the ID is absent, which makes
        ' Devolucion roll back.
        Dim dt As New DataTable
        'Buscamos los datos del ticket
        If TIPOCAJA = "COBROS" Then
            dt = cls.LeerSQLAtomico("SELECT        STATUS, FECHA, TOTAL, PAGO, FORMA_PAGO, CORTEZ, VENDEDOR FROM dbo.CABEZAS_PAGOS WHERE ID=" & ID, cnx, myTrans)
        Else
            dt = cls.LeerSQLAtomico("SELECT        STATUS, FECHA, TOTAL, PAGO, FORMA_PAGO, CORTEZ, VENDEDOR FROM dbo.CABEZAS WHERE ID=" & ID, cnx, myTrans)
        End If

        Dim Auxt As SDatosTicket
        Auxt.ID = ID
        Auxt.Fecha = dt(0)("FECHA")
        Auxt.Total = dt(0)("TOTAL")
        Auxt.Pago = dt(0)("PAGO")
        ' The balance keeps the cents, rounded to them: a total of 100 with a payment of 99.50
        ' gives 0.50.
        Auxt.Saldo = Math.Round(dt(0)("TOTAL") - dt(0)("PAGO"), 2)
        Auxt.FormaPago = dt(0)("FORMA_PAGO")
        Auxt.CorteZ = dt(0)("CORTEZ")
        Auxt.Vendedor = dt(0)("VENDEDOR")
        ' An overpaid ticket counts as fully paid: total 100 with payment 120 gives -20, clamped
        ' to 0.
        If Auxt.Saldo < 0 Then Auxt.Saldo = 0
        Return Auxt
    End Function


    ''' <summary>
    ''' Monto is the amount refunded, and dt holds the returned lines with CODIGO, CANTIDAD, COSTO,
    ''' PRECIO, IVA_PORC and the sold line's ID. If the connection cannot be opened, it exits with
    ''' no message.
    ''' </summary>
    Public Sub Devolucion(ByVal IDNota As Long, ByVal Folio As Long, ByVal Area As String, ByVal Cliente As String, ByVal Monto As Double, ByVal dt As DataTable)
        Dim Cnx As New SqlClient.SqlConnection
        Dim CLS As New clsConexiones.clsConexiones
        Dim FormaPago As String
        Dim myTrans As SqlClient.SqlTransaction
        Dim Auxt As SDatosTicket
        If CLS.Conexion(Cnx) = False Then Exit Sub
        ' Every later read and write receives myTrans, so stock, documents, counters, balances and
        ' the folio commit or roll back together.
        myTrans = Cnx.BeginTransaction("DEVOLUCION")
        Try
        Auxt = DatosTicket(IDNota, CLS, Cnx, myTrans)

        ' Picks the payment form of the return document: PED and CRED tickets with a balance keep
        ' their form, and fully paid ones and every other form become EFECT. Example: a CRED
        ' ticket with total 500 and payment 200 has a balance of 300 and stays CRED.
        If Auxt.FormaPago = "PED" Then    'Existe un pedido
            If Auxt.Saldo = 0 Then
                'Es devoluion de efectivo
                FormaPago = "EFECT"
            Else
                'Es devolucion a credito
                FormaPago = "PED"
            End If
        ElseIf Auxt.FormaPago = "CRED" Then
            If Auxt.Saldo = 0 Then
                'Es devolucion de Efectivo
                FormaPago = "EFECT"
            Else
                FormaPago = "CRED"
            End If
        Else
            'Es Efectivo
            FormaPago = "EFECT"
        End If

        ' Both helpers get the pre-change snapshot, so Retiro2 takes the same branch as the choice
        ' above, even after Devolucion2 has written the document.
        Devolucion2(Folio, Cliente, Area, FormaPago, dt, CLS, Cnx, myTrans, Auxt.Vendedor)

        Retiro2(IDNota, Monto, Cliente, CLS, Cnx, myTrans, Auxt)

        'Incrementamos el consecutivo
        CLS.EjecutaSQLAtomico("UPDATE DEF_DOCTOS SET FOLIO=FOLIO +1 WHERE  CLAVE='DEVPOS'", Cnx, myTrans)
        ' The folio increment runs inside the transaction, so a failed return does not consume a
        ' folio number.
        myTrans.Commit()
        Catch
            ' Undoes every write made so far and rethrows the original exception, so the success
            ' message below is skipped.
            myTrans.Rollback()
            Throw
        Finally
            ' Runs on both paths, so the connection is closed whether the return committed or
            ' failed.
            Cnx.Close()
        End Try
        Mensaje.Mensaje("Devolución registrada con éxito", "", True, False, True)
    End Sub

    ''' <summary>
    ''' Looks up the document key in Def_Doctos, doubling quotes in it. AFECTA_INV 1 sets Suma, -1
    ''' sets Resta, and any other value clears both. A missing configuration shows a message box and
    ''' leaves the flags as they were.
    ''' </summary>
    Private Sub CargaDocto2(ByVal Documento As String, ByVal cls As clsConexiones.clsConexiones,
                           ByVal cnx As SqlClient.SqlConnection, ByVal myTrans As SqlClient.SqlTransaction)
        'CArgamos el documento en suma o resta
        Dim Dt As New DataTable
        Dim Registro As DataRow

        Dt = cls.LeerSQLAtomico("Select * from Def_Doctos where CLAVE='" & Replace(Documento, "'", "''") & "'", cnx, myTrans)
        If Dt.Rows.Count = 0 Then
            MsgBox("No se encontro la configuración del documento " & Documento, vbInformation)
            Exit Sub
        End If

        Registro = Dt(0)
        If Registro("AFECTA_INV") = 1 Then
            Suma = True
            Resta = False
        ElseIf Registro("AFECTA_INV") = -1 Then
            Suma = False
            Resta = True
        Else
            Suma = False
            Resta = False
        End If
    End Sub

    Private Sub Devolucion2(ByVal Folio As Long, ByVal Cliente As String, ByVal Area As String, ByVal FormaPago As String, ByVal dt As DataTable, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlClient.SqlConnection, ByVal myTrans As SqlClient.SqlTransaction, ByVal Vendedor As String)
        'Ingreso al almacen
        Dim Minv As clsMinv.clsMinv

        Dim Reg As DataRow
        Dim CLSC As clsCrearTablas.clsCrearTablas
        Dim DtCabeza As DataTable
        Dim DtPartidas As DataTable
        Dim Registro As DataRow
        Dim RegPartida As DataRow
        Dim CLN As clsNotas
        Dim Idx As Long
        Dim IVA, IEPS, SubTot As Double
        Dim Resultado As String
        Dim Total1 As Double
        Dim DoctoOriginal As String
        Dim Qry As String
        Dim FolioAux As Long
        DoctoOriginal = "DEVPOS"

        CargaDocto2(DoctoOriginal, cls, cnx, myTrans)

        '1.- Ingresamos al almacen las partidas
        'Creamos el objeto para insertar en el inventario

        'Creamos el objeto que graba en el almacen
        FolioAux = Folio
        ' Forced regardless of what CargaDocto2 loaded, so returned goods always enter stock.
        Suma = True
        Resta = False
        Minv = New clsMinv.clsMinv
        Minv.Inicializa(Suma, Resta)
        Minv.CostoPromedio = False
        Minv.UltimoCosto = False


        SubTot = 0
        IVA = 0
        IEPS = 0
        Total1 = 0

        ' Each returned line is queued as a stock movement while subtotal and IVA accumulate.
        ' Example: 2 pieces at 50 with 16% IVA add 100 to the subtotal and 16 to IVA, for a total
        ' of 116.
        For Each Reg In dt.Rows
            Minv.AddPartida("V", Reg("CODIGO"), Reg("CANTIDAD"), Reg("COSTO"), Reg("PRECIO"), DameFechaPOS, Cliente, "", GlobalUsuario, "", DoctoOriginal, Folio, Suma, Resta, "MATRIZ", "", False, "", 0)
            SubTot = SubTot + (Reg("CANTIDAD") * Reg("PRECIO"))
            IVA = IVA + (Reg("CANTIDAD") * Reg("PRECIO") * (Reg("IVA_PORC") / 100))
        Next
        Total1 = SubTot + IVA

        ' Writes the queued stock entries inside the same transaction as the rest of the return.
        Minv.EntradaAtomica(DameFechaPOS, Folio, cnx, myTrans, False, True)

        'Creamos la cabeza
        'Creamos la nota
        CLSC = New clsCrearTablas.clsCrearTablas
        DtCabeza = CLSC.Cabeza()
        DtCabeza.Columns.Add("AREA")

        Registro = DtCabeza.NewRow

        'Grabamos el encabezado.- Descontamos 
        Registro("TIPO") = "DEVPOS"
        Registro("FECHA") = DameFechaPOS()
        Registro("FOLIO") = Folio
        Registro("HORA") = TimeOfDay
        Registro("USUARIO") = GlobalUsuario
        Registro("CLIENTE") = Cliente
        Registro("AREA") = Area
        Registro("CAJA") = GlobalCaja
        Registro("STATUS") = "A"
        Registro("REFERENCIA") = "PUBLICO-" & Folio
        ' Header amounts are stored negative so the return offsets the sale, and PAGO equals the
        ' total with zero change.
        Registro("SUBTOTAL_ANTES_DESC") = -SubTot
        Registro("DESCUENTO_PORC") = 0
        Registro("DESCUENTO_MONTO") = 0
        Registro("SUBTOTAL_DESP_DESC") = -SubTot
        Registro("IVA") = -IVA
        Registro("IEPS") = 0
        Registro("TOTAL") = -Total1
        Registro("TOTALANTESDESC") = 0
        Registro("TOTALPRECIO1") = -Total1
        Registro("PAGO") = -Total1
        Registro("CAMBIO") = 0
        Registro("FORMA_PAGO") = FormaPago
        Registro("VENDEDOR") = Vendedor

        DtCabeza.Rows.Add(Registro)

        DtPartidas = CLSC.Partidas(False, False)
        'Ingresamos a la tabla de partidas los renglones
        For Each Reg In dt.Rows
            RegPartida = DtPartidas.NewRow
            RegPartida("TIPO_PROCTO") = "I"
            RegPartida("NUM_PARTIDA") = 0
            RegPartida("CODIGO") = Reg("CODIGO")
            ' List price includes IVA: 50 at 16% gives 58.
            RegPartida("PRECIO_LISTA") = Reg("PRECIO") * (1 + (Reg("IVA_PORC") / 100))
            RegPartida("PRECIO_SIVA") = Reg("PRECIO")
            ' Quantity and amounts are stored negative, mirroring the header.
            RegPartida("CANTIDAD") = -Reg("CANTIDAD")
            RegPartida("SUBTOTAL_ANTES_DESC") = Reg("PRECIO") * Reg("CANTIDAD") * -1
            RegPartida("DESCUENTO_UNI") = 0
            RegPartida("IVA_PORC") = Reg("IVA_PORC")
            RegPartida("IEPS_PORC") = 0
            RegPartida("DESCUENTO_PORC") = 0
            RegPartida("UMEDIDA") = "PZA"
            RegPartida("PRECIO_CON_DESC") = Reg("PRECIO")
            RegPartida("DESCUENTO") = 0
            RegPartida("SUBTOTAL_DESP_DESC") = Reg("PRECIO") * Reg("CANTIDAD") * -1
            ' IVA is reused per line here, since the header already holds the total. With IEPS at
            ' 0, the line IVA is price × quantity × rate, for example 2 × 50 × 0.16 = 16, stored
            ' as -16, making the line TOTAL -100 + 0 - 16 = -116.
            IVA = (((Reg("PRECIO") * Reg("CANTIDAD")) + IEPS) * (Reg("IVA_PORC") / 100))
            RegPartida("IEPS") = IEPS * -1
            RegPartida("IVA") = IVA * -1
            RegPartida("TOTAL") = RegPartida("SUBTOTAL_DESP_DESC") + RegPartida("IEPS") + RegPartida("IVA")
            RegPartida("PRECIO1") = RegPartida("PRECIO_LISTA")
            RegPartida("APLICO_POLITICA") = False
            RegPartida("PRECIO_POLITICA") = RegPartida("PRECIO_LISTA")
            RegPartida("COSTO") = Reg("COSTO")
            DtPartidas.Rows.Add(RegPartida)

            'Incrementamos el contador de devoluciones
            If TIPOCAJA = "COBROS" Then
                ' Adds the returned quantity to the DEVOLUCIONES counter of the original sale
                ' line, found by its ID.
                Qry = "UPDATE PARTIDAS_PAGOS SET DEVOLUCIONES = DEVOLUCIONES + " & Reg("CANTIDAD") & " WHERE ID=" & Reg("ID")
            Else
                Qry = "UPDATE PARTIDAS SET DEVOLUCIONES = DEVOLUCIONES + " & Reg("CANTIDAD") & " WHERE ID=" & Reg("ID")
            End If

            cls.EjecutaSQLAtomico(Qry, cnx, myTrans)

        Next


        CLN = New clsNotas
        Dim DoctoCobroPresente As Boolean
        ' Passes the TIPOCAJA choice to GrabaDoctoAtomico, so the document is saved alongside the
        ' matching table family.
        If TIPOCAJA = "COBROS" Then
            DoctoCobroPresente = True
        Else
            DoctoCobroPresente = False
        End If
        Idx = CLN.GrabaDoctoAtomico(DtCabeza, DtPartidas, cnx, myTrans, DoctoCobroPresente, False)

        Resultado = ""
        If Not FolioAux = Val(Folio) Then Resultado = "Por actualización el folio a cambiado a " & FolioAux

    End Sub

    ''' <summary>
    ''' Builds a one-row INGRESOS table for a movement of -Monto, and for tickets with a balance
    ''' also lowers what the customer owes.
    ''' </summary>
    Private Sub Retiro2(ByVal IDNota As Long, ByVal Monto As Double, ByVal Cliente As String, ByVal cls As clsConexiones.clsConexiones,
                        ByVal cnx As SqlClient.SqlConnection, ByVal myTrans As SqlClient.SqlTransaction, ByVal Auxt As SDatosTicket)
        Dim Dt As New DataTable
        Dim Dc As DataColumn
        Dim Reg As DataRow
        Dim CLN As clsNotas
        Dim DtPagos As DataTable

        Dt = New DataTable("INGRESOS")
        Dc = New DataColumn("CAJA")
        Dc.DataType = Type.GetType("System.Int32")

        Dt.Columns.Add(Dc)
        Dt.Columns.Add("TIPO")
        Dt.Columns.Add("CONCEPTO")

        Dc = New DataColumn("CANTIDAD")
        Dc.DataType = Type.GetType("System.Double")
        Dt.Columns.Add(Dc)

        Dc = New DataColumn("IMPORTE")
        Dc.DataType = Type.GetType("System.Double")
        Dt.Columns.Add(Dc)
        Dt.Columns.Add("STATUS")
        Dt.Columns.Add("REFERENCIA")
        Dt.Columns.Add("OBSERVACIONES")

        Reg = Dt.NewRow()
        Reg("TIPO") = "E"
        Reg("OBSERVACIONES") = "DEVOLUCION"

        ' Follows the same branching as Devolucion over the same snapshot, but the concept text
        ' differs: a fully paid PED ticket uses "EFECT" and a fully paid CRED ticket uses
        ' "EFECTIVO".
        If Auxt.FormaPago = "PED" Then    'Existe un pedido
            If Auxt.Saldo = 0 Then
                'Es devoluion de efectivo
                Reg("CONCEPTO") = "EFECT"
            Else
                'Es devolucion a credito
                Reg("CONCEPTO") = "PEDIDO"
                ' A return against an open order counts as payment: a balance of 300 with Monto
                ' 100 drops to 200.
                cls.EjecutaSQLAtomico("UPDATE " & If(TIPOCAJA = "COBROS", "CABEZAS_PAGOS", "CABEZAS") & " SET PAGO = PAGO + " & Monto & " WHERE ID=" & IDNota, cnx, myTrans)
            End If
        ElseIf Auxt.FormaPago = "CRED" Then
            If Auxt.Saldo = 0 Then
                'Es devolucion de Efectivo
                Reg("CONCEPTO") = "EFECTIVO"
            Else
                Reg("CONCEPTO") = "CREDITO"
                'Disminuimos el saldo del cliente
                cls.EjecutaSQLAtomico("UPDATE CLIENTES SET SALDO = SALDO - " & Monto & " WHERE CLAVE='" & Replace(Cliente, "'", "''") & "'", cnx, myTrans)
                cls.EjecutaSQLAtomico("UPDATE " & If(TIPOCAJA = "COBROS", "CABEZAS_PAGOS", "CABEZAS") & " SET PAGO = PAGO + " & Monto & " WHERE ID=" & IDNota, cnx, myTrans)
            End If
        Else
            'Es Efectivo
            'Buscamos los datos del pago para insertar la devolucion

            DtPagos = cls.LeerSQLAtomico("SELECT  CONCEPTO, IMPORTE FROM INGRESOS_EGRESOS WHERE IDVENTA=" & IDNota & " ORDER BY IMPORTE DESC", cnx, myTrans)

            'El concepto se establecio en efectivo ya que solo se efectivo el cambio
            Reg("CONCEPTO") = "EFECT"

        End If


        Reg("REFERENCIA") = "DEVPOS"
        ' Negative amounts record money leaving the register, and IDNota ties the movement to the
        ' sale.
        Reg("CANTIDAD") = Monto * -1
        Reg("IMPORTE") = Monto * -1
        Reg("STATUS") = "A"
        Reg("CAJA") = GlobalCaja
        Dt.Rows.Add(Reg)
        CLN = New clsNotas
        CLN.GrabaIngresoEgresoAtomico(Dt, DameFechaPOS, cnx, myTrans, IDNota, False, GlobalUsuario)
        CLN = Nothing
    End Sub
End Class
