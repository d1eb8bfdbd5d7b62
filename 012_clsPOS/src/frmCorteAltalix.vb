' Builds a 40-column text report of a day's sales closings in lstImprimir and, when it is printed,
' records the closing in the database. With CORTEZ False the form prepares a Y cut over the sales
' of one caja and user on the chosen date that no cut has stamped yet (IDCORTEZ=0). With CORTEZ
' True it prepares a Z cut that lists the date's Y cuts through RelacionCortez and adds a
' date-wide summary. btnRefresh_Click, or Load when IDCorte is above zero, fills the list and
' leaves FolioIni, FolioFin, TotalVentas and CondicionCorte in fields. btnImprimir_Click passes
' those fields to RelizarCorteZ, which writes the CORTEZ row and stamps CABEZAS and
' INGRESOS_EGRESOS with the new ID before the list lines are printed, and a per-date CORTE file
' marks a finished Z cut.
Imports ClassLibrary1
Public Class frmCorteAltalix
    ''' <summary>
    ''' Set True after a ticket is printed, so a later click on btnImprimir skips the closing prompt
    ''' and only prints the list again.
    ''' </summary>
    Public SehizoCorte As Boolean = False
    ''' <summary>
    ''' Chooses Z mode when True and Y mode when False; Load reads it for the title and view mode,
    ''' so it must be set before the form is shown.
    ''' </summary>
    Public CORTEZ As Boolean
    ''' <summary>
    ''' Loaded from Conf.ini key FOLIOCORTEZ at load; MuestraCorteZTaberna and RealizarCorteZTaberna
    ''' write this value plus one back to the file without changing the field itself.
    ''' </summary>
    Public FolioCorteZ As Long
    ''' <summary>
    ''' Above zero at load, it opens an existing cut for viewing (Consultar for Y, a RelacionCortez
    ''' listing for Z) and makes btnImprimir_Click print without closing anything; btnRefresh_Click
    ''' also sets it from the per-date file once the Z cut exists.
    ''' </summary>
    Public IDCorte As Long
    ''' <summary>
    ''' FechaCorte and UsuarioCorte only matter when IDCorte is above zero at load, where they
    ''' replace the date and user boxes so the queries target the stored cut.
    ''' </summary>
    Public FechaCorte As Date
    ''' <summary>
    ''' Besides the caller, btnRefresh_Click fills this from the USUARIO key of the per-date file
    ''' when the Z cut is already done.
    ''' </summary>
    Public UsuarioCorte As String

    'Variables locales, de este form
    Dim FolioIni As Long
    ''' <summary>
    ''' FolioIni and FolioFin are the first and last sale folio of the cut being prepared; the
    ''' preview fills them and RelizarCorteZ stores them in FOLIOINI and FOLIOFIN, so a print must
    ''' follow a preview of the same date and caja.
    ''' </summary>
    Dim FolioFin As Long
    ''' <summary>
    ''' Becomes the MONTO of the cut row: in a Y preview the sum of non-cancelled sale totals, in a
    ''' Z preview the sum of the listed Y cuts' MONTO; MuestraCorteZTaberna replaces it with the
    ''' pending total and the pending print path recomputes it.
    ''' </summary>
    Dim TotalVentas As Double = 0
    Dim GranTotal As Double = 0

    ''' <summary>
    ''' SQL fragment on the IDCORTEZ column, appended after a table prefix such as "dbo.CABEZAS.",
    ''' so it must start with the bare column name: IDCORTEZ=0 for sales no cut has stamped,
    ''' IDCORTEZ&lt;&gt;0 for stamped ones, IDCORTEZ=n for one cut. DetalleLinea reads it, so
    ''' callers set it first.
    ''' </summary>
    Dim CondicionCorte As String
    ''' <summary>
    ''' DineroVentas and DineroCredito hold the cash and credit totals that RelacionCortez prints; a
    ''' DineroVentas of zero at the end disables printing.
    ''' </summary>
    Dim DineroVentas As Double
    Dim DineroCredito As Double
    ''' <summary>
    ''' True only after the user agrees, in a Z refresh, to show pending per-user sales; it makes
    ''' RelacionCortez append MuestraCorteZTaberna and makes btnImprimir_Click run
    ''' CortesPendientesTaberna before the Z row is written.
    ''' </summary>
    Dim MetePend As Boolean = False
    ''' <summary>
    ''' Set True once btnImprimir_Click has written a Z cut.
    ''' </summary>
    Dim YaRealizado As Boolean = False

    'Sub de tipo PRIVATE
    'A nadie mas que a este formulario le importa saber 
    'lo que se esta añadiendo en el listbox
    Private Enum Alineacion
        ''' <summary>
        ''' Izquierda starts the text at the given column; Derecha makes it end one column before it
        ''' (see Inserta).
        ''' </summary>
        Izquierda = 1
        Derecha = 2
    End Enum
    ''' <summary>
    ''' Adds one line to lstImprimir; with Centro the text is laid into a 40-space line starting at
    ''' (40 - length) / 2. Example: "### RELACION DE CORTES ###" has 26 characters, 14 spare columns
    ''' give start 7, so it fills columns 7 to 32.
    ''' </summary>
    Private Sub Añade(ByVal Texto As String, Optional ByVal Centro As Boolean = False)
        Dim TXT As String
        Dim [LONG] As Integer

        If Not Centro Then
            Me.lstImprimir.Items.Add(Texto)
        ElseIf Centro = True Then
            [LONG] = Len(Texto)
            TXT = Space(40)
            [LONG] = 40 - [LONG]
            ' Assigning the Double quotient to an Integer rounds halves to even: 13 spare columns
            ' give 6.5 and start 6, 15 give 7.5 and start 8.
            [LONG] = [LONG] / 2
            ' The Mid statement overwrites in place and never lengthens the 40-space line, and its
            ' start must be 1 or more, so centered text has to be 38 characters or shorter (39
            ' characters give 0.5, rounded to 0).
            Mid(TXT, [LONG]) = Texto
            Me.lstImprimir.Items.Add(TXT)
        End If

    End Sub
    'Funcion de tipo PRIVATE
    'Regresa la misma variable, ya alterada con el texto que nosotros 
    'queremos en la posición designada
    Private Function Inserta(ByVal Cadena As String, ByVal Texto As String, ByVal Posicion As Integer, Optional ByVal Alinea As Alineacion = Alineacion.Izquierda)
        Select Case Alinea
            Case Alineacion.Izquierda
                ' Text running past the end of Cadena is cut off, because Mid never grows the
                ' string; a 35-character text at column 10 keeps only its first 31 characters.
                Mid(Cadena, Posicion) = Texto
            Case Alineacion.Derecha
                ' Right alignment ends the text at Posicion - 1: "1,234.50" (8 characters) at 30
                ' starts at 22 and ends at 29. Posicion must exceed the text length so the start
                ' stays at 1 or more.
                Mid(Cadena, Posicion - Len(Texto)) = Texto
        End Select

        Return Cadena
    End Function
    'Duplica las comillas para que el texto no altere la consulta
    Private Function TextoSQL(ByVal Valor As Object) As String
        Return Convert.ToString(Valor).Replace("'", "''")
    End Function
    'Deja solo el valor numerico de la caja dentro de la consulta
    Private Function NumeroSQL(ByVal Valor As String) As String
        Return Val(Valor).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
    ''' <summary>
    ''' Appends the Z section: one block per Y cut of the date with its folio range, payment forms,
    ''' movements and abonos, then VENTA TOTAL and a date-wide cash and credit summary. It adds each
    ''' cut's MONTO to TotalVentas without zeroing it, so callers reset TotalVentas first, and it
    ''' sets FolioIni and FolioFin for the Z row.
    ''' </summary>
    Private Sub RelacionCortez()
        Dim RegistroCortez As DataRow
        Dim DetalleCortez As DataTable
        Dim DetalleFP As DataTable
        Dim DetalleParaMeter As DataTable
        Dim StrCadena As String
        Dim CadenaMeter As String
        Dim FechaCorteString As String

        ' Every query compares FECHA with this yyyyMMdd text, so the date columns are matched as
        ' that string format.
        FechaCorteString = Format(txtFecha.Fecha, "yyyyMMdd")
        Dim obj As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        obj.Conexion(cnn)

        DetalleParaMeter = New DataTable

        Añade("# # # # # # # # # # # # # # # #", True)
        Añade("### RELACION DE CORTES ###", True)
        Añade("# # # # # # # # # # # # # # # #", True)
        ' TIPO<>'Z' keeps the Y cuts of the date and leaves out any Z row written for it.
        StrCadena = "SELECT * FROM CORTEZ WHERE FECHA='" & FechaCorteString & "' AND TIPO<>'Z'"
        DetalleParaMeter = obj.LeerSQL(StrCadena, cnn)

        FolioIni = 0
        FolioFin = 0
        Dim IMPORTE As String
        For Each RegistroCortez In DetalleParaMeter.Rows
            CadenaMeter = Space(40)
            ' The column header is repeated above each cut so every block reads on its own in the
            ' ticket.
            Añade("IDCORTE   USUARIO   HORA    TOTAL")
            ' ID at column 2, USUARIO at 10 and HORA at 19 sit under the header; MONTO ends at
            ' column 35.
            CadenaMeter = Inserta(CadenaMeter, RegistroCortez("ID"), 2, Alineacion.Izquierda)
            CadenaMeter = Inserta(CadenaMeter, RegistroCortez("USUARIO"), 10, Alineacion.Izquierda)
            IMPORTE = Format(RegistroCortez("HORA"), "HH:mm")
            CadenaMeter = Inserta(CadenaMeter, IMPORTE, 19, Alineacion.Izquierda)
            IMPORTE = Format(RegistroCortez("MONTO"), "#,##0.00")
            CadenaMeter = Inserta(CadenaMeter, IMPORTE, 36, Alineacion.Derecha)
            ' Summed before VENTA TOTAL is printed, this becomes the Z cut's MONTO.
            TotalVentas += RegistroCortez("MONTO")
            Añade(CadenaMeter)

            ' The folio range is that of the sales stamped with this cut's ID.
            StrCadena = "SELECT MIN(FOLIO), MAX(FOLIO) FROM CABEZAS WHERE IDCORTEZ=" & RegistroCortez("ID")
            DetalleCortez = obj.LeerSQL(StrCadena, cnn)
            Añade("FOLIOS DEL: " & DetalleCortez(0)(0) & " AL " & DetalleCortez(0)(1))
            Añade("------------------------------------", True)

            ' FolioIni keeps the first cut's minimum and FolioFin takes each cut's maximum, so
            ' with cuts returned as 10–25 then 26–40 the Z range is 10 to 40; the order is the
            ' order the query returns rows.
            If FolioIni = 0 Then
                FolioIni = DetalleCortez(0)(0)
            End If
            FolioFin = DetalleCortez(0)(1)

            ' Narrowed to this cut's ID for the per-cut queries; after the loop it is set again
            ' before DetalleLinea runs.
            CondicionCorte = "IDCORTEZ=" & RegistroCortez("ID")

            ' Only sales with status A or F count towards the payment forms.
            Dim STATUS As String = " dbo.CABEZAS.STATUS IN('A','F') "

            ' Payments are summed per CONCEPTO and joined to FORMAS_PAGO for a description; the
            ' inner join leaves out any concept without a matching CLAVE.
            StrCadena = "SELECT        dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO, " _
                     & "dbo.FORMAS_PAGO.DESCRIPCION FROM dbo.INGRESOS_EGRESOS INNER JOIN  dbo.CABEZAS ON " _
                     & "dbo.INGRESOS_EGRESOS.IDVENTA = dbo.CABEZAS.ID INNER JOIN  dbo.FORMAS_PAGO ON " _
                     & "dbo.INGRESOS_EGRESOS.CONCEPTO = dbo.FORMAS_PAGO.CLAVE WHERE dbo.CABEZAS.FECHA = '" _
                     & FechaCorteString & "' AND dbo.CABEZAS." & CondicionCorte & " AND " & STATUS & " " _
                     & "GROUP BY dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.FORMAS_PAGO.DESCRIPCION"
            DetalleFP = obj.LeerSQL(StrCadena, cnn)

            DineroVentas = 0
            For Each FilaFP In DetalleFP.Rows
                CadenaMeter = Space(40)
                ' Concept at column 1, amount ending at 21, description from 25.
                CadenaMeter = Inserta(CadenaMeter, FilaFP("CONCEPTO"), 1, Alineacion.Izquierda)
                IMPORTE = Format(FilaFP("MONTO"), "#,##0.00")
                CadenaMeter = Inserta(CadenaMeter, IMPORTE, 22, Alineacion.Derecha)
                CadenaMeter = Inserta(CadenaMeter, FilaFP(2), 25, Alineacion.Izquierda)
                Añade(CadenaMeter)
                ' CREDITO payments go to the credit total and every other concept to the cash
                ' total.
                If FilaFP(0) <> "CREDITO" Then
                    DineroVentas += FilaFP(1)
                Else
                    DineroCredito += FilaFP(1)
                End If
            Next

            ' Emptying STATUS means the two following movement queries add no status filter.
            STATUS = ""
            ' Movements with an empty REFERENCIA are listed one per row with their OBSERVACIONES.
            StrCadena = "SELECT     dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.INGRESOS_EGRESOS.IMPORTE AS MONTO, " _
                     & "dbo.INGRESOS_EGRESOS.OBSERVACIONES  FROM dbo.INGRESOS_EGRESOS  WHERE " _
                     & "dbo.INGRESOS_EGRESOS.FECHA = '" & FechaCorteString & "' AND dbo.INGRESOS_EGRESOS." _
                     & CondicionCorte & " AND dbo.INGRESOS_EGRESOS.REFERENCIA='' " & STATUS
            DetalleFP = obj.LeerSQL(StrCadena, cnn)

            For Each FilaFP In DetalleFP.Rows
                CadenaMeter = Space(40)
                CadenaMeter = Inserta(CadenaMeter, FilaFP("CONCEPTO"), 1, Alineacion.Izquierda)
                IMPORTE = Format(FilaFP("MONTO"), "#,##0.00")
                CadenaMeter = Inserta(CadenaMeter, IMPORTE, 15, Alineacion.Derecha)
                CadenaMeter = Inserta(CadenaMeter, FilaFP(2), 18, Alineacion.Izquierda)
                Añade(CadenaMeter)
            Next

            ' ABONO movements are summed per concept; the heading is printed only when there is at
            ' least one.
            StrCadena = "SELECT     dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO " _
                     & " FROM dbo.INGRESOS_EGRESOS " _
                     & " WHERE dbo.INGRESOS_EGRESOS.FECHA = '" & FechaCorteString & "' AND dbo.INGRESOS_EGRESOS." _
                     & CondicionCorte & " AND dbo.INGRESOS_EGRESOS.REFERENCIA='ABONO' " & STATUS _
                     & " GROUP BY INGRESOS_EGRESOS.CONCEPTO"
            DetalleFP = obj.LeerSQL(StrCadena, cnn)
            If DetalleFP.Rows.Count > 0 Then
                Añade("")
                Añade("# # # A B O N O S # # #", True)
                For Each FilaFP In DetalleFP.Rows
                    CadenaMeter = Space(40)
                    CadenaMeter = Inserta(CadenaMeter, FilaFP("CONCEPTO"), 1, Alineacion.Izquierda)
                    IMPORTE = Format(FilaFP("MONTO"), "#,##0.00")
                    CadenaMeter = Inserta(CadenaMeter, IMPORTE, 15, Alineacion.Derecha)
                    Añade(CadenaMeter)
                Next
            End If

            ' Closing line of this cut's block.
            Añade("************************************", True)
        Next

        Añade("************************************", True)
        Añade("")
        Añade("========================================")
        CadenaMeter = Space(40)
        ' VENTA TOTAL is the sum of the MONTO of the listed Y cuts.
        CadenaMeter = Inserta(CadenaMeter, "VENTA TOTAL", 1, Alineacion.Izquierda)
        IMPORTE = Format(TotalVentas, "#,##0.00")
        CadenaMeter = Inserta(CadenaMeter, IMPORTE, 30, Alineacion.Derecha)
        Añade(CadenaMeter)
        Añade("========================================")

        Añade("# RESUMEN DE INGRESOS/EGRESOS #", True)

        ' The summary covers the whole date rather than one cut, filtered by A or F status and by
        ' caja only when txtCaja has text.
        Dim STATUS2 As String = " dbo.CABEZAS.STATUS IN('A','F') "
        If Len(txtCaja.Text) > 0 Then
            STATUS2 &= " AND dbo.CABEZAS.CAJA=" & NumeroSQL(txtCaja.Text)
        End If

        StrCadena = "SELECT        dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO, " _
                     & "dbo.FORMAS_PAGO.DESCRIPCION FROM dbo.INGRESOS_EGRESOS INNER JOIN  dbo.CABEZAS ON " _
                     & "dbo.INGRESOS_EGRESOS.IDVENTA = dbo.CABEZAS.ID INNER JOIN  dbo.FORMAS_PAGO ON " _
                     & "dbo.INGRESOS_EGRESOS.CONCEPTO = dbo.FORMAS_PAGO.CLAVE WHERE dbo.CABEZAS.FECHA = '" _
                     & FechaCorteString & "' AND " & STATUS2 & " " _
                     & "GROUP BY dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.FORMAS_PAGO.DESCRIPCION"
        DetalleFP = obj.LeerSQL(StrCadena, cnn)

        ' Both totals restart here, so TOTAL EN CAJA and VENTA A CREDITO reflect only the
        ' date-wide summary below.
        DineroVentas = 0
        DineroCredito = 0
        For Each FilaFP In DetalleFP.Rows
            CadenaMeter = Space(40)
            CadenaMeter = Inserta(CadenaMeter, FilaFP("CONCEPTO"), 1, Alineacion.Izquierda)
            IMPORTE = Format(FilaFP("MONTO"), "#,##0.00")
            CadenaMeter = Inserta(CadenaMeter, IMPORTE, 15, Alineacion.Derecha)
            CadenaMeter = Inserta(CadenaMeter, FilaFP(2), 18, Alineacion.Izquierda)
            Añade(CadenaMeter)
            If FilaFP(0) <> "CREDITO" Then
                DineroVentas += FilaFP(1)
            Else
                DineroCredito += FilaFP(1)
            End If
        Next

        ' This filter starts with AND because it follows another condition; for movements it adds
        ' caja and user when their boxes have text.
        STATUS2 = ""
        If Len(txtCaja.Text) > 0 Then
            STATUS2 &= " AND dbo.INGRESOS_EGRESOS.CAJA=" & NumeroSQL(txtCaja.Text)
        End If
        If Len(txtUsuario.Texto) > 0 Then
            STATUS2 &= " AND dbo.INGRESOS_EGRESOS.USUARIO='" & TextoSQL(txtUsuario.Texto) & "' "
        End If

        StrCadena = "SELECT     dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.INGRESOS_EGRESOS.IMPORTE AS MONTO, " _
                     & "dbo.INGRESOS_EGRESOS.OBSERVACIONES  FROM dbo.INGRESOS_EGRESOS  WHERE " _
                     & "dbo.INGRESOS_EGRESOS.FECHA = '" & FechaCorteString & "' " _
                     & " AND dbo.INGRESOS_EGRESOS.REFERENCIA='' " & STATUS2
        DetalleFP = obj.LeerSQL(StrCadena, cnn)
        For Each FilaFP In DetalleFP.Rows
            CadenaMeter = Space(40)
            CadenaMeter = Inserta(CadenaMeter, FilaFP("CONCEPTO"), 1, Alineacion.Izquierda)
            IMPORTE = Format(FilaFP("MONTO"), "#,##0.00")
            CadenaMeter = Inserta(CadenaMeter, IMPORTE, 15, Alineacion.Derecha)
            CadenaMeter = Inserta(CadenaMeter, FilaFP(2), 18, Alineacion.Izquierda)
            Añade(CadenaMeter)
            ' Each unreferenced movement adds its stored IMPORTE, with its sign, to the cash
            ' total.
            DineroVentas += FilaFP(1)
        Next


        StrCadena = "SELECT     dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO " _
                     & " FROM dbo.INGRESOS_EGRESOS " _
                     & " WHERE dbo.INGRESOS_EGRESOS.FECHA = '" & FechaCorteString & "' " _
                     & " AND dbo.INGRESOS_EGRESOS.REFERENCIA='ABONO' " & STATUS2 _
                     & " GROUP BY INGRESOS_EGRESOS.CONCEPTO"
        DetalleFP = obj.LeerSQL(StrCadena, cnn)
        If DetalleFP.Rows.Count > 0 Then
            Añade("")
            Añade("# # # A B O N O S # # #", True)
            For Each FilaFP In DetalleFP.Rows
                CadenaMeter = Space(40)
                CadenaMeter = Inserta(CadenaMeter, FilaFP("CONCEPTO"), 1, Alineacion.Izquierda)
                IMPORTE = Format(FilaFP("MONTO"), "#,##0.00")
                CadenaMeter = Inserta(CadenaMeter, IMPORTE, 15, Alineacion.Derecha)
                Añade(CadenaMeter)
                ' Abonos also count as cash.
                DineroVentas += FilaFP(1)
            Next
        End If

        ' Example: non-credit payments 4,500.00, movements summing 100.00 and abonos 300.00 give
        ' TOTAL EN CAJA 4,900.00, while 500.00 paid as CREDITO shows only under VENTA A CREDITO.
        Añade("========================================")
        CadenaMeter = Space(40)
        CadenaMeter = Inserta(CadenaMeter, "TOTAL EN CAJA", 1, Alineacion.Izquierda)
        IMPORTE = Format(DineroVentas, "#,##0.00")
        CadenaMeter = Inserta(CadenaMeter, IMPORTE, 30, Alineacion.Derecha)
        Añade(CadenaMeter)

        CadenaMeter = Space(40)
        CadenaMeter = Inserta(CadenaMeter, "VENTA A CREDITO", 1, Alineacion.Izquierda)
        IMPORTE = Format(DineroCredito, "#,##0.00")
        CadenaMeter = Inserta(CadenaMeter, IMPORTE, 30, Alineacion.Derecha)
        Añade(CadenaMeter)
        Añade("========================================")
        Añade("")

        ' The connection closes before DetalleLinea and MuestraCorteZTaberna, which open their
        ' own.
        cnn.Close()

        If chkTotalesLinea.Checked Then
            ' IDCORTEZ<>0 makes the line totals cover the date's sales already stamped by some
            ' cut.
            CondicionCorte = "IDCORTEZ<>0"
            DetalleLinea()
        End If

        ' Pending per-user sales are shown only when the user agreed in btnRefresh_Click.
        If MetePend = True Then
            MuestraCorteZTaberna()
        End If

        ' With no cash at all in the summary the print button is disabled, so no Z cut can be
        ' written from this preview.
        If DineroVentas = 0 Then
            Mensaje.Mensaje("No existen ventas por totalizar", "", True, False, True)
            btnImprimir.Enabled = False
        End If


    End Sub
    ''' <summary>
    ''' Rebuilds the preview for the chosen date, caja and user. In Z mode it first checks for sales
    ''' no cut has stamped and for a finished Z cut, then either shows the Z listing or, in Y mode,
    ''' a summary of the uncut sales; it leaves the fields btnImprimir_Click uses to write the cut.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Dim DetalleCortez As DataTable
        Dim StrCadena As String
        Dim CadenaMeter As String
        Dim Fila As DataRow

        ' Cleared on every refresh, so only an explicit Yes in this run turns pending sales on.
        MetePend = False
        Dim FechaCorteString As String
        FechaCorteString = Format(txtFecha.Fecha, "yyyyMMdd")
        Dim obj As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        DetalleCortez = New DataTable
        obj.Conexion(cnn)
        Dim STATUS As String
        ' The TABERNA key in Conf.ini decides whether pending sales may be shown alongside a Z cut
        ' instead of blocking it.
        Dim CortesPendTab As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TABERNA", False)

        lstImprimir.Items.Clear()
        If CORTEZ Then
            ' IDCORTEZ=0 marks sales no cut has stamped yet, since every cut's UPDATE sets the new
            ' ID only on such rows. The connection closes right after because the Z path opens new
            ' ones.
            DetalleCortez = obj.LeerSQL("SELECT * FROM CABEZAS WHERE IDCORTEZ=0 AND FECHA='" & FechaCorteString & "' AND CAJA=" & NumeroSQL(txtCaja.Text), cnn)
            cnn.Close()
            If DetalleCortez.Rows.Count > 0 Then
                ' With TABERNA on, a No leaves the preview as it is and a Yes goes on with
                ' MetePend set.
                If CortesPendTab = True Then
                    If MsgBox("Quedan cortes de Usuario pendientes" & vbCrLf & _
                              "¿Deseas mostrarlos?", vbQuestion + vbYesNo + vbDefaultButton2) = vbNo Then
                        Exit Sub
                    Else
                        MetePend = True
                        ' The jump skips the finished-cut check, the wait cursor and the second
                        ' clear; the list was already cleared above.
                        GoTo MOSTRAR
                    End If

                Else
                    ' Without TABERNA, a Z cut is refused while any sale of the date and caja
                    ' still lacks a Y cut.
                    lstImprimir.Items.Clear()
                    Añade("### CORTE(S) 'Y' PENDIENTE(S)", True)
                    Mensaje.Mensaje("Aun existen ventas sin realizar el Corte Y", "", True, False, True)
                    Exit Sub
                End If
            End If

            FechaCorteString = Format(txtFecha.Fecha, "yyyyMMdd")
            ' A file named CORTE plus the yyyyMMdd date, written by btnImprimir_Click after a Z
            ' cut, marks that the date is already closed.
            Dim FUECORTE As Boolean = ObtenerDatosIni(AppPath() & "\CORTE" & FechaCorteString, "DATOS", "CORTE", False)
            If FUECORTE = True Then
                Mensaje.Mensaje("Ya fué realizado el Corte Z, Se mostrará solo como informátivo", "", True, False, True)
                ' Setting IDCorte also sends btnImprimir_Click straight to printing, so this
                ' informational view cannot close a second Z cut.
                IDCorte = ObtenerDatosIni(AppPath() & "\CORTE" & FechaCorteString, "DATOS", "IDCORTE", 0)
                UsuarioCorte = ObtenerDatosIni(AppPath() & "\CORTE" & FechaCorteString, "DATOS", "USUARIO", "")

                lstImprimir.Items.Clear()
                TotalVentas = 0

                CadenaMeter = Space(40)
                Añade("# # # # # # # # # # # # # # # #", True)
                ' This branch runs only in Z mode, so the Z heading is the one printed.
                If CORTEZ Then
                    Añade("### CORTE Z ###", True)
                    CondicionCorte = "IDCORTEZ<>0"
                    Añade("# # # # # # # # # # # # # # # #", True)
                    Añade("")
                Else
                    Añade("### CORTE Y ###", True)
                    CondicionCorte = "IDCORTEZ=0"
                End If

                StrCadena = gloEMPRESA
                Añade(StrCadena)
                StrCadena = gloCALLE & " " & gloNO_EXT & " " & gloNO_INT
                Añade(StrCadena)
                StrCadena = "COL: " & gloCOLONIA & ", CP: " & gloCP
                Añade(StrCadena)
                StrCadena = gloLOCALIDAD & ", " & gloESTADO
                Añade(StrCadena)
                StrCadena = "FECHA CORTE: " & txtFecha.Fecha
                Añade(StrCadena)
                StrCadena = "FECHA IMPRESION: " & Date.Now.ToString("dd/MMM/yy  hh:mm tt")
                Añade(StrCadena)

                StrCadena = "CAJA NUM: " & txtCaja.Text
                If txtUsuario.Visible = True Then
                    StrCadena &= " - USUARIO: " & txtUsuario.Texto
                End If
                Añade(StrCadena)
                Añade("")

                ' The listing is rebuilt from the database; TotalVentas was zeroed above because
                ' RelacionCortez adds to it.
                RelacionCortez()
                Añade("")
                Añade("************************************")
                Añade("ID CORTE: " & IDCorte, True)
                Añade("************************************")

                Exit Sub

            End If

        End If


        Me.Cursor = Cursors.WaitCursor
        lstImprimir.Items.Clear()
' Target of the pending-sales jump; TotalVentas restarts at zero for the new preview.
MOSTRAR: TotalVentas = 0
        ' Printing is enabled for each fresh preview; the no-sales paths disable it again.
        btnImprimir.Enabled = True

        CadenaMeter = Space(40)
        Añade("# # # # # # # # # # # # # # # #", True)
        If CORTEZ Then
            Añade("### CORTE Z ###", True)
            CondicionCorte = "IDCORTEZ<>0"
            Añade("# # # # # # # # # # # # # # # #", True)
            Añade("")
        Else
            Añade("### CORTE Y ###", True)
            CondicionCorte = "IDCORTEZ=0"
        End If

        StrCadena = gloEMPRESA
        Añade(StrCadena)
        StrCadena = gloCALLE & " " & gloNO_EXT & " " & gloNO_INT
        Añade(StrCadena)
        StrCadena = "COL: " & gloCOLONIA & ", CP: " & gloCP
        Añade(StrCadena)
        StrCadena = gloLOCALIDAD & ", " & gloESTADO
        Añade(StrCadena)
        StrCadena = "FECHA CORTE: " & txtFecha.Fecha
        Añade(StrCadena)
        StrCadena = "FECHA IMPRESION: " & Date.Now.ToString("dd/MMM/yy  hh:mm tt")
        Añade(StrCadena)

        StrCadena = "CAJA NUM: " & txtCaja.Text
        If txtUsuario.Visible = True Then
            StrCadena &= " - USUARIO: " & txtUsuario.Texto
        End If
        Añade(StrCadena)

        Añade("")
        ' Z mode hands the body to RelacionCortez; Y mode builds it below from the sales no cut
        ' has stamped.
        If CORTEZ Then
            RelacionCortez()
            Me.Cursor = Cursors.Default
        Else
            ' The user is matched exactly, so an empty user box finds only sales stored with an
            ' empty user.
            StrCadena = "SELECT MIN(FOLIO), MAX(FOLIO) FROM CABEZAS WHERE FECHA='" & FechaCorteString & "' AND " & CondicionCorte _
                        & " AND CAJA=" & NumeroSQL(txtCaja.Text) & " AND USUARIO='" & TextoSQL(txtUsuario.Texto) & "'"
            DetalleCortez = obj.LeerSQL(StrCadena, cnn)

            ' MIN returns NULL when no row matches, which is how an empty day is detected;
            ' printing is disabled so no empty cut is written.
            If DetalleCortez(0)(0) Is DBNull.Value Then
                Añade("*** NO EXISTEN VENTAS ***", True)
                Me.Cursor = Cursors.Default
                TotalVentas = 0
                cnn.Close()
                btnImprimir.Enabled = False
                Mensaje.Mensaje("No existen ventas por totalizar", "", True, False, True)
                Exit Sub
            End If

            Añade("FOLIOS DEL: " & DetalleCortez(0)(0) & " AL " & DetalleCortez(0)(1))
            FolioIni = DetalleCortez(0)(0)
            FolioFin = DetalleCortez(0)(1)

            ' TotalVentas becomes the Y cut's MONTO: the sum of the totals of every sale in range
            ' that is not cancelled ('C').
            StrCadena = "SELECT SUM(TOTAL) FROM CABEZAS WHERE FECHA='" & FechaCorteString & "' AND STATUS<>'C' AND " & CondicionCorte _
                        & " AND CAJA=" & NumeroSQL(txtCaja.Text) & " AND USUARIO='" & TextoSQL(txtUsuario.Texto) & "'"
            DetalleCortez = obj.LeerSQL(StrCadena, cnn)
            If DetalleCortez(0)(0) Is DBNull.Value Then
                Añade("*** NO EXISTEN VENTAS ***", True)
                TotalVentas = 0
            Else
                Añade("TOTAL DE VENTAS: " & Format(DetalleCortez(0)(0), "#,##0.00"))
                TotalVentas = DetalleCortez(0)(0)
            End If

            Añade("")
            Añade("# # # FORMAS DE PAGO # # #", True)

            ' Payments count only for statuses A and F; caja and user filters are added only when
            ' their boxes have text.
            Dim STATUS2 As String = " dbo.CABEZAS.STATUS IN('A','F') "
            If Len(txtCaja.Text) > 0 Then
                STATUS2 &= " AND dbo.CABEZAS.CAJA=" & NumeroSQL(txtCaja.Text)
            End If
            If Len(txtUsuario.Texto) > 0 Then
                STATUS2 &= " AND dbo.CABEZAS.USUARIO='" & TextoSQL(txtUsuario.Texto) & "' "
            End If

            StrCadena = "SELECT        dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO, " _
                          & "dbo.FORMAS_PAGO.DESCRIPCION FROM dbo.INGRESOS_EGRESOS INNER JOIN  dbo.CABEZAS ON " _
                          & "dbo.INGRESOS_EGRESOS.IDVENTA = dbo.CABEZAS.ID INNER JOIN  dbo.FORMAS_PAGO ON " _
                          & "dbo.INGRESOS_EGRESOS.CONCEPTO = dbo.FORMAS_PAGO.CLAVE WHERE dbo.CABEZAS.FECHA = '" _
                          & FechaCorteString & "' AND " & "dbo.CABEZAS." & CondicionCorte & " AND " & STATUS2 & " " _
                          & "GROUP BY dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.FORMAS_PAGO.DESCRIPCION"
            DetalleCortez = obj.LeerSQL(StrCadena, cnn)
            ' IMPORTE accumulates TOTAL EN CAJA across payments, movements, REM references and
            ' abonos.
            Dim IMPORTE As Double = 0
            Dim IMPORTEVTACREDITO As Double = 0
            Dim IMPORTECREDITO As Double = 0
            For Each Fila In DetalleCortez.Rows
                CadenaMeter = Space(40)
                CadenaMeter = Inserta(CadenaMeter, Fila("CONCEPTO"), 1, Alineacion.Izquierda)
                STATUS = Format(Fila("MONTO"), "#,##0.00")
                CadenaMeter = Inserta(CadenaMeter, STATUS, 15, Alineacion.Derecha)
                CadenaMeter = Inserta(CadenaMeter, Fila(2), 18, Alineacion.Izquierda)
                Añade(CadenaMeter)
                ' Non-credit payments go into the cash total; CREDITO payments are kept apart and
                ' are not printed as a total.
                If Fila(0) <> "CREDITO" Then
                    IMPORTECREDITO += Fila(1)
                    IMPORTE += Fila(1)
                Else
                    IMPORTEVTACREDITO += Fila(1)
                End If
            Next

            ' Rebuilt for the INGRESOS_EGRESOS columns, starting with AND as it follows the
            ' REFERENCIA condition.
            STATUS2 = ""
            If Len(txtCaja.Text) > 0 Then
                STATUS2 &= " AND dbo.INGRESOS_EGRESOS.CAJA=" & NumeroSQL(txtCaja.Text)
            End If
            If Len(txtUsuario.Texto) > 0 Then
                STATUS2 &= " AND dbo.INGRESOS_EGRESOS.USUARIO='" & TextoSQL(txtUsuario.Texto) & "' "
            End If

            ' Movements with an empty REFERENCIA are listed one per row and added to the cash
            ' total.
            StrCadena = "SELECT     dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.INGRESOS_EGRESOS.IMPORTE AS MONTO, " _
                         & "dbo.INGRESOS_EGRESOS.OBSERVACIONES  FROM dbo.INGRESOS_EGRESOS  WHERE " _
                         & "dbo.INGRESOS_EGRESOS.FECHA = '" & FechaCorteString & "' AND dbo.INGRESOS_EGRESOS." _
                         & CondicionCorte & " AND dbo.INGRESOS_EGRESOS.REFERENCIA='' " & STATUS2 _
                         & " AND CAJA=" & NumeroSQL(txtCaja.Text) & " AND USUARIO='" & TextoSQL(txtUsuario.Texto) & "'"
            DetalleCortez = obj.LeerSQL(StrCadena, cnn)
            For Each Fila In DetalleCortez.Rows
                CadenaMeter = Space(40)
                CadenaMeter = Inserta(CadenaMeter, Fila("CONCEPTO"), 1, Alineacion.Izquierda)
                STATUS = Format(Fila("MONTO"), "#,##0.00")
                CadenaMeter = Inserta(CadenaMeter, STATUS, 15, Alineacion.Derecha)
                CadenaMeter = Inserta(CadenaMeter, Fila(2), 18, Alineacion.Izquierda)
                Añade(CadenaMeter)
                IMPORTE += Fila(1)
            Next


            ' Movements whose REFERENCIA contains REM are summed per concept and added to the cash
            ' total; they print right after the movements without a heading of their own.
            StrCadena = "SELECT     dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO " _
                        & " FROM dbo.INGRESOS_EGRESOS " _
                        & " WHERE dbo.INGRESOS_EGRESOS.FECHA = '" & FechaCorteString & "' AND dbo.INGRESOS_EGRESOS." _
                        & CondicionCorte & " AND dbo.INGRESOS_EGRESOS.REFERENCIA LIKE '%REM%' " & STATUS2 _
                        & " AND CAJA=" & NumeroSQL(txtCaja.Text) & " AND USUARIO='" & TextoSQL(txtUsuario.Texto) & "' " _
                        & "GROUP BY INGRESOS_EGRESOS.CONCEPTO"
            DetalleCortez = obj.LeerSQL(StrCadena, cnn)
            If DetalleCortez.Rows.Count > 0 Then
                For Each Fila In DetalleCortez.Rows
                    CadenaMeter = Space(40)
                    CadenaMeter = Inserta(CadenaMeter, Fila("CONCEPTO"), 1, Alineacion.Izquierda)
                    STATUS = Format(Fila("MONTO"), "#,##0.00")
                    CadenaMeter = Inserta(CadenaMeter, STATUS, 15, Alineacion.Derecha)
                    Añade(CadenaMeter)
                    IMPORTE += Fila(1)
                Next
            End If
            ' Abonos are listed under their own heading when present and added to the cash total.
            StrCadena = "SELECT     dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO " _
                         & " FROM dbo.INGRESOS_EGRESOS " _
                         & " WHERE dbo.INGRESOS_EGRESOS.FECHA = '" & FechaCorteString & "' AND dbo.INGRESOS_EGRESOS." _
                         & CondicionCorte & " AND dbo.INGRESOS_EGRESOS.REFERENCIA='ABONO' " & STATUS2 _
                         & " AND CAJA=" & NumeroSQL(txtCaja.Text) & " AND USUARIO='" & TextoSQL(txtUsuario.Texto) & "' " _
                         & "GROUP BY INGRESOS_EGRESOS.CONCEPTO"
            DetalleCortez = obj.LeerSQL(StrCadena, cnn)
            If DetalleCortez.Rows.Count > 0 Then
                Añade("")
                Añade("# # # A B O N O S # # #", True)
                For Each Fila In DetalleCortez.Rows
                    CadenaMeter = Space(40)
                    CadenaMeter = Inserta(CadenaMeter, Fila("CONCEPTO"), 1, Alineacion.Izquierda)
                    STATUS = Format(Fila("MONTO"), "#,##0.00")
                    CadenaMeter = Inserta(CadenaMeter, STATUS, 15, Alineacion.Derecha)
                    Añade(CadenaMeter)
                    IMPORTE += Fila(1)
                Next
            End If

            ' Example: non-credit payments 3,000.00, movements 100.00, no REM rows and abonos
            ' 300.00 print TOTAL EN CAJA 3,400.00.
            Añade("----------------------------------------")
            CadenaMeter = Space(40)
            CadenaMeter = Inserta(CadenaMeter, "TOTAL EN CAJA", 1, Alineacion.Izquierda)
            STATUS = Format(IMPORTE, "#,##0.00")
            CadenaMeter = Inserta(CadenaMeter, STATUS, 30, Alineacion.Derecha)
            Añade(CadenaMeter)
            Añade("----------------------------------------")
            Añade("")
            Añade("# # # DETALLE DE VENTAS # # #", True)

            ' Sales per TIPO; the HAVING on fecha limits the groups to the cut date.
            StrCadena = "SELECT        TIPO, FECHA, SUM(TOTAL) AS TOTAL FROM CABEZAS WHERE STATUS<>'C' AND " _
                      & CondicionCorte & " AND CAJA=" & NumeroSQL(txtCaja.Text) & " AND USUARIO='" & TextoSQL(txtUsuario.Texto) _
                      & "' GROUP BY TIPO, FECHA having fecha='" & FechaCorteString & "'"
            DetalleCortez = obj.LeerSQL(StrCadena, cnn)
            For Each Fila In DetalleCortez.Rows
                CadenaMeter = Space(40)
                CadenaMeter = Inserta(CadenaMeter, Fila("TIPO"), 1, Alineacion.Izquierda)
                STATUS = Format(Fila("TOTAL"), "#,##0.00")
                CadenaMeter = Inserta(CadenaMeter, STATUS, 30, Alineacion.Derecha)
                Añade(CadenaMeter)
            Next

            Añade("")
            Añade("")

            Añade("# # # DETALLE DE FACTURAS # # #", True)
            ' Grouped by status: F prints as FACTURADOS and any other status that is not 'C' as
            ' POR FACTURAR.
            StrCadena = "SELECT  FECHA, STATUS, SUM(TOTAL) AS TOTAL FROM CABEZAS WHERE " _
                      & CondicionCorte & " AND CAJA=" & NumeroSQL(txtCaja.Text) _
                      & " AND USUARIO='" & TextoSQL(txtUsuario.Texto) & "' GROUP BY FECHA, STATUS having fecha='" _
                      & FechaCorteString & "' AND STATUS<>'C'"
            DetalleCortez = obj.LeerSQL(StrCadena, cnn)
            For Each Fila In DetalleCortez.Rows
                CadenaMeter = Space(40)
                If Fila("STATUS") = "F" Then
                    CadenaMeter = Inserta(CadenaMeter, "FACTURADOS", 1, Alineacion.Izquierda)
                Else
                    CadenaMeter = Inserta(CadenaMeter, "POR FACTURAR", 1, Alineacion.Izquierda)
                End If

                STATUS = Format(Fila("TOTAL"), "#,##0.00")
                CadenaMeter = Inserta(CadenaMeter, STATUS, 30, Alineacion.Derecha)
                Añade(CadenaMeter)
            Next


            cnn.Close()

            ' Line totals use the same IDCORTEZ=0 condition as this Y summary.
            If chkTotalesLinea.Checked Then
                DetalleLinea()
            End If
            Me.Cursor = Cursors.Default

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the ticket of an existing Y cut from its CORTEZ row, selecting sales and movements
    ''' by the stored ID in IDCorte instead of by date, so the figures match what that cut stamped.
    ''' Load calls it after copying UsuarioCorte and FechaCorte into the boxes.
    ''' </summary>
    Private Sub Consultar()
        Dim CadenaMeter As String
        Dim STATUS As String
        Dim StrCadena As String
        Dim IMPORTE As Double
        Dim IMPORTEVTACREDITO As Double
        Dim IMPORTECREDITO As Double

        lstImprimir.Items.Clear()
        TotalVentas = 0

        CadenaMeter = Space(40)
        Dim objCns As New clsConexiones.clsConexiones
        Dim cns As New SqlClient.SqlConnection
        Dim DetalleCortez As DataTable
        Dim Fila As DataRow
        DetalleCortez = New DataTable
        objCns.Conexion(cns)

        ' The header reads row 0 of this result, so a CORTEZ row with this ID must exist.
        DetalleCortez = objCns.LeerSQL("SELECT * FROM CORTEZ WHERE ID=" & IDCorte, cns)
        Añade("# # # # # # # # # # # # # # # #", True)
        Añade("### CORTE Y ###", True)
        ' Selecting by cut ID already limits the rows to one date, so the queries below need no
        ' date filter.
        CondicionCorte = "IDCORTEZ=" & IDCorte

        StrCadena = gloEMPRESA
        Añade(StrCadena)
        StrCadena = gloCALLE & " " & gloNO_EXT & " " & gloNO_INT
        Añade(StrCadena)
        StrCadena = "COL: " & gloCOLONIA & ", CP: " & gloCP
        Añade(StrCadena)
        StrCadena = gloLOCALIDAD & ", " & gloESTADO
        Añade(StrCadena)
        ' Date, caja and user in the header come from the stored cut, not from the form's boxes.
        StrCadena = "FECHA CORTE: " & DetalleCortez(0)("FECHA")
        Añade(StrCadena)
        StrCadena = "FECHA CONSULTA: " & Date.Now.ToString("dd/MMM/yy  hh:mm tt")
        Añade(StrCadena)

        StrCadena = "CAJA NUM: " & DetalleCortez(0)("CAJA")
        If txtUsuario.Visible = True Then
            StrCadena &= " - USUARIO: " & DetalleCortez(0)("USUARIO")
        End If
        Añade(StrCadena)
        Añade("")
        ' Folio range of the sales stamped with this cut.
        StrCadena = "SELECT MIN(FOLIO), MAX(FOLIO) FROM CABEZAS WHERE " & CondicionCorte
        DetalleCortez = objCns.LeerSQL(StrCadena, cns)
        Añade("FOLIOS DEL: " & DetalleCortez(0)(0) & " AL " & DetalleCortez(0)(1))

        StrCadena = "SELECT SUM(TOTAL) FROM CABEZAS WHERE STATUS<>'C' AND " & CondicionCorte
        DetalleCortez = objCns.LeerSQL(StrCadena, cns)
        ' A NULL sum means every stamped sale is cancelled or none exists.
        If DetalleCortez(0)(0) Is DBNull.Value Then
            Añade("*** NO EXISTEN VENTAS ***", True)
            TotalVentas = 0
        Else
            Añade("TOTAL DE VENTAS: " & Format(DetalleCortez(0)(0), "#,##0.00"))
            TotalVentas = DetalleCortez(0)(0)
        End If

        Añade("")
        Añade("# # # FORMAS DE PAGO # # #", True)
        ' Payment forms are also filtered by the boxes, which Load filled from the stored cut's
        ' user.
        Dim STATUS2 As String = " dbo.CABEZAS.STATUS IN('A','F') "
        If Len(txtCaja.Text) > 0 Then
            STATUS2 &= " AND dbo.CABEZAS.CAJA=" & NumeroSQL(txtCaja.Text)
        End If
        If Len(txtUsuario.Texto) > 0 Then
            STATUS2 &= " AND dbo.CABEZAS.USUARIO='" & TextoSQL(txtUsuario.Texto) & "' "
        End If
        StrCadena = "SELECT        dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO, " _
                    & "dbo.FORMAS_PAGO.DESCRIPCION FROM dbo.INGRESOS_EGRESOS INNER JOIN  dbo.CABEZAS ON " _
                    & "dbo.INGRESOS_EGRESOS.IDVENTA = dbo.CABEZAS.ID INNER JOIN  dbo.FORMAS_PAGO ON " _
                    & "dbo.INGRESOS_EGRESOS.CONCEPTO = dbo.FORMAS_PAGO.CLAVE WHERE dbo.CABEZAS." & CondicionCorte _
                    & " AND " & STATUS2 & " " _
                    & "GROUP BY dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.FORMAS_PAGO.DESCRIPCION"
        DetalleCortez = objCns.LeerSQL(StrCadena, cns)
        IMPORTE = 0
        IMPORTEVTACREDITO = 0
        IMPORTECREDITO = 0
        For Each Fila In DetalleCortez.Rows
            CadenaMeter = Space(40)
            CadenaMeter = Inserta(CadenaMeter, Fila("CONCEPTO"), 1, Alineacion.Izquierda)
            STATUS = Format(Fila("MONTO"), "#,##0.00")
            CadenaMeter = Inserta(CadenaMeter, STATUS, 15, Alineacion.Derecha)
            CadenaMeter = Inserta(CadenaMeter, Fila(2), 18, Alineacion.Izquierda)
            Añade(CadenaMeter)
            ' As in the preview, only non-credit payments add to TOTAL EN CAJA.
            If Fila(0) <> "CREDITO" Then
                IMPORTECREDITO += Fila(1)
                IMPORTE += Fila(1)
            Else
                IMPORTEVTACREDITO += Fila(1)
            End If
        Next

        STATUS2 = ""
        If Len(txtCaja.Text) > 0 Then
            STATUS2 &= " AND dbo.INGRESOS_EGRESOS.CAJA=" & NumeroSQL(txtCaja.Text)
        End If
        If Len(txtUsuario.Texto) > 0 Then
            STATUS2 &= " AND dbo.INGRESOS_EGRESOS.USUARIO='" & TextoSQL(txtUsuario.Texto) & "' "
        End If
        ' Unreferenced movements of this cut, each added to the cash total.
        StrCadena = "SELECT     dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.INGRESOS_EGRESOS.IMPORTE AS MONTO, " _
                     & "dbo.INGRESOS_EGRESOS.OBSERVACIONES  FROM dbo.INGRESOS_EGRESOS  WHERE dbo.INGRESOS_EGRESOS." _
                     & CondicionCorte & " AND dbo.INGRESOS_EGRESOS.REFERENCIA='' " & STATUS2
        DetalleCortez = objCns.LeerSQL(StrCadena, cns)
        For Each Fila In DetalleCortez.Rows
            CadenaMeter = Space(40)
            CadenaMeter = Inserta(CadenaMeter, Fila("CONCEPTO"), 1, Alineacion.Izquierda)
            STATUS = Format(Fila("MONTO"), "#,##0.00")
            CadenaMeter = Inserta(CadenaMeter, STATUS, 15, Alineacion.Derecha)
            CadenaMeter = Inserta(CadenaMeter, Fila(2), 18, Alineacion.Izquierda)
            Añade(CadenaMeter)
            IMPORTE += Fila(1)
        Next
        ' The CAJA filter here always comes from the box; an empty box becomes CAJA=0.
        StrCadena = "SELECT     dbo.INGRESOS_EGRESOS.CONCEPTO, SUM(dbo.INGRESOS_EGRESOS.IMPORTE) AS MONTO " _
                         & " FROM dbo.INGRESOS_EGRESOS " _
                         & " WHERE  dbo.INGRESOS_EGRESOS." & CondicionCorte _
                         & " AND dbo.INGRESOS_EGRESOS.REFERENCIA='ABONO' " & STATUS2 _
                         & " AND CAJA=" & NumeroSQL(txtCaja.Text) & " GROUP BY INGRESOS_EGRESOS.CONCEPTO"
        DetalleCortez = objCns.LeerSQL(StrCadena, cns)
        If DetalleCortez.Rows.Count > 0 Then
            Añade("")
            Añade("# # # A B O N O S # # #", True)
            For Each Fila In DetalleCortez.Rows
                CadenaMeter = Space(40)
                CadenaMeter = Inserta(CadenaMeter, Fila("CONCEPTO"), 1, Alineacion.Izquierda)
                STATUS = Format(Fila("MONTO"), "#,##0.00")
                CadenaMeter = Inserta(CadenaMeter, STATUS, 15, Alineacion.Derecha)
                Añade(CadenaMeter)
                IMPORTE += Fila(1)
            Next
        End If
        ' TOTAL EN CAJA is the sum of non-credit payments, unreferenced movements and abonos of
        ' this cut.
        Añade("----------------------------------------")
        CadenaMeter = Space(40)
        CadenaMeter = Inserta(CadenaMeter, "TOTAL EN CAJA", 1, Alineacion.Izquierda)
        STATUS = Format(IMPORTE, "#,##0.00")
        CadenaMeter = Inserta(CadenaMeter, STATUS, 30, Alineacion.Derecha)
        Añade(CadenaMeter)
        Añade("----------------------------------------")
        Añade("")
        Añade("# # # DETALLE DE VENTAS # # #", True)

        ' Sales per TIPO within this cut, excluding cancelled ones.
        StrCadena = "SELECT        TIPO, FECHA, SUM(TOTAL) AS TOTAL FROM CABEZAS WHERE STATUS<>'C' AND " _
                  & CondicionCorte & " GROUP BY TIPO, FECHA"

        DetalleCortez = objCns.LeerSQL(StrCadena, cns)
        For Each Fila In DetalleCortez.Rows
            CadenaMeter = Space(40)
            CadenaMeter = Inserta(CadenaMeter, Fila("TIPO"), 1, Alineacion.Izquierda)
            STATUS = Format(Fila("TOTAL"), "#,##0.00")
            CadenaMeter = Inserta(CadenaMeter, STATUS, 30, Alineacion.Derecha)
            Añade(CadenaMeter)
        Next

        Añade("")
        Añade("")

        Añade("# # # DETALLE DE FACTURAS # # #", True)
        ' F prints as FACTURADOS and any other non-cancelled status as POR FACTURAR.
        StrCadena = "SELECT  FECHA, STATUS, SUM(TOTAL) AS TOTAL FROM CABEZAS WHERE " _
                  & CondicionCorte & " AND CAJA=" & NumeroSQL(txtCaja.Text) _
                  & " GROUP BY FECHA, STATUS having STATUS<>'C'"
        DetalleCortez = objCns.LeerSQL(StrCadena, cns)
        For Each Fila In DetalleCortez.Rows
            CadenaMeter = Space(40)
            If Fila("STATUS") = "F" Then
                CadenaMeter = Inserta(CadenaMeter, "FACTURADOS", 1, Alineacion.Izquierda)
            Else
                CadenaMeter = Inserta(CadenaMeter, "POR FACTURAR", 1, Alineacion.Izquierda)
            End If

            STATUS = Format(Fila("TOTAL"), "#,##0.00")
            CadenaMeter = Inserta(CadenaMeter, STATUS, 30, Alineacion.Derecha)
            Añade(CadenaMeter)
        Next

        If chkTotalesLinea.Checked Then
            ' Activos and Pagados choose which sale statuses the line totals include; F is
            ' included in each combination shown.
            If chkActivos.Checked = True And chkPagados.Checked = True Then
                STATUS2 = " CABEZAS.STATUS IN('A','P','F') "
            ElseIf chkActivos.Checked = True And chkPagados.Checked = False Then
                STATUS2 = " CABEZAS.STATUS IN('A','F') "
            ElseIf chkActivos.Checked = False And chkPagados.Checked = True Then
                STATUS2 = " CABEZAS.STATUS IN('P','F') "
            End If
            Dim CONDI = ""
            If CORTEZ = True Then
                If Len(txtUsuario.Texto) > 0 Then
                    CONDI = " AND USUARIO='" & TextoSQL(txtUsuario.Texto) & "' AND CAJA=" & NumeroSQL(txtCaja.Text)
                End If
            End If
            ' Sales per inventory LINEA within this cut, summing PARTIDAS.TOTAL through the join
            ' on product code and sale ID.
            StrCadena = " SELECT     dbo.INVENTARIO.LINEA, SUM(dbo.PARTIDAS.TOTAL) AS MONTO " _
                        & "FROM         dbo.INVENTARIO INNER JOIN " _
                        & " dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN" _
                        & " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " _
                        & " WHERE " _
                        & STATUS2 & " AND " & "dbo.CABEZAS." & CondicionCorte & " GROUP BY dbo.INVENTARIO.LINEA"
            DetalleCortez = objCns.LeerSQL(StrCadena, cns)
            Añade("")
            Añade("")
            Añade("# # # DETALLE DE LINEAS # # #", True)
            For Each Fila In DetalleCortez.Rows
                CadenaMeter = Space(40)
                ' A NULL LINEA is left out of the call because it cannot be converted to Inserta's
                ' String parameter; that row prints with only its amount.
                If Fila("LINEA") IsNot DBNull.Value Then
                    CadenaMeter = Inserta(CadenaMeter, Fila("LINEA"), 1, Alineacion.Izquierda)
                End If
                STATUS = Format(Fila("MONTO"), "#,##0.00")
                CadenaMeter = Inserta(CadenaMeter, STATUS, 30, Alineacion.Derecha)
                Añade(CadenaMeter)
            Next
        End If

        cns.Close()

        ' The cut's ID closes the ticket.
        Añade("")
        Añade("************************************")
        Añade("ID CORTE: " & IDCorte, True)
        Añade("************************************")
    End Sub

    ''' <summary>
    ''' Appends sales per inventory LINEA for the date, using the CondicionCorte its caller set
    ''' (IDCORTEZ=0 in a Y preview, IDCORTEZ&lt;&gt;0 after the Z listing).
    ''' </summary>
    Private Sub DetalleLinea()
        ' Returns at once when the check box is off, whatever the caller checked.
        If Not chkTotalesLinea.Checked Then Exit Sub
        Dim CadenaMeter As String
        Dim STATUS As String
        Dim StrCadena As String

        Dim obj As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        Dim Detalle As DataTable
        Detalle = New DataTable

        Dim STATUS2 = ""
        ' Example: Activos only gives statuses A and F, both boxes give A, P and F, Pagados only
        ' gives P and F.
        If chkActivos.Checked = True And chkPagados.Checked = True Then
            STATUS2 = " CABEZAS.STATUS IN('A','P','F') "
        ElseIf chkActivos.Checked = True And chkPagados.Checked = False Then
            STATUS2 = " CABEZAS.STATUS IN('A','F') "
        ElseIf chkActivos.Checked = False And chkPagados.Checked = True Then
            STATUS2 = " CABEZAS.STATUS IN('P','F') "
        End If
        Dim CONDI = ""
        ' In Y mode with a user, the line totals also narrow to that user and caja; in Z mode they
        ' cover every user.
        If CORTEZ = False Then
            If Len(txtUsuario.Texto) > 0 Then
                CONDI = " AND USUARIO='" & TextoSQL(txtUsuario.Texto) & "' AND CAJA=" & NumeroSQL(txtCaja.Text)
            End If
        End If

        Dim FechaCorteString As String
        FechaCorteString = Format(txtFecha.Fecha, "yyyyMMdd")
        obj.Conexion(cnn)
        ' Sums PARTIDAS.TOTAL per INVENTARIO.LINEA for the date's sales that match the status
        ' filter and CondicionCorte.
        StrCadena = " SELECT     dbo.INVENTARIO.LINEA, SUM(dbo.PARTIDAS.TOTAL) AS MONTO " _
                    & "FROM         dbo.INVENTARIO INNER JOIN " _
                    & " dbo.PARTIDAS ON dbo.INVENTARIO.CODIGO = dbo.PARTIDAS.CODIGO INNER JOIN" _
                    & " dbo.CABEZAS ON dbo.PARTIDAS.IDVENTA = dbo.CABEZAS.ID " _
                    & " WHERE " _
                    & STATUS2 & " AND " & "dbo.CABEZAS." & CondicionCorte & " AND dbo.CABEZAS.FECHA = '" & FechaCorteString & "' " _
                     & CONDI _
                    & " GROUP BY dbo.INVENTARIO.LINEA"
        Detalle = obj.LeerSQL(StrCadena, cnn)
        ' The connection closes before printing since everything needed is in the table.
        cnn.Close()

        Añade("")
        Añade("")
        Añade("# # # DETALLE DE LINEAS # # #", True)
        For Each Fila In Detalle.Rows
            CadenaMeter = Space(40)
            ' A NULL LINEA cannot be converted to Inserta's String parameter, so that row prints
            ' with a blank name and its amount.
            If Fila("LINEA") IsNot DBNull.Value Then
                CadenaMeter = Inserta(CadenaMeter, Fila("LINEA"), 1, Alineacion.Izquierda)
            End If
            STATUS = Format(Fila("MONTO"), "#,##0.00")
            CadenaMeter = Inserta(CadenaMeter, STATUS, 30, Alineacion.Derecha)
            Añade(CadenaMeter)
        Next


    End Sub
    ''' <summary>
    ''' Reads settings from Conf.ini and the globals into the controls, then, when IDCorte is above
    ''' zero, builds the ticket of that stored cut and locks the date and refresh button.
    ''' </summary>
    Private Sub frmCorteAltalix_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The date box starts at the POS date.
        txtFecha.Fecha = DameFechaPOS()
        ' Assigning Checked raises chkTotalesLinea_CheckedChanged when the value changes, which
        ' writes the same value back to Conf.ini.
        chkTotalesLinea.Checked = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TOTALESXLINEA", False)
        ' Kept for the Taberna routines, which store this value plus one back into Conf.ini.
        FolioCorteZ = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FOLIOCORTEZ", 1)

        If CORTEZ Then
            Me.Text = "Elaboración Corte Z"
        Else
            Me.Text = "Elaboración Corte Y"
        End If
        txtUsuario.Texto = GlobalUsuario
        chkActivos.Checked = GloActivos
        chkPagados.Checked = GloPagados
        ' GloCorteZTodas hides the caja box and shows lblTodas instead.
        If GloCorteZTodas Then
            lblTodas.Visible = True
            lblCaja.Visible = False
            txtCaja.Visible = False
        Else
            lblCaja.Visible = True
            txtCaja.Visible = True
            txtCaja.Text = GlobalCaja
        End If

        ' The caja is assigned even when the box is hidden, so every query built with
        ' NumeroSQL(txtCaja.Text) still filters by GlobalCaja.
        txtCaja.Text = GlobalCaja

        Dim CorteTodas As Boolean
        ' With TODAS set, both status boxes are checked whatever the globals said.
        CorteTodas = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TODAS", False)
        If CorteTodas = True Then
            chkActivos.Checked = True
            chkPagados.Checked = True
        End If

        Dim Cie As Boolean
        ' With CORTECIEGO set, btnRetFinal is shown and refresh is disabled, so no preview can be
        ' built from this form's refresh button.
        Cie = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CORTECIEGO", False)
        If Cie = True Then
            btnRetFinal.Visible = True
            btnRetFinal.Enabled = True
            btnRefresh.Enabled = False
        End If

        ' A stored cut is being viewed: its user and date replace the defaults before any query
        ' runs.
        If IDCorte > 0 Then
            txtUsuario.Texto = UsuarioCorte
            txtFecha.Fecha = FechaCorte
            Me.Cursor = Cursors.WaitCursor
            ' Y cuts are rebuilt from their ID by Consultar; Z cuts are shown through the
            ' RelacionCortez listing for the stored date.
            If CORTEZ = False Then
                Consultar()
            Else
                lstImprimir.Items.Clear()
                TotalVentas = 0

                Dim CadenaMeter As String
                CadenaMeter = Space(40)
                Añade("# # # # # # # # # # # # # # # #", True)
                If CORTEZ Then
                    Añade("### CORTE Z ###", True)
                    CondicionCorte = "IDCORTEZ<>0"
                    Añade("# # # # # # # # # # # # # # # #", True)
                    Añade("")
                Else
                    Añade("### CORTE Y ###", True)
                    CondicionCorte = "IDCORTEZ=0"
                End If

                Dim StrCadena As String = gloEMPRESA
                Añade(StrCadena)
                StrCadena = gloCALLE & " " & gloNO_EXT & " " & gloNO_INT
                Añade(StrCadena)
                StrCadena = "COL: " & gloCOLONIA & ", CP: " & gloCP
                Añade(StrCadena)
                StrCadena = gloLOCALIDAD & ", " & gloESTADO
                Añade(StrCadena)
                StrCadena = "FECHA CORTE: " & txtFecha.Fecha
                Añade(StrCadena)
                StrCadena = "FECHA IMPRESION: " & Date.Now.ToString("dd/MMM/yy  hh:mm tt")
                Añade(StrCadena)

                StrCadena = "CAJA NUM: " & txtCaja.Text
                If txtUsuario.Visible = True Then
                    StrCadena &= " - USUARIO: " & txtUsuario.Texto
                End If
                Añade(StrCadena)
                Añade("")

                ' TotalVentas was zeroed above because RelacionCortez adds each cut's MONTO to it.
                RelacionCortez()
                Añade("")
                Añade("************************************")
                Añade("ID CORTE: " & IDCorte, True)
                Añade("************************************")
            End If
            Me.Cursor = Cursors.Default
            ' Refresh and date stay locked so the view remains on this stored cut.
            btnRefresh.Enabled = False
            txtFecha.Enabled = False
        End If


    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Gives every user with uncut sales on the date and caja a Y cut of their own before the Z cut
    ''' is written. For each user it computes the folio range and non-cancelled total, writes a TIPO
    ''' Y row through GrabarCorteZ and stamps that user's uncut sales and movements with the new ID.
    ''' </summary>
    Private Sub CortesPendientesTaberna()
        Dim obj As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        obj.Conexion(cnn)
        Dim Detalle As DataTable
        Dim CondicionCortePend As String
        Dim FechaCorteString As String
        Dim StrCadena As String

        FechaCorteString = Format(txtFecha.Fecha, "yyyyMMdd")

        ' Uncut rows are those still at IDCORTEZ=0.
        CondicionCortePend = "AND IDCORTEZ=0"
        ' One row per user who has sales not yet stamped by any cut.
        StrCadena = "SELECT DISTINCT(USUARIO) FROM CABEZAS WHERE FECHA='" & FechaCorteString & "' " _
                    & " AND CAJA=" & NumeroSQL(txtCaja.Text) & CondicionCortePend
        Dim Detalle2 As DataTable = obj.LeerSQL(StrCadena, cnn)

        Dim IMPORTE As Double = 0
        TotalVentas = 0
        Detalle = New DataTable

        For Each Row2 As DataRow In Detalle2.Rows
            ' Each user's cut starts from zero.
            TotalVentas = 0
            StrCadena = "SELECT MIN(FOLIO), MAX(FOLIO) FROM CABEZAS WHERE FECHA='" & FechaCorteString & "' " _
                        & " AND STATUS<>'C' AND CAJA=" & NumeroSQL(txtCaja.Text) & CondicionCortePend _
                        & " AND USUARIO='" & TextoSQL(Row2(0)) & "'"
            Detalle = obj.LeerSQL(StrCadena, cnn)

            ' The user list counts every status, but this range skips 'C'. A user with only 'C'
            ' sales lands here and is skipped, so later users still get their cut.
            If Detalle(0)(0) Is DBNull.Value Then
                Añade("*** NO EXISTEN VENTAS ***", True)
                Me.Cursor = Cursors.Default
                TotalVentas = 0
                Continue For
            Else
                FolioIni = Detalle(0)(0)
                FolioFin = Detalle(0)(1)
            End If


            ' The user's MONTO is the sum of their non-cancelled totals; a NULL sum leaves it at
            ' zero.
            StrCadena = "SELECT SUM(TOTAL) FROM CABEZAS WHERE FECHA='" & FechaCorteString _
                        & "' AND STATUS<>'C' AND CAJA=" & NumeroSQL(txtCaja.Text) & CondicionCortePend _
                        & " AND USUARIO='" & TextoSQL(Row2(0)) & "'"
            Detalle = obj.LeerSQL(StrCadena, cnn)
            If Detalle(0)(0) Is DBNull.Value Then
                TotalVentas = 0
            Else
                TotalVentas = Detalle(0)(0)
            End If

            ' The row built from TablaCorteZ carries this user's folio range, total and TIPO Y.
            Dim Tabla As New DataTable
            Dim Clase As clsCrearTablas.clsCrearTablas
            Clase = New clsCrearTablas.clsCrearTablas
            Tabla = Clase.TablaCorteZ()
            Dim Renglon As DataRow
            Renglon = Tabla.NewRow
            Renglon("FECHA") = txtFecha.Fecha
            Renglon("HORA") = Date.Now
            Renglon("USUARIO") = Row2(0)
            Renglon("CAJA") = txtCaja.Text
            Renglon("FOLIOINI") = FolioIni
            Renglon("FOLIOFIN") = FolioFin
            Renglon("TIPO") = "Y"
            Renglon("MONTO") = TotalVentas
            Tabla.Rows.Add(Renglon)
            Dim Note As New clsNotas
            Dim NuevoIDCorte As Long
            ' GrabarCorteZ returns the new cut's ID, which the two updates below stamp onto the
            ' rows.
            NuevoIDCorte = Note.GrabarCorteZ(Tabla)

            Dim StrCondicion As String

            ' Status filter from the check boxes; with neither checked, 1=1 applies no status
            ' filter.
            If chkActivos.Checked = True And chkPagados.Checked = True Then
                StrCondicion = " STATUS IN('A','P','F') "
            ElseIf chkActivos.Checked = True And chkPagados.Checked = False Then
                StrCondicion = " STATUS IN('A','F') "
            ElseIf chkActivos.Checked = False And chkPagados.Checked = True Then
                StrCondicion = " STATUS IN('P','F') "
            Else
                StrCondicion = " 1=1 "
            End If
            If txtCaja.Text <> "" Then
                StrCondicion &= " AND CAJA=" & NumeroSQL(txtCaja.Text)
            End If
            StrCondicion &= " AND FECHA='" & FechaCorteString & "'"
            StrCondicion &= " AND USUARIO='" & TextoSQL(Row2(0)) & "'"
            ' IDCORTEZ = 0 keeps rows already in a cut on their own ID.
            StrCondicion &= " AND IDCORTEZ = 0"

            StrCadena = "UPDATE CABEZAS SET CORTEZ=1, IDCORTEZ=" & NuevoIDCorte & " WHERE " & StrCondicion
            Note.EjecutaSQL(StrCadena)

            ' The same condition is applied to INGRESOS_EGRESOS, so every column it names must
            ' exist in that table too.
            StrCadena = "UPDATE INGRESOS_EGRESOS SET IDCORTEZ=" & NuevoIDCorte & " WHERE " & StrCondicion
            Note.EjecutaSQL(StrCadena)

        Next

        ' The connection was used only for the reads; the updates run through clsNotas.
        cnn.Close()

    End Sub
    ''' <summary>
    ''' Closes the cut shown in the preview and prints the list. With IDCorte above zero or after a
    ''' previous print it only prints; otherwise, after confirmation, it writes the Y or Z cut from
    ''' the fields the preview left, and for Z also records the per-date file btnRefresh_Click
    ''' checks.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim I As Integer
        Dim STR As String


        ' A stored cut or an already printed one goes straight to printing, so no second cut is
        ' written for it.
        If IDCorte > 0 Or SehizoCorte = True Then GoTo IMP

        ' Answering No leaves the database unchanged.
        If MsgBox("Al imprimir el corte se realizará el cierre" & vbCrLf & _
                  "¿Deseas continuar?", vbYesNo + vbQuestion) = vbNo Then
            Exit Sub
        End If


        ' A Y cut stores the folio range and total the last Y preview computed.
        If CORTEZ = False Then
            RelizarCorteZ("Y")
        Else
            Dim FechaCorteString As String
            FechaCorteString = Format(txtFecha.Fecha, "yyyyMMdd")

            ' With pending sales accepted, each pending user first gets a Y cut, then the Z folio
            ' range and total are recomputed over every stamped sale (IDCORTEZ>0) of the date and
            ' caja.
            If MetePend = True Then
                CortesPendientesTaberna()

                Dim objcn As New clsConexiones.clsConexiones
                Dim cnn As New SqlClient.SqlConnection
                objcn.Conexion(cnn)

                Dim StrCadena As String
                Dim Totales As DataTable
                Totales = New DataTable
                StrCadena = "SELECT MIN(FOLIO), MAX(FOLIO) FROM CABEZAS WHERE FECHA='" & FechaCorteString _
                            & "' AND IDCORTEZ>0 And CAJA = " & NumeroSQL(txtCaja.Text)
                Totales = objcn.LeerSQL(StrCadena, cnn)

                ' These lines are added after the preview, so they appear on the printed ticket.
                Añade("FOLIOS DEL: " & Totales(0)(0) & " AL " & Totales(0)(1))
                FolioIni = Totales(0)(0)
                FolioFin = Totales(0)(1)
                StrCadena = "SELECT SUM(TOTAL) FROM CABEZAS WHERE FECHA='" & FechaCorteString _
                            & "' AND STATUS<>'C' AND IDCORTEZ>0 AND CAJA=" & NumeroSQL(txtCaja.Text)
                Totales = objcn.LeerSQL(StrCadena, cnn)
                cnn.Close()

                ' A NULL sum means no stamped sale outside status 'C', and the Z MONTO stays at
                ' zero.
                If Totales(0)(0) Is DBNull.Value Then
                    Añade("*** NO EXISTEN VENTAS ***", True)
                    TotalVentas = 0
                Else
                    Añade("TOTAL DE VENTAS: " & Format(Totales(0)(0), "#,##0.00"))
                    TotalVentas = Totales(0)(0)
                End If
            End If


            Dim NuevoIDCorte As Long

            ' Without pending sales, the Z row takes the range and VENTA TOTAL that RelacionCortez
            ' left.
            NuevoIDCorte = RelizarCorteZ("Z")
            ' The per-date file lets a later refresh detect the finished Z cut and show it with
            ' this ID and user.
            EscribirDatosIni(AppPath() & "\CORTE" & FechaCorteString, "DATOS", "CORTE", True)
            EscribirDatosIni(AppPath() & "\CORTE" & FechaCorteString, "DATOS", "IDCORTE", NuevoIDCorte)
            EscribirDatosIni(AppPath() & "\CORTE" & FechaCorteString, "DATOS", "USUARIO", txtUsuario.Texto)
            YaRealizado = True

        End If
IMP:
        ' Every list line, including the ID CORTE lines just appended, is sent left-aligned to the
        ' printer.
        Dim IMPRIME As New clsImpimir

        For I = 0 To lstImprimir.Items.Count - 1
            STR = lstImprimir.Items(I).ToString
            IMPRIME.TextoIzquierda(STR)
        Next
        IMPRIME.Separador()
        IMPRIME.Imprimir()

        ' From now on the button only reprints, and the date and refresh stay locked on this cut.
        SehizoCorte = True
        btnRefresh.Enabled = False
        txtFecha.Enabled = False
        ' Unchecking raises CheckedChanged, which saves TOTALESXLINEA as False in Conf.ini.
        chkTotalesLinea.Checked = False

    End Sub
    ''' <summary>
    ''' Writes one CORTEZ row of the given TIPO from the form's date, user and caja and the
    ''' FolioIni, FolioFin and TotalVentas fields, then stamps the matching uncut sales and
    ''' movements with the new ID and returns that ID.
    ''' </summary>
    Private Function RelizarCorteZ(ByVal Tipo As String) As Long

        Dim Tabla As New DataTable
        Dim Clase As clsCrearTablas.clsCrearTablas
        Clase = New clsCrearTablas.clsCrearTablas
        Tabla = Clase.TablaCorteZ()
        Dim Renglon As DataRow
        Renglon = Tabla.NewRow
        ' FECHA comes from the date box and HORA from the moment of writing.
        Renglon("FECHA") = txtFecha.Fecha
        Renglon("HORA") = Date.Now
        Renglon("USUARIO") = txtUsuario.Texto
        Renglon("CAJA") = txtCaja.Text
        Renglon("FOLIOINI") = FolioIni
        Renglon("FOLIOFIN") = FolioFin
        Renglon("TIPO") = Tipo
        Renglon("MONTO") = TotalVentas
        Tabla.Rows.Add(Renglon)
        Dim Note As New clsNotas
        Dim NuevoIDCorte As Long
        ' GrabarCorteZ returns the new cut's ID, used for the footer, the updates and the return
        ' value.
        NuevoIDCorte = Note.GrabarCorteZ(Tabla)

        ' The footer is added before btnImprimir_Click prints, so the ID appears on the ticket.
        Añade("")
        Añade("************************************")
        Añade("ID CORTE: " & NuevoIDCorte, True)
        Añade("************************************")


        Dim StrCondicion As String
        Dim StrCadena As String

        ' Example: Activos and Pagados both checked stamp statuses A, P and F; with neither
        ' checked, 1=1 leaves status unfiltered.
        If chkActivos.Checked = True And chkPagados.Checked = True Then
            StrCondicion = " STATUS IN('A','P','F') "
        ElseIf chkActivos.Checked = True And chkPagados.Checked = False Then
            StrCondicion = " STATUS IN('A','F') "
        ElseIf chkActivos.Checked = False And chkPagados.Checked = True Then
            StrCondicion = " STATUS IN('P','F') "
        Else
            StrCondicion = " 1=1 "
        End If
        If txtCaja.Text <> "" Then
            StrCondicion &= " AND CAJA=" & NumeroSQL(txtCaja.Text)
        End If
        ' With a user given, only that user's rows are stamped; an empty box stamps every user's.
        If txtUsuario.Texto <> "" Then
            StrCondicion &= " AND USUARIO='" & TextoSQL(txtUsuario.Texto) & "' "
        End If
        Dim FechaCorteString As String = Format(txtFecha.Fecha, "yyyyMMdd")
        StrCondicion &= " AND FECHA='" & FechaCorteString & "'"
        ' Only rows no cut has stamped yet receive the new ID, so earlier cuts keep theirs.
        StrCondicion &= " AND IDCORTEZ = 0"

        StrCadena = "UPDATE CABEZAS SET CORTEZ=1, IDCORTEZ=" & NuevoIDCorte & " WHERE " & StrCondicion
        Note.EjecutaSQL(StrCadena)

        ' The same condition is used on INGRESOS_EGRESOS, so its columns must exist there as well.
        StrCadena = "UPDATE INGRESOS_EGRESOS SET IDCORTEZ=" & NuevoIDCorte & " WHERE " & StrCondicion
        Note.EjecutaSQL(StrCadena)

        Note = Nothing

        Mensaje.Mensaje("Corte realizado con éxito.", "", True, False, True)

        ' btnImprimir_Click stores this ID in the per-date file after a Z cut.
        Return NuevoIDCorte
    End Function

    ''' <summary>
    ''' Writes one cut of the given TIPO for every uncut sale of the date and caja regardless of
    ''' user, appends its ID to the list and stores FolioCorteZ + 1 in Conf.ini.
    ''' </summary>
    Private Sub RealizarCorteZTaberna(ByVal Tipo As String)
        Dim StrCondicion As String
        Dim StrCadena As String
        Dim Detalle As DataTable
        Dim NuevoIDCorte As Long
        Me.Cursor = Cursors.WaitCursor

        Dim Note As clsNotas
        Dim objcn As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection

        Detalle = New DataTable
        objcn.Conexion(cnn)

        Dim FechaCorteString As String = Format(txtFecha.Fecha, "yyyyMMdd")
        ' The folio range has no status filter, so cancelled sales count in it while the total
        ' below excludes them.
        StrCadena = "SELECT MIN(FOLIO), MAX(FOLIO) FROM CABEZAS WHERE FECHA='" & FechaCorteString _
                     & "'  AND CAJA=" & NumeroSQL(txtCaja.Text)
        Detalle = objcn.LeerSQL(StrCadena, cnn)

        ' A NULL minimum means no sale for the date and caja, and nothing is written.
        If Detalle(0)(0) Is DBNull.Value Then
            Añade("*** NO EXISTEN VENTAS ***", True)
            Me.Cursor = Cursors.Default
            TotalVentas = 0
            cnn.Close()
        Else
            Añade("FOLIOS DEL: " & Detalle(0)(0) & " AL " & Detalle(0)(1))
            FolioIni = Detalle(0)(0)
            FolioFin = Detalle(0)(1)

            StrCadena = "SELECT SUM(TOTAL) FROM CABEZAS WHERE FECHA='" & FechaCorteString _
                        & "' AND STATUS<>'C' AND CAJA=" & NumeroSQL(txtCaja.Text)
            Detalle = objcn.LeerSQL(StrCadena, cnn)
            If Detalle(0)(0) Is DBNull.Value Then
                TotalVentas = 0
            Else
                TotalVentas = Detalle(0)(0)
            End If

            Dim Tabla As New DataTable
            Dim Clase As clsCrearTablas.clsCrearTablas
            Clase = New clsCrearTablas.clsCrearTablas
            Tabla = Clase.TablaCorteZ()
            Dim Renglon As DataRow
            Renglon = Tabla.NewRow
            Renglon("FECHA") = txtFecha.Fecha
            Renglon("HORA") = Date.Now
            ' The user stored is the one in the box, though the stamping below has no user filter.
            Renglon("USUARIO") = txtUsuario.Texto
            Renglon("CAJA") = txtCaja.Text
            Renglon("FOLIOINI") = FolioIni
            Renglon("FOLIOFIN") = FolioFin
            Renglon("TIPO") = Tipo
            Renglon("MONTO") = TotalVentas
            Tabla.Rows.Add(Renglon)

            Note = New clsNotas
            NuevoIDCorte = Note.GrabarCorteZ(Tabla)

            Añade("")
            Añade("************************************")
            Añade("ID CORTE: " & NuevoIDCorte, True)
            Añade("************************************")

            If chkActivos.Checked = True And chkPagados.Checked = True Then
                StrCondicion = " STATUS IN('A','P','F') "
            ElseIf chkActivos.Checked = True And chkPagados.Checked = False Then
                StrCondicion = " STATUS IN('A','F') "
            ElseIf chkActivos.Checked = False And chkPagados.Checked = True Then
                StrCondicion = " STATUS IN('P','F') "
            Else
                StrCondicion = " 1=1 "
            End If
            ' No user condition is added, so uncut rows of every user on this caja and date get
            ' the new ID.
            If txtCaja.Text <> "" Then
                StrCondicion &= " AND CAJA=" & NumeroSQL(txtCaja.Text)
            End If
            Dim FechaCorteString2 As String = Format(txtFecha.Fecha, "yyyyMMdd")
            StrCondicion &= " AND FECHA='" & FechaCorteString2 & "'"
            StrCondicion &= " AND IDCORTEZ = 0"

            StrCadena = "UPDATE CABEZAS SET CORTEZ=1, IDCORTEZ=" & NuevoIDCorte & " WHERE " & StrCondicion
            Note.EjecutaSQL(StrCadena)

            StrCadena = "UPDATE INGRESOS_EGRESOS SET IDCORTEZ=" & NuevoIDCorte & " WHERE " & StrCondicion
            Note.EjecutaSQL(StrCadena)


            Note = Nothing

            'GUARDAR Y SUMAR EL FOLIO DE CORTEZ EN EL INI
            EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "FOLIOCORTEZ", FolioCorteZ + 1)
            ' Printing is enabled only when a cut was written.
            btnImprimir.Enabled = True
            Me.Cursor = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Appends the pending-sales section to a Z preview: one block per user with uncut sales on the
    ''' date and caja, a total of all pending sales and a grand total that adds them to VENTA TOTAL.
    ''' It leaves TotalVentas holding only the pending total.
    ''' </summary>
    Private Sub MuestraCorteZTaberna()
        Me.Cursor = Cursors.WaitCursor
        Dim CondicionCortePend As String = "AND IDCORTEZ=0"

        Dim objcn As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        Dim Detalle As New DataTable
        objcn.Conexion(cnn)

        Dim FechaCorteString As String = Format(txtFecha.Fecha, "yyyyMMdd")
        ' One row per user whose sales no cut has stamped.
        Dim StrCadena As String = "SELECT DISTINCT(USUARIO) FROM CABEZAS WHERE FECHA='" & FechaCorteString & "' " _
                                     & " AND CAJA=" & NumeroSQL(txtCaja.Text) & CondicionCortePend
        Dim Detalle2 As DataTable = objcn.LeerSQL(StrCadena, cnn)

        Dim IMPORTE As Double = 0
        ' The VENTA TOTAL of the Y cuts that RelacionCortez listed, before TotalVentas is reset.
        Dim TotalGeneral As Double = TotalVentas

        ' Section banner.
        Añade("************************", True)
        Añade("***CORTES PENDIENTES ***", True)
        Añade("************************", True)
        Añade("")
        ' TotalVentas now accumulates only the pending users' sales.
        TotalVentas = 0
        For Each Row2 As DataRow In Detalle2.Rows
            ' IMPORTE holds one user's total for their block.
            IMPORTE = 0

            Añade("*** " & Row2(0) & " ***", True)
            ' Cancelled sales are left out of the range and the total.
            StrCadena = "SELECT MIN(FOLIO), MAX(FOLIO) FROM CABEZAS WHERE FECHA='" & FechaCorteString _
                        & "'  AND STATUS<>'C' AND CAJA=" & NumeroSQL(txtCaja.Text) & CondicionCortePend _
                        & " AND USUARIO='" & TextoSQL(Row2(0)) & "'"
            Detalle = objcn.LeerSQL(StrCadena, cnn)
            ' A user with only 'C' sales is listed with no sales and skipped, so later users are
            ' still listed.
            If Detalle(0)(0) Is DBNull.Value Then
                Añade("*** NO EXISTEN VENTAS ***", True)
                Continue For
            Else
                Añade("FOLIOS DEL: " & Detalle(0)(0) & " AL " & Detalle(0)(1))
                FolioIni = Detalle(0)(0)
                FolioFin = Detalle(0)(1)
            End If


            StrCadena = "SELECT SUM(TOTAL) FROM CABEZAS WHERE FECHA='" & FechaCorteString _
                        & "' AND STATUS<>'C' AND CAJA=" & NumeroSQL(txtCaja.Text) & CondicionCortePend _
                        & " AND USUARIO='" & TextoSQL(Row2(0)) & "'"
            Detalle = objcn.LeerSQL(StrCadena, cnn)
            If Detalle(0)(0) Is DBNull.Value Then
                TotalVentas = 0
            Else
                ' The user's total feeds both their block and the running pending total.
                IMPORTE += Detalle(0)(0)
                TotalVentas += Detalle(0)(0)
            End If

            Añade("TOTAL VENTAS: " & IMPORTE.ToString("#,##0.00"), False)
            Añade(" - - - - - - - - - - - ", True)

        Next
        cnn.Close()

        Añade("")
        Añade(" - - - - - - - - - - - ", True)
        ' Sum of all pending users' non-cancelled sales.
        Añade("TOTAL CORTES PENDIENTES: " & TotalVentas.ToString("#,##0.00"), False)
        Añade(" - - - - - - - - - - - ", True)

        ' Example: pending sales of 2,000.00 with VENTA TOTAL at 5,000.00 give GRAN TOTAL
        ' 7,000.00. TOTAL EN CAJA already holds the pending sales paid, so it is not added.
        TotalGeneral += TotalVentas
        Añade(" - - - - - - - - - - - ", True)
        Añade("GRAN TOTAL VENTAS: " & TotalGeneral.ToString("#,##0.00"), False)
        Añade(" - - - - - - - - - - - ", True)

        'GUARDAR Y SUMAR EL FOLIO DE CORTEZ EN EL INI
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "FOLIOCORTEZ", FolioCorteZ + 1)
        ' The FOLIOCORTEZ write above stores FolioCorteZ + 1 on each call; since the field is read
        ' only at load, repeated previews in one session write the same number.
        btnImprimir.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Saves the check box state to TOTALESXLINEA in Conf.ini, which Load reads next time.
    ''' </summary>
    Private Sub chkTotalesLinea_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTotalesLinea.CheckedChanged
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "TOTALESXLINEA", chkTotalesLinea.Checked)
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
