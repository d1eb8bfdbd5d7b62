' Lists one day's records from CABEZAS (seller, observations, ID, total) in a grid and exports
' them to Excel. Mostrar builds the query from the selected date, fills the form-level table and
' binds it to the grid. Export reads that same table, so it writes only what was last shown. It
' copies a template workbook over the chosen file and fills it from row 2 down.
Imports clsConexiones
Imports System.IO
Imports Microsoft.Office.Interop

Public Class frmListadoZalnovik
    ''' <summary>
    ''' Shared by the show and export handlers and replaced on each query; it starts empty, so
    ''' exporting before showing writes no rows.
    ''' </summary>
    Dim dt As New DataTable
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrar.Click
        Dim sFecha As String
        Dim sSQL As String
        ' The date becomes eight digits, year then month then day, and is compared with FECHA as
        ' text.
        sFecha = txtFechaI.Fecha.ToString("yyyyMMdd")

        sSQL = "SELECT        TOP (100) PERCENT VENDEDOR, OBSERVACIONES, ID, TOTAL " & _
                " FROM dbo.CABEZAS " & _
                " WHERE FECHA='" & sFecha & "' ORDER BY ID"
        Dim objConsulta As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        Try
            objConsulta.Conexion(cn)
            dt = objConsulta.LeerSQL(sSQL, cn)
            Me.Grid.DataSource = dt
            Me.Grid.Refresh()
        Finally
            cn.Close()
        End Try
    End Sub

    Private Sub frmListadoZalnovik_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Defaults to today so Mostrar works without picking a date.
        txtFechaI.Fecha = Date.Now
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim NomArchivo As String = ""
        Dim Dlg As New SaveFileDialog
        With Dlg
            .Title = "Grabar Archivo Como"
            .Filter = "Archivos Excel(*.xls;*.xlsx)|*.xls;*xlsx"
            .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                NomArchivo = .FileName
            End If
        End With
        ' A cancelled dialog leaves the name empty, so nothing is copied or opened.
        If NomArchivo = "" Then
            Exit Sub
        End If
        ' Overwrites the chosen file with Origen.xlsx from the application folder.
        File.Copy(modPOS.AppPath & "\Origen.xlsx", NomArchivo, True)
        Pbar.Value = 0
        Pbar.Maximum = dt.Rows.Count
        Pbar.Visible = True

        Me.Cursor = Cursors.WaitCursor
        Dim xlApp As New Microsoft.Office.Interop.Excel.Application
        Dim xlLibro As Microsoft.Office.Interop.Excel.Workbook
        Dim xlHoja As Microsoft.Office.Interop.Excel.Worksheet

        xlLibro = xlApp.Workbooks.Open(NomArchivo)

        xlHoja = xlLibro.Worksheets(1)

        Dim Fila As Integer
        Dim FilaExcel As Integer
        Fila = 1
        ' Writing starts at row 2 and leaves row 1 as in the template, so the third table row
        ' lands on row 4.
        FilaExcel = 2
        Dim n As Integer = 0
        Dim I As Integer = 0
        Dim Costo As Integer = 0
        Dim CostoExist As Integer = 0

        For Each DRow As DataRow In dt.Rows
            xlHoja.Cells(FilaExcel, 1).value = DRow("VENDEDOR")
            xlHoja.Cells(FilaExcel, 2).value = DRow("OBSERVACIONES")
            xlHoja.Cells(FilaExcel, 3).value = DRow("ID")
            xlHoja.Cells(FilaExcel, 4).value = DRow("TOTAL")

            FilaExcel += 1

            ' Keeps Value from going past Maximum.
            If Pbar.Value < Pbar.Maximum Then
                Pbar.Value = Pbar.Value + 1
                Pbar.Refresh()
            End If
        Next

        ' Shows the filled workbook in Excel, which stays open after the handler ends.
        xlApp.Application.Visible = True
        xlHoja = Nothing
        xlLibro = Nothing
        xlApp = Nothing
        Me.Cursor = Cursors.Default
    End Sub
End Class
