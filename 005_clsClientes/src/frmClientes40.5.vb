' Drives the customer form's history tab, its bank-account tab and a label printout.
' Double-clicking a row of Grid loads that sale's line items into gridDetalle. btnRefreshLinea
' fills gridHistorico with invoices, delivery notes or point-of-sale tickets for the customer key
' in txtClave, limited to a date range. The account buttons open frmCuentas or delete from
' CUENTAS, then reload the list through CuentasBancarias. Each query opens its own connection
' through clsConexiones and closes it afterwards, and settings such as the till type and the label
' printer are read from Conf.ini in the application folder.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports System.IO


Partial Public Class frmClientes40
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the line items of the sale in the current row of Grid. It joins PARTIDAS to its header
    ''' in CABEZAS and to INVENTARIO for the description, ordered by line ID.
    ''' </summary>
    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        ' Without a current row there is no ID to read, so the handler ends before any query runs.
        If Grid.CurrentRow Is Nothing Then Exit Sub
        Try

            Dim Conx As New clsConexiones.clsConexiones
            Dim Cnn As New SqlConnection
            Dim dTA As DataTable
            Dim SQL As String
            ' The header ID comes from the hidden-or-visible "ID" column of Grid and is
            ' concatenated straight into the WHERE clause as a number.
            Dim idventa As Long = Grid(Grid.Columns("ID").Index, Grid.CurrentRow.Index).Value
            Dim CodigoCaja As Double = Grid(Grid.Columns("FOLIO").Index, Grid.CurrentRow.Index).Value

            Conx.Conexion(Cnn)

            SQL = "SELECT     TOP (100) PERCENT dbo.PARTIDAS.CANTIDAD, dbo.PARTIDAS.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.PARTIDAS.PRECIO_CON_DESC AS PRECIO, " & _
                   " dbo.PARTIDAS.TOTAL FROM dbo.CABEZAS INNER JOIN dbo.PARTIDAS ON dbo.CABEZAS.ID = dbo.PARTIDAS.IDVENTA INNER JOIN " & _
                   " dbo.INVENTARIO ON dbo.PARTIDAS.CODIGO = dbo.INVENTARIO.CODIGO " & _
                   " WHERE dbo.CABEZAS.ID = " & idventa & " ORDER BY dbo.PARTIDAS.ID"

            Try
                dTA = Conx.LeerSQL(SQL, Cnn)
            Finally
                ' The connection is closed in Finally so that it is released even if LeerSQL
                ' throws. The outer Catch then handles the error.
                Cnn.Close()
            End Try

            gridDetalle.DataSource = dTA
            gridDetalle.Refresh()
            With gridDetalle
                ' These column names only exist because of the aliases in the SELECT, for example
                ' PRECIO_CON_DESC AS PRECIO. Renaming an alias makes this lookup throw, which
                ' lands in the Catch.
                .Columns("PRECIO").DefaultCellStyle.Format = "#,##0.00"
                .Columns("PRECIO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
                .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns("CANTIDAD").Width = 50
                .Columns("DESCRIPCION").Width = 200
            End With
        Catch ex As Exception
            ' On any failure the detail grid is emptied, so stale lines from a previous sale are
            ' not left on screen.
            gridDetalle.DataSource = Nothing
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub


    ''' <summary>
    ''' Reloads the customer's document history between the two dates from the table chosen by the
    ''' radio buttons.
    ''' </summary>
    Private Sub btnRefreshLinea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshLinea.Click
        ' Dates are turned into yyyyMMdd text; for example, 5 March 2024 becomes '20240305', which
        ' the BETWEEN compares against FECHA.
        Dim FechaI As String = Format(txtFechaI.Fecha, "yyyyMMdd")
        Dim FechaF As String = Format(txtFechaF.Fecha, "yyyyMMdd")
        Dim SQL As String
        ' Each single quote in the key is doubled so that a key such as O'NEIL stays inside the
        ' quoted literal as O''NEIL.
        Dim Clave As String = Replace(txtClave.Texto, "'", "''")

        If radFacturas.Checked Then

            SQL = "SELECT     TOP (100) PERCENT FECHA, DOCUMENTO, FOLIO, STATUS, TOTAL, ABONOS, SALDO, FORMA_PAGO FROM  dbo.FACTURAS_CAB" & _
                  " WHERE CLIENTE = '" & Clave & "' AND FECHA BETWEEN '" & FechaI & "' AND '" & FechaF & "' ORDER BY ID"

        ElseIf radRemisiones.Checked Then

            SQL = "SELECT     TOP (100) PERCENT FECHA, DOCUMENTO, FOLIO, STATUS, TOTAL, ABONOS, SALDO, FORMA_PAGO FROM  dbo.REMISIONES_CAB" & _
                  " WHERE CLIENTE = '" & Clave & "' AND FECHA BETWEEN '" & FechaI & "' AND '" & FechaF & "' ORDER BY ID"

        ElseIf radPOS.Checked Then

            ' The till type defaults to VENTASCOBRO when Conf.ini has no TIPOCAJA entry. Any other
            ' value switches the query from CABEZAS to CABEZAS_PAGOS.
            Dim TipoCaja As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "TIPOCAJA", "VENTASCOBRO")
            If TipoCaja = "VENTASCOBRO" Then
                SQL = "SELECT     TOP (100) PERCENT FECHA, TIPO, FOLIO, STATUS, TOTAL, FORMA_PAGO  FROM dbo.CABEZAS" & _
                     " WHERE CLIENTE = '" & Clave & " 'AND FECHA BETWEEN '" & FechaI & "' AND '" & FechaF & "' ORDER BY ID"
            Else
                SQL = "SELECT     TOP (100) PERCENT FECHA, TIPO, FOLIO, STATUS, TOTAL, FORMA_PAGO  FROM dbo.CABEZAS_PAGOS" & _
                     " WHERE CLIENTE = '" & Clave & " 'AND FECHA BETWEEN '" & FechaI & "' AND '" & FechaF & "' ORDER BY ID"
            End If

        End If

        Me.Cursor = Cursors.WaitCursor

        Dim Conx As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        Dim dTA As New DataTable

        ' No Catch here: a query error still closes the connection and restores the cursor in
        ' Finally, then propagates to the caller.
        Try
            Conx.Conexion(Cnn)

            dTA = Conx.LeerSQL(SQL, Cnn)
        Finally
            Cnn.Close()
            Me.Cursor = Cursors.Default
        End Try

        gridHistorico.DataSource = dTA

        Me.Cursor = Cursors.Default

        ' ABONOS and SALDO are returned only by the FACTURAS_CAB and REMISIONES_CAB queries. The
        ' POS branch selects neither, so it formats nothing extra.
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


        ' TOTAL and FECHA appear in every branch's SELECT, so they are formatted unconditionally.
        gridHistorico.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
        gridHistorico.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        gridHistorico.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"

    End Sub

    ''' <summary>
    ''' Once the text reaches 10 characters, any key other than Backspace is replaced with the null
    ''' character so nothing more is inserted. Backspace still passes through so the user can
    ''' shorten the text.
    ''' </summary>
    Private Sub cboClasificacion_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboClasificacion.KeyPress
        If Len(cboClasificacion.Text) = 10 Then

            Select Case e.KeyChar
                Case Microsoft.VisualBasic.ChrW(Keys.Back)
                    e.Handled = False
                Case Else
                    e.Handled = True
                    e.KeyChar = Microsoft.VisualBasic.ChrW(0)
                    e.Handled = False
            End Select

        End If
    End Sub


    ''' <summary>
    ''' Same 10-character limit as cboClasificacion, applied to the zone combo.
    ''' </summary>
    Private Sub cboZona_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboZona.KeyPress

        If Len(cboZona.Text) = 10 Then

            Select Case e.KeyChar
                Case Microsoft.VisualBasic.ChrW(Keys.Back)
                    e.Handled = False
                Case Else
                    e.Handled = True
                    e.KeyChar = Microsoft.VisualBasic.ChrW(0)
                    e.Handled = False
            End Select

        End If
    End Sub


    Private Sub tabCuentas_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Opens the account editor for a new account of the current customer. An empty RFC means no
    ''' customer is loaded, so nothing happens.
    ''' </summary>
    Private Sub bntNuevaCuenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntNuevaCuenta.Click

        If txtRFC.Texto = "" Then Exit Sub
        Dim f As New frmCuentas

        f.RFC = txtRFC.Texto
        f.Nombre = txtNombre.Texto

        f.ShowDialog()

        ' The list is reloaded only when the dialog reports Ok, so cancelling leaves gridCuentas
        ' as it was.
        If f.Ok Then
            CuentasBancarias()
        End If

    End Sub

    ''' <summary>
    ''' Opens the selected account in edit mode. Any exception, such as having no current row in
    ''' gridCuentas, ends the handler without a message.
    ''' </summary>
    Private Sub btnVerCuenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVerCuenta.Click
        If txtRFC.Texto = "" Then Exit Sub
        Dim ID As Long
        Try
            ID = gridCuentas.Item("ID", gridCuentas.CurrentRow.Index).Value

            Dim f As New frmCuentas
            f.RFC = txtRFC.Texto
            f.Nombre = txtNombre.Texto
            f.Editar = True
            f.IDCuenta = ID
            f.ShowDialog()

            If f.Ok Then
                CuentasBancarias()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected account after confirmation and then reloads the account list.
    ''' </summary>
    Private Sub btnEliminarCuenta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEliminarCuenta.Click
        If txtRFC.Texto = "" Or gridCuentas.CurrentRow Is Nothing Then Exit Sub
        Dim ID As Long
        Dim Conx As clsConexiones.clsConexiones
        Dim Cnn As SqlConnection
        Try
            ID = gridCuentas.Item("ID", gridCuentas.CurrentRow.Index).Value
            ' DefaultButton2 makes "No" the default answer, so pressing Enter does not delete.
            If MsgBox("¿Deseas eliminar la cuenta " & gridCuentas.Item("CUENTA", gridCuentas.CurrentRow.Index).Value & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then Exit Sub

            Conx = New clsConexiones.clsConexiones
            Cnn = New SqlConnection
            Conx.Conexion(Cnn)
            Conx.EjecutaSQL("DELETE FROM CUENTAS WHERE ID=" & ID, Cnn)
            Cnn.Close()

            CuentasBancarias()

            Mensaje.Mensaje("Cuenta eliminada con éxito", "", True, False, True)

        Catch ex As Exception
            ' Cnn may still be Nothing if the failure happened before it was created, hence the
            ' check before closing.
            If Cnn IsNot Nothing Then Cnn.Close()
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub

    ''' <summary>
    ''' The timer runs only once per enable: it switches itself off before moving focus to the name
    ''' field.
    ''' </summary>
    Private Sub tmrDes_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDes.Tick
        tmrDes.Enabled = False

        txtNombre.Enfoca()

    End Sub

    Private Sub btnEtiquetas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEtiquetas.Click

        EtiquetasManuel()

    End Sub

    ''' <summary>
    ''' Prints one label for the current customer, sending the raw text of the EtiquetaC.prn
    ''' template with its placeholders filled in.
    ''' </summary>
    Private Sub EtiquetasManuel()

        Dim Precio1 As Double

        Dim Descripcion2 As String
        Dim Cuantas As Integer = 1


        If Val(Cuantas) < 1 Then Exit Sub

        Dim Linea As String


        Dim FpnConfig As String = AppPath() & "\EtiquetaC.prn"
        If File.Exists(FpnConfig) = False Then
            Mensaje.Mensaje("No se encontro el formato de impresión de etiqueta en la ruta", FpnConfig, True, False, True)
            Exit Sub

        End If

        Dim N As Integer = FreeFile()
        Dim FormatoEtiqueta As String = ""

        ' The template is read line by line and rejoined with CRLF, so the text sent to the
        ' printer always ends each line with CRLF, whatever line endings the file used.
        FileOpen(N, FpnConfig, OpenMode.Input, OpenAccess.Read)
        While Not EOF(N)
            Linea = LineInput(N)
            FormatoEtiqueta = FormatoEtiqueta & Linea & vbCrLf
        End While
        FileClose(N)

        Dim Printer As String
        Dim Str As String

        Dim RawPrinter As New RawPrinterHelper
        Dim Pst As String

        ' The printer name comes from IMPRESORAETIQUETAS in Conf.ini, with a built-in default when
        ' the entry is missing.
        Printer = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAETIQUETAS", "4BARCODE 4B-2054L")


        RawPrinter.OpenPrint(Printer)

        Pst = txtClave.Texto

        Descripcion2 = txtNombre.Texto
        ' The customer name fills DESCRIPCION1 and the key fills CODIGO. DESCRIPCION2 is blank,
        ' and Precio1 keeps its default 0, so PRECIO1 prints as 0.00.
        Str = Reemplazar(FormatoEtiqueta, Descripcion2, "", Precio1, Pst, Cuantas)


        RawPrinter.SendStringToPrinter(Printer, Str)
        RawPrinter.ClosePrint()

    End Sub

    ''' <summary>
    ''' Fills the label template by plain text substitution, with the steps applied in the order
    ''' written.
    ''' </summary>
    Private Function Reemplazar(ByVal Cadena As String, ByVal Descripcion1 As String, ByVal Descripcion2 As String, ByVal Precio1 As Double, ByVal Codigo As String, ByVal Cuantas As Integer) As String

        ' The copy count is written after P. Str(3) gives " 3" with a leading space, which Trim
        ' removes, so "P1" becomes "P3"; with Cuantas = 1 it stays "P1".
        Cadena = Replace(Cadena, "P1", "P" & Trim(Str(Cuantas)))
        Cadena = Replace(Cadena, "DESCRIPCION1", Descripcion1)
        Cadena = Replace(Cadena, "DESCRIPCION2", Descripcion2)
        Cadena = Replace(Cadena, "PRECIO1", Format(Precio1, "#,##0.00"))
        ' CODIGO is substituted last, so that word appearing inside an already inserted
        ' description is also replaced by the code.
        Cadena = Replace(Cadena, "CODIGO", Codigo)

        Reemplazar = Cadena

    End Function


    ''' <summary>
    ''' Puts the next customer key produced by Siguiente into the key field.
    ''' </summary>
    Private Sub imgNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgNext.Click
        Dim CnnT As New clsConexiones.clsConexiones

        txtClave.Texto = CnnT.Siguiente(clsConexiones.clsConexiones.eSiguiente.Cliente)

    End Sub

    ''' <summary>
    ''' Clicking the label shows or hides the next-key button, which is the only way to reach it
    ''' from this form.
    ''' </summary>
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        If imgNext.Visible = True Then
            imgNext.Visible = False
        Else
            imgNext.Visible = True
        End If

    End Sub
End Class
