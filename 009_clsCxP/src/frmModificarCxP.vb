' Load reads the movement's CXP row by ID into the boxes and picks the mode from Status, Cancelar
' and Sincronizado. Aceptar passes either the cancellation or the edited values to clsCxP. Both
' calls get one fresh connection and a transaction opened on it. The transaction commits when the
' call returns and rolls back on any exception. The caller sets ID, NC and Cancelar, and may set
' Status, before the form is shown, because Load reads them only once.
Imports System.Data.SqlClient

''' <summary>
''' Edits or cancels one payables movement (CXP row ID). Date, due date, document, amount, IVA and
''' notes go through clsCxP.ModificaMovimientoCXPAtomico, a cancellation through
''' CancelaMovimientoCXPAtomico, each in its own transaction. A cancelled movement opens read-only.
''' NC lets the IVA be edited.
''' </summary>
Public Class frmModificarCxP
    ''' <summary>
    ''' Key of the CXP row. Load reads the row by it, and Aceptar passes it unchanged to clsCxP.
    ''' </summary>
    Public ID As Long
    Public NC As Boolean
    Public Cancelar As Boolean
    ''' <summary>
    ''' A Status set by the caller wins over the stored one. Only when it is left empty is it filled
    ''' from the row's STATUS.
    ''' </summary>
    Public Status As String
    Public Generado As Boolean
    Public Sincronizado As Boolean
    Public Descargado As Boolean

    Private Sub frmModificarCxP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim conn As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection
        If Not conn.Conexion(cn) Then Exit Sub
        ' The connection is closed right after the fill, so none stays open while the form is
        ' shown.
        Dim Da As New SqlDataAdapter("SELECT CONCEPTO, PROVEEDOR, REFERENCIA, DOCUMENTO, FECHA, FECHA_VENC, CARGO, ABONO, IVA, OBSERVACIONES, STATUS FROM CXP WHERE ID=@ID", cn)
        Da.SelectCommand.Parameters.AddWithValue("@ID", ID)
        Dim dt As New DataTable
        Da.Fill(dt)
        cn.Close()
        ' An unknown ID leaves the form open with Aceptar disabled, so nothing can be saved
        ' against a missing row.
        If dt.Rows.Count = 0 Then
            Mensaje.Mensaje("No se encontro el registro del movimiento en la Base de Datos", "", True, False, True)
            btnAceptar.Enabled = False
            Exit Sub
        End If
        Dim dr As DataRow = dt.Rows(0)
        txtConcepto.Texto = dr("CONCEPTO").ToString
        txtProveedor.Texto = dr("PROVEEDOR").ToString
        txtReferencia.Texto = dr("REFERENCIA").ToString
        txtDocumento.Texto = dr("DOCUMENTO").ToString
        txtFecha.Fecha = dr("FECHA")
        ' With no due date stored, the movement date stands in, so the due date box always holds a
        ' date.
        txtFechaV.Fecha = If(IsDBNull(dr("FECHA_VENC")), dr("FECHA"), dr("FECHA_VENC"))
        ' One box shows both columns added together. For example, CARGO 0 and ABONO 250 show 250,
        ' and that figure is what goes back as the amount.
        txtMonto.Valor = dr("CARGO") + dr("ABONO")
        ' A null IVA shows as 0 instead of failing the assignment.
        txtIVA.Valor = If(IsDBNull(dr("IVA")), 0, dr("IVA"))
        txtObservaciones.Texto = dr("OBSERVACIONES").ToString
        If Len(Status) = 0 Then Status = dr("STATUS").ToString
        ' IVA can be typed only when the caller set NC. Otherwise the loaded value goes back
        ' untouched.
        txtIVA.Enabled = NC

        ' The order matters: a cancelled status is checked first, so it locks the form even when
        ' Cancelar is set. Sincronizado only labels the movement and does not lock it.
        If Status = "C" Then
            lblEstado.Text = "MOVIMIENTO CANCELADO"
            pnlDatos.Enabled = False
            btnAceptar.Enabled = False
        ElseIf Cancelar Then
            lblEstado.Text = "Se cancelará este movimiento"
            pnlDatos.Enabled = False
            btnAceptar.Text = "C&ancelar mov."
        ElseIf Sincronizado Then
            lblEstado.Text = "Movimiento ya sincronizado"
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' A cancellation skips the amount check, since its panel is locked and the amount is not
        ' sent.
        If Not Cancelar And txtMonto.Valor <= 0 Then
            Mensaje.Mensaje("Debes especificar el monto a aplicar.", "", True, False, True)
            txtMonto.Enfoca()
            Exit Sub
        End If

        Dim conn As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection
        If Not conn.Conexion(cn) Then Exit Sub
        ' The clsCxP call receives both cn and Trans, so its statements commit or roll back
        ' together with this transaction.
        Dim Trans As SqlTransaction = cn.BeginTransaction()
        Dim CxP As New clsCxP
        Dim Resultado As String
        Try
            If Cancelar Then
                Resultado = CxP.CancelaMovimientoCXPAtomico(ID, cn, Trans)
            Else
                Resultado = CxP.ModificaMovimientoCXPAtomico(cn, Trans, ID, txtConcepto.Texto, txtFecha.Fecha, txtFechaV.Fecha, txtMonto.Valor, txtReferencia.Texto, txtDocumento.Texto, txtObservaciones.Texto, txtIVA.Valor)
            End If
            Trans.Commit()
        Catch ex As Exception
            ' On failure the form stays open with the typed values, so the user can retry.
            Trans.Rollback()
            cn.Close()
            Mensaje.Mensaje("No se pudo guardar el movimiento.", ex.Message, True, False, True)
            Exit Sub
        End Try
        cn.Close()
        ' The text returned by clsCxP is shown as it is, and then the form closes.
        Mensaje.Mensaje(Resultado, "", True, False, True)
        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
