' Loads the CC column of every row in table CC into the list when the form opens; the buttons open
' a frmDetalleTipo window or close this form.
Imports System.Data.SqlClient
Public Class frmTipos

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub frmTipos_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim cn As New clsConexiones.clsConexiones
        Dim sCon As New SqlConnection
        Call cn.Conexion(sCon)
        Dim dtCXC As New DataTable
        dtCXC = cn.LeerSQL("SELECT * FROM CC", sCon)
        ' The connection closes once the rows are in the DataTable, which the loop then reads.
        sCon.Close()
        For Each row As DataRow In dtCXC.Rows
            Me.lstTipos.Items.Add(row.Item("CC"))
        Next
    End Sub

    Private Sub btnKittAdd_Click(sender As System.Object, e As System.EventArgs) Handles btnKittAdd.Click
        Dim frm As New frmDetalleTipo
        ' Show is modeless, so this form stays usable while the detail window is open.
        frm.Show()
    End Sub
End Class
