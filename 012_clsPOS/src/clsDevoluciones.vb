' Records a point-of-sale return inside one SQL transaction. Devolucion reads the original ticket
' through DatosTicket and picks a payment form. It then calls Devolucion2 to post the inventory
' entry and a negative DEVPOS document, and Retiro2 to post the cash outflow and adjust balances.
' Last, it advances the DEVPOS folio and commits. The steps share the FolioDev, Suma and Resta
' fields, which CargaDocto2 fills from DEF_DOCTOS during Devolucion2, so Retiro2 must run after
' Devolucion2 to reference the same folio. TIPOCAJA = "COBROS" switches every table to its _PAGOS
' variant.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports clsPOS.modPOS
Imports clsCrearTablas.clsCrearTablas

Public Class clsDevoluciones
    ''' <summary>
    ''' Snapshot of the original ticket header; Saldo is the unpaid remainder and is never below
    ''' zero.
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
    ''' <summary>
    ''' Filled by CargaDocto2 and read by Devolucion2 and Retiro2 during a single Devolucion call.
    ''' </summary>
    Private Suma As Boolean
    Private Resta As Boolean
    Private FolioDev As Long
    ''' <summary>
    ''' Reads the header inside the caller's transaction, from CABEZAS_PAGOS or CABEZAS depending on
    ''' TIPOCAJA, and uses only the first returned row.
    ''' </summary>
    Private Function DatosTicket(ByVal ID As Long, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlClient.SqlConnection, ByVal myTrans As SqlClient.SqlTransaction) As SDatosTicket
        Dim dt As DataTable = New DataTable
        If TIPOCAJA = "COBROS" Then
            dt = cls.LeerSQLAtomico("SELECT        STATUS, FECHA, TOTAL, PAGO, FORMA_PAGO, CORTEZ, VENDEDOR FROM dbo.CABEZAS_PAGOS WHERE ID=" & ID, cnx, myTrans)
        Else
            dt = cls.LeerSQLAtomico("SELECT        STATUS, FECHA, TOTAL, PAGO, FORMA_PAGO, CORTEZ, VENDEDOR FROM dbo.CABEZAS WHERE ID=" & ID, cnx, myTrans)
        End If
        DatosTicket.ID = ID
        DatosTicket.Fecha = dt(0)("FECHA")
        DatosTicket.Total = dt(0)("TOTAL")
        DatosTicket.Pago = dt(0)("PAGO")
        ' The balance keeps the cents: TOTAL 100.75 and PAGO 100 give 0.75. An overpayment
        ' (negative result) is clamped to 0 below.
        DatosTicket.Saldo = Math.Round(CDbl(dt(0)("TOTAL") - dt(0)("PAGO")), 2)
        DatosTicket.FormaPago = dt(0)("FORMA_PAGO")
        DatosTicket.CorteZ = dt(0)("CORTEZ")
        DatosTicket.Vendedor = dt(0)("VENDEDOR")
        If DatosTicket.Saldo < 0 Then DatosTicket.Saldo = 0
    End Function
    ''' <summary>
    ''' Monto is the amount handed back; dt holds the returned lines and needs CODIGO, CANTIDAD,
    ''' COSTO, PRECIO, IVA_PORC and the ID of each original line.
    ''' </summary>
    Public Sub Devolucion(ByVal IDNota As Long, ByVal Cliente As String, ByVal Monto As Double, ByVal dt As DataTable)

        Dim cnx = New SqlClient.SqlConnection
        Dim cls As clsConexiones.clsConexiones = New clsConexiones.clsConexiones()
        ' With no connection the method returns without writing anything or showing the success
        ' message.
        If cls.Conexion(cnx) = False Then Exit Sub

        Dim myTrans As SqlClient.SqlTransaction
        ' Every read and write below receives cnx and myTrans, so either the whole return is
        ' stored or none of it is.
        myTrans = cnx.BeginTransaction("DEVOLUCION")
        Try

        Dim Aux = DatosTicket(IDNota, cls, cnx, myTrans)
        Dim TipoPago As String
        ' Only an order (PED) or credit (CRED) ticket that still owes money keeps its form; a
        ' fully paid one, or any other form, is treated as cash (EFECT).
        If Aux.FormaPago = "PED" Then
            If Aux.Saldo = 0 Then
                TipoPago = "EFECT"
            Else
                TipoPago = "PED"
            End If
        Else
            If Aux.FormaPago = "CRED" Then
                If Aux.Saldo = 0 Then
                    TipoPago = "EFECT"
                Else
                    TipoPago = "CRED"
                End If
            Else
                TipoPago = "EFECT"
            End If
        End If

        Devolucion2(Cliente, TipoPago, dt, cls, cnx, myTrans, Aux.Vendedor)
        ' Must follow Devolucion2, because Retiro2 builds its reference from the FolioDev that
        ' Devolucion2 loaded.
        Retiro2(IDNota, Monto, Cliente, cls, cnx, myTrans, Aux)

        ' The folio is bumped only after the document has used the current FOLIO value, so the
        ' next return gets the following number.
        cls.EjecutaSQLAtomico("UPDATE DEF_DOCTOS SET FOLIO=FOLIO +1 WHERE  CLAVE='DEVPOS'", cnx, myTrans)
        myTrans.Commit()
        Catch
            myTrans.Rollback()
            cnx.Close()
            Throw
        End Try
        cnx.Close()
        Mensaje.Mensaje("Devolución registrada con éxito", "", True, False, True)
    End Sub
    Private Sub CargaDocto2(ByVal Documento As String, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlClient.SqlConnection, ByVal myTrans As SqlClient.SqlTransaction)
        Dim dt As New DataTable
        ' If no configuration row exists, a message is shown and Suma, Resta and FolioDev keep
        ' their previous values.
        dt = cls.LeerSQLAtomico("Select * from Def_Doctos where CLAVE='" & Documento & "'", cnx, myTrans)
        If dt.Rows.Count = 0 Then
            MsgBox("No se encontro la configuración del documento " & Documento, vbInformation)
        Else
            Dim Unico As DataRow
            Unico = dt(0)
            ' AFECTA_INV 1 means add to stock, -1 means subtract, and any other value means no
            ' stock effect.
            If Unico("AFECTA_INV") = 1 Then
                Suma = True
                Resta = False
            Else
                If Unico("AFECTA_INV") = -1 Then
                    Suma = False
                    Resta = True
                Else
                    Suma = False
                    Resta = False
                End If
            End If
            FolioDev = Unico("Folio")
        End If
    End Sub
    Private Sub Devolucion2(ByVal Cliente As String, ByVal FormaPago As String, ByVal dt As DataTable, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlClient.SqlConnection, ByVal myTrans As SqlClient.SqlTransaction, ByVal Vendedor As String)
        Dim modulo As String = "DEVPOS"
        CargaDocto2(modulo, cls, cnx, myTrans)
        Dim auxFolio As Long
        Dim r As DataRow
        auxFolio = FolioDev
        ' Forced to add stock whatever AFECTA_INV says, since returned goods come back in.
        Suma = True : Resta = False
        Dim m As clsMinv.clsMinv
        m = New clsMinv.clsMinv
        m.Inicializa(Suma, Resta)
        m.CostoPromedio = False
        m.UltimoCosto = False
        Dim Subtotal As Double = 0
        Dim Iva As Double = 0
        Dim Ieps As Double = 0
        Dim Total As Double = 0
        ' For 2 units at PRECIO 50 with IVA_PORC 16, this adds 100 to Subtotal and 16 to Iva,
        ' giving Total 116.
        For Each r In dt.Rows
            m.AddPartida("V", r("CODIGO"), r("CANTIDAD"), r("COSTO"), r("PRECIO"), DameFechaPOS(), Cliente, "", GlobalUsuario, "", modulo, FolioDev, Suma, Resta, "MATRIZ", "", False, "", 0)
            Subtotal = Subtotal + (r("CANTIDAD") * r("PRECIO"))
            Iva = Iva + ((r("CANTIDAD") * r("PRECIO")) * (r("IVA_PORC") / 100))
        Next
        Total = Subtotal + Iva
        ' Posts the queued lines as an inventory entry under the DEVPOS folio.
        m.EntradaAtomica(DameFechaPOS(), FolioDev, cnx, myTrans, False, True)
        Dim cc As clsCrearTablas.clsCrearTablas = New clsCrearTablas.clsCrearTablas
        Dim cdt As DataTable
        cdt = cc.Cabeza
        Dim cr As DataRow
        cr = cdt.NewRow
        cr("TIPO") = modulo
        cr("FECHA") = DameFechaPOS()
        cr("FOLIO") = FolioDev
        cr("HORA") = TimeOfDay
        cr("USUARIO") = GlobalUsuario
        cr("CLIENTE") = Cliente
        cr("CAJA") = GlobalCaja
        cr("STATUS") = "A"
        cr("REFERENCIA") = modulo & "-" & FolioDev
        ' Header amounts are stored negated, so the 116 example becomes TOTAL and PAGO of -116,
        ' with no change given.
        cr("SUBTOTAL_ANTES_DESC") = Subtotal * -1
        cr("DESCUENTO_PORC") = 0
        cr("DESCUENTO_MONTO") = 0
        cr("SUBTOTAL_DESP_DESC") = Subtotal * -1
        cr("IVA") = Iva * -1
        cr("IEPS") = 0
        cr("TOTAL") = Total * -1
        cr("TOTALANTESDESC") = 0
        cr("TOTALPRECIO1") = Total * -1
        cr("PAGO") = Total * -1
        cr("CAMBIO") = 0
        cr("FORMA_PAGO") = FormaPago
        cr("VENDEDOR") = Vendedor
        cdt.Rows.Add(cr)
        Dim pdt As DataTable
        pdt = cc.Partidas(False, False)
        Dim pr As DataRow
        For Each r In dt.Rows
            pr = pdt.NewRow
            pr("TIPO_PROCTO") = "I"
            pr("NUM_PARTIDA") = 0
            pr("CODIGO") = r("CODIGO")
            ' List price includes tax: 50 at 16% gives 58.
            pr("PRECIO_LISTA") = r("PRECIO") * (1 + (r("IVA_PORC") / 100))
            pr("PRECIO_SIVA") = r("PRECIO")
            ' Line quantity and amounts are negative, matching the negative header.
            pr("CANTIDAD") = -r("CANTIDAD")
            pr("SUBTOTAL_ANTES_DESC") = (r("PRECIO") * r("CANTIDAD")) * -1
            pr("DESCUENTO_UNI") = 0
            pr("IVA_PORC") = r("IVA_PORC")
            pr("IEPS_PORC") = 0
            pr("DESCUENTO_PORC") = 0
            pr("UMEDIDA") = "PZA"
            pr("PRECIO_CON_DESC") = r("PRECIO")
            pr("DESCUENTO") = 0
            pr("SUBTOTAL_DESP_DESC") = (r("PRECIO") * r("CANTIDAD")) * -1
            ' Iva is recomputed per line here; the header already holds the summed value, so
            ' overwriting it is harmless. Ieps stays 0 throughout.
            Iva = ((r("PRECIO") * r("CANTIDAD")) + Ieps) * (r("IVA_PORC") / 100)
            pr("IEPS") = Ieps * -1
            pr("IVA") = Iva * -1
            pr("TOTAL") = pr("SUBTOTAL_DESP_DESC") + pr("IEPS") + pr("IVA")
            pr("PRECIO1") = pr("PRECIO_LISTA")
            pr("APLICO_POLITICA") = False
            pr("PRECIO_POLITICA") = pr("PRECIO_LISTA")
            pr("COSTO") = r("COSTO")
            pdt.Rows.Add(pr)
            Dim SqlString As String
            If TIPOCAJA = "COBROS" Then
                ' Raises the returned-quantity counter on the original sale line, matched by the
                ' ID column of dt.
                SqlString = "UPDATE PARTIDAS_PAGOS SET DEVOLUCIONES = DEVOLUCIONES + " & r("CANTIDAD") & " WHERE ID=" & r("ID")
            Else
                SqlString = "UPDATE PARTIDAS SET DEVOLUCIONES = DEVOLUCIONES + " & r("CANTIDAD") & " WHERE ID=" & r("ID")
            End If
            cls.EjecutaSQLAtomico(SqlString, cnx, myTrans)
        Next
        Dim cn As New clsNotas
        Dim Pagos As Boolean
        If TIPOCAJA = "COBROS" Then
            Pagos = True
        Else
            Pagos = False
        End If
        Dim NewFolio As Long
        ' Writes header and lines together; Pagos selects the _PAGOS tables, as for the other
        ' writes.
        NewFolio = cn.GrabaDoctoAtomico(cdt, pdt, cnx, myTrans, Pagos, False)
        Dim AuxMsg As String
        AuxMsg = ""
        If auxFolio <> Val(FolioDev) Then
            AuxMsg = "Por actualización el folio a cambiado a " & auxFolio
        End If
    End Sub
    Private Sub Retiro2(ByVal IDNota As Long, ByVal Monto As Double, ByVal Cliente As String, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlClient.SqlConnection, ByVal myTrans As SqlClient.SqlTransaction, ByVal Auxt As SDatosTicket)
        ' A one-row movement table whose CAJA, CANTIDAD and IMPORTE columns are typed so they
        ' convert correctly when saved.
        Dim ITbl As DataTable = New DataTable
        ITbl = New DataTable("INGRESOS")
        Dim Caja As DataColumn = New DataColumn("CAJA")
        Caja.DataType = System.Type.GetType("System.Int32")
        ITbl.Columns.Add(Caja)

        ITbl.Columns.Add("TIPO")
        ITbl.Columns.Add("CONCEPTO")
        Dim Cantidad As DataColumn = New DataColumn("CANTIDAD")
        Cantidad.DataType = System.Type.GetType("System.Double")
        ITbl.Columns.Add(Cantidad)
        Dim Importe As DataColumn = New DataColumn("IMPORTE")
        Importe.DataType = System.Type.GetType("System.Double")
        ITbl.Columns.Add(Importe)
        ITbl.Columns.Add("STATUS")
        ITbl.Columns.Add("REFERENCIA")
        ITbl.Columns.Add("OBSERVACIONES")
        Dim Renglon As DataRow
        Renglon = ITbl.NewRow
        Renglon("TIPO") = "E"
        Renglon("OBSERVACIONES") = "DEVOLUCION"
        Dim dt As DataTable
        ' Follows the same rule as Devolucion: a ticket with an unpaid balance is settled against
        ' that balance instead of as a cash refund.
        If Auxt.FormaPago = "PED" Then
            If Auxt.Saldo = 0 Then
                Renglon("CONCEPTO") = "EFECT"
            Else
                Renglon("CONCEPTO") = "PEDIDO"
                ' Adds Monto to the ticket's PAGO, so a ticket with TOTAL 300 and PAGO 100 ends at
                ' PAGO 150 after a 50 return.
                cls.EjecutaSQLAtomico("UPDATE " & IIf(TIPOCAJA = "COBROS", "CABEZAS_PAGOS", "CABEZAS") & " SET PAGO = PAGO + " & Monto & " WHERE ID=" & IDNota, cnx, myTrans)
            End If

        Else
            If Auxt.FormaPago = "CRED" Then
                If Auxt.Saldo = 0 Then
                    Renglon("CONCEPTO") = "EFECTIVO"
                Else
                    Renglon("CONCEPTO") = "CREDITO"
                    ' For credit sales, the customer's balance drops by Monto in addition to the
                    ' ticket's PAGO rising.
                    cls.EjecutaSQLAtomico("UPDATE CLIENTES SET SALDO = SALDO - " & Monto & " WHERE CLAVE='" & Replace(Cliente, "'", "''") & "'", cnx, myTrans)
                    cls.EjecutaSQLAtomico("UPDATE " & IIf(TIPOCAJA = "COBROS", "CABEZAS_PAGOS", "CABEZAS") & " SET PAGO = PAGO + " & Monto & " WHERE ID=" & IDNota, cnx, myTrans)
                End If
            Else
                dt = cls.LeerSQLAtomico("SELECT  CONCEPTO, IMPORTE FROM INGRESOS_EGRESOS WHERE IDVENTA=" & IDNota & " ORDER BY IMPORTE DESC", cnx, myTrans)
                Renglon("CONCEPTO") = "EFECT"
            End If
        End If
        ' Links this movement to the return document written by Devolucion2.
        Renglon("REFERENCIA") = "DEVPOS-" & FolioDev
        ' Stored as a negative amount, marking money leaving the register.
        Renglon("CANTIDAD") = Monto * -1
        Renglon("IMPORTE") = Monto * -1
        Renglon("STATUS") = "A"
        Renglon("CAJA") = GlobalCaja
        ITbl.Rows.Add(Renglon)
        Dim cn As New clsNotas
        ' Saves the movement tied to the original ticket ID, dated with the POS date and within
        ' the same transaction.
        cn.GrabaIngresoEgresoAtomico(ITbl, DameFechaPOS(), cnx, myTrans, IDNota, False, GlobalUsuario)
        cn = Nothing
    End Sub
End Class
