' Records a credit note against a customer document as an accounts-receivable movement, then
' optionally stamps it as a CFDI. Setting Referencia fills the amount boxes from the matching
' invoice or delivery note, and choosing a series fills the folio. The amount comes either typed
' in with its VAT or as a percentage turned into an amount when the percentage box loses focus.
' Accept splits that amount into VAT and subtotal and keeps them in form fields before writing the
' movement in a transaction. The CFDI button, shown only after a successful Accept, reads those
' fields and then flags the CxC row as stamped.
Imports System.Data.SqlClient

Public Class frmNCDirecta

    ''' <summary>
    ''' IVAAplicado, SubTotalReal, IVAReal and TotalReal are assigned only in btnAceptar_Click and
    ''' read in btnCFDI_Click, so the stamped figures are those of the saved movement, not the
    ''' boxes' current contents.
    ''' </summary>
    Dim IVAAplicado As Double
    Dim SubTotalReal As Double
    Dim IVAReal As Double
    Dim TotalReal As Double

    ''' <summary>
    ''' The document the note is applied to (008 frmListadoCxC passes the selected row's REFERENCIA): the invoice
    ''' or delivery note of that reference fills the amount boxes the percentage works on.
    ''' </summary>
    Public Property Referencia() As String
        Get
            Return txtReferencia.Texto
        End Get
        Set(ByVal value As String)
            txtReferencia.Texto = value
            Dim Con As New clsConexiones.clsConexiones
            Dim Cn As New SqlConnection
            ' If no connection opens, the reference text stays set but the amount boxes keep
            ' whatever they held before.
            If Not Con.Conexion(Cn) Then Exit Property
            ' The same parameter is matched in both invoice and delivery-note headers, skipping
            ' cancelled ones ('C'); only the first returned row is used.
            Dim Dt As DataTable = frmFacturaRemisiones.LeerSQLParametros("SELECT SUBTOTAL_DESP_DESC, DESCUENTO_MONTO, IVA, IEPS, TOTAL FROM FACTURAS_CAB WHERE REFERENCIA=@P0 AND STATUS<>'C' UNION ALL SELECT SUBTOTAL_DESP_DESC, DESCUENTO_MONTO, IVA, IEPS, TOTAL FROM REMISIONES_CAB WHERE REFERENCIA=@P0 AND STATUS<>'C'", Cn, value)
            Cn.Close()
            If Dt.Rows.Count = 0 Then Exit Property
            txtSubTotal.Valor = Dt(0)("SUBTOTAL_DESP_DESC")
            txtDescuento.Valor = Dt(0)("DESCUENTO_MONTO")
            txtIVA.Valor = Dt(0)("IVA")
            txtIEPS.Valor = Dt(0)("IEPS")
            txtTotal.Valor = Dt(0)("TOTAL")
        End Set
    End Property

    ''' <summary>The amount to credit (008 frmListadoCxC passes the reference's balance).</summary>
    Public Property Monto() As Double
        Get
            Return txtMonto.Valor
        End Get
        Set(ByVal value As Double)
            txtMonto.Valor = value
        End Set
    End Property

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        If cboSerie.SelectedIndex = -1 Then
            MsgBox("Debes seleccionar la serie de la Nota de crédito.", MsgBoxStyle.Information)
            cboSerie.Focus()
            Exit Sub
        End If

        ' Val turns a blank or non-numeric folio into 0, so those are rejected too.
        If Val(txtFolio.Texto) = 0 Then
            MsgBox("No se ha especifido el Folio de la nota de crédito.", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' In percentage mode only the percentage is checked here; the credited amount is
        ' txtDTotal, filled when txtDescto loses focus.
        If optMonto.Checked = True Then
            If txtMonto.Valor <= 0 Then
                MsgBox("Debes especificar el monto a aplicar.", MsgBoxStyle.Information)
                txtMonto.Focus()
                Exit Sub
            End If

        ElseIf optPDescto.Checked = True Then
            If txtDescto.Valor <= 0 Then
                MsgBox("Debes especificar el % de descuento a aplicar.", MsgBoxStyle.Information)
                txtDescto.Focus()
                Exit Sub
            End If
        End If

        If Len(txtObservaciones.Texto) = 0 Then
            MsgBox("Debes especificar las observaciones del descuento.", MsgBoxStyle.Information)
            txtObservaciones.Focus()
            Exit Sub
        End If

        Dim CxC As Object = Tardio("clsCxC.clsCxC")
        Dim Con As New clsConexiones.clsConexiones
        Dim Cn As New SqlConnection
        Dim Tran As SqlTransaction

        Dim IVA, SubTotal, Total, Monto As Double

        If Not Con.Conexion(Cn) Then Exit Sub
        ' The transaction is handed to CreaMovimientoCxCAtomico so its writes go through this
        ' connection and are committed together below.
        Tran = Cn.BeginTransaction("COMPRA")
        Dim DtSerie As New DataTable

        SubTotal = txtSubTotal.Valor
        IVA = txtIVA.Valor
        Total = txtTotal.Valor

        If optMonto.Checked = True Then
            Monto = txtMonto.Valor
        Else
            Monto = txtDTotal.Valor
        End If

        ' The VAT share is proportional to the document's VAT-to-total ratio; the guard avoids
        ' dividing by a zero total. Example: Monto 580, IVA 160, Total 1160 gives 580*160/1160 =
        ' 80.0000.
        If Total > 0 Then
            IVAAplicado = Monto * IVA / Total
            IVAAplicado = Math.Round(IVAAplicado, 4)
        Else
            IVAAplicado = 0
        End If

        ' In amount mode the proportional figure is replaced by the VAT the user typed, so the
        ' ratio above only takes effect in percentage mode.
        If optMonto.Checked = True Then
            IVAAplicado = txtMontoIVA.Valor
        End If

        ' The credited amount is treated as VAT-inclusive: with Monto 580 and VAT 80, SubTotalReal
        ' becomes 500.
        TotalReal = Monto
        IVAReal = IVAAplicado
        SubTotalReal = Monto - IVAReal

        ' The note is identified as series-folio (e.g. "NCA-15"), linked to the original
        ' reference, and uses txtFecha for both of its dates.
        CxC.CreaMovimientoCxCAtomico(Cn, Tran, cboSerie.Text, GlobalUsuario, txtCliente.Texto, _
                                     "", txtFecha.Fecha, txtFecha.Fecha, False, Monto, txtReferencia.Texto, cboSerie.Text & "-" & txtFolio.Texto, _
                                     txtObservaciones.Texto, 0, False, False, "A", IVAAplicado, True, "", "", False, "")

        Tran.Commit()
        Cn.Close()
        ' Success is recognised only by this exact message text from the CxC object.
        If CxC.Mensaje = "Movimiento creado con éxito" Then
            ' Locking the inputs keeps the form matching the saved movement, since the CFDI step
            ' reads the stored fields; btnCFDI becomes visible only on this path.
            btnAceptar.Enabled = False
            btnCFDI.Visible = True
            btnCFDI.Enabled = True
            txtObservaciones.Enabled = False
            optMonto.Enabled = False
            optPDescto.Enabled = False
            txtFecha.Enabled = False
            txtCliente.Enabled = False
            optPDescto.Enabled = False
            optMonto.Enabled = False
            txtMonto.Enabled = False
            txtMontoIVA.Enabled = False
            txtDescto.Enabled = False
            txtDescuento.Enabled = False
            txtReferencia.Enabled = False
            cboSerie.Enabled = False

        End If
        MsgBox(CxC.Mensaje)


        ' Cloud sync runs only when the global flag is on and the movement was created.
        If gloCLOUDCxC And CxC.Mensaje = "Movimiento creado con éxito" Then
            Dim SyncRenreRo As New clsSyncRenreRo.clsSyncRenreRo
            Dim Mns As New clsSyncRenreRo.clsMensaje

            ' Pending movements are sent; only the unreachable-server result is reported, any
            ' other result passes silently.
            Mns = SyncRenreRo.EnviaCxCPendientes("")
            If Mns.Mensaje = "No es posible conectar con el servidor remoto" Then
                Mensaje.Mensaje("Error al enviar el(los) movimiento(s) de CxC a la nube", "No es posible conectar con el servidor remoto", True, False, True)
            End If
        End If


        CxC = Nothing

    End Sub

    ''' <summary>
    ''' Switching to percentage mode clears and locks the typed amount and VAT and shows the
    ''' computed-amount box.
    ''' </summary>
    Private Sub optPDescto_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optPDescto.CheckedChanged
        If optPDescto.Checked = True Then
            txtDescto.Enabled = True
            lblDTotal.Visible = True
            txtDTotal.Visible = True
            txtMonto.Enabled = False
            txtMonto.Valor = 0

            txtMontoIVA.Enabled = False
            txtMontoIVA.Valor = 0

        End If
    End Sub

    ''' <summary>
    ''' Switching to amount mode clears the percentage and hides the computed amount, enabling the
    ''' amount and VAT boxes.
    ''' </summary>
    Private Sub optMonto_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optMonto.CheckedChanged
        If optMonto.Checked = True Then
            txtDescto.Enabled = False
            txtDescto.Valor = 0

            lblDTotal.Visible = False
            txtDTotal.Visible = False
            txtMonto.Enabled = True
            txtMontoIVA.Enabled = True
        End If
    End Sub

    Private Sub btnCFDI_Click(sender As System.Object, e As System.EventArgs) Handles btnCFDI.Click
        Dim Monto As Double

        Dim P As New clsProcedures.clsProcedures
        ' Stamping stops when ValidaCliente100 returns False for this customer.
        If P.ValidaCliente100(txtCliente.Texto) = False Then Exit Sub
        P = Nothing

        ' A single line item is built with quantity 1, unit "NA" and the observations as its
        ' description.
        Dim dtpartidas As New DataTable
        dtpartidas.Columns.Add("CODIGO")
        dtpartidas.Columns.Add("CANTIDAD")
        dtpartidas.Columns.Add("UMEDIDA")
        dtpartidas.Columns.Add("DESCRIPCION")
        dtpartidas.Columns.Add("PRECIOSD")
        dtpartidas.Columns.Add("IMPORTESD")
        dtpartidas.Columns.Add("PRECIOCD")
        dtpartidas.Columns.Add("IMPORTECD")
        dtpartidas.Columns.Add("IMPUESTO")
        Dim Dr As DataRow
        Dr = dtpartidas.NewRow()
        Dr("CODIGO") = "NC"
        Dr("CANTIDAD") = 1
        Dr("UMEDIDA") = "NA"
        Dr("DESCRIPCION") = txtObservaciones.Texto

        If optMonto.Checked = True Then
            Monto = txtMonto.Valor
        ElseIf optPDescto.Checked = True Then
            Monto = txtDTotal.Valor
        End If

        ' The single line carries the subtotal before VAT in every price and amount column, with
        ' a quantity of 1.
        Dr("PRECIOSD") = SubTotalReal
        Dr("IMPORTESD") = SubTotalReal
        Dr("PRECIOCD") = SubTotalReal
        Dr("IMPORTECD") = SubTotalReal

        ' The tax column carries the rate "16" whenever any VAT was applied to the note, otherwise
        ' 0.
        If IVAAplicado > 0 Then
            Dr("IMPUESTO") = "16"
        Else
            Dr("IMPUESTO") = 0
        End If

        dtpartidas.Rows.Add(Dr)


        Dim Con As New clsConexiones.clsConexiones
        Dim Cn As New SqlConnection
        If Not Con.Conexion(Cn) Then Exit Sub
        Dim Dt As New DataTable
        ' The series' CARGO and ABONO flags decide the voucher type below.
        Dt = Con.LeerSQL("Select CARGO, ABONO FROM CONCEPTOS_CXC WHERE CONCEPTO='" & Replace(cboSerie.Text, "'", "''") & "'", Cn)
        Cn.Close()

        Dim T As Object = Tardio("clsCFDI.clsTimbrado")

        With T
            .Serie = cboSerie.Text
            .Folio = txtFolio.Texto
            ' CARGO is checked first; if neither flag is true, TipoComprobante is left unset.
            If Dt(0)("CARGO") = True Then
                .TipoComprobante = TardioEnum("clsCFDI.clsTimbrado+tipoTimbrado", "Ingreso")
            ElseIf Dt(0)("ABONO") = True Then
                .TipoComprobante = TardioEnum("clsCFDI.clsTimbrado+tipoTimbrado", "Egreso")
            End If

            .Cliente = txtCliente.Texto
            ' Subtotal, VAT and total come from the values fixed in Accept; discount and IEPS are
            ' sent as 0.
            .Subtotal = SubTotalReal
            .Descuento = 0
            .IVA = IVAReal
            .IEPS = 0
            .Total = TotalReal

            .dtPartidas = dtpartidas
            .Mostrar()
            ' After a successful stamp, both buttons are disabled and the CxC row with this
            ' concept and numeric folio is flagged cfdi=1.
            If .Ok Then
                btnImprimir.Enabled = False
                btnCFDI.Enabled = False
                If Not Con.Conexion(Cn) Then Exit Sub
                Con.EjecutaSQL("Update CXC set cfdi=1 where concepto='" & Replace(cboSerie.Text, "'", "''") & "' and folio_concepto=" & Val(txtFolio.Texto), Cn)
                Cn.Close()
            End If

        End With

    End Sub

    Private Sub frmNCDirecta_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        txtFecha.Fecha = DameFecha()

        Dim Con As New clsConexiones.clsConexiones
        Dim Cn As New SqlClient.SqlConnection
        Dim Dr As DataRow


        If Not Con.Conexion(Cn) Then Exit Sub
        Dim Dt As New DataTable
        ' Only concepts with ABONO=1, SE_GENERA=0, REQUIERE_PREVIO=1 and a code starting with N
        ' are offered as series.
        Dt = Con.LeerSQL("SELECT CONCEPTO FROM CONCEPTOS_CXC WHERE ABONO=1 AND SE_GENERA=0 AND REQUIERE_PREVIO=1 AND  CONCEPTO LIKE 'N%'", Cn)
        Cn.Close()

        For Each Dr In Dt.Rows
            cboSerie.Items.Add(Dr(0))
        Next

    End Sub

    ''' <summary>
    ''' Copies the selected concept's FOLIO into the folio box; quotes in the series text are
    ''' doubled for the SQL literal.
    ''' </summary>
    Private Sub CambiaSerie()
        If cboSerie.Text = "" Then Exit Sub
        Dim Con As New clsConexiones.clsConexiones
        Dim Cn As New SqlClient.SqlConnection

        If Not Con.Conexion(Cn) Then Exit Sub
        Dim Dt As New DataTable
        Dt = Con.LeerSQL("SELECT FOLIO FROM CONCEPTOS_CXC WHERE CONCEPTO='" & Replace(cboSerie.Text, "'", "''") & "'", Cn)
        Cn.Close()

        txtFolio.Texto = Dt(0)(0)
    End Sub


    ''' <summary>
    ''' The percentage applies to the document's VAT-inclusive TOTAL: 10% of 1160 gives 116 in
    ''' txtDTotal, which Accept then splits into VAT and subtotal.
    ''' </summary>
    Private Sub txtDescto_txtLostFocus() Handles txtDescto.txtLostFocus
        Dim Descto As Double
        Dim PDescto As Double

        PDescto = txtDescto.Valor

        Descto = txtTotal.Valor * (txtDescto.Valor / 100)
        txtDTotal.Valor = Descto
    End Sub

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the customer picker and copies the chosen key only when the user confirms, then
    ''' returns focus to the key box.
    ''' </summary>
    Private Sub txtCliente_btnClick() Handles txtCliente.btnClick
        Dim C As Object = Tardio("clsClientes.clsClientes")

        With C
            .Mostrar()
            If .OK = True Then
                txtCliente.Texto = .Clave
            End If
        End With
        C = Nothing
        txtCliente.Enfoca()
    End Sub

    ''' <summary>
    ''' Loads the customer's name for the typed key and enables the details button only when a name
    ''' is found.
    ''' </summary>
    Private Sub DatosCliente()
        Try
            ' An empty key clears the box and disables the details button without a lookup.
            If Len(txtCliente.Texto) = 0 Then
                txtCliente.Texto = ""
                btnCliente.Enabled = False
                Exit Sub
            End If

            Dim P As New clsProcedures.clsProcedures
            Dim Dr As DataRow
            Dr = P.BuscaCliente(txtCliente.Texto, "NOMBRE", "DIAS_CREDITO", "CREDITO", "DESCTO_CONTADO", "")
            ' An empty NOMBRE in the returned row is treated as customer not found, shown both as
            ' a message and on the error provider.
            If Dr("NOMBRE") = "" Then
                MsgBox("El cliente con la clave " & txtCliente.Texto & " no se encontró.", MsgBoxStyle.Information)
                ErrorProvider1.SetError(txtCliente, "El cliente con la clave " & txtCliente.Texto & " no se encontró.")
                btnCliente.Enabled = False
                txtNombreCliente.Texto = ""
            Else
                txtNombreCliente.Texto = Dr("NOMBRE")
                btnCliente.Enabled = True
                If Len(txtNombreCliente.Texto) > 0 Then
                    btnCliente.Enabled = True
                    ErrorProvider1.Clear()
                End If
            End If
            P = Nothing
        Catch ex As Exception
            txtNombreCliente.Texto = ""
            btnCliente.Enabled = False
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub txtCliente_txtLostFocus() Handles txtCliente.txtLostFocus
        DatosCliente()
    End Sub


    Private Sub btnCliente_Click(sender As System.Object, e As System.EventArgs) Handles btnCliente.Click
        ' Permission 1102 is checked before anything else; then a key and a loaded name are both
        ' required before the editor opens.
        If Not Acceso.Acceso(1102, True, "") Then Exit Sub

        If Len(txtCliente.Texto) = 0 Then
            txtCliente.Enfoca()
            Exit Sub
        End If
        If Len(txtNombreCliente.Texto) = 0 Then
            Mensaje.Mensaje("No se encuentra registrado el ciente que deseas consultar.", "", True, False, True)
            txtCliente.Enfoca()
            Exit Sub
        End If

        Dim C As Object = Tardio("clsClientes.clsClientes")
        C.EditarCliente(txtCliente.Texto, True)
        Exit Sub
    End Sub

    Private Sub cboSerie_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboSerie.SelectedIndexChanged
        CambiaSerie()
    End Sub

    Private Sub txtReferencia_Load(sender As System.Object, e As System.EventArgs) Handles txtReferencia.Load

    End Sub
End Class
