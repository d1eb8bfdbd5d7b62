Imports System.Data.SqlClient

''' <summary>
''' Lookup of the banks already named in the customers' accounts (CUENTAS). Ok, RFC and Nombre are
''' set only when a row is chosen.
''' </summary>
Public Class frmAyudaBancos
    Public RFC As String
    Public Nombre As String
    Public Ok As Boolean

    Private Sub frmAyudaBancos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Conn As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Conn.Conexion(Cnn) Then Exit Sub
        Grid.DataSource = Conn.LeerSQL("SELECT DISTINCT RFCBANCO, NOMBREBANCO FROM CUENTAS WHERE RFCBANCO <> '' ORDER BY NOMBREBANCO", Cnn)
        Cnn.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click, Grid.DoubleClick
        If Grid.CurrentRow Is Nothing Then Exit Sub
        RFC = Grid.CurrentRow.Cells("RFCBANCO").Value.ToString
        Nombre = Grid.CurrentRow.Cells("NOMBREBANCO").Value.ToString
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
