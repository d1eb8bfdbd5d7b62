Imports System.Data.SqlClient
''' <summary>
''' Credit-account screen: one tab lists each client's outstanding credit balance, and the other
''' lists payments (ABONO movements) within a date range. Both lists can be printed, and two
''' maintenance buttons adjust stored balances.
''' </summary>
Public Class frmCreditos
    ''' <summary>
    ''' Index of the last gridA row written by btnMostrar_Click. The value -1 means no row exists
    ''' yet, so the first movement always starts a new row.
    ''' </summary>
    Dim Cont As Integer = -1
    ''' <summary>
    ''' The gridA row that MeteAbonados fills with client data. btnMostrar_Click sets it to Cont
    ''' only after the previous group has been resolved.
    ''' </summary>
    Dim Row As Integer

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub frmCreditos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The SOLOSALDO flag in Conf.ini defaults to False. chkSaldo_CheckedChanged writes it
        ' back, so the checkbox state carries over to the next time the form opens.
        chkSaldo.Checked = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SOLOSALDO", False))
        Dim Campos As String = ""
        ' Drops clients whose summed totals minus summed payments is exactly zero. Negative
        ' balances are still listed.
        If chkSaldo.Checked = True Then Campos = " HAVING        (SUM(dbo.CABEZAS.TOTAL) - SUM(dbo.CABEZAS.PAGO) <> 0) "
        ' One row per client, grouped by client key and name, over credit sales whose STATUS is
        ' not 'C'. For example, sales of 100 and 50 with payments of 30 and 50 give SALDO 70.
        Dim str As String = "SELECT     dbo.CABEZAS.CLIENTE AS CLAVE, dbo.CLIENTES.NOMBRE, SUM(dbo.CABEZAS.TOTAL) - SUM(dbo.CABEZAS.PAGO) AS SALDO FROM         dbo.CABEZAS INNER JOIN " & _
" dbo.CLIENTES ON dbo.CABEZAS.CLIENTE = dbo.CLIENTES.CLAVE " & _
" WHERE dbo.CABEZAS.FORMA_PAGO='CRED' AND CABEZAS.STATUS<>'C' "

        str = str & " GROUP BY dbo.CABEZAS.CLIENTE, dbo.CLIENTES.NOMBRE "
        str = str & Campos
        str = str & " ORDER BY dbo.CLIENTES.NOMBRE"

        Dim cnn As New clsConexiones.clsConexiones
        Dim cnx As New SqlConnection
        Dim dtb As New DataTable

        ' The connection is closed right after the read, and the returned DataTable stays bound to
        ' the grid.
        cnn.Conexion(cnx)
        dtb = cnn.LeerSQL(str, cnx)
        cnx.Close()

        gridCredito.DataSource = dtb
        gridCredito.Refresh()

        gridCredito.Columns("NOMBRE").Width = 200

        gridCredito.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
        gridCredito.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        gridCredito.RowsDefaultCellStyle.BackColor = Color.White
        gridCredito.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")


        ' Both dates start at the POS date, so Mostrar shows a single day's payments until the
        ' user changes them.
        txtFechaI.Fecha = DameFechaPOS()
        txtFechaF.Fecha = DameFechaPOS()

        ' gridA is unbound: its columns are created here, and btnMostrar_Click fills cells by row
        ' index and column name.
        gridA.Columns.Add("FECHA", "FECHA")
        gridA.Columns.Add("CLIENTE", "CLIENTE")
        gridA.Columns.Add("NOMBRE", "NOMBRE")
        gridA.Columns.Add("REFERENCIA", "REFERENCIA")
        gridA.Columns.Add("ABONO", "ABONO")

        gridA.RowsDefaultCellStyle.BackColor = Color.White
        gridA.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#E6FFF2")

        gridA.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        gridA.Columns("ABONO").DefaultCellStyle.Format = "#,##0.00"
        gridA.Columns("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        SumaSaldo()
    End Sub

    ''' <summary>
    ''' Adds up the SALDO cell of every gridCredito row and shows the result in lblSaldo. Val turns
    ''' an empty cell into 0. For example, 1000 and 234.5 display as 1,234.50.
    ''' </summary>
    Private Sub SumaSaldo()
        Dim row As Integer
        Dim Saldo As Double

        For row = 0 To gridCredito.Rows.Count - 1
            Saldo += Val(gridCredito.Item(gridCredito.Columns("SALDO").Index, row).Value)

        Next

        lblSaldo.Text = Format(Saldo, "#,##0.00")
    End Sub

    Private Sub EstadoCta()
        ' The CARACTERES setting defaults to "30". Exactly "30" selects ImprimeEdoCuenta58, and
        ' any other value selects ImprimeEdoCuenta.
        Dim Imp As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CARACTERES", "30")

        Dim dtb As New DataTable()
        dtb.Columns.Add("CLAVE")
        dtb.Columns.Add("NOMBRE")
        Dim Col As New DataColumn("SALDO")
        ' SALDO is typed Double with a default of 0, so the printer class receives numeric
        ' balances rather than text.
        Col.DataType = Type.GetType("System.Double")
        Col.DefaultValue = 0
        dtb.Columns.Add(Col)

        Dim row As Integer
        Dim Dr As DataRow
        For row = 0 To gridCredito.Rows.Count - 1
            ' Only balances above 1 are printed, so balances of 1 or less, including negative
            ' ones, are left off the statement.
            If gridCredito.Item("SALDO", row).Value > 1 Then
                Dr = dtb.NewRow()
                Dr("CLAVE") = gridCredito.Item("CLAVE", row).Value
                Dr("NOMBRE") = gridCredito.Item("NOMBRE", row).Value
                Dr("SALDO") = gridCredito.Item("SALDO", row).Value

                dtb.Rows.Add(Dr)
            End If


        Next row

        Dim Ter As New clsTermica80.clsTermica

        If Imp <> "30" Then
            Ter.ImprimeEdoCuenta(dtb)
        Else
            Ter.ImprimeEdoCuenta58(dtb)
        End If
    End Sub

    Private Sub Estado()
        EstadoCta()
    End Sub


    ''' <summary>
    ''' Builds a text report of the gridA rows through clsImpimir and then prints it. Each detail
    ''' line is a 40-character buffer with the name at column 1 and the amount right-aligned.
    ''' </summary>
    Private Sub Movimientos()
        Dim Imp As New clsImpimir

        Dim Str As String = "# # # # # # # # # # # # # # # # # #"
        Imp.TextoCentro(Str)
        Str = "# REPORTE PAGOS DE CLIENTES #"
        Imp.TextoCentro(Str)
        Str = gloEMPRESA
        Imp.TextoCentro(Str)

        Str = "FECHA: " & DateTime.Now.ToString
        Imp.TextoCentro(Str)

        Str = vbCr & vbLf
        Imp.TextoCentro(Str)

        Str = "NOMBRE                ABONO"
        Imp.TextoIzquierda(Str)

        Dim I As Integer
        Dim Nombre As String
        Dim Importe As Double
        Dim Abono As Double
        Dim Espacios As String

        For I = 0 To gridA.Rows.Count - 1
            Espacios = Space(40)

            Nombre = gridA.Item("NOMBRE", I).Value
            Importe = Val(gridA.Item("ABONO", I).Value)
            Str = Format(Importe, "#,##0.00")

            ' Abono accumulates the grand total printed after the separator line.
            Abono = Abono + Importe

            ' The Mid statement never changes the buffer's length, so a name longer than 40
            ' characters is cut off, and a long name is overwritten by the amount.
            Mid(Espacios, 1) = Nombre
            ' The amount ends at column 38. For example, "1,250.00" has 8 characters, starts at 31
            ' and fills columns 31 to 38.
            Mid(Espacios, 39 - Str.Length) = Str

            Imp.TextoIzquierda(Espacios)

        Next I


        Str = "- - - - - - - - - - - - - - - - - -"
        Imp.TextoCentro(Str)

        Espacios = Space(40)
        ' TOTAL starts at column 20. The total amount ends at column 39, one column to the right
        ' of the detail amounts.
        Mid(Espacios, 20) = "TOTAL"
        Str = Abono.ToString("#,##0.00")
        Mid(Espacios, 40 - Len(Str)) = Str
        Imp.TextoIzquierda(Espacios)

        Str = "# # # # # # # # # # # # # # # # # #"
        Imp.TextoIzquierda(Str)

        Str = "."
        Imp.Imprimir()
    End Sub


    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ' Tab 0 holds the balances, so it prints the account statement; any other tab prints the
        ' payments report.
        If TabControl1.SelectedIndex = 0 Then
            Estado()
        Else
            Movimientos()
        End If
    End Sub

    Private Sub gridCredito_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridCredito.CellContentClick

    End Sub


    ''' <summary>
    ''' Opens frmAbonoTickets for the selected client's CLAVE. Show returns at once, so this form
    ''' stays usable while the payment form is open.
    ''' </summary>
    Private Sub Abonar()
        Dim clave As String

        ' Returns without doing anything when no row is selected, for example when the grid is
        ' empty.
        If gridCredito.CurrentRow Is Nothing OrElse gridCredito.CurrentRow.Index < 0 Then Exit Sub

        clave = gridCredito.Item(gridCredito.Columns("CLAVE").Index, gridCredito.CurrentRow.Index).Value
        Dim Frm As New frmAbonoTickets
        Frm.Cliente = clave
        Frm.Show()

    End Sub
    Private Sub gridCredito_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridCredito.CellDoubleClick
        Try
            ' Any exception raised while opening the payment form is discarded here.
            Abonar()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the same query as frmCreditos_Load, adding a name filter and the optional
    ''' zero-balance filter, then rebinds the grid and recomputes the total.
    ''' </summary>
    Private Sub Refresh()
        Me.Cursor = Cursors.WaitCursor
        Dim Campos As String = ""
        ' The name filter goes in HAVING because NOMBRE is a grouping column. Single quotes in the
        ' typed text are doubled.
        If Len(txtNombreCliente.Texto) > 0 Then Campos = " HAVING CLIENTES.NOMBRE LIKE '%" & Replace(txtNombreCliente.Texto, "'", "''") & "%' "
        Dim Campos1 As String = ""

        ' When both filters apply, the balance condition is joined with AND so the query has a
        ' single HAVING. For example, "ana" with the box checked gives HAVING ... LIKE '%ana%' AND
        ' (...<>0).
        If chkSaldo.Checked = True Then
            If Len(Campos) = 0 Then
                Campos1 = " HAVING        (SUM(dbo.CABEZAS.TOTAL) - SUM(dbo.CABEZAS.PAGO) <> 0) "
            Else
                Campos1 = " AND   (SUM(dbo.CABEZAS.TOTAL) - SUM(dbo.CABEZAS.PAGO) <> 0) "
            End If
        End If


        Dim str As String = "SELECT     dbo.CABEZAS.CLIENTE AS CLAVE, dbo.CLIENTES.NOMBRE, SUM(dbo.CABEZAS.TOTAL) - SUM(dbo.CABEZAS.PAGO) AS SALDO FROM         dbo.CABEZAS INNER JOIN " & _
" dbo.CLIENTES ON dbo.CABEZAS.CLIENTE = dbo.CLIENTES.CLAVE " & _
" WHERE dbo.CABEZAS.FORMA_PAGO='CRED' AND CABEZAS.STATUS<>'C' "

        str = str & " GROUP BY dbo.CABEZAS.CLIENTE, dbo.CLIENTES.NOMBRE "
        str = str & Campos & Campos1
        str = str & " ORDER BY dbo.CLIENTES.NOMBRE"

        Dim cnn As New clsConexiones.clsConexiones
        Dim cnx As New SqlConnection
        Dim dtb As New DataTable

        cnn.Conexion(cnx)
        dtb = cnn.LeerSQL(str, cnx)
        cnx.Close()

        gridCredito.DataSource = dtb
        gridCredito.Refresh()
        SumaSaldo()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub txtNombreCliente_Avanza() Handles txtNombreCliente.Avanza
        Refresh()
    End Sub

    Private Sub txtNombreCliente_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNombreCliente.KeyDown

    End Sub

    Private Sub txtNombreCliente_KeyPush(ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNombreCliente.KeyPush
        ' Down arrow moves focus to the results grid, but only if it has rows. Handled keeps the
        ' textbox from also processing the key.
        If e.KeyCode = Keys.Down Then
            e.Handled = True
            If gridCredito.Rows.Count > 0 Then gridCredito.Focus()
        End If
    End Sub

    Private Sub txtNombreCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombreCliente.Load

    End Sub

    Private Sub chkSaldo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSaldo.CheckedChanged
        ' Only saves the setting; the list changes on the next Refresh or the next time the form
        ' loads.
        EscribirDatosIni(AppPath() & "\Conf.ini", "DATOS", "SOLOSALDO", chkSaldo.Checked)

    End Sub

    Private Sub btnMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrar.Click
        ' Dates are sent as yyyyMMdd literals, and BETWEEN includes both ends of the range.
        Dim FI As String = Format(txtFechaI.Fecha, "yyyyMMdd")
        Dim FF As String = Format(txtFechaF.Fecha, "yyyyMMdd")

        Dim Str As String

        ' Ordering by ID matters, because the loop below groups movements by consecutive IDs.
        Str = "SELECT        TOP (99.999999) PERCENT dbo.INGRESOS_EGRESOS.CONCEPTO, dbo.INGRESOS_EGRESOS.FECHA, dbo.INGRESOS_EGRESOS.REFERENCIA, dbo.INGRESOS_EGRESOS.OBSERVACIONES, " & _
" dbo.INGRESOS_EGRESOS.IDVENTA,  dbo.INGRESOS_EGRESOS.IMPORTE, dbo.INGRESOS_EGRESOS.ID " & _
" FROM            dbo.CABEZAS INNER JOIN  dbo.INGRESOS_EGRESOS ON dbo.CABEZAS.ID = dbo.INGRESOS_EGRESOS.IDVENTA " & _
"WHERE  dbo.INGRESOS_EGRESOS.REFERENCIA = 'ABONO'  " & _
" AND INGRESOS_EGRESOS.FECHA BETWEEN '" & FI & "' AND '" & FF & "' " & _
" ORDER BY dbo.INGRESOS_EGRESOS.ID"

        Dim cnn As New clsConexiones.clsConexiones
        Dim cnx As New SqlConnection
        Dim dtb As New DataTable

        cnn.Conexion(cnx)
        dtb = cnn.LeerSQL(Str, cnx)
        ' The grid is cleared and Cont reset so that every click rebuilds the list from scratch.
        gridA.Rows.Clear()
        Cont = -1
        Dim Importe As Double
        Dim Suma As Double
        Dim Id As Long
        Dim Idventa As String = ""

        For Each Dr As DataRow In dtb.Rows
            ' A movement whose ID is exactly one more than the previous ID is treated as part of
            ' the same payment. Its IMPORTE is added to the current row and its IDVENTA appended.
            ' For example, IDs 10, 11 and 12 with amounts 100, 50 and 25 make one row of 175, and
            ' ID 15 then starts a new row.
            If Cont >= 0 AndAlso Id + 1 = Dr("ID") Then
                gridA.Item("ABONO", Cont).Value = gridA.Item("ABONO", Cont).Value + Dr("IMPORTE")
                Suma = Suma + Dr("IMPORTE")
                Idventa = Idventa & Dr("IDVENTA") & ","
            Else
                ' Before a new row starts, the sale IDs of the previous group are resolved. Row
                ' still points at that group's row because it is updated only afterwards.
                If Len(Idventa) > 0 Then
                    MeteAbonados(Idventa, cnn, cnx)
                End If
                Cont = Cont + 1
                gridA.Rows.Add()
                gridA.Item("FECHA", Cont).Value = Dr("FECHA")
                gridA.Item("REFERENCIA", Cont).Value = Dr("REFERENCIA")
                gridA.Item("ABONO", Cont).Value = Dr("IMPORTE")
                Suma = Suma + Dr("IMPORTE")
                Idventa = Dr("IDVENTA") & ","
                Row = Cont

            End If

            Id = Dr("ID")


        Next

        ' The last group has no following row to trigger its lookup, so it is resolved here.
        If Len(Idventa) > 0 Then
            MeteAbonados(Idventa, cnn, cnx)
        End If

        ' The connection stays open through the loop because MeteAbonados reuses it.
        cnx.Close()

    End Sub

    ''' <summary>
    ''' Receives a comma-terminated list of sale IDs, such as "10,11,12,". It looks up those sales
    ''' and writes their client key and name into gridA row Row; when several sales match, the last
    ''' one by ID wins.
    ''' </summary>
    Private Sub MeteAbonados(ByVal str As String, ByVal cls As clsConexiones.clsConexiones, ByVal cnx As SqlConnection)
        Dim dtb As New DataTable
        ' Removes the trailing comma, leaving "10,11,12" for the IN list.
        str = Mid(str, 1, Len(str) - 1)
        dtb = cls.LeerSQL("SELECT  dbo.CABEZAS.FECHA, dbo.CABEZAS.REFERENCIA, dbo.CABEZAS.TOTAL, dbo.CABEZAS.CLIENTE, dbo.CLIENTES.NOMBRE " & _
"FROM  dbo.CABEZAS INNER JOIN  dbo.CLIENTES ON dbo.CABEZAS.CLIENTE = dbo.CLIENTES.CLAVE " & _
"WHERE CABEZAS.ID IN(" & str & ") " & _
"ORDER BY ID", cnx)


        For Each dr As DataRow In dtb.Rows
            gridA.Item("CLIENTE", Row).Value = dr("CLIENTE")
            gridA.Item("NOMBRE", Row).Value = dr("NOMBRE")

        Next

    End Sub

    Private Sub frmCreditos_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize


    End Sub

    Private Sub tmrEnfoca_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrEnfoca.Tick
        ' Fires only once: the timer disables itself before giving focus to the name box.
        tmrEnfoca.Enabled = False
        txtNombreCliente.Enfoca()
    End Sub

    Private Sub gridCredito_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gridCredito.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Handled stops the grid's default Enter behaviour, which would move the selection
            ' down a row.
            e.Handled = True
            Abonar()
        End If
    End Sub

    ''' <summary>
    ''' Recomputes CLIENTES.SALDO for every client from credit sales with STATUS 'A' and PAGO below
    ''' TOTAL, so fully paid sales are excluded. This uses one query and one update per client.
    ''' </summary>
    Private Sub btnRecalculo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecalculo.Click
        Dim clC As New clsConexiones.clsConexiones
        Dim cnC As SqlConnection
        clC.Conexion(cnC)

        Dim dtC As DataTable = clC.LeerSQL("SELECT CLAVE FROM CLIENTES", cnC)
        Dim drC As DataRow

        For Each drC In dtC.Rows
            If drC(0) = "5550100199" Then Beep()
            Dim dtS As DataTable = clC.LeerSQL("SELECT SUM(dbo.CABEZAS.TOTAL) - SUM(dbo.CABEZAS.PAGO) AS SALDO FROM CABEZAS where CLIENTE='" & Replace(drC(0).ToString, "'", "''") & "' AND FORMA_PAGO='CRED' AND STATUS='A' AND PAGO<TOTAL", cnC)
            ' SUM returns NULL when a client has no matching sales, so the balance is stored as 0.
            If dtS.Rows(0)(0) Is System.DBNull.Value Then
                clC.EjecutaSQL("UPDATE CLIENTES SET SALDO=0 WHERE CLAVE='" & Replace(drC(0).ToString, "'", "''") & "'", cnC)
            Else
                clC.EjecutaSQL("UPDATE CLIENTES SET SALDO=" & dtS.Rows(0)(0) & " WHERE CLAVE='" & Replace(drC(0).ToString, "'", "''") & "'", cnC)
            End If
        Next drC
        cnC.Close()
        Mensaje.Mensaje("Calculo realizado con éxito", "", True, False, True)
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Refresh()
    End Sub

    ''' <summary>
    ''' Marks as fully paid (PAGO=TOTAL) every CRED or PED sale whose STATUS is not 'C' and whose
    ''' remaining balance is below 1.
    ''' </summary>
    Private Sub btnMataSaldos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMataSaldos.Click
        Dim clC As New clsConexiones.clsConexiones
        Dim cnC As SqlConnection
        clC.Conexion(cnC)


        Dim Str As String
        Str = "SELECT ID,  FECHA, FOLIO, CAJA, TOTAL, TOTAL - PAGO AS [SALDO], FORMA_PAGO AS TIPO FROM CABEZAS WHERE FORMA_PAGO IN('CRED','PED')  AND STATUS<>'C' AND PAGO<TOTAL ORDER BY ID"

        Dim dtb As New DataTable()
        dtb = clC.LeerSQL(Str, cnC)

        For Each dr As DataRow In dtb.Rows
            ' Because the query already requires PAGO<TOTAL, SALDO is always positive here, so in
            ' effect only balances between 0 and 1 qualify. For example, TOTAL 100 with PAGO 99.40
            ' leaves 0.60 and becomes paid.
            If dr("SALDO") >= -1 And dr("SALDO") < 1 Then
                clC.LeerSQL("UPDATE CABEZAS SET PAGO=TOTAL WHERE ID=" & dr("ID"), cnC)
            End If
        Next

        cnC.Close()
        Mensaje.Mensaje("Saldos eliminados", "", True, False, True)
    End Sub
End Class
