' Shows the cost layers one inventory movement drew from. They are read once on load from
' DETALLE_CAPAS by the movement ID in IDMINV. Cerrar only closes the form.
Imports System.Data.SqlClient

''' <summary>
''' The FIFO (PEPS) cost layers one inventory movement consumed (DETALLE_CAPAS by IDMINV).
''' </summary>
Public Class frmDetallePEPS
    ''' <summary>
    ''' Must be set before the form is shown, because the query runs only in Load.
    ''' </summary>
    Public IDMINV As Long

    Private Sub frmDetallePEPS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Con.Conexion(Cnn) Then Exit Sub
        ' IMPORTE is worked out per layer, e.g. 2.5 units at 40.00 give 100.00.
        Dim Cmd As New SqlCommand("SELECT IDCAPA, CANTIDAD, COSTO, CANTIDAD * COSTO AS IMPORTE FROM DETALLE_CAPAS WHERE IDMINV = @IDMINV ORDER BY IDCAPA", Cnn)
        Cmd.Parameters.AddWithValue("@IDMINV", IDMINV)
        Dim Tabla As New DataTable
        Dim Da As New SqlDataAdapter(Cmd)
        Da.Fill(Tabla)
        Cnn.Close()
        Grid.DataSource = Tabla
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
