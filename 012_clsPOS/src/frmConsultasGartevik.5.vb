' Records a return of items from an already loaded sale. The DEVPOS document setup is read first,
' which sets FolioDev, the Suma/Resta flags and DoctoEncontrado. Every grid row whose DEVOLUCION
' is positive then becomes an inventory entry, a negative line on a return note and an increment
' of the original line's DEVOLUCIONES counter. All of these writes share one SqlTransaction.
' Devolucion opens, commits or rolls back its own transaction. Devolucion2 and Retiro2 work inside
' a transaction owned by their caller and leave committing to it. DevolucionACliente then moves
' the returned amount between the client balance and the sale's payment outside any transaction.
#Region "Imports"
Imports System.Data.SqlClient
#End Region

Partial Public Class frmConsultasGartevik
    Inherits System.Windows.Forms.Form

#Region "Variables"
    ''' <summary>
    ''' Set only by CargaDocto. Devolucion stops before opening a connection when it is False.
    ''' </summary>
    Private DoctoEncontrado As Boolean
#End Region

#Region "Devolucion"
    ''' <summary>
    ''' Reads the DEVPOS configuration row on a fresh connection and closes it right away. If the
    ''' row exists, AFECTA_INV decides the inventory flags and Folio becomes FolioDev. If the key is
    ''' unknown, the user is told and the accept button is disabled.
    ''' </summary>
    Private Sub CargaDocto(ByVal Documento As String)
        Dim oData As DataTable = New DataTable
        Dim Bd As clsConexiones.clsConexiones = New clsConexiones.clsConexiones
        Dim cnx As SqlConnection = New SqlConnection
        Dim renglon As DataRow
        Bd.Conexion(cnx)

        ' Each single quote in the key is doubled, so a key such as O'X stays inside the SQL
        ' literal as O''X.
        oData = Bd.LeerSQL("Select * from Def_Doctos where CLAVE='" + Replace(Documento, "'", "''") + "'", cnx)
        cnx.Close()
        ' This is recorded before the branch so that callers can react to a missing configuration
        ' after the message box.
        DoctoEncontrado = oData.Rows.Count > 0
        If oData.Rows.Count = 0 Then
            MsgBox("No se encontro la configuración del documento " & Documento, MsgBoxStyle.Information)
            btnAceptar.Enabled = False
        Else
            renglon = oData(0)
            ' AFECTA_INV 1 sets Suma only and -1 sets Resta only. Any other value, such as 0,
            ' clears both flags.
            If renglon.Item("AFECTA_INV") = 1 Then
                Suma = True
                Resta = False
            ElseIf renglon.Item("AFECTA_INV") = -1 Then
                Suma = False
                Resta = True
            Else
                Suma = False
                Resta = False
            End If
            ' Only the first matching row is used, so any duplicate CLAVE rows are ignored.
            FolioDev = renglon.Item("Folio")
        End If

    End Sub
    ''' <summary>
    ''' Does the same work as CargaDocto but reads through the caller's connection and transaction.
    ''' The connection stays open for the rest of the caller's atomic work, and DoctoEncontrado is
    ''' left untouched.
    ''' </summary>
    Private Sub CargaDocto2(ByVal Documento As String, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlConnection, ByVal myTrans As SqlTransaction)
        Dim oData As DataTable = New DataTable
        Dim renglon As DataRow


        ' Reading inside myTrans lets the query run on the connection that already holds an open
        ' transaction.
        oData = cls.LeerSQLAtomico("Select * from Def_Doctos where CLAVE='" + Replace(Documento, "'", "''") + "'", cnx, myTrans)

        If oData.Rows.Count = 0 Then
            MsgBox("No se encontro la configuración del documento " & Documento, MsgBoxStyle.Information)
            btnAceptar.Enabled = False
        Else
            renglon = oData(0)
            If renglon.Item("AFECTA_INV") = 1 Then
                Suma = True
                Resta = False
            ElseIf renglon.Item("AFECTA_INV") = -1 Then
                Suma = False
                Resta = True
            Else
                Suma = False
                Resta = False
            End If
            FolioDev = renglon.Item("Folio")
        End If

    End Sub
    ''' <summary>
    ''' Adds one to the stored folio of the given document key on its own short connection. The
    ''' change does not join any transaction.
    ''' </summary>
    Private Sub IncrementaFolio(ByVal Documento As String)
        Dim Bd As clsConexiones.clsConexiones = New clsConexiones.clsConexiones
        Dim cnx As SqlConnection = New SqlConnection
        Bd.Conexion(cnx)

        ' The increment happens in SQL, so the new value is computed from the current row and not
        ' from a value read earlier.
        Bd.EjecutaSQL("UPDATE DEF_DOCTOS SET FOLIO=FOLIO +1 WHERE  CLAVE='" + Replace(Documento, "'", "''") + "'", cnx)
        cnx.Close()


    End Sub
    ''' <summary>
    ''' Saves a full return as one transaction. The configuration is loaded first, then inventory
    ''' entries are posted, the per-line return counters are updated and the return note is written.
    ''' The transaction is committed only after all of these succeed. Any exception rolls everything
    ''' back and ends the method before the form is changed.
    ''' </summary>
    Private Sub Devolucion()
        Dim Usuario As String = "DEVPOS"
        CargaDocto(Usuario)
        ' When the DEVPOS configuration is missing, CargaDocto has already shown a message and
        ' disabled btnAceptar.
        If Not DoctoEncontrado Then Exit Sub
        Dim myTrans As SqlTransaction
        Dim Elaboro As String
        ' The recorded user is UsuarioElaboro when the return is credited to that user, otherwise
        ' the logged-in GlobalUsuario.
        If DevolucionAUsuario Then
            Elaboro = UsuarioElaboro
        Else
            Elaboro = GlobalUsuario
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim Bd As clsConexiones.clsConexiones = New clsConexiones.clsConexiones
        Dim cnx As SqlConnection = New SqlConnection
        ' If Conexion reports failure, the cursor is restored and no transaction is started.
        If Not Bd.Conexion(cnx) Then
            Me.Cursor = Cursors.Default
            modPOS.Mensaje.Mensaje("No se pudo conectar a la base de datos.", "", True, False, True)
        Else
            ' BeginTransaction needs the connection that Conexion opened. Every later atomic call
            ' must pass this same cnx and myTrans pair.
            myTrans = cnx.BeginTransaction("DEVOLUCION")

            Dim Folio As Long
            Dim newLine As DataRow
            Dim Mensaje As String
            Folio = FolioDev
            txtFolio.Texto = Folio
            ' The flags are forced to add stock here, overriding what AFECTA_INV set, because
            ' returned goods go back into inventory.
            Suma = True
            Resta = False
            Try
                Dim M_Inventarios As clsMinv.clsMinv = New clsMinv.clsMinv
                Dim Devolucion As Double
                Dim Costo As Double
                Dim rg As Integer
                Dim ID As Long
                Dim Nota As clsNotas
                Dim Precio As Double
                Dim Cabeza As DataTable
                Dim Partidas As DataTable
                Dim Notas As clsCrearTablas.clsCrearTablas
                ' Inicializa receives the direction flags before any line is added. Both costing
                ' options are switched off, so the entries carry the cost given per line.
                M_Inventarios.Inicializa(Suma, Resta)
                M_Inventarios.CostoPromedio = False
                M_Inventarios.UltimoCosto = False
                ' The first of three passes over the grid, each using the same filter: DEVOLUCION
                ' not null and greater than zero. Rows with 0 or a negative value produce nothing
                ' in any pass.
                For rg = 0 To GridDetalle.Rows.Count - 1
                    If GridDetalle.Item(GridDetalle.Columns("DEVOLUCION").Index, rg).Value IsNot DBNull.Value Then

                        Devolucion = GridDetalle.Item(GridDetalle.Columns("DEVOLUCION").Index, rg).Value

                        Costo = GridDetalle.Item(GridDetalle.Columns("COSTO").Index, rg).Value
                        ' COSTO is read before this test, but it is only used for rows that pass
                        ' it.
                        If Devolucion > 0 Then
                            Precio = GridDetalle.Item(GridDetalle.Columns("PRECIO").Index, rg).Value
                            Precio = PrecioSINIVA(Precio, 0, GridDetalle.Item(GridDetalle.Columns("%IVA").Index, rg).Value)
                            ' Each returned line is posted under type V at the MATRIZ location.
                            ' Cost and price have the row's %IVA removed by PrecioSINIVA, and the
                            ' reference is DEVPOS plus FolioDev.
                            M_Inventarios.AddPartida("V", GridDetalle.Item(GridDetalle.Columns("CODIGO").Index, rg).Value, Devolucion, PrecioSINIVA(Costo, 0, GridDetalle.Item(GridDetalle.Columns("%IVA").Index, rg).Value), Precio, FechaHoy, txtCliente.Texto, "", Elaboro, "", Usuario, CLng(FolioDev), Suma, Resta, "MATRIZ", "", False, "", 0)

                        End If
                    End If

                Next
                ' Commits the collected lines to inventory inside the transaction. A failure here
                ' skips the note and the counter updates entirely.
                M_Inventarios.EntradaAtomica(FechaHoy, FolioDev, cnx, myTrans, False, True)
                Notas = New clsCrearTablas.clsCrearTablas
                Cabeza = Notas.Cabeza()

                ' The header mirrors a sale with the signs flipped. For example, a Total of 232 is
                ' stored as TOTAL and TOTALPRECIO1 of -232, and a returned amount of 50 makes PAGO
                ' -50.
                newLine = Cabeza.NewRow
                newLine.Item("TIPO") = "DEVPOS"
                newLine.Item("FECHA") = FechaHoy
                newLine.Item("FOLIO") = FolioDev
                newLine.Item("HORA") = TimeOfDay
                newLine.Item("USUARIO") = Elaboro
                newLine.Item("CLIENTE") = txtCliente.Texto
                newLine.Item("CAJA") = GlobalCaja
                newLine.Item("STATUS") = "A"
                newLine.Item("REFERENCIA") = Usuario & "-" & FolioDev
                ' No discount is applied to a return, so the subtotal before and after discount
                ' are both -SubTotal.
                newLine.Item("SUBTOTAL_ANTES_DESC") = -SubTotal
                newLine.Item("DESCUENTO_PORC") = 0
                newLine.Item("DESCUENTO_MONTO") = 0
                newLine.Item("SUBTOTAL_DESP_DESC") = -SubTotal
                newLine.Item("IVA") = -IVA
                newLine.Item("IEPS") = 0
                newLine.Item("TOTAL") = -Total
                newLine.Item("TOTALANTESDESC") = 0
                newLine.Item("TOTALPRECIO1") = -Total
                ' FORMA_PAGO comes from the label text here, while Devolucion2 receives it as a
                ' parameter.
                newLine.Item("PAGO") = -txtMontoDevolucion.Valor
                newLine.Item("CAMBIO") = 0
                newLine.Item("FORMA_PAGO") = lblCredito.Text
                Cabeza.Rows.Add(newLine)

                Partidas = Notas.Partidas(False, False)

                ' The grid cells are indexed by column name here, which reads the same DEVOLUCION
                ' column as the Index lookups in the other passes.
                For rg = 0 To GridDetalle.Rows.Count - 1


                    If GridDetalle.Item("DEVOLUCION", rg).Value IsNot DBNull.Value Then
                        Devolucion = GridDetalle.Item("DEVOLUCION", rg).Value
                        If Devolucion > 0 Then
                            newLine = Partidas.NewRow

                            Precio = GridDetalle.Item(GridDetalle.Columns("PRECIO").Index, rg).Value
                            Costo = GridDetalle.Item(GridDetalle.Columns("COSTO").Index, rg).Value
                            newLine.Item("TIPO_PROCTO") = "I"
                            newLine.Item("NUM_PARTIDA") = 0
                            newLine.Item("CODIGO") = GridDetalle.Item(GridDetalle.Columns("CODIGO").Index, rg).Value
                            newLine.Item("PRECIO_LISTA") = Precio
                            newLine.Item("PRECIO_SIVA") = PrecioSINIVA(Precio, 0, GridDetalle.Item(GridDetalle.Columns("%IVA").Index, rg).Value)

                            ' The quantity is stored negative, so every amount multiplied by it
                            ' below also comes out negative.
                            newLine.Item("CANTIDAD") = -Devolucion

                            ' SUBTOTAL_ANTES_DESC is the net unit price from PrecioSINIVA times
                            ' the negative quantity.
                            newLine.Item("SUBTOTAL_ANTES_DESC") = PrecioSINIVA(Precio, 0, GridDetalle.Item(GridDetalle.Columns("%IVA").Index, rg).Value) * newLine.Item("CANTIDAD")
                            newLine.Item("DESCUENTO_UNI") = 0
                            If GridDetalle.Item(GridDetalle.Columns("%IVA").Index, rg).Value Is DBNull.Value Then
                                newLine.Item("IVA_PORC") = 0
                            Else
                                newLine.Item("IVA_PORC") = Val(GridDetalle.Item(GridDetalle.Columns("%IVA").Index, rg).Value)
                            End If
                            newLine.Item("IEPS_PORC") = 0
                            newLine.Item("DESCUENTO_PORC") = 0
                            newLine.Item("UMEDIDA") = "PZA"
                            newLine.Item("PRECIO_CON_DESC") = PrecioSINIVA(Precio, 0, GridDetalle.Item(GridDetalle.Columns("%IVA").Index, rg).Value)

                            newLine.Item("DESCUENTO") = 0
                            newLine.Item("SUBTOTAL_DESP_DESC") = PrecioSINIVA(Precio, 0, GridDetalle.Item(GridDetalle.Columns("%IVA").Index, rg).Value) * newLine.Item("CANTIDAD")
                            ' IVA takes %IVA as a percentage of the negative subtotal. With %IVA
                            ' 16 and a subtotal of -200, the IVA is 0.16 × -200 = -32.
                            newLine.Item("IVA") = (GridDetalle.Item(GridDetalle.Columns("%IVA").Index, rg).Value / 100) * newLine.Item("SUBTOTAL_ANTES_DESC")
                            newLine.Item("IEPS") = 0
                            ' TOTAL uses the gross grid price, not the net one. For example,
                            ' PRECIO 116 with a return of 2 gives 116 × -2 = -232.
                            newLine.Item("TOTAL") = (Precio) * newLine.Item("CANTIDAD")
                            newLine.Item("PRECIO1") = Precio
                            newLine.Item("APLICO_POLITICA") = False
                            newLine.Item("PRECIO_POLITICA") = PrecioSINIVA(Precio, 0, GridDetalle.Item(GridDetalle.Columns("%IVA").Index, rg).Value)
                            newLine.Item("COSTO") = Costo

                            Partidas.Rows.Add(newLine)
                        End If
                    End If

                Next
                ' Adds each returned quantity to the original line's DEVOLUCIONES, keyed by the
                ' grid's ID column. A row returning 3 units raises that counter by 3.
                For rg = 0 To GridDetalle.Rows.Count - 1

                    If GridDetalle.Item(GridDetalle.Columns("DEVOLUCION").Index, rg).Value IsNot DBNull.Value Then
                        Devolucion = GridDetalle.Item(GridDetalle.Columns("DEVOLUCION").Index, rg).Value

                        If Devolucion > 0 Then
                            ID = GridDetalle.Item(GridDetalle.Columns("ID").Index, rg).Value
                            ' A COBROS cash register keeps its lines in PARTIDAS_PAGOS; other
                            ' registers use PARTIDAS.
                            If TIPOCAJA = "COBROS" Then
                                Mensaje = "UPDATE PARTIDAS_PAGOS SET DEVOLUCIONES = DEVOLUCIONES + " & Devolucion & " WHERE ID=" & ID
                            Else
                                Mensaje = "UPDATE PARTIDAS SET DEVOLUCIONES = DEVOLUCIONES + " & Devolucion & " WHERE ID=" & ID
                            End If
                            Bd.EjecutaSQLAtomico(Mensaje, cnx, myTrans)

                        End If
                    End If
                Next

                Nota = New clsNotas
                Dim Fac As Boolean
                If TIPOCAJA = "COBROS" Then
                    Fac = True
                Else
                    Fac = False
                End If
                ' The same COBROS test sets the Fac flag for GrabaDoctoAtomico, which writes the
                ' header and lines inside the transaction.
                ID = Nota.GrabaDoctoAtomico(Cabeza, Partidas, cnx, myTrans, Fac, False)
                ' Nothing is persisted until this commit, so inventory, counters and the note
                ' become visible together.
                myTrans.Commit()

            Catch ex As Exception
                ' Rollback undoes everything done since BeginTransaction. The early Exit Sub keeps
                ' the form editable and skips the cloud stock export.
                Try
                    myTrans.Rollback()
                    cnx.Close()
                    Me.Cursor = Cursors.Default
                    modPOS.Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                    Exit Sub
                Catch ex2 As Exception
                    Console.WriteLine("Rollback Exception Type: {0}", ex2.GetType())
                    Console.WriteLine("  Message: {0}", ex2.Message)
                    cnx.Close()
                    Me.Cursor = Cursors.Default
                    modPOS.Mensaje.Mensaje("Error al registrar el documento." & vbNewLine & ex.Message, "", True, False, True)
                    Exit Sub
                End Try
            End Try
            ' This point is reached only after a commit, so the connection is closed on the
            ' success path here.
            cnx.Close()

            Dim FolioOriginalDesechado As String = ""
            If Folio <> Val(FolioDev) Then
                FolioOriginalDesechado = "Por actualización el folio a cambiado a " & txtFolio.Texto

            End If

            ' Locks date entry and acceptance and enables printing, so the same return cannot be
            ' saved twice from this form.
            txtFecha.Enabled = False
            btnAceptar.Enabled = False
            btnImprimir.Enabled = True

            Me.Cursor = Cursors.Default


            ' The stock export runs only after a successful commit, because every failure path
            ' exits earlier.
            Dim procedimiento As New clsProcedures.clsProcedures
            procedimiento.EnviarExistenciasCloud()
            procedimiento = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Builds the same return as Devolucion but inside a transaction owned by the caller. It does
    ''' not commit, roll back or close anything. Exceptions propagate, and the caller must roll
    ''' back. FormaPago is written to the header instead of the label text.
    ''' </summary>
    Private Sub Devolucion2(ByVal FormaPago As String, ByVal cls As clsConexiones.clsConexiones, cnx As SqlConnection, myTrans As SqlTransaction)
        Dim Usuario As String = "DEVPOS"
        ' CargaDocto2 reads the configuration within the caller's transaction and sets FolioDev,
        ' which is used as the folio for every record below.
        CargaDocto2(Usuario, cls, cnx, myTrans)
        Dim Elaboro As String
        If DevolucionAUsuario Then
            Elaboro = UsuarioElaboro
        Else
            Elaboro = GlobalUsuario
        End If

        Dim Folio As Long
        Dim newLine As DataRow
        Dim Mensaje As String
        Folio = FolioDev
        txtFolio.Texto = Folio
        Suma = True
        Resta = False
        Dim M_Inventarios As clsMinv.clsMinv = New clsMinv.clsMinv
        Dim Devolucion As Double
        Dim Costo As Double
        Dim rg As Integer
        Dim ID As Long
        Dim Precio As Double
        Dim Cabeza As DataTable
        Dim Partidas As DataTable
        Dim Notas As clsCrearTablas.clsCrearTablas
        M_Inventarios.Inicializa(Suma, Resta)
        M_Inventarios.CostoPromedio = False
        M_Inventarios.UltimoCosto = False
        For rg = 0 To GridDetalle.Rows.Count - 1
            If GridDetalle.Item(GridDetalle.Columns("DEVOLUCION").Index, rg).Value IsNot DBNull.Value Then

                Devolucion = GridDetalle.Item(GridDetalle.Columns("DEVOLUCION").Index, rg).Value

                Costo = GridDetalle.Item(GridDetalle.Columns("COSTO").Index, rg).Value
                If Devolucion > 0 Then
                    Precio = GridDetalle.Item(GridDetalle.Columns("PRECIO").Index, rg).Value
                    Precio = PrecioSINIVA(Precio, 0, GridDetalle.Item(GridDetalle.Columns("%IVA").Index, rg).Value)
                    M_Inventarios.AddPartida("V", GridDetalle.Item(GridDetalle.Columns("CODIGO").Index, rg).Value, Devolucion, PrecioSINIVA(Costo, 0, GridDetalle.Item(GridDetalle.Columns("%IVA").Index, rg).Value), Precio, FechaHoy, txtCliente.Texto, "", Elaboro, "", Usuario, CLng(FolioDev), Suma, Resta, "MATRIZ", "", False, "", 0)

                End If
            End If
        Next
        ' As in Devolucion, the inventory entry goes first, then the note lines and the counter
        ' updates, all on the caller's cnx and myTrans.
        M_Inventarios.EntradaAtomica(FechaHoy, FolioDev, cnx, myTrans, False, True)
        Notas = New clsCrearTablas.clsCrearTablas
        Cabeza = Notas.Cabeza()

        newLine = Cabeza.NewRow
        newLine.Item("TIPO") = "DEVPOS"
        newLine.Item("FECHA") = FechaHoy
        newLine.Item("FOLIO") = FolioDev
        newLine.Item("HORA") = TimeOfDay
        newLine.Item("USUARIO") = Elaboro
        newLine.Item("CLIENTE") = txtCliente.Texto
        newLine.Item("CAJA") = GlobalCaja
        newLine.Item("STATUS") = "A"
        newLine.Item("REFERENCIA") = Usuario & "-" & FolioDev
        newLine.Item("SUBTOTAL_ANTES_DESC") = -SubTotal
        newLine.Item("DESCUENTO_PORC") = 0
        newLine.Item("DESCUENTO_MONTO") = 0
        newLine.Item("SUBTOTAL_DESP_DESC") = -SubTotal
        newLine.Item("IVA") = -IVA
        newLine.Item("IEPS") = 0
        newLine.Item("TOTAL") = -Total
        newLine.Item("TOTALANTESDESC") = 0
        newLine.Item("TOTALPRECIO1") = -Total
        newLine.Item("PAGO") = -txtMontoDevolucion.Valor
        newLine.Item("CAMBIO") = 0
        ' Here FORMA_PAGO is the caller's FormaPago.
        newLine.Item("FORMA_PAGO") = FormaPago
        Cabeza.Rows.Add(newLine)

        Partidas = Notas.Partidas(False, False)

        For rg = 0 To GridDetalle.Rows.Count - 1


            If GridDetalle.Item("DEVOLUCION", rg).Value IsNot DBNull.Value Then
                Devolucion = GridDetalle.Item("DEVOLUCION", rg).Value
                If Devolucion > 0 Then
                    newLine = Partidas.NewRow

                    Precio = GridDetalle.Item(GridDetalle.Columns("PRECIO").Index, rg).Value
                    Costo = GridDetalle.Item(GridDetalle.Columns("COSTO").Index, rg).Value
                    newLine.Item("TIPO_PROCTO") = "I"
                    newLine.Item("NUM_PARTIDA") = 0
                    newLine.Item("CODIGO") = GridDetalle.Item(GridDetalle.Columns("CODIGO").Index, rg).Value
                    newLine.Item("PRECIO_LISTA") = Precio
                    newLine.Item("PRECIO_SIVA") = PrecioSINIVA(Precio, 0, GridDetalle.Item(GridDetalle.Columns("%IVA").Index, rg).Value)

                    newLine.Item("CANTIDAD") = -Devolucion

                    newLine.Item("SUBTOTAL_ANTES_DESC") = PrecioSINIVA(Precio, 0, GridDetalle.Item(GridDetalle.Columns("%IVA").Index, rg).Value) * newLine.Item("CANTIDAD")
                    newLine.Item("DESCUENTO_UNI") = 0
                    If GridDetalle.Item(GridDetalle.Columns("%IVA").Index, rg).Value Is DBNull.Value Then
                        newLine.Item("IVA_PORC") = 0
                    Else
                        newLine.Item("IVA_PORC") = Val(GridDetalle.Item(GridDetalle.Columns("%IVA").Index, rg).Value)
                    End If
                    newLine.Item("IEPS_PORC") = 0
                    newLine.Item("DESCUENTO_PORC") = 0
                    newLine.Item("UMEDIDA") = "PZA"
                    newLine.Item("PRECIO_CON_DESC") = PrecioSINIVA(Precio, 0, GridDetalle.Item(GridDetalle.Columns("%IVA").Index, rg).Value)

                    newLine.Item("DESCUENTO") = 0
                    newLine.Item("SUBTOTAL_DESP_DESC") = PrecioSINIVA(Precio, 0, GridDetalle.Item(GridDetalle.Columns("%IVA").Index, rg).Value) * newLine.Item("CANTIDAD")
                    newLine.Item("IVA") = (GridDetalle.Item(GridDetalle.Columns("%IVA").Index, rg).Value / 100) * newLine.Item("SUBTOTAL_ANTES_DESC")
                    newLine.Item("IEPS") = 0
                    newLine.Item("TOTAL") = (Precio) * newLine.Item("CANTIDAD")
                    newLine.Item("PRECIO1") = Precio
                    newLine.Item("APLICO_POLITICA") = False
                    newLine.Item("PRECIO_POLITICA") = PrecioSINIVA(Precio, 0, GridDetalle.Item(GridDetalle.Columns("%IVA").Index, rg).Value)
                    newLine.Item("COSTO") = Costo

                    Partidas.Rows.Add(newLine)
                End If
            End If

        Next
        ' The increments happen inside the caller's transaction, so a later failure and rollback
        ' by the caller also undoes them.
        For rg = 0 To GridDetalle.Rows.Count - 1

            If GridDetalle.Item(GridDetalle.Columns("DEVOLUCION").Index, rg).Value IsNot DBNull.Value Then
                Devolucion = GridDetalle.Item(GridDetalle.Columns("DEVOLUCION").Index, rg).Value

                If Devolucion > 0 Then
                    ID = GridDetalle.Item(GridDetalle.Columns("ID").Index, rg).Value
                    If TIPOCAJA = "COBROS" Then
                        Mensaje = "UPDATE PARTIDAS_PAGOS SET DEVOLUCIONES = DEVOLUCIONES + " & Devolucion & " WHERE ID=" & ID
                    Else
                        Mensaje = "UPDATE PARTIDAS SET DEVOLUCIONES = DEVOLUCIONES + " & Devolucion & " WHERE ID=" & ID
                    End If
                    cls.EjecutaSQLAtomico(Mensaje, cnx, myTrans)

                End If
            End If
        Next

        Dim Nota As clsNotas
        Nota = New clsNotas
        Dim Fac As Boolean
        If TIPOCAJA = "COBROS" Then
            Fac = True
        Else
            Fac = False
        End If
        ' After this the note and counters are pending in the caller's transaction, and the form
        ' controls are updated before any commit happens.
        ID = Nota.GrabaDoctoAtomico(Cabeza, Partidas, cnx, myTrans, Fac, False)

        Dim FolioOriginalDesechado As String = ""
        If Folio <> Val(FolioDev) Then
            FolioOriginalDesechado = "Por actualización el folio a cambiado a " & txtFolio.Texto

        End If

        txtFecha.Enabled = False
        btnAceptar.Enabled = False
        btnImprimir.Enabled = True
    End Sub
    ''' <summary>
    ''' Records the cash outflow of the return as one negative INGRESOS row, saved through
    ''' GrabaIngresoEgresoAtomico in the caller's transaction. Auxt.FormaPago and Auxt.Saldo decide
    ''' the concept and whether the original header's PAGO is raised.
    ''' </summary>
    Private Sub Retiro2(ByVal cls As clsConexiones.clsConexiones, cnx As SqlConnection, myTrans As SqlTransaction, ByVal Auxt As SDatosTicket)
        Dim tbIngresos As DataTable = New DataTable
        ' Only CAJA, CANTIDAD and IMPORTE get explicit types. Columns added by name alone default
        ' to String.
        tbIngresos = New DataTable("INGRESOS")
        Dim column As DataColumn

        column = New DataColumn("CAJA")
        column.DataType = System.Type.GetType("System.Int32")
        tbIngresos.Columns.Add(column)
        tbIngresos.Columns.Add("TIPO")
        tbIngresos.Columns.Add("CONCEPTO")
        column = New DataColumn("CANTIDAD")
        column.DataType = System.Type.GetType("System.Double")
        tbIngresos.Columns.Add(column)
        column = New DataColumn("IMPORTE")
        column.DataType = System.Type.GetType("System.Double")
        tbIngresos.Columns.Add(column)
        tbIngresos.Columns.Add("STATUS")
        tbIngresos.Columns.Add("REFERENCIA")
        tbIngresos.Columns.Add("OBSERVACIONES")
        Dim newLine As DataRow

        newLine = tbIngresos.NewRow()
        newLine.Item("TIPO") = "E"
        newLine.Item("OBSERVACIONES") = "DEVOLUCION"

        Dim MiOrdenDB As DataTable
        ' Payment form PED with zero saldo refunds as EFECT. PED with a saldo is booked as PEDIDO
        ' and raises the sale's PAGO. CRED sets no CONCEPTO at all. Any other form reads the
        ' sale's income rows and books EFECT.
        If Auxt.FormaPago = "PED" Then
            If Auxt.Saldo = 0 Then
                newLine.Item("CONCEPTO") = "EFECT"
            Else
                newLine.Item("CONCEPTO") = "PEDIDO"
                ' IDNota identifies the original sale header, and the returned amount is added to
                ' its PAGO in the same transaction.
                cls.EjecutaSQLAtomico("UPDATE CABEZAS SET PAGO = PAGO + " & txtMontoDevolucion.Valor & " WHERE ID=" & IDNota, cnx, myTrans)
            End If
        ElseIf Auxt.FormaPago = "CRED" Then
        Else
            MiOrdenDB = cls.LeerSQLAtomico("SELECT  CONCEPTO, IMPORTE FROM INGRESOS_EGRESOS WHERE IDVENTA=" & IDNota & " ORDER BY IMPORTE DESC", cnx, myTrans)
            newLine.Item("CONCEPTO") = "EFECT"

        End If
        Dim Negativo As Integer = -1
        newLine.Item("REFERENCIA") = "DEVPOS-" & FolioDev
        ' Both quantity and amount are negated. A returned amount of 50 becomes CANTIDAD and
        ' IMPORTE of -50, marking an outflow.
        newLine.Item("CANTIDAD") = (txtMontoDevolucion.Valor * Negativo)
        newLine.Item("IMPORTE") = (txtMontoDevolucion.Valor * Negativo)
        newLine.Item("STATUS") = "A"
        newLine.Item("CAJA") = GlobalCaja
        tbIngresos.Rows.Add(newLine)


        ' The same rule as the return note picks the recorded user, so both records name the same
        ' person.
        Dim Usuario As String
        If DevolucionAUsuario Then
            Usuario = UsuarioElaboro
        Else
            Usuario = GlobalUsuario
        End If

        Dim Nota As clsNotas
        Nota = New clsNotas
        ' The row is saved with FechaHoy and linked to IDNota inside the caller's transaction.
        Nota.GrabaIngresoEgresoAtomico(tbIngresos, FechaHoy, cnx, myTrans, IDNota, False, Usuario)
        Nota = Nothing

    End Sub
#End Region

    ''' <summary>
    ''' Runs only when the credit label is shown. It lowers the client's SALDO and raises the sale's
    ''' PAGO by the returned amount, for example 50 gives SALDO - 50 and PAGO + 50.
    ''' </summary>
    Private Sub DevolucionACliente()
        If lblCredito.Visible Then
            Dim Bd As clsConexiones.clsConexiones = New clsConexiones.clsConexiones
            Dim cnx As SqlConnection = New SqlConnection
            Bd.Conexion(cnx)

            ' The client key has its quotes doubled, while the amount is inserted as text
            ' formatted from the numeric Valor.
            Bd.EjecutaSQL("UPDATE CLIENTES SET SALDO = SALDO - " & txtMontoDevolucion.Valor & " WHERE CLAVE='" & Replace(txtCliente.Texto, "'", "''") & "'", cnx)
            ' The two updates run on a plain connection without a transaction, so if the second
            ' fails, the first stays applied.
            Bd.EjecutaSQL("UPDATE CABEZAS SET PAGO = PAGO + " & txtMontoDevolucion.Valor & " WHERE ID=" & IDNota, cnx)

            cnx.Close()
        End If
    End Sub

End Class
