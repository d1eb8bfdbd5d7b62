' Cargar reads the chosen file into dt and shows it in the grid. Aceptar posts every row of dt as
' a payables movement, all inside one transaction. The fields stay text until Aceptar converts
' FECHA, FECHA_VENC and MONTO. Each row's returned text is stored in its MENSAJE cell, so the grid
' ends up showing a result for every line that was processed.
Imports System.Data.SqlClient

''' <summary>
''' Batch load of payables movements from a text file, one movement per line with its fields
''' separated by commas: PROVEEDOR, CONCEPTO, REFERENCIA, DOCUMENTO, FECHA, FECHA_VENC, MONTO,
''' OBSERVACIONES. Cargar shows the lines; Aceptar records them with clsCxP.CreaMovimientoCXPAtomico
''' in one transaction and writes each line's result in MENSAJE.
''' </summary>
Public Class frmCargaBatch
    ''' <summary>
    ''' This table is empty until Cargar runs, so Aceptar alone only warns that there are no
    ''' movements.
    ''' </summary>
    Dim dt As New DataTable

    Private Sub btnArchivo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArchivo.Click
        Dim fd As New OpenFileDialog
        fd.Filter = "Archivos de texto (*.csv;*.txt)|*.csv;*.txt"
        If fd.ShowDialog() = DialogResult.OK Then txtArchivo.Text = fd.FileName
    End Sub

    Private Sub btnCargar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCargar.Click
        If Not System.IO.File.Exists(txtArchivo.Text) Then
            Mensaje.Mensaje("No se encontró el archivo.", txtArchivo.Text, True, False, True)
            Exit Sub
        End If
        dt = New DataTable
        ' MENSAJE is an extra ninth column that no field of the file fills; the result of each
        ' posting goes there.
        For Each Columna In {"PROVEEDOR", "CONCEPTO", "REFERENCIA", "DOCUMENTO", "FECHA", "FECHA_VENC", "MONTO", "OBSERVACIONES", "MENSAJE"}
            dt.Columns.Add(Columna)
        Next
        For Each Linea In System.IO.File.ReadAllLines(txtArchivo.Text)
            If Trim(Linea) = "" Then Continue For
            ' Every comma separates fields and there is no quoting, so piece n of a line always
            ' lands in column n.
            Dim Campos() As String = Linea.Split(","c)
            Dim dr As DataRow = dt.NewRow
            ' At most eight pieces are copied, so extra pieces are ignored and absent ones stay
            ' DBNull. A line with six pieces leaves MONTO and OBSERVACIONES empty.
            For x As Integer = 0 To Math.Min(Campos.Length, 8) - 1
                dr(x) = Trim(Campos(x))
            Next
            dt.Rows.Add(dr)
        Next
        grid.DataSource = dt
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If dt.Rows.Count = 0 Then
            Mensaje.Mensaje("No hay movimientos que cargar.", "", True, False, True)
            Exit Sub
        End If
        Dim conn As New clsConexiones.clsConexiones
        Dim cn As New SqlConnection
        If Not conn.Conexion(cn) Then Exit Sub
        ' One transaction on one connection covers every row, so an exception on row 10 also
        ' undoes rows 1 to 9.
        Dim Trans As SqlTransaction = cn.BeginTransaction()
        Dim Cargados As Integer = 0
        Try
            For Each dr As DataRow In dt.Rows
                Dim CxP As New clsCxP
                Dim Fecha As Date = dr("FECHA")
                ' A blank due date falls back to FECHA. A FECHA that does not convert to Date
                ' throws, and the whole batch is rolled back.
                Dim FechaVenc As Date = If(dr("FECHA_VENC").ToString = "", Fecha, dr("FECHA_VENC"))
                dr("MENSAJE") = CxP.CreaMovimientoCXPAtomico(cn, Trans, dr("CONCEPTO").ToString, GlobalUsuario, dr("PROVEEDOR").ToString, Fecha, FechaVenc, False, Val(dr("MONTO").ToString), dr("REFERENCIA").ToString, dr("DOCUMENTO").ToString, dr("OBSERVACIONES").ToString)
                ' The counter rises only when CxP reports Ok. A row that does not report Ok keeps
                ' its message, and the loop moves on.
                If CxP.Ok Then Cargados += 1
            Next
            Trans.Commit()
        Catch ex As Exception
            Trans.Rollback()
            cn.Close()
            Mensaje.Mensaje("No se cargó ningún movimiento.", ex.Message, True, False, True)
            Exit Sub
        End Try
        cn.Close()
        ' Refresh repaints the grid so the MENSAJE values written in the loop are shown.
        grid.Refresh()
        Mensaje.Mensaje("Movimientos cargados: " & Cargados & " de " & dt.Rows.Count, "", True, False, True)
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
