' Lets the user set the AFECTA_INV flag in PARAMETROS, then opens the next configuration form
' according to that choice. Load copies the stored flag into optSi/optNo, and btnAceptar writes
' the selection back before branching.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones

Public Class frmConfInve


    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim sql As String = ""
        Dim obj As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        obj.Conexion(cnn)

        If Me.optSi.Checked = True Then
            ' Without a WHERE clause, every row of parametros receives the new AFECTA_INV value.
            sql = "Update parametros set AFECTA_INV=1"
        ElseIf optNo.Checked = True Then
            sql = "Update parametros set AFECTA_INV=0"
        End If
        obj.EjecutaSQL(sql, cnn)
        cnn.Close()
        Me.Hide()
        ' The branch follows the value just saved: 1 leads to ConfPOS and 0 leads to ConfCosto.
        If Me.optSi.Checked = True Then
            ConfPOS.Show()

        ElseIf Me.optNo.Checked = True Then
            ConfCosto.Show()
        End If
    End Sub

    Private Sub frmConfInve_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim obj As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        Dim dt As New DataTable

        obj.Conexion(cnn)
        Dim sql As String = "Select AFECTA_INV FROM PARAMETROS"

        dt = obj.LeerSQL(sql, cnn)
        cnn.Close()

        ' Only the first returned row is used; True selects optSi, and any other value selects
        ' optNo.
        If dt(0)(0) = True Then
            Me.optSi.Checked = True
        Else
            Me.optNo.Checked = True

        End If
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
