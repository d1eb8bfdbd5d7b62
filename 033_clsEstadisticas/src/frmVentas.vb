Imports clsConexiones
Imports System.Data.SqlClient
Imports System.IO
Public Class frmVentas

    Private Sub btnMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrar.Click
        Dim objCnx As New clsConexiones.clsConexiones
        Dim cnx As New SqlConnection
        objCnx.Conexion(cnx)

        'tomo los datos para informe y 
        Dim rs As New DataTable
        Dim sql As String


        ' Rows whose STATUS is NULL are dropped along with 'C', since the comparison is not true
        ' for NULL. Each distinct FECHA gives one row.
        sql = "SELECT     FECHA, SUM(TOTAL) AS TOTAL " & _
            " FROM CABEZAS " & _
            " WHERE STATUS <> 'C' AND FECHA >= @FechaI AND FECHA < @FechaF " & _
            " GROUP BY FECHA"

        Dim da As New SqlDataAdapter(sql, cnx)
        da.SelectCommand.Parameters.AddWithValue("@FechaI", txtFechaI.Fecha.Date)
        da.SelectCommand.Parameters.AddWithValue("@FechaF", txtFechaF.Fecha.Date.AddDays(1))
        da.Fill(rs)
        cnx.Close()


        gridDatos.DataSource = rs
        gridDatos.Refresh()
        Graficar()
    End Sub
    ''' <summary>
    ''' Must run after the grid is bound, because the chart points come from the grid rows.
    ''' </summary>
    Private Sub Graficar()

        Dim yearlyData As String
        Dim path As String
        path = Application.StartupPath + "\Charts\" & "Data.xml"
        'Generate the chart data as a string in the required XML format
        'We are now using strings everywhere, so we don't need to explicitly convert it
        'to String (a shorter and more intuitive look!).
        yearlyData = "<chart caption='Monthly Sales Summary' subcaption='For the year 2006' xAxisName='Month' yAxisName='Sales' yAxisMinValue='15000' numberPrefix='$' showValues='0' alternateHGridColor='FCB541' alternateHGridAlpha='20' divLineColor='FCB541' divLineAlpha='50' canvasBorderColor='666666' baseFontColor='666666' lineColor='FCB541'>"


        Dim i As Integer
        ' Values are read back from the grid, so the FECHA and TOTAL column names must match the
        ' query aliases.
        For i = 0 To gridDatos.Rows.Count - 1
            ' SUM returns NULL when every TOTAL in a group is NULL; those dates get no set
            ' element.
            If gridDatos(gridDatos.Columns("TOTAL").Index, i).Value Is DBNull.Value Then
            Else
                yearlyData += "<set label='" & gridDatos(gridDatos.Columns("FECHA").Index, i).Value & "' value='" & gridDatos(gridDatos.Columns("TOTAL").Index, i).Value & "'/>"
            End If

        Next

        'Add the animations to the chart
        yearlyData += "<styles><definition><style name='Anim1' type='animation' param='_xscale' start='0' duration='1'/><style name='Anim2' type='animation' param='_alpha' start='0' duration='0.6'/><style name='DataShadow' type='Shadow' alpha='40'/></definition><application><apply toObject='DIVLINES' styles='Anim1'/><apply toObject='HGRID' styles='Anim2'/><apply toObject='DATALABELS' styles='DataShadow,Anim2'/> </application></styles></chart>"

        ' Overwrites Data.xml each time; the Charts folder must already exist.
        Dim objWriter As New System.IO.StreamWriter(path)
        'Write the contents of string variable to the argument file, followed 
        'by a line terminator.  

        objWriter.WriteLine(yearlyData)
        objWriter.Close()

        Flash.Movie = System.Windows.Forms.Application.StartupPath + "\Charts\" & "Line.swf"

        Flash.Play()
    End Sub

    Private Sub frmVentas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both dates start at today.
        txtFechaI.Fecha = Date.Now
        txtFechaF.Fecha = Date.Now
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click

        Me.Close()
    End Sub

End Class
