Imports System.Data.SqlClient

''' <summary>
''' Shows a sale: the lines (PARTIDAS) of the note whose ID is given, or typed in the ID box, with its total.
''' Consultar reads the typed ID; Cerrar closes.
''' </summary>
Public Class frmCargar

    Public ID As Long

    Private Sub Consultar()
        Dim Conexiones As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Conexiones.Conexion(Cnn) Then Exit Sub
        Dim Da As New SqlDataAdapter("SELECT NUM_PARTIDA, CODIGO, DESCRIPCION, UMEDIDA, CANTIDAD, PRECIO_LISTA, TOTAL FROM PARTIDAS WHERE IDVENTA=@ID ORDER BY NUM_PARTIDA", Cnn)
        Da.SelectCommand.Parameters.AddWithValue("@ID", ID)
        Dim Dt As New DataTable
        Da.Fill(Dt)
        Cnn.Close()
        Grid.DataSource = Dt
        Dim Total As Double
        For Each R As DataRow In Dt.Rows
            Total += CDbl(R("TOTAL"))
        Next
        lblTotal.Text = Format(Total, "#,##0.00")
    End Sub

    Private Sub frmCargar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        txtID.Text = CStr(ID)
        Consultar()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ID = CLng(Val(txtID.Text))
        Consultar()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

End Class
