Imports System.Data.SqlClient
''' <summary>
''' A payment form for income (TIPO I) or expenses (TIPO E) in FORMAS_PAGO. New when Editar is
''' False; with Editar, the one whose CLAVE is Clave, whose key stays as it is. Ok tells the list
''' that something was written.
''' </summary>
Public Class frmIE
    Public Editar As Boolean
    Public Clave As String
    Public Ok As Boolean

    Private Sub frmIE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Editar Then Exit Sub
        Dim Conexion As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Conexion.Conexion(Cnn) Then Exit Sub
        Dim Cmd As New SqlCommand("SELECT * FROM FORMAS_PAGO WHERE CLAVE=@Clave", Cnn)
        Cmd.Parameters.AddWithValue("@Clave", Clave)
        Dim dt As New DataTable
        dt.Load(Cmd.ExecuteReader())
        Cnn.Close()
        If dt.Rows.Count = 0 Then Exit Sub
        With dt.Rows(0)
            txtClave.Text = .Item("CLAVE").ToString
            txtClave.Enabled = False
            txtDescripcion.Text = .Item("DESCRIPCION").ToString
            txtEquivalencia.Text = .Item("EQUIVALENCIA").ToString
            txtPrioridad.Text = .Item("PRIORIDAD").ToString
            txtComision.Text = .Item("COMISION").ToString
            radEgreso.Checked = .Item("TIPO").ToString = "E"
        End With
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Trim(txtClave.Text) = "" Or Trim(txtDescripcion.Text) = "" Then
            MsgBox("Escribe la clave y la descripción de la forma de pago.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim Conexion As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Conexion.Conexion(Cnn) Then Exit Sub
        Dim Cmd As New SqlCommand("", Cnn)
        Cmd.Parameters.AddWithValue("@Clave", Trim(txtClave.Text))
        If Not Editar Then
            Cmd.CommandText = "SELECT COUNT(*) FROM FORMAS_PAGO WHERE CLAVE=@Clave"
            If CInt(Cmd.ExecuteScalar()) > 0 Then
                Cnn.Close()
                MsgBox("La clave " & Trim(txtClave.Text) & " ya existe.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            Cmd.CommandText = "INSERT INTO FORMAS_PAGO (CLAVE, DESCRIPCION, TIPO, EQUIVALENCIA, PRIORIDAD, COMISION) VALUES (@Clave, @Descripcion, @Tipo, @Equivalencia, @Prioridad, @Comision)"
        Else
            Cmd.CommandText = "UPDATE FORMAS_PAGO SET DESCRIPCION=@Descripcion, TIPO=@Tipo, EQUIVALENCIA=@Equivalencia, PRIORIDAD=@Prioridad, COMISION=@Comision WHERE CLAVE=@Clave"
        End If
        Cmd.Parameters.AddWithValue("@Descripcion", Trim(txtDescripcion.Text))
        Cmd.Parameters.AddWithValue("@Tipo", If(radEgreso.Checked, "E", "I"))
        Cmd.Parameters.AddWithValue("@Equivalencia", Val(txtEquivalencia.Text))
        Cmd.Parameters.AddWithValue("@Prioridad", CInt(Val(txtPrioridad.Text)))
        Cmd.Parameters.AddWithValue("@Comision", Val(txtComision.Text))
        Cmd.ExecuteNonQuery()
        Cnn.Close()
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
