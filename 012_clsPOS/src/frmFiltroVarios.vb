Imports System.Data.SqlClient

''' <summary>
''' Picks several products at once: the active products (INVENTARIO STATUS 'A') whose description holds the
''' typed text, each with a quantity to type. Aceptar hands the lines with a quantity to the sales screen through
''' Bajar.ini [DATOS]: CUANTOS, then CODIGOn and CANTIDADn for n = 0 to CUANTOS - 1, and sets Ok.
''' </summary>
Public Class frmFiltroVarios

    Public Ok As Boolean

    Private Sub Consultar()
        Dim Conexiones As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Conexiones.Conexion(Cnn) Then Exit Sub
        Dim Da As New SqlDataAdapter("SELECT CODIGO, DESCRIPCION, PRECIO1, CAST(0 AS FLOAT) AS CANTIDAD FROM INVENTARIO " &
                                     "WHERE STATUS='A' AND DESCRIPCION LIKE @Filtro ORDER BY DESCRIPCION", Cnn)
        Da.SelectCommand.Parameters.AddWithValue("@Filtro", "%" & Trim(txtFiltro.Text) & "%")
        Dim Dt As New DataTable
        Da.Fill(Dt)
        Cnn.Close()
        Grid.DataSource = Dt
        For Each C As DataGridViewColumn In Grid.Columns
            C.ReadOnly = C.Name <> "CANTIDAD"
        Next
    End Sub

    Private Sub frmFiltroVarios_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Consultar()
    End Sub

    Private Sub txtFiltro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFiltro.TextChanged
        Consultar()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Grid.EndEdit()
        Dim Archivo As String = AppPath() & "\Bajar.ini"
        Dim Cuantos As Integer = 0
        For Each R As DataGridViewRow In Grid.Rows
            If Val(R.Cells("CANTIDAD").Value) > 0 Then
                EscribirDatosIni(Archivo, "DATOS", "CODIGO" & Cuantos, R.Cells("CODIGO").Value.ToString)
                EscribirDatosIni(Archivo, "DATOS", "CANTIDAD" & Cuantos, CStr(Val(R.Cells("CANTIDAD").Value)))
                Cuantos += 1
            End If
        Next
        EscribirDatosIni(Archivo, "DATOS", "CUANTOS", CStr(Cuantos))
        Ok = Cuantos > 0
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ok = False
        Me.Close()
    End Sub

End Class
