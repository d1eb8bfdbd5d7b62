''' <summary>
''' Loads the INVENTARIO table into the grid, works out which grid columns match the inventory table
''' layout, and writes each grid row back to INVENTARIO, inserting or updating it by CODIGO.
''' btnCargar_Click fills the grid and calls BuscaColumnas, which fills lstCampos with the matching
''' column names. btnAceptar_Click then reads lstCampos to choose the fields it copies, so Cargar
''' must run first; it is also what enables Aceptar. The P1 to P4 flags are set by BuscaColumnas
''' when PRECIO1 to PRECIO4 are among the matched columns. New rows are marked unsynchronised;
''' updated rows are marked so only when a price changed.
''' </summary>
Public Class frmActualizaInve
    Dim P1 As Boolean
    Dim P2 As Boolean
    Dim P3 As Boolean
    Dim P4 As Boolean
    Private Sub btnCargar_Click(sender As System.Object, e As System.EventArgs) Handles btnCargar.Click
        Dim oCnn As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection
        oCnn.Conexion2(cnn)

        Dim dtb As New DataTable
        ' Reads every inventory row with these columns, ordered by CODIGO; the grid's column names
        ' come from this select list, which is what BuscaColumnas matches against.
        dtb = oCnn.LeerSQL("SELECT        CODIGO, P_IVA, P_IEPS, DESCRIPCION, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, PRECIO6, PRECIO7, PRECIO8, LINEA, TXTLIBRE1, NUMLIBRE1, BOOLLIBRE1 " & _
                " FROM dbo.INVENTARIO ORDER BY CODIGO", cnn)
        grid.DataSource = dtb
        grid.Refresh()
        ' Aceptar is enabled only when at least one row was loaded, so an empty table leaves it
        ' disabled.
        If grid.Rows.Count > 0 Then
            BuscaColumnas()
            btnAceptar.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds lstCampos from scratch, so running Cargar again never duplicates field names.
    ''' </summary>
    Private Sub BuscaColumnas()
        P1 = False
        P2 = False
        P3 = False
        P4 = False
        lstCampos.Items.Clear()
        Dim oTbl As New clsCrearTablas.clsCrearTablas
        Dim dtbTabla As New DataTable
        dtbTabla = oTbl.TablaInventario(False, False)
        Dim ColTabla As String

        ' Walks the columns of the inventory table template and keeps those that also exist in the
        ' grid, so lstCampos follows the template's column order, not the grid's.
        For i = 0 To dtbTabla.Columns.Count - 1
            For k = 0 To grid.Columns.Count - 1
                Dim colGrid As String
                colGrid = grid.Columns(k).Name
                ColTabla = dtbTabla.Columns(i).ColumnName
                If colGrid = ColTabla Then
                    If colGrid = "PRECIO1" Then
                        P1 = True
                    End If
                    If colGrid = "PRECIO2" Then
                        P2 = True
                    End If
                    If colGrid = "PRECIO3" Then
                        P3 = True
                    End If
                    If colGrid = "PRECIO4" Then
                        P4 = True
                    End If
                    ' EXISTENCIA is reported and kept out of lstCampos, so btnAceptar_Click never
                    ' writes it.
                    If colGrid = "EXISTENCIA" Then
                        MsgBox("La columna existencia no puede ser cargada desde la importación" & vbNewLine & "La existencia debe ser cargada mediante una entrada de Almácen", MsgBoxStyle.Information)
                    Else
                        lstCampos.Items.Add(colGrid)
                    End If
                    ' Stops at the first grid column with this name and moves on to the next
                    ' template column.
                    Exit For
                End If
            Next
        Next

    End Sub

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        Me.Cursor = Cursors.WaitCursor
        Dim oCnn As New clsConexiones.clsConexiones
        Dim oTbl As clsCrearTablas.clsCrearTablas
        Dim Campo As String
        Dim codigo As String
        Dim cnn As New SqlClient.SqlConnection


        If Not oCnn.Conexion(cnn) Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        oTbl = New clsCrearTablas.clsCrearTablas
        Dim dtbTabla As DataTable
        dtbTabla = oTbl.TablaInventario(False, False)
        Dim dtbClientes As New DataTable
        Dim ValorGrid As String
        Dim res As Long
        Dim ClsNuevos As Long
        Dim ClsEditados As Long
        Dim blnInserta As Boolean
        Dim dtrNuevo As DataRow
        ' The progress bar maximum equals the row count, and each row advances it by one.
        If grid.Rows.Count > 0 Then
            pBar.Value = 0
            pBar.Maximum = grid.Rows.Count
        End If
        Try
        For i = 0 To grid.Rows.Count - 1
            pBar.Value = pBar.Value + 1
            pBar.Refresh()
            Dim SQL As String = ""
            For k = 0 To lstCampos.Items.Count - 1
                Campo = lstCampos.Items(k)
                ' A null cell is read as an empty string.
                If grid.Item(grid.Columns(Campo).Index, i).Value Is DBNull.Value Then
                    ValorGrid = ""
                Else
                    ValorGrid = grid.Item(grid.Columns(Campo).Index, i).Value
                End If
                ' The key comes from the CODIGO cell; codigo is only assigned when CODIGO is among
                ' the selected fields.
                If Campo = "CODIGO" Then
                    codigo = ValorGrid
                End If
                SQL = SQL & Campo & ","
            Next

            ' Drops the trailing comma, e.g. "CODIGO,PRECIO1," becomes "CODIGO,PRECIO1".
            SQL = Mid(SQL, 1, Len(SQL) - 1)
            ' Doubling single quotes keeps a code such as A'1 inside the SQL literal as A''1.
            dtbClientes = oCnn.LeerSQL("Select " & SQL & " from Inventario where Codigo='" & Replace(codigo, "'", "''") & "'", cnn)
                ' No row with this code means an insert; otherwise the fetched row is edited.
                If dtbClientes.Rows.Count = 0 Then
                    blnInserta = False
                dtrNuevo = dtbTabla.NewRow
                For k = 0 To lstCampos.Items.Count - 1
                    Campo = lstCampos.Items(k)
                    If grid.Item(grid.Columns(Campo).Index, i).Value Is DBNull.Value Then
                        ValorGrid = ""
                    Else
                        ValorGrid = grid.Item(grid.Columns(Campo).Index, i).Value
                    End If

                    If Campo = "DESCRIPCION" Then
                        If InStr(ValorGrid, "'") Then
                            ValorGrid = Replace(ValorGrid, "'", "''")
                        End If
                    End If

                    ' An empty cell is only stored in string columns. An empty PRECIO2 is left
                    ' unset in the new row, while an empty TXTLIBRE1 becomes "".
                    If ValorGrid <> "" OrElse dtbTabla.Columns(Campo).DataType Is GetType(String) Then dtrNuevo(Campo) = ValorGrid
                Next

                ' The template table is cleared each time, so Grabar receives only the current row
                ' and never rows from earlier iterations.
                dtbTabla.Rows.Clear()
                    dtbTabla.Rows.Add(dtrNuevo)
                res = oCnn.Grabar("INVENTARIO", dtbTabla, cnn)
                ' Only a positive result from Grabar counts as a new record and triggers the
                ' follow-up update and the optional log entry.
                If res > 0 Then
                    ClsNuevos = ClsNuevos + 1
                    oCnn.EjecutaSQL("UPDATE INVENTARIO SET SINCRONIZADO=0, STATUS='A', TIPO='I' WHERE CODIGO='" & Replace(codigo, "'", "''") & "'", cnn)
                    If chkBitacora.Checked Then
                        oCnn.CrearBitacora(codigo)
                    End If
                End If
            Else
                    blnInserta = True
                    Dim Actualizar As Boolean = False
                    For k = 0 To lstCampos.Items.Count - 1
                        Campo = lstCampos.Items(k)
                        If grid.Item(grid.Columns(Campo).Index, i).Value Is DBNull.Value Then
                            ValorGrid = ""
                        Else
                            ValorGrid = grid.Item(grid.Columns(Campo).Index, i).Value
                        End If
                        If Campo = "PRECIO1" Then
                            ' Val parses the cell's leading number, e.g. Val("12.50") is 12.5 and
                            ' Val("") is 0, so an empty price compares as zero.
                            If Not dtbClientes(0)("PRECIO1") = Val(ValorGrid) Then
                                Actualizar = True
                            End If
                        ElseIf Campo = "PRECIO2" Then
                            If Not dtbClientes(0)("PRECIO2") = Val(ValorGrid) Then
                                Actualizar = True
                            End If
                        ElseIf Campo = "PRECIO3" Then
                            If Not dtbClientes(0)("PRECIO3") = Val(ValorGrid) Then
                                Actualizar = True

                            End If
                        ElseIf Campo = "PRECIO4" Then
                            If Not dtbClientes(0)("PRECIO4") = Val(ValorGrid) Then
                                Actualizar = True
                            End If
                        End If

                        ' CODIGO is skipped because it identifies the row passed to Modificar.
                        If Not Campo = "CODIGO" Then
                            ' Empty non-string cells are written as DBNull, not as an empty
                            ' string.
                            If ValorGrid = "" AndAlso dtbClientes.Columns(Campo).DataType IsNot GetType(String) Then
                                dtbClientes(0)(Campo) = DBNull.Value
                            Else
                                dtbClientes(0)(Campo) = ValorGrid
                            End If
                        End If

                    Next    'For para los valores del Grid

                    res = oCnn.Modificar(dtbClientes, "INVENTARIO", "CODIGO", codigo, cnn, True, True)
                    If res > 0 Then
                        ClsEditados = ClsEditados + 1
                        ' Only a changed PRECIO1 to PRECIO4 resets SINCRONIZADO and writes the
                        ' log; other field changes still count as edited.
                        If Actualizar Then
                            oCnn.EjecutaSQL("UPDATE INVENTARIO SET SINCRONIZADO=0 WHERE CODIGO='" & Replace(codigo, "'", "''") & "'", cnn)
                            If chkBitacora.Checked Then
                                oCnn.CrearBitacora(codigo)
                            End If
                        End If
                    End If

                End If
        Next
            cnn.Close()
            ' Shows the insert and edit counts once all rows have been processed.
            modInventario.Mensaje.Mensaje("Registros dados de alta: " & ClsNuevos & vbNewLine & "Registros editados: " & ClsEditados, "", True, False, True)
        Catch ex As Exception
            Try
                cnn.Close()
                MsgBox("Codigo: " & codigo & vbNewLine & Err.Description, MsgBoxStyle.OkOnly)
            Catch exc As Exception
                ' A failure while closing or showing the message is only written to the console.
                Console.WriteLine("Rollback Exception Type: {0}", exc.GetType())
                Console.WriteLine("  Message: {0}", exc.Message)
            End Try
        End Try
        Me.Cursor = Cursors.Default
        ' Aceptar stays disabled until Cargar loads the grid again.
        btnAceptar.Enabled = False
    End Sub

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()

    End Sub
End Class
