' Turns pending stock movements into adjustment documents. Refresca loads movements in a date
' range that do not yet affect inventory and splits them into those that already carry a folio and
' those with folio zero. It also lists each distinct document and folio pair. btnAceptar builds
' one document per pair through LlenaTempororal, which stages the lines in gridAux and passes them
' to Ajuste for a save inside a transaction. It then marks as affecting inventory each movement
' whose pair is not in mFallidos, the shared record of failed pairs.
Imports clsFiltroVistas
Imports clsMensaje
Imports clsConexiones
Imports System.Data.SqlClient
Imports clsCalculos

Public Class frmFinInventarios

    ' Document type and folio pairs whose adjustment document could not be saved.
    Private mFallidos As New List(Of String)

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The dates start on the value of DameFecha. txtFechaI and txtFechaF bound the movement query,
    ''' and txtFecha becomes the date written on each generated document.
    ''' </summary>
    Private Sub frmFinInventarios_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.txtFechaI.Fecha = DameFecha()
        Me.txtFechaF.Fecha = DameFecha()
        Me.txtFecha.Fecha = DameFecha()
        Me.txtUsuario.Texto = Usuario

        ' The summary grids get named columns here because AñdirConfolio and btnAceptar address
        ' cells by these names.
        gridFoliosSelectivos.Columns.Add("DOCUMENTO", "DOCUMENTO")
        gridFoliosSelectivos.Columns.Add("FOLIO", "FOLIO")
        gridFoliosCodigo.Columns.Add("DOCUMENTO", "DOCUMENTO")
        gridFoliosCodigo.Columns.Add("FOLIO", "FOLIO")
    End Sub

    Private Sub Refresca()
        Me.Cursor = Cursors.WaitCursor

        ' Dates are formatted as yyyyMMdd so they can be embedded as date strings in the BETWEEN
        ' filter.
        Dim vFechaI As String = Format(Me.txtFechaI.Fecha, "yyyyMMdd")
        Dim vfechaF As String = Format(Me.txtFechaF.Fecha, "yyyyMMdd")


        Dim cnn As New clsConexiones.clsConexiones
        Dim cnnConexion As New SqlClient.SqlConnection
        cnn.Conexion(cnnConexion)
        Dim Tabla As New DataTable
        ' This query returns movements with AFECTA_INV = 0 that already carry a folio. Their cost
        ' comes from the item's COSTO_PROM, not from the movement.
        Tabla = cnn.LeerSQL("SELECT        TOP (100) PERCENT dbo.MINV.FECHA, dbo.MINV.TIPO_DOCTO AS DOCUMENTO, dbo.MINV.FOLIO_DOCTO AS FOLIO, dbo.MINV.CANTIDAD, dbo.MINV.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.COSTO_PROM AS COSTO, dbo.INVENTARIO.UMEDIDA, dbo.MINV.ID  FROM dbo.MINV INNER JOIN dbo.INVENTARIO ON dbo.MINV.CODIGO = dbo.INVENTARIO.CODIGO WHERE        (dbo.MINV.AFECTA_INV = 0) AND (dbo.MINV.FOLIO_DOCTO > 0) AND dbo.MINV.FECHA BETWEEN '" & vFechaI & "' AND '" & vfechaF & "'  ORDER BY dbo.MINV.ID ", cnnConexion)
        Me.GridConFolio.DataSource = Tabla
        Me.GridConFolio.Refresh()

        ' The same query with FOLIO_DOCTO = 0 returns movements that have no document number yet.
        ' Both reads share one connection, which is closed only after the second.
        Tabla = cnn.LeerSQL("SELECT        TOP (100) PERCENT dbo.MINV.FECHA, dbo.MINV.TIPO_DOCTO AS DOCUMENTO, dbo.MINV.FOLIO_DOCTO AS FOLIO, dbo.MINV.CANTIDAD, dbo.MINV.CODIGO, dbo.INVENTARIO.DESCRIPCION, dbo.INVENTARIO.COSTO_PROM AS COSTO, dbo.INVENTARIO.UMEDIDA, dbo.MINV.ID  FROM dbo.MINV INNER JOIN dbo.INVENTARIO ON dbo.MINV.CODIGO = dbo.INVENTARIO.CODIGO WHERE        (dbo.MINV.AFECTA_INV = 0) AND (dbo.MINV.FOLIO_DOCTO = 0)  AND dbo.MINV.FECHA BETWEEN '" & vFechaI & "' AND '" & vfechaF & "'  ORDER BY dbo.MINV.ID ", cnnConexion)
        cnnConexion.Close()
        Me.gridSinFolio.DataSource = Tabla
        Me.gridSinFolio.Refresh()

        ' The summaries are rebuilt from scratch so that pairs from an earlier range do not stay.
        Me.gridFoliosSelectivos.Rows.Clear()
        Me.gridFoliosCodigo.Rows.Clear()

        For f As Integer = 0 To Me.GridConFolio.Rows.Count - 1
            AñdirConfolio(Me.gridFoliosSelectivos, Me.GridConFolio.Item("DOCUMENTO", f).Value, Me.GridConFolio.Item("FOLIO", f).Value)
        Next

        ' Every row here has folio 0, so gridFoliosCodigo ends up with one row per document type.
        ' For example, two ENTAJUS rows and one SALAJUS row give two entries.
        For f As Integer = 0 To Me.gridSinFolio.Rows.Count - 1
            AñdirConfolio(Me.gridFoliosCodigo, Me.gridSinFolio.Item("DOCUMENTO", f).Value, Me.gridSinFolio.Item("FOLIO", f).Value)
        Next

        ' The gridAux columns are created only on the first refresh. LlenaTempororal, MeteRenglon
        ' and Ajuste all rely on them.
        If Me.gridAux.Columns.Count = 0 Then
            Me.gridAux.Columns.Add("UMEDIDA", "UMEDIDA")
            Me.gridAux.Columns.Add("CANTIDAD", "CANTIDAD")
            Me.gridAux.Columns.Add("CODIGO", "CODIGO")
            Me.gridAux.Columns.Add("DESCRIPCION", "DESCRIPCION")
            Me.gridAux.Columns.Add("COSTO", "COSTO")
            Me.gridAux.Columns.Add("TOTAL", "TOTAL")
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Adds a document and folio pair to Grilla unless a linear scan of the existing rows finds the
    ''' same pair already there.
    ''' </summary>
    Private Sub AñdirConfolio(ByVal Grilla As DataGridView, ByVal Documento As String, ByVal Folio As Long)
        Dim Renglon As Integer
        Dim vDoc As String
        Dim vFolio As Long

        For x = 0 To Grilla.Rows.Count - 1
            vDoc = Grilla.Item("DOCUMENTO", x).Value
            vFolio = Grilla.Item("FOLIO", x).Value

            If vDoc = Documento And vFolio = Folio Then
                Exit Sub
            End If

        Next

        Grilla.Rows.Add()
        Renglon = Grilla.Rows.Count - 1
        Grilla.Item("DOCUMENTO", Renglon).Value = Documento
        Grilla.Item("FOLIO", Renglon).Value = Folio
    End Sub

    ''' <summary>
    ''' Generates documents for the numbered pairs first, then for the folio-less types. MINV is
    ''' updated only afterwards, so that rows of failed documents can be skipped.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        If Me.gridFoliosSelectivos.Rows.Count = 0 And Me.gridFoliosCodigo.Rows.Count = 0 Then
            Mensaje.Mensaje("No existen selectivos para generar abonos.", , True)
            Exit Sub
        End If

        If Not Mensaje.Mensaje("¿Deseas generar los documentos de almácen?", , , True) Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        Dim cnn As New clsConexiones.clsConexiones
        Dim cnnConexion As New SqlClient.SqlConnection
        Dim vDocto As String
        Dim vFolio As Long
        Dim Tabla As New DataTable
        ' mFallidos is reset on each run. Ajuste fills it, and the MINV update loops below read
        ' it.
        mFallidos.Clear()

        ' Each numbered pair keeps its existing folio. LlenaTempororal picks its rows out of
        ' GridConFolio by type and folio.
        For x = 0 To Me.gridFoliosSelectivos.Rows.Count - 1
            vDocto = Me.gridFoliosSelectivos.Item("DOCUMENTO", x).Value
            vFolio = Me.gridFoliosSelectivos.Item("FOLIO", x).Value
            LlenaTempororal(Me.GridConFolio, vDocto, vFolio)

        Next

        If Me.gridFoliosSelectivos.Rows.Count > 0 Then Mensaje.Mensaje("Documentos por selectivo creados con éxito", , True)


        For x = 0 To Me.gridFoliosCodigo.Rows.Count - 1
            vDocto = Me.gridFoliosCodigo.Item("DOCUMENTO", x).Value
            cnn.Conexion(cnnConexion)
            ' The document takes the current DEF_DOCTOS folio for its type, and then the counter
            ' is advanced. For example, a stored 57 gives this document folio 57 and leaves 58 for
            ' the next one.
            Tabla = cnn.LeerSQL("SELECT FOLIO FROM DEF_DOCTOS WHERE CLAVE='" & Replace(vDocto, "'", "''") & "'", cnnConexion)
            vFolio = Tabla(0)(0)
            cnn.EjecutaSQL("UPDATE DEF_DOCTOS SET FOLIO=FOLIO+1  WHERE CLAVE='" & Replace(vDocto, "'", "''") & "'", cnnConexion)
            cnnConexion.Close()

            ' The new folio is written on every gridSinFolio row of the type before
            ' LlenaTempororal runs. This lets it match those rows, and lets the update below write
            ' the folio back to MINV.
            For d = 0 To Me.gridSinFolio.Rows.Count - 1
                If Me.gridSinFolio.Item("DOCUMENTO", d).Value = vDocto Then
                    Me.gridSinFolio.Item("FOLIO", d).Value = vFolio
                End If
            Next
            LlenaTempororal(Me.gridSinFolio, vDocto, vFolio)

        Next

        If Me.gridFoliosCodigo.Rows.Count > 0 Then Mensaje.Mensaje("Documentos por selectivo creados con éxito", , True)

        cnn.Conexion(cnnConexion)

        For x = 0 To Me.GridConFolio.Rows.Count - 1
            ' The key is type, a pipe, then folio, which is the same text Ajuste adds on failure
            ' (for example SALAJUS|57). Rows of a failed document therefore keep AFECTA_INV = 0.
            If Not mFallidos.Contains(Convert.ToString(Me.GridConFolio.Item("DOCUMENTO", x).Value) & "|" & Convert.ToString(Me.GridConFolio.Item("FOLIO", x).Value)) Then
                cnn.EjecutaSQL("UPDATE MINV SET COSTO = " & Me.GridConFolio.Item("COSTO", x).Value & ", AFECTA_INV=1, CLIENTE='', PROVEEDOR='' WHERE ID=" & Me.GridConFolio.Item("ID", x).Value, cnnConexion)
            End If
        Next

        For x = 0 To Me.gridSinFolio.Rows.Count - 1
            If Not mFallidos.Contains(Convert.ToString(Me.gridSinFolio.Item("DOCUMENTO", x).Value) & "|" & Convert.ToString(Me.gridSinFolio.Item("FOLIO", x).Value)) Then
                ' Folio-less rows also receive their new FOLIO_DOCTO and a DOCUMENTO reference in
                ' the form type-folio, for example ENTAJUS-57.
                cnn.EjecutaSQL("UPDATE MINV SET COSTO = " & Me.gridSinFolio.Item("COSTO", x).Value & ", FOLIO_DOCTO=" & Me.gridSinFolio.Item("FOLIO", x).Value & ", DOCUMENTO='" & Replace(Convert.ToString(Me.gridSinFolio.Item("DOCUMENTO", x).Value), "'", "''") & "-" & Me.gridSinFolio.Item("FOLIO", x).Value & "', AFECTA_INV=1, CLIENTE='', PROVEEDOR='' WHERE ID=" & Me.gridSinFolio.Item("ID", x).Value, cnnConexion)
            End If
        Next

        cnnConexion.Close()

        Me.Cursor = Cursors.Default
        Mensaje.Mensaje("Proceso realizado con éxito", , True)
        ' After a run the controls are disabled, so the same range cannot be generated again from
        ' this window.
        Me.btnAceptar.Enabled = False
        Me.txtFechaI.Enabled = False
        Me.txtFechaF.Enabled = False
        Me.btnMostrar.Enabled = False
    End Sub

    ''' <summary>
    ''' Stages in gridAux the rows of Grilla that match the type and folio, sets txtTotal, and saves
    ''' the document through Ajuste. Only ENTAJUS and SALAJUS reach Ajuste. Other types are staged,
    ''' but no document is saved for them and nothing is added to mFallidos.
    ''' </summary>
    Private Sub LlenaTempororal(ByVal Grilla As DataGridView, ByVal Docto As String, ByVal Folio As Long)
        Me.gridAux.Rows.Clear()

        Dim Importe As Double = 0

        For x = 0 To Grilla.Rows.Count - 1

            If Grilla.Item("DOCUMENTO", x).Value = Docto And Grilla.Item("FOLIO", x).Value = Folio Then
                MeteRenglon(Grilla.Item("CANTIDAD", x).Value, Grilla.Item("CODIGO", x).Value, Grilla.Item("DESCRIPCION", x).Value, Grilla.Item("UMEDIDA", x).Value, Grilla.Item("COSTO", x).Value)
                ' Importe keeps the signs. For example, -3 at 10 and -2 at 5 give -40, which is
                ' shown as 40 after Math.Abs.
                Importe += Val(Grilla.Item("CANTIDAD", x).Value * Grilla.Item("COSTO", x).Value)
            End If

        Next

        txtTotal.Valor = Math.Abs(Importe)

        ' Ajuste reads txtTotal and gridAux, so both must be filled before this call.
        If Docto = "ENTAJUS" Then
            Ajuste("ENTAJUS", Folio, True, False, Grilla)
        ElseIf Docto = "SALAJUS" Then
            Ajuste("SALAJUS", Folio, False, False, Grilla)
        End If


    End Sub

    Private Sub MeteRenglon(ByVal Cantidad As Double, ByVal Codigo As String, ByVal Descripcion As String, ByVal Umed As String, ByVal Costo As Double)
        ' Quantities are stored as absolute values. For example, -3 at cost 10 becomes quantity 3
        ' with a total of 30.
        Cantidad = Math.Abs(Cantidad)
        Me.gridAux.Rows.Add()
        Dim Renglon As Integer = Me.gridAux.Rows.Count - 1
        Me.gridAux.Item("CANTIDAD", Renglon).Value = Cantidad
        Me.gridAux.Item("CODIGO", Renglon).Value = Codigo
        Me.gridAux.Item("DESCRIPCION", Renglon).Value = Descripcion
        Me.gridAux.Item("UMEDIDA", Renglon).Value = Umed
        Me.gridAux.Item("COSTO", Renglon).Value = Costo
        Me.gridAux.Item("TOTAL", Renglon).Value = Costo * Cantidad
    End Sub

    ''' <summary>
    ''' Builds one header row and one detail row per gridAux line, and saves them with
    ''' GrabaDoctoAtomico inside one transaction. On any exception the pair is added to mFallidos
    ''' and the transaction is rolled back.
    ''' </summary>
    Private Sub Ajuste(ByVal Documento As String, ByVal Folio As Long, ByVal Suma As Boolean, ByVal Resta As Boolean, ByVal Grid As DataGridView)

        Dim dtsDoctosPart As DataTable
        Dim dtsDoctos As DataTable
        Dim drwPart As DataRow
        Dim drwDoctos As DataRow
        Dim cnn As New clsConexiones.clsConexiones
        Dim conn As New SqlClient.SqlConnection
        Dim tran As SqlClient.SqlTransaction
        Dim vTot As Integer
        Dim vRenglon As Integer

        'Abre la conexión
        If Not cnn.Conexion(conn) Then
            ' If no connection opens, the pair is marked as failed and no transaction is started.
            mFallidos.Add(Documento & "|" & Convert.ToString(Folio))
            Exit Sub
        End If
        'Inicializa la transacción actual
        tran = conn.BeginTransaction("COMPRA")


        Try
            ' vTot is the last gridAux index. When no lines are staged it is -1, and the detail
            ' loop adds nothing.
            vTot = gridAux.Rows.Count - 1
            Dim Entrada As Long
            Dim Salida As Long
            Dim r As Integer


            Dim crear As New clsCrearTablas.clsCrearTablas
            dtsDoctos = crear.DoctosCabeza
            drwDoctos = dtsDoctos.NewRow
            ' The header total comes from txtTotal, which LlenaTempororal sets just before this
            ' call.
            drwDoctos("FECHA") = txtFecha.Fecha
            drwDoctos("DOCUMENTO") = Documento
            drwDoctos("FOLIO") = Folio
            drwDoctos("USUARIO") = Me.txtUsuario.Texto
            drwDoctos("STATUS") = "A"
            drwDoctos("TOTAL") = Me.txtTotal.Valor
            drwDoctos("OBSERVACIONES") = Me.txtObservaciones.Text
            drwDoctos("BODEGAORIGEN") = "MATRIZ"
            drwDoctos("BODEGADESTINO") = ""
            dtsDoctos.Rows.Add(drwDoctos)

            dtsDoctosPart = crear.DoctosPart

            r = 0

                For x = 0 To vTot
                    drwPart = dtsDoctosPart.NewRow
                    ' NUM_PARTIDA numbers the lines from 1 in gridAux order. r moves in step with
                    ' x.
                    drwPart("IDDOCTO") = 0
                    drwPart("NUM_PARTIDA") = r + 1
                    drwPart("UMEDIDA") = gridAux.Item(gridAux.Columns("UMEDIDA").Index, r).Value
                    drwPart("CODIGO") = gridAux.Item(gridAux.Columns("CODIGO").Index, r).Value
                    drwPart("CANTIDAD") = gridAux.Item(gridAux.Columns("CANTIDAD").Index, r).Value
                    drwPart("COSTO") = gridAux.Item(gridAux.Columns("COSTO").Index, r).Value
                    ' TOTAL is recomputed from the staged quantity and cost, so it equals the
                    ' gridAux TOTAL column.
                    drwPart("TOTAL") = Val(gridAux.Item(gridAux.Columns("CANTIDAD").Index, r).Value) * Val(gridAux.Item(gridAux.Columns("COSTO").Index, r).Value)

                    dtsDoctosPart.Rows.Add(drwPart)

                    r = r + 1
                Next

                'Graba el master
                Dim Doctos As New clsDocto.clsDocto

                ' The header, the details and the open transaction are passed together. The commit
                ' below runs only if this call returns without throwing.
                Entrada = Doctos.GrabaDoctoAtomico(dtsDoctos, dtsDoctosPart, "DOCTOS", conn, tran)


                'fin
                tran.Commit()


        Catch ex As Exception
            ' A failure is shown to the user. The caller still goes on to the next document, but
            ' leaves this document's movements unapplied.
            mFallidos.Add(Documento & "|" & Convert.ToString(Folio))
            ' Rollback and Close can themselves throw. The inner handler then logs that to the
            ' console and still shows the original error.
            Try
                tran.Rollback()
                conn.Close()
                Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, , True)
                Exit Sub
            Catch exRollback As Exception
                Console.WriteLine("Rollback Exception Type: {0}", exRollback.GetType())
                Console.WriteLine("  Message: {0}", exRollback.Message)
                Mensaje.Mensaje("Error al registrar el documento." & vbCrLf & ex.Message, , True)
                Exit Sub
            End Try
        End Try

        ' This line is reached only after a successful commit, because every failure path exits
        ' earlier.
        conn.Close()
    End Sub

    ''' <summary>
    ''' Reloads the grids for the chosen range. This must be done before generating, because
    ''' btnAceptar works only from these grids.
    ''' </summary>
    Private Sub btnMostrar_Click(sender As System.Object, e As System.EventArgs) Handles btnMostrar.Click
        Refresca()
    End Sub

End Class
