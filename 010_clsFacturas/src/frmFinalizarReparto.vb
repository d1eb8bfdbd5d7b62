' Loads a transit document by the folio typed in txtSalida, shows its lines in GridContenido and
' copies them into gridRestantes. The three action buttons open frmDetalleReparto in invoice,
' remision or merma mode, passing the grid's codes and the observation "TRANSITO-" plus the folio.
' When that dialog reports Ok, Refrescada reloads the per-description totals for each movement
' type. txtSalida_Avanza must fill GridContenido first, because every button returns early while
' the grid is empty.
Imports clsFacturas.modFacturas
Public Class frmFinalizarReparto
    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the detail dialog in invoice mode. An empty grid means no folio was loaded or the
    ''' document was rejected, so nothing opens. Totals are reloaded only when the dialog ends with
    ''' Ok.
    ''' </summary>
    Private Sub cmdFactura_Click(sender As Object, e As EventArgs) Handles cmdFactura.Click
        If GridContenido.Rows.Count = 0 Then
            Exit Sub
        End If
        Dim detalles As New frmDetalleReparto
        detalles.Factura = True
        detalles.Codigos = QueCodigos()
        detalles.Observaciones = "TRANSITO-" & txtSalida.Texto
        detalles.ShowDialog()
        If detalles.Ok Then
            Refrescada()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the invoice button, but it sets the dialog's Remision flag instead.
    ''' </summary>
    Private Sub btnRem_Click(sender As Object, e As EventArgs) Handles btnRem.Click
        If GridContenido.Rows.Count = 0 Then
            Exit Sub
        End If
        Dim detalles As New frmDetalleReparto
        detalles.Remision = True
        detalles.Observaciones = "TRANSITO-" & txtSalida.Texto
        detalles.Codigos = QueCodigos()
        detalles.ShowDialog()
        If detalles.Ok Then
            Refrescada()
        End If
    End Sub

    ''' <summary>
    ''' Same flow again, with the dialog's Merma flag set.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If GridContenido.Rows.Count = 0 Then
            Exit Sub
        End If
        Dim detalles As New frmDetalleReparto
        detalles.Merma = True
        detalles.Codigos = QueCodigos()
        detalles.Observaciones = "TRANSITO-" & txtSalida.Texto
        detalles.ShowDialog()
        If detalles.Ok Then
            Refrescada()
        End If
    End Sub

    ''' <summary>
    ''' The folio reaches the query through Val, so "125" gives 125, "12a" gives 12 and non-numeric
    ''' text gives 0. Empty text returns before anything is cleared, which keeps the previous
    ''' results on screen.
    ''' </summary>
    Private Sub txtSalida_Avanza() Handles txtSalida.Avanza
        If txtSalida.Texto = "" Then
            Exit Sub
        End If
        Dim cnn As New clsConexiones.clsConexiones
        Dim cnnSQL As New SqlClient.SqlConnection
        Dim dt As New DataTable
        cnn.Conexion(cnnSQL)
        dt = cnn.LeerSQL("SELECT        TOP (100) PERCENT dbo.DOCTOS_PART.CANTIDAD, dbo.INVENTARIO.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.DOCTOS_CAB.STATUS FROM dbo.INVENTARIO INNER JOIN " &
                         " dbo.DOCTOS_PART ON dbo.INVENTARIO.CODIGO = dbo.DOCTOS_PART.CODIGO INNER JOIN " &
                         " dbo.DOCTOS_CAB ON dbo.DOCTOS_PART.IDDOCTO = dbo.DOCTOS_CAB.ID " &
                         " WHERE        (dbo.DOCTOS_CAB.DOCUMENTO = N'TRANSITO') AND (dbo.DOCTOS_CAB.FOLIO = " & Val(txtSalida.Texto) & ") ORDER BY dbo.INVENTARIO.DESCRIPCION", cnnSQL)

        cnnSQL.Close()
        ' Both grids are cleared before the checks, so a missing folio or a rejected document
        ' leaves no stale lines behind.
        GridContenido.DataSource = Nothing
        gridRestantes.Rows.Clear()
        If dt.Rows.Count = 0 Then
            Mensaje.Mensaje("No se encontró el folio.", "", True, False, True)
        Else
            ' Only the first row's STATUS is checked. Returning here leaves the contents grid
            ' empty, so the three action buttons do nothing.
            If dt(0)("STATUS") <> "C" Then
                Mensaje.Mensaje("Primero debes realizar la cancelación del documento.", "", True, False, True)
                Exit Sub
            End If
            GridContenido.DataSource = dt
            GridContenido.Refresh()
            gridRestantes.Columns.Clear()
            gridRestantes.Columns.Add("CANTIDAD", "CANTIDAD")
            gridRestantes.Columns.Add("CODIGO", "CODIGO")
            gridRestantes.Columns.Add("DESCRIPCION", "DESCRIPCION")
            ' Adds one empty row for each loaded line, and the loop below then fills those rows by
            ' index.
            gridRestantes.Rows.Add(GridContenido.Rows.Count)
            For i = 0 To GridContenido.Rows.Count - 1
                gridRestantes("CANTIDAD", i).Value = GridContenido("CANTIDAD", i).Value
                gridRestantes("CODIGO", i).Value = GridContenido("CODIGO", i).Value
                gridRestantes("DESCRIPCION", i).Value = GridContenido("DESCRIPCION", i).Value
            Next
            ' Loads the totals for the folio just accepted.
            Refrescada()
        End If


    End Sub
    ''' <summary>
    ''' Joins every CODIGO in GridContenido into a comma-separated list of quoted values, doubling
    ''' embedded quotes. For example, A1 and O'B become 'A1', 'O''B'. An empty grid yields an empty
    ''' string.
    ''' </summary>
    Private Function QueCodigos() As String
        QueCodigos = ""
        For i = 0 To GridContenido.Rows.Count - 1
            If Len(QueCodigos) > 0 Then
                QueCodigos = QueCodigos & ", "
            End If
            QueCodigos = QueCodigos & "'" & Replace(Convert.ToString(GridContenido("CODIGO", i).Value), "'", "''") & "'"
        Next
    End Function
    ''' <summary>
    ''' Runs three queries that differ only in TIPO_DOCTO (FACT, REM, MERMA). Each sums
    ''' MINV.CANTIDAD per description for destination warehouse 'T' plus the raw folio text, so
    ''' folio 125 matches 'T125'. Unlike txtSalida_Avanza, this uses the text as typed rather than
    ''' Val, so spaces or leading zeros change which warehouse is matched.
    ''' </summary>
    Private Sub Refrescada()
        Dim cnn As New clsConexiones.clsConexiones
        Dim cnnSQL As New SqlClient.SqlConnection
        Dim dt As New DataTable
        Dim temp As String
        Dim i As Integer
        cnn.Conexion(cnnSQL)
        ' ABS returns the magnitude of the summed movement, so a sum of -10 shows as 10.
        temp = "SELECT        dbo.INVENTARIO.DESCRIPCION, ABS(SUM(dbo.MINV.CANTIDAD)) AS SUMA, dbo.MINV.BOD_DESTINO  FROM            dbo.INVENTARIO INNER JOIN " &
               " dbo.MINV ON dbo.INVENTARIO.CODIGO = dbo.MINV.CODIGO WHERE MINV.TIPO_DOCTO='FACT' GROUP BY dbo.INVENTARIO.DESCRIPCION, dbo.MINV.BOD_DESTINO  HAVING " &
               " dbo.MINV.BOD_DESTINO = 'T" & Replace(txtSalida.Texto, "'", "''") & "'"
        dt = cnn.LeerSQL(temp, cnnSQL)
        gridFact.DataSource = dt
        gridFact.Refresh()
        temp = "SELECT        dbo.INVENTARIO.DESCRIPCION, ABS(SUM(dbo.MINV.CANTIDAD)) AS SUMA, dbo.MINV.BOD_DESTINO  FROM            dbo.INVENTARIO INNER JOIN " &
               " dbo.MINV ON dbo.INVENTARIO.CODIGO = dbo.MINV.CODIGO  WHERE MINV.TIPO_DOCTO='REM'  GROUP BY dbo.INVENTARIO.DESCRIPCION, dbo.MINV.BOD_DESTINO  HAVING " &
               " dbo.MINV.BOD_DESTINO = 'T" & Replace(txtSalida.Texto, "'", "''") & "'"
        dt = cnn.LeerSQL(temp, cnnSQL)
        gridRem.DataSource = dt
        gridRem.Refresh()
        temp = "SELECT        dbo.INVENTARIO.DESCRIPCION, ABS(SUM(dbo.MINV.CANTIDAD)) AS SUMA, dbo.MINV.BOD_DESTINO  FROM            dbo.INVENTARIO INNER JOIN " &
               " dbo.MINV ON dbo.INVENTARIO.CODIGO = dbo.MINV.CODIGO   WHERE TIPO_DOCTO='MERMA' GROUP BY dbo.INVENTARIO.DESCRIPCION, dbo.MINV.BOD_DESTINO  HAVING " &
               " dbo.MINV.BOD_DESTINO = 'T" & Replace(txtSalida.Texto, "'", "''") & "'"
        dt = cnn.LeerSQL(temp, cnnSQL)
        gridMerma.DataSource = dt
        gridMerma.Refresh()
        ' Each total adds the SUMA column of its grid, so a type with no movements stays 0.
        Dim sumaR As Double = 0
        Dim sumaM As Double = 0
        Dim sumaf As Double = 0
        Dim cant As Double = 0
        For i = 0 To gridRem.Rows.Count - 1
            sumaR += gridRem("SUMA", i).Value
        Next
        For i = 0 To gridFact.Rows.Count - 1
            sumaf += gridFact("SUMA", i).Value
        Next
        For i = 0 To gridMerma.Rows.Count - 1
            sumaM += gridMerma("SUMA", i).Value
        Next
        For i = 0 To GridContenido.Rows.Count - 1
            cant = GridContenido("CANTIDAD", i).Value
        Next
        ' The one connection opened above serves all three reads and is closed only after the
        ' totals are computed.
        cnnSQL.Close()

    End Sub

    Private Sub txtSalida_Load(sender As Object, e As EventArgs) Handles txtSalida.Load

    End Sub

    Private Sub frmFinalizarReparto_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
