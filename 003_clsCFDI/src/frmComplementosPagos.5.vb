' Handles the invoice-selection grid and cancellation steps of a payment-complement form.
' Refrescada fills the grid with the client's open income invoices and adds a SEL check column.
' The grid edit handlers restrict which cells can change and call Sumas, which adds up the ABONO
' of the selected rows. A SPEI XML file can fill the payment certificate, chain, seal and tracking
' number. Cancellation works in two separate steps: btnCancelar restores the invoice balances in
' the database inside one transaction, and btnCancelarsat hands the UUID, series and folio to a
' separate SAT cancellation dialog.
Imports ThoughtWorks.QRCode.Codec
Imports System.Xml
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports ClassLibrary1
Imports FenlaTix
Imports clsConexiones
Imports System.Net.Mail
Imports System.Drawing.Imaging
Imports System.Web.Services.Protocols
Imports QuasaRo

Partial Public Class frmComplementosPagos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Groups an account number with its bank's RFC and name.
    ''' </summary>
    Private Structure sCuentas
        Dim Cuenta, RFCBanco, NombreBanco As String
    End Structure
    ''' <summary>
    ''' Holds three paid-amount figures, named for the 0% and 16% rates and for the IVA.
    ''' </summary>
    Friend Structure sIVAS
        Dim AbonoT0, AbonoT16, AbonoIVA As Double
    End Structure
    ''' <summary>
    ''' Holds a product/service key and a unit key as a pair of strings.
    ''' </summary>
    Private Structure tComplemento
        Dim CLAVEPRODSERV As String
        Dim CLAVEUNIDAD As String
    End Structure

    Private Sub Refrescada()

        ' Selects only income invoices for the typed RFC that still have a balance, newest ID
        ' first. ABONO starts as a copy of REMANENTE, so selecting a row pays off its whole
        ' balance by default. Single quotes in the RFC are doubled so that they stay inside the
        ' string literal.
        Dim strSQL As String = "SELECT CFDI.FECHA, CFDI.SERIE, CFDI.FOLIO,CFDI.TOTAL, CFDI.REMANENTE, CFDI.REMANENTE AS ABONO, CFDI.PARCIALIDAD, CFDI.UUID " +
                 "FROM CFDI WHERE TIPOCOMPROBANTE='ingreso' AND CFDI.RECEPRFC='" & Replace(txtRFCCliente.Texto, "'", "''") & "'  AND CFDI.REMANENTE>0 ORDER BY CFDI.ID DESC"

        Dim cnn As New clsConexiones.clsConexiones
        Dim Conexion As New SqlConnection
        cnn.Conexion(Conexion)
        Dim tblresults As New DataTable

        tblresults = cnn.LeerSQL(strSQL, Conexion)
        Conexion.Close()

        'CUANDO HAY UN CLIENTE ESPECIFICADO Y YA SE DIÓ DE ALTA EN EL CATALOGO DE CLIENTES
        Grid.Columns.Clear()
        ' The unbound SEL column is added before DataSource is set. Selection is then read from
        ' this column's cell values, not from the query.
        Dim NuevoCheck As New DataGridViewCheckBoxColumn
        Grid.Columns.Add(NuevoCheck)
        NuevoCheck.HeaderText = "SEL"
        NuevoCheck.Name = "SEL"

        Grid.DataSource = tblresults

        Grid.Refresh()
        Grid.RowsDefaultCellStyle.BackColor = Color.White
        Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
        ' These lookups depend on the column aliases in the SELECT above, so renaming a column
        ' there breaks the formatting here.
        Grid.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        Grid.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("REMANENTE").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("REMANENTE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ABONO").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
    End Sub


    Private Sub Sumas()
        ' In edit mode the totals are left as they are and not recalculated.
        If Editar Then

        Else
            Dim i As Integer

            Dim SumAbono As Double = 0
            For i = 0 To Grid.Rows.Count - 1

                ' A row counts as unselected when its SEL value compares equal to Nothing, which a
                ' check box that was never touched does.
                If Grid.Item(Grid.Columns("SEL").Index, i).Value = Nothing Then
                Else
                    ' For example, two selected rows with ABONO 1,000.00 and 250.50 give SumAbono
                    ' 1,250.50, and that value feeds both txtMontoTotal and the label.
                    SumAbono += Grid.Item(Grid.Columns("ABONO").Index, i).Value
                End If

            Next
            txtMontoTotal.Valor = SumAbono
            lblMontoTotal.Text = SumAbono.ToString("#,##0.00")
        End If
    End Sub


    Private Sub txtUUIDRelacion_Load(sender As Object, e As EventArgs)
    End Sub

    Private Sub txtCliente_Load(sender As Object, e As EventArgs) Handles txtCliente.Load
    End Sub


    Private Sub Grid_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit

        ' SEL can always be edited. The money columns can be edited only after the row is checked.
        ' Every other column is read-only.
        Select Case Grid.Columns(e.ColumnIndex).Name
            Case "SEL"
            Case "ABONO", "TOTAL", "REMANENTE"
                If Grid.Item(Grid.Columns("SEL").Index, e.RowIndex).Value = Nothing Then
                    e.Cancel = True
                Else

                End If
            Case Else
                e.Cancel = True
        End Select

        ' This runs before the edit is committed, so the total here reflects the old value.
        ' CellEndEdit recalculates once the new value is in place.
        Sumas()
    End Sub

    Private Sub Grid_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Select Case Grid.Columns(e.ColumnIndex).Name
            Case "TOTAL"
                ' Typing a new TOTAL resets both the balance and the payment to that figure. For
                ' example, entering 5,000 makes REMANENTE and ABONO 5,000 as well.
                Grid.Item("REMANENTE", e.RowIndex).Value = Grid.Item("TOTAL", e.RowIndex).Value
                Grid.Item("ABONO", e.RowIndex).Value = Grid.Item("TOTAL", e.RowIndex).Value

        End Select
        Sumas()
    End Sub

    Private Sub chkCargarCEP_CheckedChanged(sender As Object, e As EventArgs) Handles chkCargarCEP.CheckedChanged
        btnCEP.Visible = chkCargarCEP.Checked
    End Sub

    Private Sub btnCEP_Click(sender As Object, e As EventArgs) Handles btnCEP.Click
        Dim Dialogo As New OpenFileDialog
        Dialogo.Filter = "Archivos de transferencia SPEI (*.xml)|*.xml"
        Dialogo.Multiselect = False
        Dialogo.CheckFileExists = False
        Dialogo.Title = "Selección del archivo"
        Dialogo.ShowDialog()
        Dim FileName As String

        ' Cancelling the dialog leaves FileName empty, so nothing changes.
        If Dialogo.FileName <> "" Then
            FileName = Dialogo.FileName

            ' The path is stored before validation, so a rejected file still stays in ArchivoSPEI.
            ArchivoSPEI = FileName

            picOk.Visible = False

            'Apertura del archivo Xml
            Dim ArchivoSPEI_XEL As Xml.Linq.XElement
            Try
                ' Any load or parse failure is reported as a non-SPEI file and stops processing.
                ArchivoSPEI_XEL = Xml.Linq.XElement.Load(ArchivoSPEI)
            Catch ex As Exception
                Mensaje.Mensaje("El archivo que leíste no es del tipo SPEI", "", True, False, True)
                Exit Sub
            End Try

            TipoCadPago = "01"
            ' Each value is read from an attribute of the root element. A missing attribute
            ' converts to Nothing, and a missing numeroCertificado is the check used to reject the
            ' file.
            CertPago = CStr(ArchivoSPEI_XEL.Attribute("numeroCertificado"))
            CadPago = CStr(ArchivoSPEI_XEL.Attribute("cadenaCDA"))
            SelloPago = CStr(ArchivoSPEI_XEL.Attribute("sello"))
            NumOperacion = CStr(ArchivoSPEI_XEL.Attribute("claveRastreo"))

            If CertPago = Nothing Then
                Mensaje.Mensaje("El archivo que leíste no es del tipo SPEI", "", True, False, True)
                Exit Sub
            Else
                picOk.Visible = True

                ' The operation number is locked to the SPEI tracking key, so it cannot be typed
                ' over afterwards.
                txtNumOperacion.Enabled = False
                txtNumOperacion.Texto = NumOperacion
            End If
        End If

    End Sub

    Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub Grid_KeyDown(sender As Object, e As KeyEventArgs) Handles Grid.KeyDown
        If e.KeyCode = Keys.F8 Then
            Dim serieFactura, folioFactura As String

            ' With no current row there is no invoice to mark, so the handler returns.
            If Grid.CurrentRow Is Nothing OrElse Grid.CurrentRow.Index < 0 Then Exit Sub

            serieFactura = Grid.Item(Grid.Columns("SERIE").Index, Grid.CurrentRow.Index).Value
            folioFactura = Grid.Item(Grid.Columns("FOLIO").Index, Grid.CurrentRow.Index).Value

            Try

                ' The default button is No, so pressing Enter does not settle the invoice.
                If MsgBox("¿Deseas marca la factura " & serieFactura & "-" & folioFactura & " como ya saldada?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Dim cnn As New clsConexiones.clsConexiones
                    Dim Conexion As New SqlConnection
                    cnn.Conexion(Conexion)
                    Try
                        ' Every CFDI row with this series and folio gets a zero balance, which
                        ' removes it from the next Refrescada query.
                        EjecutaActualizacion("UPDATE CFDI SET REMANENTE=0 WHERE SERIE=@SERIE AND FOLIO=@FOLIO", Conexion, Nothing,
                                             New SqlParameter("@SERIE", serieFactura),
                                             New SqlParameter("@FOLIO", folioFactura))
                    Finally
                        Conexion.Close()
                    End Try
                    ' The row is removed only after the update succeeds. A failure jumps to the
                    ' Catch and leaves the grid unchanged.
                    Grid.Rows.Remove(Grid.CurrentRow)

                End If

            Catch ex As Exception
                Mensaje.Mensaje("No se pudo marcar la factura como saldada", ex.Message, True, False, True)
            End Try

        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The password is masked in this message, and the other connection settings are shown as
        ' they are.
        MsgBox("RFC: " & RFC & vbNewLine & "RUTA CER: " & rutaCertificado & vbNewLine & "RUTAKEY: " & rutaKey & "RUTAXML: " & RutaXML & "USER: " & USUARIOWS & "PASS: ********")
    End Sub

    ''' <summary>
    ''' CANCELAR EN LA PROPIA BASE DE DATOS
    ''' </summary>
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click

        ' Continues only when the user confirms.
        If Mensaje.Mensaje("¿Realmente deseas cancelar el complemento de pago?", "", True, True, True) Then
        Else
            Exit Sub
        End If
        Dim intSerieFactura As String
        Dim intFolioFactura As String
        Dim MontoAbono As Double
        'actualizar en la tabla de facturas los campos REMANENTE Y ABONO y Parcialidad que se quita

        Dim cnn As New clsConexiones.clsConexiones
        Dim Conexion As New SqlConnection
        cnn.Conexion(Conexion)

        ' Every balance restore and the status change share one transaction, so either all of them
        ' apply or none do.
        Dim Transaccion As SqlTransaction = Conexion.BeginTransaction()
        Try
            ' Every grid row is reversed, whether or not it is checked. For example, an invoice at
            ' REMANENTE 0 with ABONO 1,200 goes back to 1,200 and its PARCIALIDAD drops by one.
            For i As Integer = 0 To Grid.Rows.Count - 1
                intSerieFactura = Grid.Item("SERIE", i).Value
                intFolioFactura = Grid.Item("FOLIO", i).Value
                MontoAbono = Grid.Item("ABONO", i).Value
                EjecutaActualizacion("UPDATE CFDI SET REMANENTE = REMANENTE + @ABONO, PARCIALIDAD=PARCIALIDAD-1 " & "WHERE SERIE=@SERIE AND FOLIO=@FOLIO", Conexion, Transaccion,
                                     New SqlParameter("@ABONO", MontoAbono),
                                     New SqlParameter("@SERIE", intSerieFactura),
                                     New SqlParameter("@FOLIO", intFolioFactura))
            Next i

            ' Marks the payment CFDI itself, identified by the series and folio on the form, with
            ' ST 'C' and STATUS 0.
            EjecutaActualizacion("UPDATE CFDI SET ST='C', STATUS=0  WHERE SERIE=@SERIE AND FOLIO=@FOLIO", Conexion, Transaccion,
                                 New SqlParameter("@SERIE", txtSeriePago.Texto),
                                 New SqlParameter("@FOLIO", txtFolioPago.Texto))
            Transaccion.Commit()
        Catch ex As Exception
            ' The Exit Sub skips the UI updates below, so a failed cancellation leaves the button
            ' enabled for another try.
            Transaccion.Rollback()
            Mensaje.Mensaje("No se pudo cancelar el complemento de pago", ex.Message, True, False, True)
            Exit Sub
        Finally
            Conexion.Close()
        End Try

        btnCancelar.Enabled = False

        lblCancelado.Visible = True

        Mensaje.Mensaje("REP (recibo electrónico de pago) cancelado en el sistema con éxito", "Ahora deberás cancelarlo ante el SAT", True, False, True)

    End Sub

    ''' <summary>
    ''' Runs one parameterized command on the caller's connection. The caller owns the connection
    ''' and closes it. Transaccion may be Nothing when no transaction is used.
    ''' </summary>
    Private Sub EjecutaActualizacion(strSQL As String, Conexion As SqlConnection, Transaccion As SqlTransaction, ParamArray parametros() As SqlParameter)
        Using cmd As New SqlCommand(strSQL, Conexion, Transaccion)
            For Each p As SqlParameter In parametros
                ' A parameter whose Value is Nothing is not sent to SQL Server, so it is replaced
                ' with DBNull.
                If p.Value Is Nothing Then p.Value = DBNull.Value
                cmd.Parameters.Add(p)
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' CANCELAR EN EL SAT
    ''' </summary>
    Private Sub btnCancelarsat_Click(sender As Object, e As EventArgs) Handles btnCancelarsat.Click

        ' The dialog does the actual SAT cancellation. This form reads only its Ok flag
        ' afterwards.
        Dim frmCancelar As New frmCancelarSAT40
        frmCancelar.UUID = txtUUID.Text
        frmCancelar.Serie = txtSeriePago.Texto
        frmCancelar.Folio = txtFolioPago.Texto
        frmCancelar.ShowDialog()

        ' Only the on-screen notice changes here. No database update is made in this handler.
        If frmCancelar.Ok Then
            txtArea.Visible = True
            txtArea.ForeColor = Color.Red
            txtArea.Text = "CANCELADO ANTE EL SAT"
        End If

    End Sub

End Class
