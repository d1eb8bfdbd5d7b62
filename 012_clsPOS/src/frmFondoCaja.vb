Imports System.Data.SqlClient

''' <summary>
''' The opening cash of the day: an income of concept FONDO in INGRESOS_EGRESOS (clsIngresos.GrabaIngreso), the
''' row the sales screen looks for before letting the cashier sell. Aceptar sets Ok.
''' </summary>
Public Class frmFondoCaja

    Public Ok As Boolean

    Private Sub frmFondoCaja_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        txtMonto.Text = "0"
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Val(txtMonto.Text) < 0 Then
            MsgBox("El fondo no puede ser negativo")
            Exit Sub
        End If
        Dim Conexiones As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Conexiones.Conexion(Cnn) Then Exit Sub
        Dim Trans As SqlTransaction = Cnn.BeginTransaction()
        Call New clsIngresos.clsIngresos().GrabaIngreso(0, "FONDO", Val(txtMonto.Text), "FONDO DE CAJA", Date.Today, clsIngresos.clsIngresos.rIngEg.Ingreso, False, Cnn, Trans)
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
