' Lets the user turn the CXP setting on or off and choose its REFERENCIA option, both stored in
' the PARAMETROS table. Load copies the stored values into the radio buttons, the radSi/radNo
' handlers show or hide panelCxP, and btnAceptar writes the choice back before moving on to
' ConfCFDI. Each handler opens its own connection through clsConexiones and closes it after its
' single query.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones

Public Class frmConfCxP

    Private Sub frmConfCxP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim obj As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        Dim dt As New DataTable

        obj.Conexion(cnn)
        Dim sql As String = "Select CXP, REFERENCIA FROM PARAMETROS"

        dt = obj.LeerSQL(sql, cnn)
        cnn.Close()

        ' Only the first row is read; a CXP of True selects radSi and any other value radNo, which
        ' through the CheckedChanged handlers also sets panelCxP's visibility.
        If dt(0)(0) = True Then
            Me.radSi.Checked = True
        Else
            Me.radNo.Checked = True

        End If
        ' radProveedor ends up checked only when REFERENCIA converts to 1; a stored 0 leaves it
        ' unchecked.
        Me.radProveedor.Checked = (Convert.ToInt32(dt(0)(1)) = 1)

    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim sql As String = ""
        Dim obj As New clsConexiones.clsConexiones
        Dim cnn As New SqlConnection
        obj.Conexion(cnn)

        ' With no WHERE clause the update applies to every row. REFERENCIA is stored as 1 only
        ' when both radSi and radProveedor are checked, and choosing radNo always resets it to 0.
        If radSi.Checked = True Then
            If Me.radProveedor.Checked = True Then
                sql = "Update parametros set CXP=1, REFERENCIA=1"
            Else
                sql = "Update parametros set CXP=1, REFERENCIA=0"
            End If
        ElseIf radNo.Checked = True Then
            sql = "Update parametros set CXP=0, REFERENCIA=0"
        End If
        obj.EjecutaSQL(sql, cnn)
        cnn.Close()
        ' The form is hidden rather than closed before ConfCFDI is shown as the next step.
        Me.Hide()
        ConfCFDI.Show()
    End Sub

    Private Sub radSi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSi.CheckedChanged
        Me.panelCxP.Visible = True
    End Sub

    Private Sub radNo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radNo.CheckedChanged
        Me.panelCxP.Visible = False
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
