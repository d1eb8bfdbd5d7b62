''' <summary>
''' Builds a per-tax-rate summary of one day's sales, shows it in a grid and prints it as a
''' fixed-width receipt. The Load handler fills the date, status checkboxes, register and user
''' filter from global settings. btnRefresh_Click turns those choices into one grouped SQL query,
''' binds the result to Grid, and sums its columns into the SubTotal, IVA and Total fields and text
''' boxes. btnImprimir_Click reads Grid and those text boxes back, so it depends on a refresh having
''' run; only the refresh sets btnImprimir.Enabled to True. The printed column layout follows a
''' character-width setting from Conf.ini.
''' </summary>
Public Class frmCompFiscal
    ''' <summary>
    ''' Running sums from the last refresh; they are reset and rebuilt on every refresh and copied
    ''' into the text boxes that printing reads.
    ''' </summary>
    Dim SubTotal, IVA, Total As Double
    ''' <summary>
    ''' SQL IN fragment chosen by the refresh from the checkboxes, or forced in COBROS mode.
    ''' </summary>
    Dim strStatus As String
    Dim GloCorteZTodas As Boolean
    Dim strPrinter As String


    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub frmCorteZ_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        txtFecha.Fecha = DameFechaPOS()
        chkActivos.Checked = GloActivos
        chkPagados.Checked = GloPagados

        ' When the register box is hidden, txtCaja.Text is still assigned below and still printed
        ' in the header.
        If GloCorteZTodas = True Then
            lblTodas.Visible = True
            lblCaja.Visible = False
            txtCaja.Visible = False
        Else
            lblCaja.Visible = True
            txtCaja.Visible = True
        End If
        txtCaja.Text = GlobalCaja

        ' Cashier mode locks the filter to the current user, so the refresh only counts that
        ' user's tickets. Day mode clears the filter, so no user condition is added. If neither
        ' flag is set, the box keeps its existing text.
        If GloCortexCajero = True Then
            lblUsuario.Visible = True
            txtUsuario.Visible = True
            txtUsuario.Texto = GlobalUsuario
            txtUsuario.Enabled = False
        ElseIf GloCortexDia = True Then
            lblUsuario.Visible = False
            txtUsuario.Visible = False
            txtUsuario.Texto = ""
        End If
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRefresh.Click
        ' At least one box must be checked, because otherwise none of the branches below would
        ' assign strStatus.
        If chkActivos.Checked = False And chkPagados.Checked = False Then
            MsgBox("Debes especificar el Status de los tickets a considerar.", MsgBoxStyle.Information)
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        ' Status 'F' is included whichever box is checked.
        If chkActivos.Checked = True And chkPagados.Checked = True Then
            strStatus = " IN('A','P','F') "
        ElseIf chkActivos.Checked = True And chkPagados.Checked = False Then
            strStatus = " IN('A','F') "
        ElseIf chkActivos.Checked = False And chkPagados.Checked = True Then
            strStatus = " IN('P','F') "
        End If
        Dim LocSufijo As String = ""
        ' COBROS mode queries the _PAGOS tables and overrides the checkbox choice with status 'A'
        ' only.
        If TIPOCAJA = "COBROS" Then
            LocSufijo = "_PAGOS"
            strStatus = " IN ('A') "
        End If

        Dim CondCajero As String = ""
        If Len(txtUsuario.Texto) > 0 Then
            ' Apostrophes are doubled so a user name containing one stays inside the SQL literal.
            ' An empty box adds no condition.
            CondCajero = CondCajero & " AND USUARIO='" & Replace(txtUsuario.Texto, "'", "''") & "' "
        End If

        Dim sSQL As String
        Dim LocFecha As String
        ' The text form yyyyMMdd is what the HAVING clause compares FECHA against.
        LocFecha = Format(txtFecha.Fecha, "yyyyMMdd")
        ' Grouping by FECHA and IVA_PORC, then keeping only the chosen FECHA, yields one row per
        ' tax rate for that day. For example, items at rates 16 and 0 give two rows.
        sSQL = "SELECT PARTIDAS" & LocSufijo & ".IVA_PORC AS TASA, Sum(PARTIDAS" & LocSufijo & ".SUBTOTAL_DESP_DESC) AS SUBTOTAL, Sum(PARTIDAS" & LocSufijo & ".IVA) AS IVA, Sum(PARTIDAS" & LocSufijo & ".TOTAL) AS TOTAL " & _
               " FROM CABEZAS" & LocSufijo & " INNER JOIN PARTIDAS" & LocSufijo & " ON CABEZAS" & LocSufijo & ".ID = PARTIDAS" & LocSufijo & ".IDVENTA " & _
               " WHERE CABEZAS" & LocSufijo & ".STATUS " & strStatus & CondCajero & _
               " GROUP BY CABEZAS" & LocSufijo & ".FECHA, PARTIDAS" & LocSufijo & ".IVA_PORC " & _
               " HAVING CABEZAS" & LocSufijo & ".FECHA='" & LocFecha & "'"


        Dim classTicket As New clsNotas
        Dim dt As New DataTable
        dt = classTicket.LeerSQL(sSQL)
        classTicket = Nothing
        Grid.DataSource = dt
        Grid.Refresh()

        ' These names must match the SUBTOTAL, IVA and TOTAL aliases in the query; otherwise
        ' Columns(name) returns Nothing and the style lines throw.
        Grid.Columns("SUBTOTAL").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("SUBTOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Grid.Columns("IVA").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Grid.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' The totals are reset so that repeated refreshes do not accumulate. Rows with a null
        ' TOTAL are skipped. For example, rows 100/16/116 and 50/0/50 give 150, 16 and 166.
        SubTotal = 0
        IVA = 0
        Total = 0
        Dim r As Integer
        For r = 0 To Grid.Rows.Count - 1
            If Not Grid(Grid.Columns("TOTAL").Index, r).Value Is DBNull.Value Then
                SubTotal = SubTotal + Val(Grid(Grid.Columns("SUBTOTAL").Index, r).Value)
                IVA = IVA + Val(Grid(Grid.Columns("IVA").Index, r).Value)
                Total = Total + Val(Grid(Grid.Columns("TOTAL").Index, r).Value)
            End If
        Next
        txtSubtotal.Valor = SubTotal
        txtIVA.Valor = IVA
        txtTotal.Valor = Total
        ' Printing is enabled only after the grid and totals have been filled.
        btnImprimir.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImprimir.Click
        Dim textImp As String
        ' Each line is passed to cImp in print order, and Imprimir is called once at the end.
        Dim cImp As New clsImpimir

        textImp = "# # # # # # # # # # # # # # # # # #"
        cImp.TextoCentro(textImp)
        textImp = "REPORTE DE COMPROBACION FISCAL"
        cImp.TextoCentro(textImp)
        textImp = gloEMPRESA
        cImp.TextoCentro(textImp)
        textImp = gloCALLE & " " & gloNO_EXT & " " & gloNO_INT
        cImp.TextoCentro(textImp)
        textImp = "COL: " & gloCOLONIA & ", CP: " & gloCP
        cImp.TextoCentro(textImp)
        textImp = gloLOCALIDAD & ", " & gloESTADO
        cImp.TextoCentro(textImp)
        ' This prints the time of printing, not the report date chosen in txtFecha.
        textImp = "FECHA: " & Date.Now.ToString
        cImp.TextoIzquierda(textImp)
        textImp = "CAJA NUM: " & txtCaja.Text
        cImp.TextoIzquierda(textImp)

        ' CARACTERES defaults to 40. Exactly 30 selects the narrow layout, and any other value
        ' uses the 40-column layout.
        Dim CarImp As Integer = CInt(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CARACTERES", 40))

        If CarImp = 30 Then

            Dim linea As String
            Dim Valor30 As Double
            Dim Texto As String
            Dim i As Integer

            textImp = "TASA   SUBT       IVA          TOTAL"


            cImp.TextoIzquierda(textImp)

            For i = 0 To Grid.Rows.Count - 1
                Texto = Grid(Grid.Columns("TASA").Index, i).Value
                linea = Space(CarImp)
                ' The Mid statement overwrites characters in place without changing the string's
                ' length, so a rate text that is too long is cut at the line width.
                Mid(linea, 1) = Texto

                Valor30 = Val(Grid(Grid.Columns("SUBTOTAL").Index, i).Value)
                textImp = Format(Valor30, "#,##0.00")
                ' Mid writes the amount so that its last character lands in column 9. For example,
                ' "1,234.50" has 8 characters and starts at column 2. Longer amounts start at
                ' column 1 and run past column 9.
                Mid(linea, Math.Max(1, 10 - textImp.Length)) = textImp

                Valor30 = Val(Grid(Grid.Columns("IVA").Index, i).Value)
                textImp = Format(Valor30, "#,##0.00")
                ' Right-aligns IVA to end in column 19. For example, "16.00" has 5 characters and
                ' starts at column 15.
                Mid(linea, 20 - textImp.Length) = textImp

                Valor30 = Val(Grid(Grid.Columns("TOTAL").Index, i).Value)
                textImp = Format(Valor30, "#,##0.00")
                ' TOTAL ends in column 29, which leaves column 30 blank.
                Mid(linea, 30 - textImp.Length) = textImp

                cImp.TextoIzquierda(linea)

            Next

            ' Each total line puts its label at column 10 and right-aligns the amount to column
            ' 29, under the TOTAL column.
            linea = Space(30)
            Texto = "SUBTOTAL"
            Mid(linea, 10) = Texto
            ' The totals come from the text boxes the refresh filled, not from a re-sum of the
            ' grid.
            Valor30 = txtSubtotal.Valor
            textImp = Format(Valor30, "#,##0.00")
            Mid(linea, 30 - textImp.Length) = textImp
            cImp.TextoIzquierda(linea)

            linea = Space(30)
            Texto = "IVA"
            Mid(linea, 10) = Texto
            Valor30 = txtIVA.Valor
            textImp = Format(Valor30, "#,##0.00")
            Mid(linea, 30 - textImp.Length) = textImp
            cImp.TextoIzquierda(linea)

            linea = Space(30)
            Texto = "TOTAL"
            Mid(linea, 10) = Texto
            Valor30 = txtTotal.Valor
            textImp = Format(Valor30, "#,##0.00")
            Mid(linea, 30 - textImp.Length) = textImp
            cImp.TextoIzquierda(linea)

            textImp = "# # # # # # # # # # # # # # # # # #"
            cImp.TextoCentro(textImp)


        Else


            Dim linea As String
            Dim Valor30 As Double
            Dim Texto As String
            Dim i As Integer

            textImp = "TASA   SUBT       IVA          TOTAL"


            cImp.TextoIzquierda(textImp)

            For i = 0 To Grid.Rows.Count - 1
                Texto = Grid(Grid.Columns("TASA").Index, i).Value
                linea = Space(40)
                Mid(linea, 1) = Texto

                Valor30 = Val(Grid(Grid.Columns("SUBTOTAL").Index, i).Value)
                textImp = Format(Valor30, "#,##0.00")
                ' In the 40-column layout, SUBTOTAL ends in column 14, IVA in column 25 and TOTAL
                ' in column 39. For example, "1,234.50" has 8 characters and occupies columns 7 to
                ' 14.
                Mid(linea, 15 - textImp.Length) = textImp

                Valor30 = Val(Grid(Grid.Columns("IVA").Index, i).Value)
                textImp = Format(Valor30, "#,##0.00")
                Mid(linea, 26 - textImp.Length) = textImp

                Valor30 = Val(Grid(Grid.Columns("TOTAL").Index, i).Value)
                textImp = Format(Valor30, "#,##0.00")
                Mid(linea, 40 - textImp.Length) = textImp

                cImp.TextoIzquierda(linea)

            Next

            linea = Space(40)
            Texto = "SUBTOTAL"
            ' Total labels start at column 20, and their amounts end in column 39 like the row
            ' totals.
            Mid(linea, 20) = Texto
            Valor30 = txtSubtotal.Valor
            textImp = Format(Valor30, "#,##0.00")
            Mid(linea, 40 - textImp.Length) = textImp
            cImp.TextoIzquierda(linea)

            linea = Space(40)
            Texto = "IVA"
            Mid(linea, 20) = Texto
            Valor30 = txtIVA.Valor
            textImp = Format(Valor30, "#,##0.00")
            Mid(linea, 40 - textImp.Length) = textImp
            cImp.TextoIzquierda(linea)

            linea = Space(40)
            Texto = "TOTAL"
            Mid(linea, 20) = Texto
            Valor30 = txtTotal.Valor
            textImp = Format(Valor30, "#,##0.00")
            Mid(linea, 40 - textImp.Length) = textImp
            cImp.TextoIzquierda(linea)

            textImp = "# # # # # # # # # # # # # # # # # #"
            cImp.TextoCentro(textImp)

        End If

        ' Sends everything queued above, header through closing rule, to the printer.
        cImp.Imprimir()

    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As EventArgs)

    End Sub


End Class
