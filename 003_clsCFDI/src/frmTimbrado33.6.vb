' Event handlers for an invoice-stamping form: editing line-item descriptions through a dialog,
' opening SAT cancellation, showing or hiding the related-UUID and exchange-rate fields,
' correcting the client RFC in the CLIENTES table, unlocking total fields for manual edits, and
' reloading issuer data from Empresa2.ini. The handlers work on shared form state such as
' Observaciones, Cliente and RFC, and the INI reload overwrites shared globals for the certificate
' path, key path, key password and tax regime.
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports clsCFDI.modCFDI
Imports clsCFDI.DeclaracionesTimbrado33
Imports FenlaTix

Partial Public Class frmTimbrado33
    Inherits System.Windows.Forms.Form

    Public Enum tipoTimbrado
        ingreso = 1
        egreso = 2
    End Enum

    Private Structure tComplemento
        Dim CLAVEPRODSERV As String
        Dim CLAVEUNIDAD As String
    End Structure
    Private Structure tDescripcion
        Dim DESCRIPCIONCLAVE As String
        Dim DESCRIPCIONUNIDAD As String
    End Structure

    Private Sub gridPartidas_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridPartidas.CellDoubleClick

        ' Once btnAceptar is disabled, double-clicks do nothing, so descriptions can only be
        ' edited while the form still allows accepting.
        If btnAceptar.Enabled = False Then
            Exit Sub
        End If
        Dim f As frmDatosRenglon = New frmDatosRenglon()
        Dim fila As Integer = e.RowIndex
        ' Clicks on the column header report RowIndex -1, so the handler exits before indexing the
        ' grid.
        If fila < 0 Then
            Exit Sub
        End If
        f.Descripcion = gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, fila).Value
        f.ShowDialog()
        ' The grid is written only when the dialog reports Ok; cancelling keeps the original
        ' description.
        If f.Ok Then
            gridPartidas.Item(gridPartidas.Columns("DESCRIPCION").Index, fila).Value = f.Descripcion
        End If
        f = Nothing
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelarsat.Click
        Dim f As frmCancelarSAT40 = New frmCancelarSAT40()
        f.UUID = txtUUID.Text
        f.Serie = txtSerie.Texto
        f.Folio = txtFolio.Texto
        f.ShowDialog()
        ' A confirmed cancellation only shows the red banner here; this form changes no stored
        ' data.
        If f.Ok Then
            txtArea.Visible = True
            txtArea.ForeColor = Color.Red
            txtArea.Text = "CANCELADO ANTE EL SAT"
        End If
    End Sub

    Private Sub chkPrevio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPrevio.CheckedChanged
        lblUUIDRelacion.Visible = chkPrevio.Checked
        txtUUIDRelacion.Visible = chkPrevio.Checked
    End Sub

    Private Sub cboMoneda_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMoneda.SelectedIndexChanged
        ' Index 0 hides the exchange-rate field, and any later currency shows it.
        If cboMoneda.SelectedIndex > 0 Then
            lblTipoCambio.Visible = True
            txtTipoCambio.Visible = True
        Else
            lblTipoCambio.Visible = False
            txtTipoCambio.Visible = False
        End If
    End Sub

    Private Sub lblObservaciones_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblObservaciones.Click
        Dim strObservaciones As String = InputBox("Observaciones", "Observaciones", Observaciones)
        ' InputBox returns an empty string on Cancel as well as on blank input, so both keep the
        ' previous observations, and they can never be cleared this way.
        If strObservaciones = "" Then
            Exit Sub
        End If
        Observaciones = strObservaciones
        lblObservaciones.Text = strObservaciones
    End Sub

    Private Sub Panel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel5.Paint

    End Sub


    Private Sub btnCostoProm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCostoProm.Click
        Dim strRFC As String = InputBox("RFC Correcto", "RFC Correcto", txtRFCCliente.Texto)
        ' Blank input or Cancel aborts before the RFC box or the database is touched.
        If strRFC = "" Then
            Exit Sub
        End If
        txtRFCCliente.Texto = strRFC
        Dim cnnProcessos As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        Try
            cnnProcessos.Conexion(cnn)
            ' Single quotes are doubled so each value stays inside its SQL literal, e.g. O'HARA
            ' becomes O''HARA; only the CLIENTES row whose CLAVE equals Cliente is updated.
            cnnProcessos.EjecutaSQL("UPDATE CLIENTES SET RFC='" & Replace(strRFC, "'", "''") & "' WHERE CLAVE='" & Replace(Cliente, "'", "''") & "'", cnn)
        Finally
            ' The Finally block closes the connection even when Conexion or EjecutaSQL throws.
            cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Unlocks every total field for manual override; nothing in these handlers locks them again.
    ''' </summary>
    Private Sub Label37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label37.Click
        txtSubTotalAntes.Enabled = True
        txtDescuento.Enabled = True
        txtSubtotal.Enabled = True
        txtIVA.Enabled = True
        txtIEPS.Enabled = True
        txtTotal.Enabled = True
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        Dim RUTAiNI As String = modCFDI.AppPath() & "\Empresa2.ini"
        ' If the INI file is missing, nothing changes; each key that is absent becomes an empty
        ' string.
        If System.IO.File.Exists(RUTAiNI) = True Then
            gloEMPRESA = ObtenerDatosIni(RUTAiNI, "DATOS", "EMPRESA", "")
            gloRFC = ObtenerDatosIni(RUTAiNI, "DATOS", "RFC", "")
            gloCP = ObtenerDatosIni(RUTAiNI, "DATOS", "CP", "")
            ' The place of issue is always copied from the postal code.
            gloLUGAREXPEDICION = gloCP
            rutaCertificado = ObtenerDatosIni(RUTAiNI, "DATOS", "RUTACER", "")
            rutaKey = ObtenerDatosIni(RUTAiNI, "DATOS", "RUTAKEY", "")
            passwordKey = ObtenerDatosIni(RUTAiNI, "DATOS", "CLAVEPRIVADA", "")
            gloREGIMEN = ObtenerDatosIni(RUTAiNI, "DATOS", "REGIMEN", "")
            txtRFC.Texto = gloRFC
            RFC = gloRFC
            txtNombreRazon.Texto = gloEMPRESA
            txtCP.Texto = gloCP
            BuscaEnCombo(cboRegimen, gloREGIMEN)
            txtLugarExpedicion.Texto = gloLUGAREXPEDICION
        End If
    End Sub

    Private Sub lblMoneda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMoneda.Click

    End Sub
End Class
