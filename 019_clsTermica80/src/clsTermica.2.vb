' Builds and prints receipts and account statements on the point-of-sale printer. Each print
' routine queues lines through Añade or AñadePartida, reads the printer name from Conf.ini under
' DATOS/IMPRESORAPOS, assigns it to the AbonoCxC or EstadoCuenta document and prints it. The test
' routines instead read the ticket layout and copy count from DatosTicket.ini and dispatch to one
' of the numbered Imprime routines. Before each copy they reset the shared counters ContadorR,
' contador and MargenSuperior. varID is set before any ticket routine runs, and the ticket
' routines use it.
Partial Public Class clsTermica


    ''' <summary>
    ''' Prints a payment receipt followed by the customer's statement. dt must have FECHA, TOTAL and
    ''' SALDO columns; a DBNull in any of them makes the conversions below throw.
    ''' </summary>
    Public Sub ImprimeAbono58(dt As DataTable, Empresa As String, Cliente As String, SaldoAnt As Double, Abono As Double, Observaciones As String)

        Añade("RECIBO DE ABONO", eTipo.Grande, False, "", 0, False, 30)
        Añade(Empresa, eTipo.Mediana, False, "", 0, False, 30)
        Añade(Date.Now, eTipo.Normal, False, "", 0, False, 30)
        ' Falls back to "ADMIN" when Sesion.ini has no USUARIO entry under SESION.
        Dim Usuarios As String = ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "USUARIO", "ADMIN")
        Añade("Usario: " & Usuarios, eTipo.Normal, False, "", 0, True, 40)
        Añade(Cliente, eTipo.NormalNegrita, False, "", 0, False, 40)
        Añade("Saldo anterior: " & Format(SaldoAnt, "#,##0.00"), eTipo.Normal, False, "", 0, False, 30)
        Añade("Abono: " & Format(Abono, "#,##0.00"), eTipo.Normal, False, "", 0, False, 30)
        Añade("Observaciones: " & Observaciones, eTipo.Normal, False, "", 0, False, 30)
        Añade("-", eTipo.Extra, True, "", 0, False, 40)
        Añade("Estado de cuenta", eTipo.NormalNegrita, False, "", 0, False, 30)
        Añade("FECHA    TOTAL     SALDO", eTipo.NormalNegrita, False, "", 0, False, 30)

        Dim total As Double = 0
        Dim saldo As Double = 0
        ' Rows print in the DataTable's current order, so the caller must sort them by date if
        ' needed.
        For Each r As DataRow In dt.Rows
            ' The closing balance is the plain sum of the SALDO column and ignores SaldoAnt and
            ' Abono, so SALDO values 100 and 50 print "Saldo: 150.00".
            saldo += r("SALDO")

            Dim Fecha As Date = r("FECHA")
            Dim varFecha As String = Format(Fecha, "dd/MMM/yy")
            AñadePartida(varFecha, r("TOTAL"), r("TOTAL"), r("SALDO"), 0, eTipo.Normal, "", "")
            total += r("SALDO")
        Next

        Añade("___________________", eTipo.Extra, True, "", 0, False, 30)
        ' The "#,##0.00" format groups thousands and keeps two decimals, so 1234.5 prints as
        ' "1,234.50" under the current culture's separators.
        Añade("Saldo: " & Format(saldo, "#,##0.00"), eTipo.Grande, True, "", 0, False, 30)
        Añade("___________________", eTipo.Extra, True, "", 0, False, 30)

        ' An empty string is used when Conf.ini has no IMPRESORAPOS entry, and the document is
        ' still sent to print.
        Dim ImpresoraPos As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        AbonoCxC.PrinterSettings.PrinterName = ImpresoraPos
        AbonoCxC.Print()

    End Sub
    ''' <summary>
    ''' Prints a credit statement with one CLAVE, NOMBRE and SALDO line per row, followed by the
    ''' grand total.
    ''' </summary>
    Public Sub ImprimeEdoCuenta(dt As DataTable)

        Añade("ESTADO DE CUENTA CREDITOS", eTipo.NormalNegrita, True, "", 0, False, 40)
        Añade(Date.Now, eTipo.Normal, True, "", 0, False, 40)
        Añade("-", eTipo.Extra, True, "", 0, False, 40)
        Añade("CLAVE      NOMBRE                             SALDO", eTipo.NormalNegrita, False, "", 0, False, 40)

        Dim total As Double = 0
        For Each r As DataRow In dt.Rows
            AñadePartida(r("CLAVE"), r("SALDO"), r("NOMBRE"), 0, 0, eTipo.Normal, "", "")
            total += r("SALDO")
        Next

        Añade("___________________", eTipo.Extra, True, "", 0, False, 40)
        Añade("Total: " & Format(total, "#,##0.00"), eTipo.Grande, True, "", 0, False, 40)
        Añade("___________________", eTipo.Extra, True, "", 0, False, 40)

        Dim ImpresoraPos As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        EstadoCuenta.PrinterSettings.PrinterName = ImpresoraPos
        EstadoCuenta.Print()

    End Sub
    ''' <summary>
    ''' Short form of the statement that prints one "NOMBRE: SALDO" line per row instead of using
    ''' AñadePartida columns.
    ''' </summary>
    Public Sub ImprimeEdoCuenta58(dt As DataTable)

        Añade("ESTADO DE CUENTA", eTipo.NormalNegrita, False, "", 0, False, 40)
        Añade(Date.Now, eTipo.Normal, True, "", 0, False, 40)
        Añade("-", eTipo.Extra, True, "", 0, False, 40)
        Añade("NOMBRE                     SALDO", eTipo.NormalNegrita, False, "", 0, False, 40)

        Dim total As Double = 0
        For Each r As DataRow In dt.Rows
            Añade(r("NOMBRE") & ": " & Format(r("SALDO"), "#,##0.00"), eTipo.Normal, False, "", 0, False, 40)
            total += r("SALDO")
        Next

        Añade("___________________", eTipo.Extra, True, "", 0, False, 40)
        Añade("Total: " & Format(total, "#,##0.00"), eTipo.Grande, True, "", 0, False, 40)
        Añade("___________________", eTipo.Extra, True, "", 0, False, 40)

        Dim ImpresoraPos As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        EstadoCuenta.PrinterSettings.PrinterName = ImpresoraPos
        EstadoCuenta.Print()

    End Sub


    ''' <summary>
    ''' Reprints the newest ticket layout as a test, flagged as a reprint, after checking that a POS
    ''' printer is configured.
    ''' </summary>
    Public Sub ImprimePrueba()
        Dim ImpresoraPos As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        If ImpresoraPos = "" Then
            MsgBox("No has especificado la impresora para el punto de venta" & vbCrLf & _
                   "Primero debes especificarla desde los parametros de POS", MsgBoxStyle.Critical, "Configuración de impresora")
            Exit Sub
        End If
        ' TIPO chooses the ticket layout and COPIAS the repeat count, and both default to 1. If
        ' COPIAS is 0, the loop below prints nothing.
        Dim Tip As Integer = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TIPO", 1)
        Copias = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "COPIAS", 1)
        EsReimpresion = True
        For j As Integer = 1 To Copias
            ' The counters are reset on every pass so each copy starts from the top margin and
            ' does not continue from the previous copy's position.
            ContadorR = -1
            contador = 0
            MargenSuperior = 4
            If Tip = 1 Then
                Imprime1()
            ElseIf Tip = 2 Then
                ' DobleRenglon is set here and never cleared, so it stays True for later calls on
                ' this instance.
                DobleRenglon = True
                Imprime2()
            ElseIf Tip = 3 Then
                Imprime3()
            ElseIf Tip = 4 Then
                Imprime4()
            ElseIf Tip = 5 Then
                Imprime5()
            ElseIf Tip = 6 Then
                Imprime6()
            ElseIf Tip = 7 Then
                Imprime7()
            ElseIf Tip = 23 Then
                ImprimePrimo()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Prints two documents for the same ID, resetting ContadorR and MargenSuperior between them so
    ''' the second starts at the top margin.
    ''' </summary>
    Public Sub PrintSelrolin(ByVal ID As Long)
        varID = ID
        ImprimeSelrolin()
        ContadorR = -1
        MargenSuperior = 4
        ImprimeSelrolin2()
    End Sub
    Public Sub PrintPedido(ByVal ID As Long)
        varID = ID
        ImprimePedido()
    End Sub
    ''' <summary>
    ''' Prints the most recent ticket as a test, using the same layout dispatch as ImprimePrueba but
    ''' without setting EsReimpresion and without layout 23.
    ''' </summary>
    Public Sub PruebaImpresion()

        Dim ImpresoraPos As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAPOS", "")
        If ImpresoraPos = "" Then
            MsgBox("No has especificado la impresora para el punto de venta" & vbCrLf & _
                   "Primero debes especificarla desde los parametros de POS", MsgBoxStyle.Critical, "Configuración de impresora")
            Exit Sub
        End If

        Dim cx As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        cx.Conexion(cn)
        Dim dt As New DataTable

        'PRIMERO OBTENER ID
        Dim TipoEmpresa As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTAS")

        ' Any TIPOCAJA value other than exactly "COBROS", including the default "VENTAS", reads
        ' from CABEZAS.
        If TipoEmpresa <> "COBROS" Then
            dt = cx.LeerSQL("SELECT MAX(ID) FROM CABEZAS", cn)
        Else
            dt = cx.LeerSQL("SELECT MAX(ID) FROM CABEZAS_PAGOS", cn)
        End If
        ' The connection is closed before any printing, so the Imprime routines do not depend on
        ' this connection.
        cn.Close()
        ' MAX(ID) over an empty table returns one row holding NULL, so the IsDBNull check is the
        ' case that detects that no tickets exist yet.
        If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then
            MsgBox("No se puede hacer la prueba de impresión ya que no hay tickets elaborados aun")
            Exit Sub
        End If
        ' Stores the newest ID in varID, the same field PrintSelrolin and PrintPedido set before
        ' they print.
        varID = dt(0)(0)


        ''''''SEGUNDA PARTE

        Dim Tip As Integer = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "TIPO", 1)
        Copias = ObtenerDatosIni(AppPath() & "\DatosTicket.ini", "DATOS", "COPIAS", 1)
        ' Each copy resets the same counters as ImprimePrueba before dispatching on the layout
        ' number.
        For j As Integer = 1 To Copias
            ContadorR = -1
            contador = 0
            MargenSuperior = 4


            If Tip = 1 Then
                Imprime1()
            ElseIf Tip = 2 Then
                DobleRenglon = True
                Imprime2()
            ElseIf Tip = 3 Then
                Imprime3()
            ElseIf Tip = 4 Then
                Imprime4()
            ElseIf Tip = 5 Then
                Imprime5()
            ElseIf Tip = 6 Then
                Imprime6()
            ElseIf Tip = 7 Then
                Imprime7()
            End If
        Next
    End Sub
End Class
