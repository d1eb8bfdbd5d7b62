' Code-behind for the customer form: it loads a customer's receivables, document history and sale
' lines into grids, manages the customer's bank accounts, prints a customer label and picks a
' customer image. Each query handler builds SQL text from the customer key in txtClave and from
' date pickers, opens a connection through clsConexiones, reads a DataTable, and closes the
' connection before binding the table to a grid. Column formats and widths are set after binding,
' because the grid columns only exist once DataSource is assigned. The bank-account handlers share
' the grid gridCuentas and refresh it through CuentasBancarias after any change.
Partial Public Class frmClientesGartevik
    Inherits System.Windows.Forms.Form

    Private Sub btnRefreshCxC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshCxC.Click
        Dim SQL As String
        Dim Statusg As String
        Dim CargosTot As Double
        Dim AbonosTot As Double
        Dim SaldoTot As Double

        If cboTipoMov.Text = "PENDIENTES" Then
            Statusg = " AND Saldo <> 0 "
        ElseIf cboTipoMov.Text = "SALDADOS" Then
            Statusg = " AND SALDO = 0 AND STATUS='A'"
        ElseIf cboTipoMov.Text = "TODOS" Then
            Statusg = ""
        End If

        Dim Fecha1 As String, Fecha2 As String

        ' The yyyyMMdd form (for example 20240315) is read by SQL Server as a date regardless of
        ' regional settings, so BETWEEN compares real dates and includes both ends.
        Fecha1 = txtFechaIni.Fecha.ToString("yyyyMMdd")
        Fecha2 = txtFechaFin.Fecha.ToString("yyyyMMdd")

        ' Apostrophes in the customer key are doubled so the key stays inside its quoted literal;
        ' for example O'NEIL becomes O''NEIL.
        SQL = "SELECT     FECHA, FECHA_VENC, REFERENCIA, DOCUMENTO, CARGO, ABONO, SALDO, STATUS " & _
        " FROM CXC " & _
        " WHERE  CABEZA=1  AND CLIENTE = '" & Replace(txtClave.Texto, "'", "''") & "' AND FECHA BETWEEN '" & Fecha1 & "' and '" & Fecha2 & "'"

        If Len(Statusg) > 0 Then SQL = SQL & Statusg

        SQL = SQL & " ORDER BY ID"


        Dim dt As New DataTable
        Dim Con As New clsConexiones.clsConexiones
        Dim SqlCon As New SqlClient.SqlConnection
        Dim dr As DataRow

        ' If no connection is obtained, the handler returns before touching the grid or the total
        ' boxes, so they keep their previous values.
        If Con.Conexion(SqlCon) = False Then Return

        dt = Con.LeerSQL(SQL, SqlCon)

        SqlCon.Close()

        ' The totals are summed in memory from the already-read rows. For example, three rows with
        ' CARGO 100, 0 and 50 give txtCargos = 150; an empty result leaves all three totals at 0.
        For Each dr In dt.Rows
            CargosTot += dr("CARGO")
            AbonosTot += dr("ABONO")
            SaldoTot += dr("SALDO")
        Next


        txtCargos.Valor = CargosTot
        txtAbonos.Valor = AbonosTot
        txtSaldoTot.Valor = SaldoTot

        gridCxC.DataSource = dt
        gridCxC.Refresh()

        ' These formats and widths are applied after binding because the columns are generated
        ' from the DataTable when DataSource is set.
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

    Private Sub txtMunicipio_txtGotFocus() Handles txtMunicipio.txtGotFocus
        ' The municipality is prefilled from the locality only when it is still empty, so a value
        ' typed earlier is never overwritten.
        If Len(txtMunicipio.Texto) = 0 Then txtMunicipio.Texto = txtLocalidad.Texto
    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        Try

            ' ID and FOLIO are read from the current row by column name; if there is no current
            ' row or either column is missing, the exception goes to the outer Catch and the
            ' handler ends without a message.
            Dim IDVenta As Long = Grid.Item(Grid.Columns("ID").Index, Grid.CurrentRow.Index).Value
            Dim Folio As Double = Grid.Item(Grid.Columns("FOLIO").Index, Grid.CurrentRow.Index).Value

            Dim Con As New clsConexiones.clsConexiones
            Dim SqlCon As New SqlClient.SqlConnection
            Dim dt As DataTable

            Call Con.Conexion(SqlCon)

            Dim SQL As String
            ' Joins the sale header to its lines by IDVENTA and to INVENTARIO by CODIGO, so a line
            ' whose code is absent from INVENTARIO is not shown. Lines are kept in insertion order
            ' by PARTIDAS.ID.
            SQL = "SELECT     TOP (100) PERCENT dbo.PARTIDAS.CANTIDAD, " & _
            "dbo.PARTIDAS.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.PARTIDAS.PRECIO_CON_DESC AS PRECIO, " & _
            " dbo.PARTIDAS.TOTAL " & _
            "FROM dbo.CABEZAS INNER JOIN " & _
            "dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA INNER JOIN " & _
            " dbo.INVENTARIO ON dbo.PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO " & _
            " WHERE dbo.CABEZAS.ID = " & IDVenta & _
            " ORDER BY dbo.PARTIDAS.ID"

            ' The Finally closes the connection whether or not the read succeeds; a read failure
            ' still reaches the outer Catch.
            Try
                dt = Con.LeerSQL(SQL, SqlCon)
            Finally
                SqlCon.Close()
            End Try

            gridDetalle.DataSource = dt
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

        End Try
    End Sub

    Private Sub btnRefreshLinea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshLinea.Click

            Dim pFechaIni As String = Format(txtFechaI.Fecha, "yyyyMMdd")
            Dim pFechaFin As String = Format(txtFechaF.Fecha, "yyyyMMdd")

        Dim SQL As String
        ' The radio buttons choose the source table. Invoices and delivery notes share one column
        ' list, while the POS tables return TIPO instead of DOCUMENTO and have no ABONOS or SALDO.
        If radFacturas.Checked Then


            SQL = "SELECT     TOP (100) PERCENT FECHA, DOCUMENTO, FOLIO, " & _
            "STATUS, TOTAL, ABONOS, SALDO, FORMA_PAGO" & _
            " FROM  dbo.FACTURAS_CAB" & _
            " WHERE CLIENTE = '" & Replace(txtClave.Texto, "'", "''") & "' AND FECHA BETWEEN '" & pFechaIni & "' AND '" & pFechaFin & "' ORDER BY ID"
        ElseIf radRemisiones.Checked Then

            SQL = "SELECT     TOP (100) PERCENT FECHA, DOCUMENTO, FOLIO, " & _
            "STATUS, TOTAL, ABONOS, SALDO, FORMA_PAGO" & _
            " FROM  dbo.REMISIONES_CAB" & _
            " WHERE CLIENTE = '" & Replace(txtClave.Texto, "'", "''") & "' AND FECHA BETWEEN '" & pFechaIni & "' AND '" & pFechaFin & "' ORDER BY ID"

        ElseIf radPOS.Checked Then

            ' The POS table depends on the TIPOCAJA key under DATOS in Conf.ini, with VENTASCOBRO
            ' passed as the last argument. The value VENTASCOBRO selects CABEZAS, and any other
            ' value selects CABEZAS_PAGOS.
            Dim TipoCaja As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTASCOBRO")

            If TipoCaja = "VENTASCOBRO" Then
                SQL = "SELECT     TOP (100) PERCENT FECHA, TIPO, FOLIO, " & _
                "STATUS, TOTAL, FORMA_PAGO " & _
                " FROM dbo.CABEZAS" & _
                " WHERE CLIENTE = '" & Replace(txtClave.Texto, "'", "''") & " 'AND FECHA BETWEEN '" & pFechaIni & "' AND '" & pFechaFin & "' ORDER BY ID"
            Else
                SQL = "SELECT     TOP (100) PERCENT FECHA, TIPO, FOLIO, " & _
                "STATUS, TOTAL, FORMA_PAGO " & _
                " FROM dbo.CABEZAS_PAGOS" & _
                " WHERE CLIENTE = '" & Replace(txtClave.Texto, "'", "''") & " 'AND FECHA BETWEEN '" & pFechaIni & "' AND '" & pFechaFin & "' ORDER BY ID"
            End If


        End If

        ' The wait cursor covers only the query and the binding; it is reset before the columns
        ' are formatted.
        Me.Cursor = Cursors.WaitCursor

        Dim Con As New clsConexiones.clsConexiones
        Dim SqlCon As New SqlClient.SqlConnection

        Call Con.Conexion(SqlCon)
        Dim Dt As New DataTable

        Dt = Con.LeerSQL(SQL, SqlCon)
        SqlCon.Close()

        gridHistorico.DataSource = Dt

        Me.Cursor = Cursors.Default

        ' ABONOS and SALDO are formatted only for invoices and delivery notes, since the POS
        ' queries do not return those columns. TOTAL and FECHA exist in all three result sets and
        ' are formatted for every choice.
        If radFacturas.Checked Then
            gridHistorico.Columns("ABONOS").DefaultCellStyle.Format = "#,##0.00"
            gridHistorico.Columns("ABONOS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridHistorico.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            gridHistorico.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ElseIf radRemisiones.Checked Then
            gridHistorico.Columns("ABONOS").DefaultCellStyle.Format = "#,##0.00"
            gridHistorico.Columns("ABONOS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridHistorico.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
            gridHistorico.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ElseIf radPOS.Checked Then
        End If

            gridHistorico.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
            gridHistorico.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            gridHistorico.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"

    End Sub

    Private Sub cboClasificacion_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboClasificacion.KeyPress

        ' When the text already has 10 characters, every key except backspace (Chr(8)) is turned
        ' into Chr(0), so nothing is inserted while deleting still works. e.Handled ends as False,
        ' so the block comes only from replacing KeyChar.
        If Len(cboClasificacion.Text) = 10 Then
            Select Case e.KeyChar
                Case Chr(8)
                    e.Handled = False
                Case Else
                    e.Handled = True
                    e.KeyChar = Chr(0)
                    e.Handled = False
                    Exit Sub
            End Select
            e.Handled = False
        End If

    End Sub

    Private Sub cboZona_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboZona.KeyPress

        ' Same 10-character limit as cboClasificacion_KeyPress: backspace passes, and any other
        ' key is blanked to Chr(0).
        If Len(cboZona.Text) = 10 Then
            Select Case e.KeyChar
                Case Chr(8)
                    e.Handled = False
                Case Else
                    e.Handled = True
                    e.KeyChar = Chr(0)
                    e.Handled = False
                    Exit Sub
            End Select
            e.Handled = False
        End If

    End Sub

    Private Sub tabCuentas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub bntNuevaCuenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntNuevaCuenta.Click

        ' Accounts are tied to the customer's RFC, so nothing opens until an RFC has been entered.
        If txtRFC.Texto = "" Then
            Return
        End If

        Dim Objeto As New frmCuentas

        Objeto.RFC = txtRFC.Texto
        Objeto.Nombre = txtNombre.Texto

        Objeto.ShowDialog()

        ' The account list is reloaded only when the dialog reports Ok, so a cancelled dialog
        ' leaves the grid as it was.
        If Objeto.Ok Then CuentasBancarias()


    End Sub

    Private Sub btnVerCuenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerCuenta.Click

        If txtRFC.Texto = "" Then
            Return
        End If

        Try

            Dim IDCuenta As Long
            ' If gridCuentas has no current row, this line throws, and the empty Catch ends the
            ' handler without opening the dialog.
            IDCuenta = gridCuentas.Item("ID", gridCuentas.CurrentRow.Index).Value

            Dim Objeto As New frmCuentas

            Objeto.RFC = txtRFC.Texto
            Objeto.Nombre = txtNombre.Texto
            ' Editar and IDCuenta are set before ShowDialog so the dialog opens on the selected
            ' account rather than on a new one.
            Objeto.Editar = True
            Objeto.IDCuenta = IDCuenta

            Objeto.ShowDialog()

            If Objeto.Ok Then CuentasBancarias()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnEliminarCuenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminarCuenta.Click

        If txtRFC.Texto = "" Or gridCuentas.CurrentRow Is Nothing Then
            Return
        End If

        Try

            Dim IDCuenta As Long
            IDCuenta = gridCuentas.Item("ID", gridCuentas.CurrentRow.Index).Value

            ' DefaultButton2 makes No the default answer, so pressing Enter cancels the deletion.
            If MsgBox("¿Deseas eliminar la cuenta " & gridCuentas.Item("CUENTA", gridCuentas.CurrentRow.Index).Value & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub

            Dim oCon As New clsConexiones.clsConexiones
            Dim SqlCon As New SqlClient.SqlConnection

            oCon.Conexion(SqlCon)
            Try
                ' The row is deleted by its numeric ID; the Finally closes the connection even if
                ' the DELETE fails, and the failure then reaches the Catch, which shows
                ' ex.Message.
                oCon.EjecutaSQL("DELETE FROM CUENTAS WHERE ID=" & IDCuenta, SqlCon)
            Finally
                SqlCon.Close()
            End Try
            CuentasBancarias()

            Mensaje.Mensaje("Cuenta eliminada con éxito", "", True, False, True)

        Catch ex As Exception
            Mensaje.Mensaje("No se pudo eliminar la cuenta", ex.Message, True, False, True)
        End Try


    End Sub

    Private Sub tmrDes_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDes.Tick
        ' The timer is disabled before focusing, so it fires only once each time it is enabled.
        tmrDes.Enabled = False

        txtNombre.Enfoca()
    End Sub

    Private Sub btnEtiquetas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEtiquetas.Click
        EtiquetasManuel()
    End Sub

    Private Sub EtiquetasManuel()

        ' The label count is fixed at 1, so the check below never exits and Reemplazar leaves the
        ' P1 token of the template as it is.
        Dim Cuantas As Integer = 1

        If Val(Cuantas) < 1 Then Exit Sub

        Dim Plantilla As String = AppPath() & "\EtiquetaC.prn"
        If Not System.IO.File.Exists(Plantilla) Then
            Mensaje.Mensaje("No se encontro el formato de impresión de etiqueta en la ruta", Plantilla, True, False, True)
            Exit Sub
        End If

        Dim Archivo As Integer
        Archivo = FreeFile()
        Dim A2 As String = ""

        ' The template is read line by line, and each line is rebuilt with vbCrLf, so the text
        ' sent to the printer always uses CR+LF line ends, including after the last line.
        FileOpen(Archivo, Plantilla, OpenMode.Input, OpenAccess.Read)
        Do While Not EOF(Archivo)
            Dim Val As String
            Val = LineInput(Archivo)
            A2 = A2 & Val & vbCrLf
        Loop
        FileClose(Archivo)

        Dim Cuenta As New RawPrinterHelper
        ' The printer name comes from the IMPRESORAETIQUETAS key under DATOS in Conf.ini; the
        ' fourth argument is passed when looking it up.
        Dim NomImpresora As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAETIQUETAS", "4BARCODE 4B-2054L")
        Cuenta.OpenPrint(NomImpresora)

        Dim Codigo As String = txtClave.Texto
        Dim Nombre As String = txtNombre.Texto

        ' The customer name fills DESCRIPCION1, DESCRIPCION2 is blanked, and PRECIO1 becomes 0.00;
        ' the customer key goes into CODIGO.
        A2 = Reemplazar(A2, Nombre, "", 0, Codigo, Cuantas)

        Cuenta.SendStringToPrinter(NomImpresora, A2)
        Cuenta.ClosePrint()


    End Sub

    Private Function Reemplazar(ByVal Cadena As String, ByVal Descripcion1 As String, ByVal Descripcion2 As String, ByVal Precio1 As Double, ByVal Codigo As String, ByVal Cuantas As Integer) As String

        ' Str puts a leading space before positive numbers, which Trim removes. For example,
        ' Cuantas = 3 turns "P1" into "P3", and Cuantas = 1 leaves "P1" unchanged. This runs
        ' first, so a "P1" inside the inserted name or code is left as it is.
        Reemplazar = Replace(Cadena, "P1", "P" & Trim(Str(Cuantas)))
        ' Each replacement runs on the output of the previous one. A name inserted here that
        ' contains the word CODIGO is therefore turned into the code at the last step.
        Reemplazar = Replace(Reemplazar, "DESCRIPCION1", Descripcion1)
        Reemplazar = Replace(Reemplazar, "DESCRIPCION2", Descripcion2)
        ' With Precio1 = 1234.5, the format #,##0.00 gives 1,234.50, using the current culture's
        ' separators.
        Reemplazar = Replace(Reemplazar, "PRECIO1", Format(Precio1, "#,##0.00"))
        Reemplazar = Replace(Reemplazar, "CODIGO", Codigo)

    End Function

    Private Sub imgNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgNext.Click
        Dim cnn As New clsConexiones.clsConexiones
        ' The key box is filled with whatever Siguiente returns for the Cliente kind; nothing else
        ' on the form is changed.
        txtClave.Texto = cnn.Siguiente(clsConexiones.clsConexiones.eSiguiente.Cliente)
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' Clicking the label shows or hides the next-key button.
        If imgNext.Visible Then imgNext.Visible = False Else imgNext.Visible = True
    End Sub

    Private Sub btnImagen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImagen.Click

        Dim oFile As New OpenFileDialog
        oFile.Filter = "Archivo de imágen (*.png)|*.png"
        oFile.Multiselect = False
        oFile.CheckFileExists = True
        oFile.Title = "Selección del archivo"
        Dim sRutaIni As String = AppPath() & "\Galeria"
        oFile.InitialDirectory = sRutaIni
        oFile.ShowDialog()
        ' A cancelled dialog leaves FileName empty, so the handler exits without changing the
        ' image or the text box.
        If oFile.FileName = "" Then Exit Sub

        Dim Ruta As String = oFile.FileName

        ' The image is loaded straight from the chosen file, and Image.FromFile keeps that file
        ' open for as long as the image is in use.
        Me.Img1.Image = Image.FromFile(Ruta.Replace("\", IO.Path.DirectorySeparatorChar))

        Ruta = System.IO.Path.GetFileName(Ruta)
        ' The last four characters are removed to drop the extension; for example, logo.png
        ' becomes logo, which is then shown in txtTxt1.
        Ruta = Mid(Ruta, 1, Len(Ruta) - 4)

        Me.txtTxt1.Texto = Ruta

    End Sub

End Class
