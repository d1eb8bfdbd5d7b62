' Event handlers for this form that let the user adjust a document before or after stamping:
' editing a row's description, cancelling with the SAT, toggling the related-UUID and
' exchange-rate fields, editing observations, correcting the client's RFC in the database,
' unlocking the amount boxes and reloading issuer data from Empresa2.ini. The handlers share the
' form's Observaciones, Cliente and RFC fields and the glo* globals.
Imports System.IO
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports FenlaTix
Imports BrataVan
Imports clsDocto.clsDocto

Partial Public Class frmTimbrado33Ret
    Inherits System.Windows.Forms.Form

    Public Enum tipoTimbrado
        ingreso = 1
        egreso = 2
    End Enum

    ''' <summary>
    ''' Header cells report RowIndex -1, which is rejected below. While btnAceptar is disabled, rows
    ''' cannot be edited. The DESCRIPCION cell is written back only if the dialog reports Ok.
    ''' </summary>
    Private Sub gridPartidas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridPartidas.CellDoubleClick
        If Not btnAceptar.Enabled Then Exit Sub


        Dim frm As New clsCFDI.frmDatosRenglon
        Dim i As Integer
        i = e.RowIndex
        If i < 0 Then Exit Sub
        frm.Descripcion = gridPartidas(gridPartidas.Columns("DESCRIPCION").Index, i).Value
        frm.ShowDialog()
        If frm.Ok Then gridPartidas(gridPartidas.Columns("DESCRIPCION").Index, i).Value = frm.Descripcion
        frm = Nothing
    End Sub

    ''' <summary>
    ''' Only the txtArea banner changes on success; the form keeps no other record of the
    ''' cancellation.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles btnCancelarsat.Click
        Dim frm As New clsCFDI.frmCancelarSAT40
        frm.UUID = txtUUID.Text
        frm.Serie = txtSerie.Texto
        frm.Folio = txtFolio.Texto
        frm.ShowDialog()
        If frm.Ok = True Then
            txtArea.Visible = True
            txtArea.ForeColor = Color.Red
            txtArea.Text = "CANCELADO ANTE EL SAT"
        End If
    End Sub

    Private Sub chkPrevio_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrevio.CheckedChanged
        lblUUIDRelacion.Visible = chkPrevio.Checked
        txtUUIDRelacion.Visible = chkPrevio.Checked

    End Sub

    Private Sub cboMoneda_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMoneda.SelectedIndexChanged
        ' Index 0 is treated as the currency that needs no exchange rate; any later entry shows
        ' the rate fields.
        If cboMoneda.SelectedIndex > 0 Then
            lblTipoCambio.Visible = True
            txtTipoCambio.Visible = True
        Else
            lblTipoCambio.Visible = False
            txtTipoCambio.Visible = False
        End If

    End Sub

    Private Sub lblObservaciones_Click(sender As Object, e As EventArgs) Handles lblObservaciones.Click
        Dim S As String

        S = InputBox("Observaciones", "Observaciones", Observaciones)
        ' An empty reply, including Cancel, keeps the old text, so observations cannot be cleared
        ' here.
        If S = "" Then Exit Sub
        Observaciones = S
        lblObservaciones.Text = S


    End Sub

    Private Sub Panel5_Paint(sender As Object, e As PaintEventArgs) Handles Panel5.Paint

    End Sub

    Private Sub btnCostoProm_Click(sender As Object, e As EventArgs) Handles btnCostoProm.Click
        Dim S As String
        Dim cn As New clsConexiones.clsConexiones
        Dim c1 As New SqlConnection
        ' The new RFC goes to the textbox and to the CLIENTES row keyed by Cliente. Quotes are
        ' doubled for the SQL literal, and a Nothing Cliente becomes an empty key. Finally closes
        ' the connection even when the update throws.
        S = InputBox("RFC Correcto", "RFC Correcto", txtRFCCliente.Texto)
        If S = "" Then Exit Sub

        txtRFCCliente.Texto = S
        Try
            cn.Conexion(c1)
            cn.EjecutaSQL("UPDATE CLIENTES SET RFC='" + S.Replace("'", "''") + "' WHERE CLAVE='" + If(Cliente, "").Replace("'", "''") + "'", c1)
        Finally
            c1.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Unlocks the amount boxes for manual entry; this handler never locks them again.
    ''' </summary>
    Private Sub Label37_Click(sender As Object, e As EventArgs) Handles Label37.Click
        txtSubTotalAntes.Enabled = True
        txtDescuento.Enabled = True
        txtSubtotal.Enabled = True
        txtIVA.Enabled = True
        txtIEPS.Enabled = True
        txtTotal.Enabled = True
    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click
        Dim S As String

        ' If the file is absent, nothing changes. Missing keys read as empty, and the place of
        ' issue is copied from CP.
        S = AppPath() + "\Empresa2.ini"
        If File.Exists(S) = True Then

            gloEMPRESA = ObtenerDatosIni(S, "DATOS", "EMPRESA", "")
            gloRFC = ObtenerDatosIni(S, "DATOS", "RFC", "")
            gloCP = ObtenerDatosIni(S, "DATOS", "CP", "")
            gloLUGAREXPEDICION = gloCP
            rutaCertificado = ObtenerDatosIni(S, "DATOS", "RUTACER", "")
            rutaKey = ObtenerDatosIni(S, "DATOS", "RUTAKEY", "")
            passwordKey = ObtenerDatosIni(S, "DATOS", "CLAVEPRIVADA", "")
            gloREGIMEN = ObtenerDatosIni(S, "DATOS", "REGIMEN", "")

            txtRFC.Texto = gloRFC
            RFC = gloRFC
            txtNombreRazon.Texto = gloEMPRESA
            txtCP.Texto = gloCP
            BuscaEnCombo(cboRegimen, gloREGIMEN)

            txtLugarExpedicion.Texto = gloLUGAREXPEDICION


        End If

    End Sub

    Private Structure tComplemento
        Public CLAVEPRODSERV As String
        Public CLAVEUNIDAD As String
    End Structure

    Private Structure tDescripcion
        Public DESCRIPCIONCLAVE As String
        Public DESCRIPCIONUNIDAD As String
    End Structure
End Class
