Imports System.Data.SqlClient

''' <summary>
''' The cashier's own withdrawal. It shows the cash in the drawer as the sales screen counts it (today's EFECT
''' rows of this till and user, less the withdrawals: movements other than EFECT with an empty REFERENCIA) and
''' records the amount taken as an outflow of concept RETIRO, negative as the cuts add the movements up
''' (clsIngresos.GrabaIngreso). Aceptar sets Ok.
''' </summary>
Public Class frmAutoretiro

    Public Ok As Boolean

    Private Sub frmAutoretiro_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Conexiones As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Conexiones.Conexion(Cnn) Then Exit Sub
        Dim Cmd As New SqlCommand("SELECT SUM(CASE WHEN CONCEPTO='EFECT' THEN IMPORTE ELSE -ABS(IMPORTE) END) FROM INGRESOS_EGRESOS " &
                                  "WHERE FECHA=@Fecha AND CAJA=@Caja AND USUARIO=@Usuario AND (CONCEPTO='EFECT' OR REFERENCIA='')", Cnn)
        Cmd.Parameters.AddWithValue("@Fecha", Format(Date.Today, "yyyyMMdd"))
        Cmd.Parameters.AddWithValue("@Caja", Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "CAJA", "1")))
        Cmd.Parameters.AddWithValue("@Usuario", ObtenerDatosIni(AppPath() & "\Sesion.ini", "SESION", "USUARIO", ""))
        Dim Efectivo As Object = Cmd.ExecuteScalar()
        Cnn.Close()
        lblEfectivo.Text = Format(If(IsDBNull(Efectivo), 0, CDbl(Efectivo)), "#,##0.00")
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Val(txtMonto.Text) <= 0 Then
            MsgBox("Captura un monto mayor a cero")
            Exit Sub
        End If
        Dim Conexiones As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Conexiones.Conexion(Cnn) Then Exit Sub
        Dim Trans As SqlTransaction = Cnn.BeginTransaction()
        Call New clsIngresos.clsIngresos().GrabaIngreso(0, "RETIRO", -Val(txtMonto.Text), txtObservaciones.Text, Date.Today, clsIngresos.clsIngresos.rIngEg.Egreso, False, Cnn, Trans)
        Trans.Commit()
        Cnn.Close()
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ok = False
        Me.Close()
    End Sub

End Class
