' Reads the cancelled notes for the picked date range into the grid, opening and closing its own
' connection each time. Load presets the range to the current month so far. Aceptar reruns the
' query with the pickers' current values, and the form returns nothing to its caller.
Imports System.Data.SqlClient

''' <summary>
''' The cancelled notes (CABEZAS STATUS 'C') between two dates, newest first. Consultar reads them again; Cerrar closes.
''' </summary>
Public Class frmListadoCancelados

    Private Sub Consultar()
        Dim Conexiones As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        ' When no connection is made, the grid keeps whatever it showed before.
        If Not Conexiones.Conexion(Cnn) Then Exit Sub
        Dim Da As New SqlDataAdapter("SELECT ID, FOLIO, FECHA, HORA, CAJA, USUARIO, CLIENTE, TOTAL, OBSERVACIONES FROM CABEZAS " &
                                     "WHERE STATUS='C' AND FECHA BETWEEN @Desde AND @Hasta ORDER BY ID DESC", Cnn)
        ' BETWEEN on the yyyyMMdd strings includes both the first and the last day; if Desde is
        ' after Hasta, the grid comes back empty.
        Da.SelectCommand.Parameters.AddWithValue("@Desde", Format(dtpDesde.Value, "yyyyMMdd"))
        Da.SelectCommand.Parameters.AddWithValue("@Hasta", Format(dtpHasta.Value, "yyyyMMdd"))
        Dim Dt As New DataTable
        Da.Fill(Dt)
        Cnn.Close()
        Grid.DataSource = Dt
    End Sub

    Private Sub frmListadoCancelados_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' 1 - Day moves back to the first of the month: on the 9th it adds -8 days.
        dtpDesde.Value = Date.Today.AddDays(1 - Date.Today.Day)
        dtpHasta.Value = Date.Today
        Consultar()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Consultar()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

End Class
