' Load fills the supplier preset by the caller and starts both dates at today. The reference
' button looks up pending documents of whatever supplier is in the box, so the supplier should be
' set first. Aceptar checks the supplier, the reference and an amount above zero, then saves
' inside a transaction on a fresh connection. The form closes only when clsCxP.Ok reports success.
Imports System.Data.SqlClient

''' <summary>
''' Capture of one payables movement of a supplier: a charge or a payment, by its concept
''' (CONCEPTOS_CXP). A concept that requires a previous document (a payment) takes the reference of
''' a pending document of the supplier, picked with the reference button. Aceptar records it with
''' clsCxP.CreaMovimientoCXPAtomico in one transaction.
''' </summary>
Public Class frmMovimientosCxP
    Public Proveedor As String

    Private Sub frmMovimientosCxP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtProveedor.Texto = Proveedor
        ' Both dates start at today's date with no time part. The due date can then be changed.
        txtFecha.Fecha = DameFecha()
        txtFechaV.Fecha = DameFecha()
    End Sub

    Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick
        Dim a As New AyudaProveedores.clsAyudaProveedores
        a.Mostrar()
        ' A cancelled search keeps the previous supplier.
        If a.Ok Then txtProveedor.Texto = a.Clave
        txtProveedor.Enfoca()
    End Sub

    Private Sub txtReferencia_btnClick() Handles txtReferencia.btnClick
        Dim CxP As New clsCxP
        Dim Referencia As String = CxP.ReferenciasCXP(txtProveedor.Texto)
        ' An empty return, meaning nothing was picked, keeps the reference already typed.
        If Len(Referencia) > 0 Then txtReferencia.Texto = Referencia
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Len(txtProveedor.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la clave del Proveedor.", "", True, False, True)
            txtProveedor.Enfoca()
            Exit Sub
        End If
        If Len(txtReferencia.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar la referencia del movimiento.", "", True, False, True)
            txtReferencia.Enfoca()
            Exit Sub
        End If
        If txtMonto.Valor <= 0 Then
            Mensaje.Mensaje("Debes especificar el monto a aplicar.", "", True, False, True)
            txtMonto.Enfoca()
            Exit Sub
        End If

        Dim conn As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection
        If Not conn.Conexion(cn) Then Exit Sub
        Dim Trans As SqlTransaction = cn.BeginTransaction()
        Dim CxP As New clsCxP
        Dim Resultado As String
        Try
            ' GlobalUsuario comes from Sesion.ini through DatosINI. The IVA is passed by name, as
            ' the last argument.
            Resultado = CxP.CreaMovimientoCXPAtomico(cn, Trans, txtConcepto.Texto, GlobalUsuario, txtProveedor.Texto, txtFecha.Fecha, txtFechaV.Fecha, False, txtMonto.Valor, txtReferencia.Texto, txtDocumento.Texto, txtObservaciones.Texto, Iva:=txtIVA.Valor)
            ' The commit happens whenever the call returns without an exception. Whether the
            ' movement was accepted is read afterwards from CxP.Ok.
            Trans.Commit()
        Catch ex As Exception
            Trans.Rollback()
            cn.Close()
            Mensaje.Mensaje("No se pudo guardar el movimiento.", ex.Message, True, False, True)
            Exit Sub
        End Try
        cn.Close()
        ' The result text is shown in the label either way. A rejected capture therefore shows its
        ' reason while the form stays open for correction.
        If Len(Resultado) > 0 Then lblEstado.Text = Resultado
        If CxP.Ok Then
            Mensaje.Mensaje(Resultado, "", True, False, True)
            Me.Close()
        End If
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
