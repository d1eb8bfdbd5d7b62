' Part of the frmConsultas2 form that records refunds against the note selected by IDNota and
' reprints that note. Retiro and DevolucionACliente each open their own connection and do their
' writes inside one transaction: the first saves a single negative cash movement through clsNotas,
' and the second moves the refunded amount between the customer balance and the note's payment.
' btnImprimir_Click reads Conf.ini flags in a fixed order and hands off to the first enabled print
' path. ImprimirCrystalEltevel and ImprimirCrystal both load the note header and lines into a
' DataSet, write it to an XML file with its schema, and pass it to the report class.
Imports System.Math
Imports clsMensaje
Imports clsConexiones.clsConexiones
Imports System.Drawing.Printing

Imports ClassPOS = clsPOS.clsTicketPos
Imports ClassMatriz = clsPOS.clsTicketMatriz
Imports ClassTicket = clsPOS.clsTicket

Imports ClassPrinter = clsPOS.clsTermica80


Partial Public Class frmConsultas2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a one-row INGRESOS table of type "E" for the refund and saves it with
    ''' GrabaIngresoEgresoAtomico on the same connection and transaction. The concept depends on the
    ''' payment form FP, and the amount is stored negated.
    ''' </summary>
    Private Sub Retiro()
        ' Columns added by name only are created as String columns, so CAJA, CANTIDAD and IMPORTE
        ' are the only typed columns and the signed amounts stay numeric.
        Dim TablaIE As New DataTable
        TablaIE = New DataTable("INGRESOS")
        Dim Col As DataColumn
        Col = New DataColumn("CAJA")
        Col.DataType = System.Type.GetType("System.Int32")
        TablaIE.Columns.Add(Col)
        TablaIE.Columns.Add("TIPO")
        TablaIE.Columns.Add("CONCEPTO")
        Col = New DataColumn("CANTIDAD")
        Col.DataType = System.Type.GetType("System.Double")
        TablaIE.Columns.Add(Col)
        Col = New DataColumn("IMPORTE")
        Col.DataType = System.Type.GetType("System.Double")
        TablaIE.Columns.Add(Col)
        TablaIE.Columns.Add("STATUS")
        TablaIE.Columns.Add("REFERENCIA")
        TablaIE.Columns.Add("OBSERVACIONES")

        Dim Cnn As New SqlClient.SqlConnection
        Dim Cone As New clsConexiones.clsConexiones
        ' If no connection can be opened, the method returns without writing anything and without
        ' a message.
        If Cone.Conexion(Cnn) = False Then Exit Sub

        Dim Ren As DataRow
        Ren = TablaIE.NewRow
        Ren("TIPO") = "E"
        Ren("OBSERVACIONES") = "DEVOLUCION"


        ' For "CRED" and "PED" notes, the concept is the first cell of gridIngreso, or a fixed
        ' literal when that grid is empty. Any other payment form reads the concept from the
        ' note's existing movements.
        If FP = "CRED" Then
            If Me.gridIngreso.Rows.Count = 0 Then
                Ren("CONCEPTO") = "CREDITO"
            Else
                Ren("CONCEPTO") = Me.gridIngreso.Item(0, 0).Value
            End If
        ElseIf FP = "PED" Then
            If Me.gridIngreso.Rows.Count = 0 Then
                Ren("CONCEPTO") = "PEDIDO"
            Else
                Ren("CONCEPTO") = Me.gridIngreso.Item(0, 0).Value
            End If
        Else
            Dim Dt As DataTable
            ' Sorting by IMPORTE descending makes row 0 the movement with the largest amount, so
            ' the refund takes that movement's concept.
            Dt = Cone.LeerSQL("SELECT  CONCEPTO, IMPORTE FROM INGRESOS_EGRESOS WHERE IDVENTA=" & Me.IDNota & " ORDER BY IMPORTE DESC", Cnn)

            Ren("CONCEPTO") = Dt.Rows(0).Item(0)
        End If


        Dim mSigno As Integer

        ' The sign turns the refund into an outflow. A refund of 150 is stored as -150 in both
        ' CANTIDAD and IMPORTE.
        mSigno = -1

        Ren("REFERENCIA") = "DEVPOS-" & Me.FolioDev
        Ren("CANTIDAD") = Me.txtMontoDevolucion.Valor * mSigno
        Ren("IMPORTE") = Me.txtMontoDevolucion.Valor * mSigno

        Ren("STATUS") = "A"
        Ren("CAJA") = GlobalCaja

        TablaIE.Rows.Add(Ren)

        Dim User As String

        ' The movement is credited to the user who made the note when DevolucionAUsuario is set,
        ' and to the logged-in POS user otherwise.
        If Me.DevolucionAUsuario = True Then
            User = Me.UsuarioElaboro
        Else
            User = Global.clsPOS.GlobalUsuario
        End If

        Dim Tran As SqlClient.SqlTransaction
        ' The save receives this same connection and transaction, so its writes take effect only
        ' through the Commit below.
        Tran = Cnn.BeginTransaction("COMPRA")

        Dim Nota As New clsNotas

        Try
            Nota.GrabaIngresoEgresoAtomico(TablaIE, Me.FechaHoy, Cnn, Tran, Me.IDNota, False, User)
            Tran.Commit()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' The connection is closed whether the save succeeded or its error was shown.
        Cnn.Close()
        Nota = Nothing
    End Sub

    ''' <summary>
    ''' Applies only while lblCredito is visible. Both updates run in one transaction, so the
    ''' customer balance and the note's PAGO change together or not at all. Example: a balance of
    ''' 1000, a PAGO of 200 and a refund of 150 give 850 and 350.
    ''' </summary>
    Private Sub DevolucionACliente()
        If Me.lblCredito.Visible = True Then
            Dim Cone As New clsConexiones.clsConexiones
            Dim Cnn As New SqlClient.SqlConnection
            If Cone.Conexion(Cnn) = False Then Exit Sub
            Dim Tran As SqlClient.SqlTransaction
            Tran = Cnn.BeginTransaction()
            Try
                ' Single quotes in the customer key are doubled so the key stays inside the SQL
                ' string literal.
                Cone.EjecutaSQLAtomico("UPDATE CLIENTES SET SALDO = SALDO - " & Me.txtMontoDevolucion.Valor & " WHERE CLAVE='" & Replace(Me.txtCliente.Texto, "'", "''") & "'", Cnn, Tran)
                Cone.EjecutaSQLAtomico("UPDATE CABEZAS SET PAGO = PAGO + " & Me.txtMontoDevolucion.Valor & " WHERE ID=" & Me.IDNota, Cnn, Tran)
                Tran.Commit()
            Catch ex As Exception
                Tran.Rollback()
                MsgBox(ex.Message)
            Finally
                Cnn.Close()
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Reprints a credit note through the report class. It needs a non-empty RUTAFORMATOCXC entry,
    ''' but that path is only checked here and is not passed on. Imprimir receives a name built from
    ''' the till and folio instead.
    ''' </summary>
    Private Sub ImprimirCrystalEltevel()
        Dim Ruta As String
        Ruta = ObtenerDatosIni(Global.clsPOS.AppPath + "\Conf.ini", "DATOS", "RUTAFORMATOCXC", "")

        If Ruta = "" Then
            Mensaje.Mensaje("No has especificado el formato de impresión de la nota a crédito", "", True, False, True)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        Dim Cnn As New SqlClient.SqlConnection
        Dim Cone As New clsConexiones.clsConexiones

        If Cone.Conexion(Cnn) = False Then
            Me.Cursor = Cursors.Default
        Else

            Dim DS As New DataSet
            Dim DA As SqlClient.SqlDataAdapter
            Dim SQL As String
            Dim SQL2 As String

            Dim ORDEN As String
            Dim Complemento As String
            Complemento = ""
            ' Tills of type COBROS read from the _PAGOS variants of the header and line tables.
            If Global.clsPOS.TIPOCAJA = "COBROS" Then

                Complemento = "_PAGOS"


            End If
            SQL2 = "SELECT     dbo.CABEZAS" & Complemento & ".*, dbo.CLIENTES.*  FROM dbo.CABEZAS" & Complemento & " INNER JOIN " & _
                 " dbo.CLIENTES ON dbo.CABEZAS" & Complemento & ".CLIENTE = dbo.CLIENTES.CLAVE " & _
                 " WHERE dbo.CABEZAS" & Complemento & ".FOLIO = " & txtFolio.Texto & " AND dbo.CABEZAS" & Complemento & ".TIPO = '" & Me.NotaActual & "' AND CAJA=" & Me.txtCaja.Texto


            ' This is a two-statement batch. The adapter fills one table per SELECT in order,
            ' which is why index 0 becomes CABEZA and index 1 becomes PARTIDAS below. The ORDER BY
            ' appended later applies only to the second SELECT.
            SQL = "SELECT     dbo.CABEZAS" & Complemento & ".*, dbo.CLIENTES.*  FROM dbo.CABEZAS" & Complemento & " INNER JOIN " & _
               " dbo.CLIENTES ON dbo.CABEZAS" & Complemento & ".CLIENTE = dbo.CLIENTES.CLAVE " & _
               " WHERE dbo.CABEZAS" & Complemento & ".ID = " & Me.IDNota & ";SELECT     dbo.PARTIDAS" & Complemento & ".*, dbo.INVENTARIO.*  FROM   dbo.PARTIDAS" & Complemento & " INNER JOIN " & _
               " dbo.INVENTARIO ON dbo.PARTIDAS" & Complemento & ".CODIGO = dbo.INVENTARIO.CODIGO " & _
               " WHERE dbo.PARTIDAS" & Complemento & ".IDVENTA = " & Me.IDNota


            ' The ORDEN setting in Conf.ini selects how the note lines are sorted, with DEFAULT
            ' keeping them in ID order.
            ORDEN = Global.clsPOS.ObtenerDatosIni(Global.clsPOS.AppPath + "\Conf.ini", "DATOS", "ORDEN", "DEFAULT")
            Select Case ORDEN
                Case "DEFAULT"
                    ORDEN = " ORDER BY PARTIDAS" & Complemento & ".ID"
                Case "CODIGO"
                    ORDEN = " ORDER BY PARTIDAS" & Complemento & ".CODIGO"
                Case "DESCRIPCION"
                    ORDEN = " ORDER BY INVENTARIO.DESCRIPCION"
                Case "LINEACODIGO"
                    ORDEN = " ORDER BY INVENTARIO.LINEA, INVENTARIO.CODIGO"
                Case "LINEADESCRIPCION"
                    ORDEN = " ORDER BY INVENTARIO.LINEA, INVENTARIO.DESCRIPCION"
                Case "UBICACIONCODIGO"
                    ' UBICACION is cast to int so that 10 sorts after 9 instead of before 2. The
                    ' cast makes the query fail if a joined row holds a non-numeric location.
                    ORDEN = " ORDER BY CAST(INVENTARIO.UBICACION AS int), INVENTARIO.CODIGO"
                Case "UBICACIONDESCRIPCION"
                    ORDEN = " ORDER BY CAST(INVENTARIO.UBICACION AS int), INVENTARIO.DESCRIPCION"
            End Select

            SQL = SQL & ORDEN
            DA = New SqlClient.SqlDataAdapter(SQL, Cnn)
            Try
                DA.Fill(DS)
                DS.Tables(0).TableName = "CABEZA"
                DS.Tables(1).TableName = "PARTIDAS"
            Catch
                Me.Cursor = Cursors.Default
                Throw
            Finally
                Cnn.Close()
            End Try

            Dim RutaXml As String
            RutaXml = Global.clsPOS.AppPath
            ' The XML goes to the XML folder at the root of the application's drive. For example,
            ' an AppPath of "C:\POS" gives "C:\XML\Factura.xml".
            RutaXml = Mid(Global.clsPOS.AppPath(), 1, 2) & "\XML\Factura.xml"
            DS.WriteXml(RutaXml, XmlWriteMode.WriteSchema)
            Me.Cursor = Cursors.Default

            Dim Imp As New ReportesImpresiones.clsReportesImpresiones
            Imp.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Presentacion
            Imp.Titulo = "Impresión de factura"
            Imp.Periodo = ""
            ' The document name is "N", then the till, a dash and the folio. Till 3 and folio 120
            ' give "N3-120".
            Imp.Imprimir("Crédito", "N" & txtCaja.Texto & "-" & Me.txtFolio.Texto)
            Imp = Nothing


        End If
    End Sub

    ''' <summary>
    ''' The Conf.ini flags are checked in this order, and the first enabled one prints and returns:
    ''' JALVIRO, then CXCPOS for credit notes only, IMPRIME2020, SYSALOR2, DRAVORIO unless the till
    ''' type is VENTASCOBRO, and IMPRIMEMEDIA. When none applies, the ticket layout from Ticket.ini
    ''' is used.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click

        Dim JALVIRO As Boolean
        ' The default CBool(False) is passed as text, so a missing key reads back as "False" and
        ' converts to False.
        JALVIRO = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "JALVIRO", CBool(False)))

        If JALVIRO = True Then
            ImprimirCrystalEltevel()
            Exit Sub
        End If

        Dim CXC As Boolean
        CXC = CBool(ObtenerDatosIni(Global.clsPOS.AppPath & "\Conf.ini", "DATOS", "CXCPOS", CBool(False)))

        If Me.FP = "CRED" And CXC = True Then
            ImprimirCrystal()
            Exit Sub
        End If


        Dim Imprime2020 As Boolean
        Imprime2020 = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRIME2020", CBool(False)))

        If Imprime2020 = True Then
            Dim Imprimir As clsTermica80.clsTermica
            Imprimir = New clsTermica80.clsTermica
            Imprimir.Imprime(IDNota, True, False)
            Exit Sub
        End If

        Dim Sysalor As Boolean
        Sysalor = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SYSALOR2", CBool(False)))

        If Sysalor = True Then
            ' The Sysalor print document is sent with two copies.
            PrintSysalor.PrinterSettings.Copies = 2
            PrintSysalor.Print()
            Exit Sub
        End If
        Dim Dravorio As Boolean
        Dravorio = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DRAVORIO", CBool(False)))


        ' With DRAVORIO set, VENTASCOBRO tills skip the Crystal report and fall through to the
        ' remaining checks.
        If Dravorio = True Then

            If TIPOCAJA <> "VENTASCOBRO" Then
                ImprimirCrystal()
                Exit Sub

            End If
        End If


        Dim Media As Boolean
        Media = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRIMEMEDIA", CBool(False)))

        If Media Then
            Me.IDDetalle = 0
            Me.PrintNordavio.Print()
            Exit Sub
        End If

        Try
            Dim Ruta As String
            ' Ticket.ini maps each note type (NotaActual) to its own ticket layout file. A missing
            ' entry or a missing file stops the print with a message.
            Ruta = ObtenerDatosIni(Global.clsPOS.AppPath & "\Ticket.ini", "TICKET", NotaActual, "")

            If Len(Ruta) = 0 Then
                Mensaje.Mensaje("No se ha especificado la ruta del archivo de impresión de ticket para este tipo de nota.", "", True, False, True)
                Exit Sub
            End If
            If System.IO.File.Exists(Ruta) = False Then
                Mensaje.Mensaje("No se encontro el archivo de impresión de ticket especificado en la ruta : " & Ruta, "", True, False, True)
                Exit Sub
            End If

            Dim Ticket As New ClassPOS
            ' The ticket is printed as a reprint of the stored sale, with payment and change at
            ' zero because no payment is taken here.
            Ticket.Reimpresion = True
            Ticket.IDVenta = IDNota
            Ticket.Pago = 0
            Ticket.Cambio = 0
            Ticket.Ruta = Ruta

            Ticket.Imprime(Global.clsPOS.TIPOCAJA)
            Ticket = Nothing


        Catch ex As Exception
            Mensaje.Mensaje(ex.Message, "", True, False, True)

        End Try
    End Sub

    ''' <summary>
    ''' Loads the note the same way as ImprimirCrystalEltevel, but lets the report class pick the
    ''' RUTAFORMATOCXC layout together with the XML file. The layout path is read without an
    ''' emptiness check.
    ''' </summary>
    Private Sub ImprimirCrystal()
        Me.Cursor = Cursors.WaitCursor

        Dim Cnn As New SqlClient.SqlConnection
        Dim Cone As New clsConexiones.clsConexiones

        If Cone.Conexion(Cnn) = False Then
            Me.Cursor = Cursors.Default
        Else

            Dim DS As New DataSet
            Dim DA As SqlClient.SqlDataAdapter
            Dim SQL As String

            Dim ORDEN As String
            Dim Complemento As String
            Complemento = ""

            ' As in the other loader, COBROS tills read the _PAGOS tables.
            If TIPOCAJA = "COBROS" Then
                Complemento = "_PAGOS"
            End If

            SQL = "SELECT     dbo.CABEZAS" & Complemento & ".*, dbo.CLIENTES.*  FROM dbo.CABEZAS" & Complemento & " INNER JOIN " & _
               " dbo.CLIENTES ON dbo.CABEZAS" & Complemento & ".CLIENTE = dbo.CLIENTES.CLAVE " & _
               " WHERE dbo.CABEZAS" & Complemento & ".ID=" & Me.IDNota & ";SELECT     dbo.PARTIDAS" & Complemento & ".*, dbo.INVENTARIO.*  FROM   dbo.PARTIDAS" & Complemento & " INNER JOIN " & _
               " dbo.INVENTARIO ON dbo.PARTIDAS" & Complemento & ".CODIGO = dbo.INVENTARIO.CODIGO " & _
               " WHERE dbo.PARTIDAS" & Complemento & ".IDVENTA = " & Me.IDNota


            ORDEN = ObtenerDatosIni(Global.clsPOS.AppPath + "\Conf.ini", "DATOS", "ORDEN", "DEFAULT")
            Select Case ORDEN
                Case "DEFAULT"
                    ORDEN = " ORDER BY PARTIDAS" & Complemento & ".ID"
                Case "CODIGO"
                    ORDEN = " ORDER BY PARTIDAS" & Complemento & ".CODIGO"
                Case "DESCRIPCION"
                    ORDEN = " ORDER BY INVENTARIO.DESCRIPCION"
                Case "LINEACODIGO"
                    ORDEN = " ORDER BY INVENTARIO.LINEA, INVENTARIO.CODIGO"
                Case "LINEADESCRIPCION"
                    ORDEN = " ORDER BY INVENTARIO.LINEA, INVENTARIO.DESCRIPCION"
                Case "UBICACIONCODIGO"
                    ORDEN = " ORDER BY CAST(INVENTARIO.UBICACION AS int), INVENTARIO.CODIGO"
                Case "UBICACIONDESCRIPCION"
                    ORDEN = " ORDER BY CAST(INVENTARIO.UBICACION AS int), INVENTARIO.DESCRIPCION"
            End Select

            SQL = SQL & ORDEN
            DA = New SqlClient.SqlDataAdapter(SQL, Cnn)
            Try
                DA.Fill(DS)
                DS.Tables(0).TableName = "CABEZA"
                DS.Tables(1).TableName = "PARTIDAS"
            Catch
                Me.Cursor = Cursors.Default
                Throw
            Finally
                Cnn.Close()
            End Try

            Dim Ruta As String
            Ruta = ObtenerDatosIni(Global.clsPOS.AppPath + "\Conf.ini", "DATOS", "RUTAFORMATOCXC", "")

            Dim RutaXml As String
            RutaXml = Global.clsPOS.AppPath
            RutaXml = Mid(Global.clsPOS.AppPath(), 1, 2) & "\XML\Factura.xml"
            ' WriteSchema stores the column types with the data, so the report reads the XML with
            ' its types.
            DS.WriteXml(RutaXml, XmlWriteMode.WriteSchema)

            Me.Cursor = Cursors.Default

            Dim Imp As New ReportesImpresiones.clsReportesImpresiones
            Imp.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Presentacion
            Imp.Titulo = "Impresión de nota de venta a crédito"
            Imp.Periodo = ""
            Imp.SeleccionFormato(Ruta, RutaXml)
            Imp = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Removes IEPS first and then IVA, both given as percentages, which matches IVA being charged
    ''' on the IEPS-inclusive price. Example: 125.28 with IEPS 8 and IVA 16 gives 125.28 / 1.08 =
    ''' 116, then 116 / 1.16 = 100.
    ''' </summary>
    Public Function PrecioMENOSIVA(ByVal Precio As Double, ByVal IEPS As Double, ByVal IVA As Double) As Double
        Dim Resultado As Double
        Resultado = Precio / (1 + IEPS / 100)
        Resultado = Resultado / (1 + IVA / 100)
        Return Resultado
    End Function


    ''' <summary>
    ''' DataGridView's name indexer returns Nothing for an unknown column, so this tests for
    ''' presence without throwing.
    ''' </summary>
    Private Function ExisteColumna(ByVal Columna As String) As Boolean
        If Me.GridDetalle.Columns.Item(Columna) Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function
End Class
