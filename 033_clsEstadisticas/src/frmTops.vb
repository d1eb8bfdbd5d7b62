' Lists the fifty products with the largest summed movement quantities over a chosen date range
' and charts them. Clicking btnMostrar runs the query, binds the result to gridDatos, then calls
' Graficar. Graficar reads the grid rows, writes them as chart XML to Charts\Data.xml under the
' startup path, and plays a doughnut chart movie.
Imports System.Data.SqlClient
Imports clsConexiones
Imports System.Windows.Forms.Form
Imports System.IO
Imports System
Public Class frmTops

    Private Sub btnMostrar_Click(sender As System.Object, e As System.EventArgs) Handles btnMostrar.Click
        Dim c1 As New clsConexiones.clsConexiones
        Dim connection1 As New SqlConnection
        c1.Conexion(connection1)
        Dim dtDE1 As New DataTable
        Dim s As String
        ' Ranks products by summed CANTIDAD over movement types V, F, R and D of the chosen period;
        ' only the fifty largest totals are returned.
        s = " SELECT     TOP (50) dbo.INVENTARIO.CODIGO, dbo.INVENTARIO.DESCRIPCION, SUM(dbo.MINV.CANTIDAD) AS VENTAS " & _
            "FROM         dbo.INVENTARIO INNER JOIN " & _
            "  dbo.MINV ON dbo.INVENTARIO.CODIGO = dbo.MINV.CODIGO  " & _
            "WHERE     dbo.MINV.FECHA >= @FechaI AND dbo.MINV.FECHA < @FechaF AND ((dbo.MINV.TD = 'V')" & _
            " OR   (dbo.MINV.TD = 'F') OR   (dbo.MINV.TD = 'R') OR   (dbo.MINV.TD = 'D'))  GROUP BY dbo.INVENTARIO.CODIGO, dbo.INVENTARIO.DESCRIPCION " & _
            "ORDER BY VENTAS DESC"
        Dim da As New SqlDataAdapter(s, connection1)
        da.SelectCommand.Parameters.AddWithValue("@FechaI", txtFechaI.Fecha.Date)
        ' Adding one day to the end date, with the strict "<" in the query, includes the whole
        ' final day: dates 1 to 3 select FECHA from day 1 00:00 up to, but not including, day 4
        ' 00:00.
        da.SelectCommand.Parameters.AddWithValue("@FechaF", txtFechaF.Fecha.Date.AddDays(1))
        da.Fill(dtDE1)
        connection1.Close()
        gridDatos.DataSource = dtDE1
        gridDatos.Refresh()
        ' Graficar reads the rows just bound to the grid, so it must run after DataSource is set.
        Graficar()

    End Sub

    Private Sub Graficar()
        Dim Ruta As String = Application.StartupPath & "\Charts\Data.xml"
        Dim w As StreamWriter
        Dim i As Integer
        Dim s As String
        s = "<chart palette='2'>"
        'Armamos la cadena XML para la gráfica
        For i = 0 To gridDatos.Rows.Count - 1

            ' Rows whose VENTAS is DBNull add no set element to the chart.
            If gridDatos.Item(gridDatos.Columns("VENTAS").Index, i).Value Is DBNull.Value Then

            Else

                ' Each remaining row becomes one set element, labelled with CODIGO and valued with
                ' VENTAS.
                s = s & "<set label='" & gridDatos.Item(gridDatos.Columns("CODIGO").Index, i).Value _
                & "' value='" & gridDatos.Item(gridDatos.Columns("VENTAS").Index, i).Value & "'/>"
            End If
        Next
        s = s + "</chart>"
        ' Data.xml is overwritten on every run, and the Charts folder must already exist.
        w = New StreamWriter(Ruta)
        w.WriteLine(s)
        w.Close()
        Flash.Movie = Application.StartupPath & "\Charts\Doughnut2D.swf"
        Flash.Play()


    End Sub

    Private Sub frmTops_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Both dates start on today, so an immediate query covers only the current day.
        txtFechaI.Fecha = Now
        txtFechaF.Fecha = Now
    End Sub

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub
End Class
