' Handles the customer form's statement, sales-history, bank-account and label-printing actions,
' most of them keyed by the customer code in txtClave. Each query handler follows the same path:
' it opens a fresh connection through clsConexiones.Conexion, reads a DataTable with LeerSQL,
' closes the connection, binds the table to a grid and then formats the grid's columns by name.
' Double-clicking a row of Grid loads that sale's line items into gridDetalle. The bank-account
' buttons open frmCuentas modally or delete a row, then reload the list through CuentasBancarias.
' Label printing fills a template file through Reemplazar and sends the result raw to the printer
' set in Conf.ini.
Partial Public Class frmClientes40Sucursal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the customer's CXC header rows (CABEZA=1) dated within the range, totals their charge,
    ''' payment and balance columns into the three summary boxes and shows the rows in gridCxC.
    ''' </summary>
    Private Sub btnRefreshCxC_Click(sender As System.Object, e As System.EventArgs) Handles btnRefreshCxC.Click
        Dim sFecha_ini As String
        Dim sFecha_fin As String
        Dim sQuery As String

        Dim sFiltro As String

        Dim dCargos As Double
        Dim dAbonos As Double
        Dim dTotal As Double


        If cboTipoMov.Text = "PENDIENTES" Then
            sFiltro = " AND Saldo <> 0 "
        ElseIf cboTipoMov.Text = "SALDADOS" Then
            sFiltro = " AND SALDO = 0 AND STATUS='A'"
        ElseIf cboTipoMov.Text = "TODOS" Then
        End If

        ' The yyyyMMdd strings are compared with BETWEEN, so both the start and end days are
        ' included.
        sFecha_ini = txtFechaIni.Fecha.ToString("yyyyMMdd")
        sFecha_fin = txtFechaFin.Fecha.ToString("yyyyMMdd")

        '-->CALCULA CARGOS ABONOS Y SALDO
        sQuery = "SELECT     FECHA, FECHA_VENC, REFERENCIA, DOCUMENTO, CARGO, ABONO, SALDO, STATUS " & _
                " FROM CXC  WHERE  CABEZA=1  AND CLIENTE = '" & Replace(txtClave.Texto, "'", "''") & "' AND FECHA BETWEEN '" & sFecha_ini & "' and '" & sFecha_fin & "'"

        If Len(sFiltro) > 0 Then
            sQuery = sQuery & sFiltro
        End If
        sQuery = sQuery & " ORDER BY ID"

        Dim clsCnn As clsConexiones.clsConexiones
        Dim cnn As SqlClient.SqlConnection

        Dim dt As DataTable
        Dim dr As DataRow

        dt = New DataTable

        clsCnn = New clsConexiones.clsConexiones
        cnn = New SqlClient.SqlConnection

        ' If no connection is made, the handler stops before the grid or the totals are touched,
        ' so they keep their previous values.
        If clsCnn.Conexion(cnn) = False Then Exit Sub

        dt = clsCnn.LeerSQL(sQuery, cnn)

        cnn.Close()

        For Each dr In dt.Rows
            dCargos = dCargos + dr("CARGO")
            dAbonos = dAbonos + dr("ABONO")
            dTotal = dTotal + dr("SALDO")
        Next
        txtCargos.Valor = dCargos
        txtAbonos.Valor = dAbonos
        txtSaldoTot.Valor = dTotal

        ' The grid creates its columns from the bound table, so the formatting below must come
        ' after binding, and each column name must match the SELECT list.
        gridCxC.DataSource = dt
        gridCxC.Refresh()

        gridCxC.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        gridCxC.Columns("FECHA_VENC").DefaultCellStyle.Format = "dd/MMM/yy"

        gridCxC.Columns("CARGO").DefaultCellStyle.Format = "#,##0.00"
        gridCxC.Columns("CARGO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridCxC.Columns("ABONO").DefaultCellStyle.Format = "#,##0.00"
        gridCxC.Columns("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridCxC.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
        gridCxC.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        gridCxC.Columns("FECHA").Width = 70
        gridCxC.Columns("FECHA_VENC").Width = 70
        gridCxC.Columns("CARGO").Width = 80
        gridCxC.Columns("ABONO").Width = 80
        gridCxC.Columns("SALDO").Width = 80
        gridCxC.Columns("STATUS").Width = 70


    End Sub

    ''' <summary>
    ''' Fills the municipality from the locality only when the box is empty on focus, so a value the
    ''' user already typed is kept.
    ''' </summary>
    Private Sub txtMunicipio_txtGotFocus() Handles txtMunicipio.txtGotFocus
        If Len(txtMunicipio.Texto) = 0 Then
            txtMunicipio.Texto = txtLocalidad.Texto
        End If
    End Sub

    Private Sub Grid_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub Grid_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        '-->en el evento doble click de grid pasa el id y lo busca en la tabla cabezas de forma que cuando cargado el grid detalle lo presanta
        Dim ID As Long
        Dim Folio As Double

        Dim sQuery As String

        Dim GridDT As DataTable
        Dim clsCnn As clsConexiones.clsConexiones
        Dim cnn As SqlClient.SqlConnection

        ' Without a selected row there is nothing to look up, so the detail grid is left as it is.
        If Grid.CurrentRow Is Nothing Then Exit Sub
        Try
            ' Any failure here, such as a missing column or a FOLIO that CDbl cannot convert,
            ' falls into the Catch. The detail grid is then cleared and the error is shown.
            ID = CLng(Grid.Item(Grid.Columns("ID").Index, Grid.CurrentRow.Index).Value)
            Folio = CDbl(Grid.Item(Grid.Columns("FOLIO").Index, Grid.CurrentRow.Index).Value)

            clsCnn = New clsConexiones.clsConexiones
            cnn = New SqlClient.SqlConnection

            clsCnn.Conexion(cnn)

            ' Joins the sale header to its lines by PARTIDAS.IDVENTA and to INVENTARIO for the
            ' description. The Long ID is concatenated without quotes, and the lines come back in
            ' the order of their own ID.
            sQuery = "SELECT     TOP (100) PERCENT dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.CODIGO, dbo.INVENTARIO.DESCRIPCION, " & _
                     "dbo.PARTIDAS.PRECIO_CON_DESC AS PRECIO,  " & _
                      "dbo.PARTIDAS.TOTAL FROM dbo.CABEZAS INNER JOIN dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA INNER JOIN " & _
                     " dbo.INVENTARIO ON dbo.PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO " & _
                      " WHERE dbo.CABEZAS.ID = " & ID & _
                      " ORDER BY dbo.PARTIDAS.ID"

            GridDT = clsCnn.LeerSQL(sQuery, cnn)

            cnn.Close()

            gridDetalle.DataSource = GridDT
            gridDetalle.Refresh()

            With gridDetalle
                .Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
                .Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
                .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns("CANTIDAD").Width = 50
                .Columns("DESCRIPCION").Width = 200
            End With

        Catch ex As Exception
            ' cnn is still Nothing when the failure happens while reading ID or FOLIO, before the
            ' connection is created, hence the check.
            If cnn IsNot Nothing Then cnn.Close()
            gridDetalle.DataSource = Nothing
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the customer's invoices, delivery notes or point-of-sale tickets in the date range,
    ''' depending on which radio button is checked.
    ''' </summary>
    Private Sub btnRefreshLinea_Click(sender As System.Object, e As System.EventArgs) Handles btnRefreshLinea.Click
        Dim clsCnn As clsConexiones.clsConexiones
        Dim cnn As SqlClient.SqlConnection
        Dim GridDT As DataTable

        Dim sQuery As String
        Dim sFecha_I As String = Format(Me.txtFechaI.Fecha, "yyyyMMdd")
        Dim sFecha_F As String = Format(Me.txtFechaF.Fecha, "yyyyMMdd")
        Dim sTipoCaja As String
        If Me.radFacturas.Checked Then
            sQuery = "SELECT     TOP (100) PERCENT FECHA, DOCUMENTO, FOLIO, STATUS, TOTAL, ABONOS, SALDO, FORMA_PAGO " & _
            "FROM  dbo.FACTURAS_CAB WHERE CLIENTE = '" & Replace(txtClave.Texto, "'", "''") & "' AND FECHA BETWEEN '" & sFecha_I & "' AND '" & sFecha_F & "' ORDER BY ID"
        ElseIf Me.radRemisiones.Checked Then
            sQuery = "SELECT     TOP (100) PERCENT FECHA, DOCUMENTO, FOLIO, STATUS, TOTAL, ABONOS, SALDO, FORMA_PAGO " & _
            "FROM  dbo.REMISIONES_CAB WHERE CLIENTE = '" & Replace(txtClave.Texto, "'", "''") & "' AND FECHA BETWEEN '" & sFecha_I & "' AND '" & sFecha_F & "' ORDER BY ID"
        ElseIf Me.radPOS.Checked Then

            ' TIPOCAJA is read from the DATOS section of Conf.ini with VENTASCOBRO as the default.
            ' A missing key therefore reads CABEZAS, and any other value reads CABEZAS_PAGOS.
            sTipoCaja = ObtenerDatosIni(AppPath() & "\" & "Conf.ini", "DATOS", "TIPOCAJA", "VENTASCOBRO")
            If sTipoCaja = "VENTASCOBRO" Then

                sQuery = "SELECT     TOP (100) PERCENT FECHA, TIPO, FOLIO, STATUS, TOTAL, FORMA_PAGO  " & _
                "FROM dbo.CABEZAS WHERE CLIENTE = '" & Replace(txtClave.Texto, "'", "''") & " 'AND FECHA BETWEEN '" & sFecha_I & "' AND '" & sFecha_F & "' ORDER BY ID"
            Else
                sQuery = "SELECT     TOP (100) PERCENT FECHA, TIPO, FOLIO, STATUS, TOTAL, FORMA_PAGO  " & _
               "FROM dbo.CABEZAS_PAGOS WHERE CLIENTE = '" & Replace(txtClave.Texto, "'", "''") & " 'AND FECHA BETWEEN '" & sFecha_I & "' AND '" & sFecha_F & "' ORDER BY ID"
            End If
        End If
        ' The wait cursor is shown during the query and restored only after the table is bound.
        Me.Cursor = Cursors.WaitCursor

        clsCnn = New clsConexiones.clsConexiones
        cnn = New SqlClient.SqlConnection

        clsCnn.Conexion(cnn)


        GridDT = New DataTable
        GridDT = clsCnn.LeerSQL(sQuery, cnn)
        cnn.Close()
        Me.gridHistorico.DataSource = GridDT
        Me.Cursor = Cursors.Default
        ' Only the invoice and delivery-note queries select ABONOS and SALDO. The POS queries lack
        ' those columns, so they get no such formatting.
        If Me.radFacturas.Checked Then
            Me.gridHistorico.Columns("ABONOS").DefaultCellStyle.Format = "#,##0.00"
            Me.gridHistorico.Columns("ABONOS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.gridHistorico.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            Me.gridHistorico.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ElseIf Me.radRemisiones.Checked Then
            Me.gridHistorico.Columns("ABONOS").DefaultCellStyle.Format = "#,##0.00"
            Me.gridHistorico.Columns("ABONOS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.gridHistorico.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            Me.gridHistorico.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ElseIf Me.radPOS.Checked Then

        End If


        ' TOTAL and FECHA appear in all three query shapes, so they are formatted whatever the
        ' choice.
        Me.gridHistorico.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
        Me.gridHistorico.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Me.gridHistorico.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"

    End Sub


    ''' <summary>
    ''' Applies only when the text is exactly 10 characters long. Backspace passes through so text
    ''' can be shortened, and any other key has its character replaced by Chr(0).
    ''' </summary>
    Private Sub cboClasificacion_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cboClasificacion.KeyPress
        If Len(cboClasificacion.Text) = 10 Then
            If e.KeyChar = Chr(Keys.Back) Then
                e.Handled = False
                Exit Sub
            End If
            e.Handled = True
            e.KeyChar = Chr(0)
            e.Handled = False
        End If
    End Sub

    ''' <summary>
    ''' Same 10-character rule as cboClasificacion_KeyPress, applied to the zone box.
    ''' </summary>
    Private Sub cboZona_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cboZona.KeyPress
        If Len(cboZona.Text) = 10 Then
            If e.KeyChar = Chr(Keys.Back) Then
                e.Handled = False
                Exit Sub
            End If
            e.Handled = True
            e.KeyChar = Chr(0)
            e.Handled = False
        End If
    End Sub

    Private Sub tabCuentas_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' A new account needs the customer's RFC. The list is reloaded only when frmCuentas reports
    ''' Ok, so cancelling the dialog leaves the list as it was.
    ''' </summary>
    Private Sub bntNuevaCuenta_Click(sender As System.Object, e As System.EventArgs) Handles bntNuevaCuenta.Click
        If txtRFC.Texto = "" Then Exit Sub
        Dim frm As frmCuentas
        frm = New frmCuentas
        frm.RFC = txtRFC.Texto
        frm.Nombre = txtNombre.Texto
        frm.ShowDialog()
        If frm.Ok Then
            CuentasBancarias()
        End If

    End Sub

    ''' <summary>
    ''' Opens frmCuentas in edit mode for the selected account's ID. If no row is selected, the
    ''' exception from reading CurrentRow is caught and nothing happens.
    ''' </summary>
    Private Sub btnVerCuenta_Click(sender As System.Object, e As System.EventArgs) Handles btnVerCuenta.Click
        If txtRFC.Texto = "" Then Exit Sub
        Dim ID As Long
        Try
            ID = gridCuentas.Item("ID", gridCuentas.CurrentRow.Index).Value

            Dim frm As frmCuentas
            frm = New frmCuentas
            frm.RFC = txtRFC.Texto
            frm.Nombre = txtNombre.Texto
            frm.Editar = True
            frm.IDCuenta = ID
            frm.ShowDialog()
            If frm.Ok Then
                CuentasBancarias()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The confirmation defaults to No (DefaultButton2), so pressing Enter does not delete.
    ''' </summary>
    Private Sub btnEliminarCuenta_Click(sender As System.Object, e As System.EventArgs) Handles btnEliminarCuenta.Click
        If txtRFC.Texto = "" Or gridCuentas.CurrentRow Is Nothing Then Exit Sub
        Dim ID As Long
        Dim clsCnn As clsConexiones.clsConexiones
        Dim cnn As SqlClient.SqlConnection

        Try
            ID = gridCuentas.Item("ID", gridCuentas.CurrentRow.Index).Value
            If MsgBox("¿Deseas eliminar la cuenta " & gridCuentas.Item("CUENTA", gridCuentas.CurrentRow.Index).Value & "?", MsgBoxStyle.Question + vbYesNo + MsgBoxStyle.DefaultButton2) = vbNo Then Exit Sub

            clsCnn = New clsConexiones.clsConexiones
            cnn = New SqlClient.SqlConnection

            clsCnn.Conexion(cnn)

            ' Deletes by the numeric ID of the selected row. The list is then reloaded before the
            ' success message so the grid no longer shows the account.
            clsCnn.EjecutaSQL("DELETE FROM CUENTAS WHERE ID=" & ID, cnn)

            cnn.Close()
            CuentasBancarias()

            Mensaje.Mensaje("Cuenta eliminada con éxito", "", True, False, True)
        Catch ex As Exception
            If cnn IsNot Nothing Then cnn.Close()
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub

    ''' <summary>
    ''' The timer disables itself first, so the focus moves to the name box only once per Enabled =
    ''' True.
    ''' </summary>
    Private Sub tmrDes_Tick(sender As System.Object, e As System.EventArgs) Handles tmrDes.Tick
        Me.tmrDes.Enabled = False
        Me.txtNombre.Enfoca()
    End Sub

    Private Sub btnEtiquetas_Click(sender As System.Object, e As System.EventArgs) Handles btnEtiquetas.Click
        EtiquetasManuel()
    End Sub

    Private Sub EtiquetasManuel()
        Dim Cuantas As Integer = 1
        If Val(Cuantas) < 1 Then

            Exit Sub
        End If
        '-->ESTO ES PARA IMPRIMIR ETIQUETAS
        Dim sArchivo As String
        Dim hArchivo As Integer
        Dim textline As String
        Dim Buffer As String
        Dim sImpresora As String


        Dim Descripcion1 As String
        Dim Descripcion2 As String
        Dim Precio1 As Double
        Dim Codigo As String

        ' The label template EtiquetaC.prn must sit in the application folder. If it is missing,
        ' the user is told and nothing is sent to the printer.
        sArchivo = AppPath() & "\EtiquetaC.prn"

        If Not System.IO.File.Exists(sArchivo) Then
            Mensaje.Mensaje("No se encontro el formato de impresión de etiqueta en la ruta", sArchivo, True, False, True)
            Exit Sub
        End If

        ' LineInput strips each line ending, so every line is rejoined with vbNewLine and the
        ' buffer ends with CRLF line breaks.
        hArchivo = FreeFile()
        Buffer = ""
        FileOpen(hArchivo, sArchivo, OpenMode.Input, OpenAccess.Read)
        While Not EOF(hArchivo)
            textline = LineInput(hArchivo)
            Buffer = Buffer & textline & vbNewLine
        End While
        FileClose({hArchivo})

        '-->aqui se leemos el buffer con los registros 
        Dim Etiqueta As String
        Dim mPrinter As RawPrinterHelper

        mPrinter = New RawPrinterHelper

        ' The printer name comes from the IMPRESORAETIQUETAS key of the DATOS section in Conf.ini,
        ' falling back to the built-in default.
        sImpresora = ObtenerDatosIni(AppPath() & "\" & "Conf.ini", "DATOS", "IMPRESORAETIQUETAS", "4BARCODE 4B-2054L")

        mPrinter.OpenPrint(sImpresora)


        ' The customer code fills CODIGO and the name fills DESCRIPCION1. DESCRIPCION2 becomes
        ' empty, and Precio1 keeps its default 0, so PRECIO1 prints as 0.00.
        Codigo = txtClave.Texto
        Descripcion1 = txtNombre.Texto

        Descripcion2 = Descripcion1

        Etiqueta = Reemplazar(Buffer, Descripcion2, "", Precio1, Codigo, Cuantas)

        ' The whole substituted template is sent as one raw string between OpenPrint and
        ' ClosePrint.
        mPrinter.SendStringToPrinter(sImpresora, Etiqueta)

        mPrinter.ClosePrint()

    End Sub

    ''' <summary>
    ''' Returns the template with its placeholder words replaced by the given values and with the
    ''' print quantity set through P1.
    ''' </summary>
    Private Function Reemplazar(Cadena As String, Descripcion1 As String, Descripcion2 As String, Precio1 As Double, Codigo As String, Cuantas As Integer) As String
        ' The placeholders are replaced in this order across the whole text. Text inserted by an
        ' earlier step is also searched by later ones, so a name containing CODIGO is changed
        ' too; P1 goes first, so a P1 inside the name or code is kept.
        '-->VEECES QUE SE IMPRIME LA ETIQUETA 
        ' Str leaves a leading space for the sign, and Trim removes it. With Cuantas = 3, Str
        ' gives " 3" and P1 becomes P3.
        Cadena = Replace(Cadena, "P1", "P" & Trim(Str(Cuantas)))
        Cadena = Replace(Cadena, "DESCRIPCION1", Descripcion1)

        Cadena = Replace(Cadena, "DESCRIPCION2", Descripcion2)
        ' Format uses the thousands and decimal separators of the current culture, so 1234.5 gives
        ' 1,234.50 under an English culture.
        Cadena = Replace(Cadena, "PRECIO1", Format(Precio1, "#,##0.00"))
        '-->CAPTURA EL CODIGO EN EL SCANER
        Cadena = Replace(Cadena, "CODIGO", Codigo)
        Reemplazar = Cadena
    End Function

    ''' <summary>
    ''' Asks clsConexiones.Siguiente for the next customer key and overwrites whatever code was in
    ''' txtClave.
    ''' </summary>
    Private Sub imgNext_Click(sender As System.Object, e As System.EventArgs) Handles imgNext.Click
        Dim s As New clsConexiones.clsConexiones
        txtClave.Texto = s.Siguiente(clsConexiones.clsConexiones.eSiguiente.Cliente)
    End Sub

 
    ''' <summary>
    ''' Clicking the label toggles whether the next-code button imgNext is visible.
    ''' </summary>
    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click
        If Me.imgNext.Visible Then
            Me.imgNext.Visible = False
        Else
            Me.imgNext.Visible = True
        End If
    End Sub
End Class
