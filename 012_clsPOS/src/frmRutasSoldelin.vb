' Builds a route from tickets of credit customers paid as 'CRED' whose CABEZAS_PAGOS.CFDI flag is
' 0. The tickets are listed in Grid, ticked, copied into gridTotal, and on acceptance saved as a
' RUTAS header, one DET_RUTAS line per ticket and an ASIGNACIONES record for the chosen zone.
' Saving sets CFDI=1 on each assigned ticket, which drops it from every listing query on the form.
' cboRuta items and the IDZona array are filled together so that a combo index maps to a zone ID.
' IDRuta carries the saved route from btnAceptar_Click to btnImprimir_Click, and Congela freezes
' the form after a save until btnNuevo_Click resets it.
Imports System.Data.SqlClient
Public Class frmRutasSoldelin
    ''' <summary>
    ''' Zone IDs that run parallel to the cboRuta items. Index 0 stays unset for the blank first
    ''' item, and the n-th zone read in frmRutas_Load is stored at index n, so
    ''' IDZona(cboRuta.SelectedIndex) gives the selected zone's ID. Example: zones A (ID 5) and B
    ''' (ID 7) give the items "", A, B and IDZona = Nothing, 5, 7.
    ''' </summary>
    Dim IDZona() As String
    ''' <summary>
    ''' Holds the value GrabarID returns in btnAceptar_Click. It is used as ID_RUTA for each
    ''' DET_RUTAS line and is read again by btnImprimir_Click to select the route to print.
    ''' </summary>
    Dim IDRuta As Long
    ''' <summary>
    ''' Inside btnMostrar_Click, btnNuevo_Click and cboRuta_SelectedIndexChanged, a local string of
    ''' the same name shadows this field, so those queries take their date from txtFecha.
    ''' </summary>
    Public Fecha As Date
    Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        Dim activecol As String = Grid.Columns.Item(e.ColumnIndex).Name
        ' Only the unbound SEL check box column can be edited; cancelling the edit keeps every
        ' bound data column read-only.
        If activecol <> "SEL" Then
            e.Cancel = True
        End If
    End Sub
    Private Sub btnMostrar_Click(sender As System.Object, e As System.EventArgs) Handles btnMostrar.Click
        Dim cnn As New clsConexiones.clsConexiones
        Dim Tabla As New DataTable
        Dim cnnLocal As New SqlClient.SqlConnection
        cnn.Conexion(cnnLocal)
        ' The date becomes an eight-digit year-month-day string, which is compared against
        ' CABEZAS_PAGOS.FECHA in the queries that filter by day.
        Dim Fecha As String = Format(txtFecha.Fecha, "yyyyMMdd")

        ' There are four query variants. With chkNocturno checked no date filter is applied;
        ' otherwise only tickets dated txtFecha are listed. A blank cboRuta lists every zone;
        ' otherwise CLIENTES.ZONA must equal the combo text. All four keep only CREDITO=1
        ' customers, FORMA_PAGO 'CRED' and CFDI=0, which excludes tickets btnAceptar_Click has
        ' already assigned.
        If chkNocturno.Checked Then
            If cboRuta.Text = "" Then
                Tabla = cnn.LeerSQL("SELECT        TOP (100) PERCENT dbo.CABEZAS_PAGOS.FOLIO AS REFERENCIA, dbo.CABEZAS_PAGOS.CLIENTE, " & _
                        " dbo.CLIENTES.NOMBRE, dbo.CABEZAS_PAGOS.TOTAL, dbo.CABEZAS_PAGOS.OBSERVACIONES, dbo.CABEZAS_PAGOS.ID " & _
                        " FROM            dbo.CABEZAS_PAGOS INNER JOIN " & _
                         " dbo.CLIENTES ON dbo.CABEZAS_PAGOS.CLIENTE = dbo.CLIENTES.CLAVE WHERE CLIENTES.CREDITO=1 " & _
                        " AND CABEZAS_PAGOS.CFDI=0 AND CABEZAS_PAGOS.FORMA_PAGO='CRED' " & _
                        " ORDER BY dbo.CABEZAS_PAGOS.ID", cnnLocal)
            Else
                ' Single quotes in the zone name are doubled so the text stays one SQL string
                ' literal; for example, A'B is sent as 'A''B'.
                Tabla = cnn.LeerSQL("SELECT        TOP (100) PERCENT dbo.CABEZAS_PAGOS.FOLIO AS REFERENCIA, dbo.CABEZAS_PAGOS.CLIENTE, " & _
                                " dbo.CLIENTES.NOMBRE, dbo.CABEZAS_PAGOS.TOTAL, dbo.CABEZAS_PAGOS.OBSERVACIONES, dbo.CABEZAS_PAGOS.ID " & _
                                " FROM            dbo.CABEZAS_PAGOS INNER JOIN " & _
                                 " dbo.CLIENTES ON dbo.CABEZAS_PAGOS.CLIENTE = dbo.CLIENTES.CLAVE WHERE " & _
                                " CLIENTES.ZONA='" & Replace(cboRuta.Text, "'", "''") & "' AND CLIENTES.CREDITO=1 " & _
                                " AND CABEZAS_PAGOS.CFDI=0 AND CABEZAS_PAGOS.FORMA_PAGO='CRED' " & _
                                " ORDER BY dbo.CABEZAS_PAGOS.ID", cnnLocal)
            End If
        Else
            If cboRuta.Text = "" Then
                Tabla = cnn.LeerSQL("SELECT        TOP (100) PERCENT dbo.CABEZAS_PAGOS.FOLIO AS REFERENCIA, dbo.CABEZAS_PAGOS.CLIENTE, " & _
                        " dbo.CLIENTES.NOMBRE, dbo.CABEZAS_PAGOS.TOTAL, dbo.CABEZAS_PAGOS.OBSERVACIONES, dbo.CABEZAS_PAGOS.ID " & _
                        " FROM            dbo.CABEZAS_PAGOS INNER JOIN " & _
                         " dbo.CLIENTES ON dbo.CABEZAS_PAGOS.CLIENTE = dbo.CLIENTES.CLAVE WHERE  " & _
                        " dbo.CABEZAS_PAGOS.FECHA = '" & Fecha & "' " & _
                        " AND CLIENTES.CREDITO=1 " & _
                        " AND CABEZAS_PAGOS.CFDI=0 AND CABEZAS_PAGOS.FORMA_PAGO='CRED' " & _
                        " ORDER BY dbo.CABEZAS_PAGOS.ID", cnnLocal)
            Else
                Tabla = cnn.LeerSQL("SELECT        TOP (100) PERCENT dbo.CABEZAS_PAGOS.FOLIO AS REFERENCIA, dbo.CABEZAS_PAGOS.CLIENTE, " & _
                                " dbo.CLIENTES.NOMBRE, dbo.CABEZAS_PAGOS.TOTAL, dbo.CABEZAS_PAGOS.OBSERVACIONES, dbo.CABEZAS_PAGOS.ID " & _
                                " FROM            dbo.CABEZAS_PAGOS INNER JOIN " & _
                                 " dbo.CLIENTES ON dbo.CABEZAS_PAGOS.CLIENTE = dbo.CLIENTES.CLAVE WHERE  " & _
                                " dbo.CABEZAS_PAGOS.FECHA = '" & Fecha & "' AND CLIENTES.ZONA='" & Replace(cboRuta.Text, "'", "''") & "'" & _
                                " AND CLIENTES.CREDITO=1 " & _
                                " AND CABEZAS_PAGOS.CFDI=0 AND CABEZAS_PAGOS.FORMA_PAGO='CRED' " & _
                                " ORDER BY dbo.CABEZAS_PAGOS.ID", cnnLocal)
            End If
        End If
        ' The table is already filled, so the connection is no longer needed for binding.
        cnnLocal.Close()
        ' Columns are cleared and SEL is recreated before the new DataSource is set. This drops
        ' the previous SEL and bound columns, so CellBeginEdit and CellEndEdit always find exactly
        ' one column named SEL.
        Grid.Columns.Clear()
        Dim checkmark As New DataGridViewCheckBoxColumn
        Grid.Columns.Add(checkmark)
        checkmark.HeaderText = "SEL"
        checkmark.Name = "SEL"

        Grid.DataSource = Tabla
        Grid.Refresh()
    End Sub
    Private Sub Grid_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick
    End Sub
    ''' <summary>
    ''' Recomputes from scratch after each committed edit, summing TOTAL over the rows whose SEL
    ''' cell is not Nothing; untouched rows hold Nothing and are skipped. Example: totals 100, 250
    ''' and 40 with the first and third ticked give txtTotal = 140. This is only the ticked preview;
    ''' the saved amount comes from gridTotal through GranTotal.
    ''' </summary>
    Private Sub Grid_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Dim I As Integer
        Dim GranTotal As Double = 0

        For I = 0 To Grid.Rows.Count() - 1
            If Grid.Item(Grid.Columns.Item("SEL").Index, I).Value = Nothing Then
            Else
                GranTotal += Grid.Item(Grid.Columns.Item("TOTAL").Index, I).Value
            End If
        Next
        txtTotal.Valor = GranTotal
    End Sub
    Private Sub frmRutas_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Grid.RowsDefaultCellStyle.BackColor = Color.White
        Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue

        gridTotal.RowsDefaultCellStyle.BackColor = Color.White
        gridTotal.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue
        ' gridTotal is unbound, and its columns are created here by name. btnMas_Click, GranTotal,
        ' Existe, btnAceptar_Click, Asignaciones and btnMenos_Click all address cells by these
        ' names, so renaming one here requires renaming it there too.
        gridTotal.Columns.Add("RENGLON", "RENGLON")
        gridTotal.Columns.Add("REFERENCIA", "REFERENCIA")
        gridTotal.Columns.Add("CLAVE", "CLAVE")
        gridTotal.Columns.Add("CLIENTE", "CLIENTE")
        gridTotal.Columns.Add("TOTAL", "TOTAL")
        gridTotal.Columns.Add("ID", "ID")
        gridTotal.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
        gridTotal.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' RENGLON only shows a short row number, so its width is halved.
        gridTotal.Columns("RENGLON").Width = gridTotal.Columns("RENGLON").Width * 0.5
        ' ID holds CABEZAS_PAGOS.ID, which the DET_RUTAS insert and the CFDI update need, but it
        ' is hidden from view.
        gridTotal.Columns("ID").Visible = False
        txtFecha.Fecha = DameFechaPOS()
        txtHora.Hora = Date.Now


        Dim cnn As New clsConexiones.clsConexiones
        Dim Tabla As New DataTable
        Dim cnnLocal As SqlClient.SqlConnection
        cnn.Conexion(cnnLocal)
        Tabla = cnn.LeerSQL("SELECT ZONA, ID FROM ZONA ORDER BY ZONA", cnnLocal)
        cnnLocal.Close()
        Dim i As Integer = 0
        ' The blank first item lets the listing queries run without a zone filter. Because i is
        ' incremented before each store, the combo index and the IDZona index stay equal.
        cboRuta.Items.Add("")
        For Each row As DataRow In Tabla.Rows
            cboRuta.Items.Add(row("ZONA"))
            i += 1
            ReDim Preserve IDZona(i)
            IDZona(i) = row("ID")
        Next


        ' Changing the index from -1 to 0 raises cboRuta_SelectedIndexChanged, which performs the
        ' first listing load for the txtFecha date.
        cboRuta.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Copies each ticked Grid row into gridTotal, mapping Grid's CLIENTE to CLAVE and NOMBRE to
    ''' CLIENTE. A ticket whose REFERENCIA is already present is skipped with one message per
    ''' duplicate, so pressing the button twice never adds a ticket twice. Ticks in Grid stay in
    ''' place.
    ''' </summary>
    Private Sub btnMas_Click(sender As System.Object, e As System.EventArgs) Handles btnMas.Click
        Dim I As Integer, Renglon As Integer
        For I = 0 To Grid.Rows.Count() - 1
            If Grid.Item(Grid.Columns.Item("SEL").Index, I).Value = Nothing Then
            Else
                If Existe(Grid.Item("REFERENCIA", I).Value) Then
                    Mensaje.Mensaje("Ya fue cargado ese folio con anterioridad.", "", True, False, True)
                Else
                    gridTotal.Rows.Add()
                    Renglon = gridTotal.Rows.Count - 1
                    gridTotal.Item("REFERENCIA", Renglon).Value = Grid.Item("REFERENCIA", I).Value
                    gridTotal.Item("CLAVE", Renglon).Value = Grid.Item("CLIENTE", I).Value
                    gridTotal.Item("CLIENTE", Renglon).Value = Grid.Item("NOMBRE", I).Value
                    gridTotal.Item("TOTAL", Renglon).Value = Grid.Item("TOTAL", I).Value
                    gridTotal.Item("ID", Renglon).Value = Grid.Item("ID", I).Value
                    ' Renumbers and retotals after each added row, so txtGranTotal always matches
                    ' gridTotal's content.
                    GranTotal()
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Walks gridTotal once, rewriting RENGLON as 1..n so the numbering closes gaps after btnMenos
    ''' removes a row, and summing TOTAL into txtGranTotal. Example: rows of 100 and 40 become
    ''' RENGLON 1 and 2 with a grand total of 140. Inside the Sub, += updates the local variable of
    ''' the same name.
    ''' </summary>
    Private Sub GranTotal()
        Dim I As Integer
        Dim GranTotal As Double = 0
        For I = 0 To gridTotal.Rows.Count() - 1

            gridTotal.Item("RENGLON", I).Value = I + 1
            GranTotal += gridTotal.Item("TOTAL", I).Value
        Next
        txtGranTotal.Valor = GranTotal
    End Sub
    ''' <summary>
    ''' Linear scan of gridTotal by REFERENCIA that stops at the first match; btnMas_Click uses it
    ''' to reject duplicate tickets.
    ''' </summary>
    Private Function Existe(ByVal Referencia As String) As Boolean
        Dim I As Integer
        Existe = False
        For I = 0 To gridTotal.Rows.Count() - 1
            If gridTotal.Item("REFERENCIA", I).Value = Referencia Then
                Existe = True
                Exit For
            End If
        Next
    End Function
    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        ' Checks run in a fixed order and stop at the first failure: zone, non-zero grand total
        ' (which also catches an empty gridTotal), then txtChofer, txtVehiculo and txtSupervisor,
        ' focusing the empty field.
        If cboRuta.Text = "" Then
            Mensaje.Mensaje("No has especificado la ruta.", "", True, False, True)
            Exit Sub
        End If

        If txtGranTotal.Valor = 0 Then
            Mensaje.Mensaje("No se han asignado tickets a la ruta.", "", True, False, True)
            Exit Sub
        End If

        If txtChofer.Texto = "" Then
            Mensaje.Mensaje("No has especificado el nombre del chofer", "", True, False, True)
            txtChofer.Enfoca()
            Exit Sub
        End If
        If txtVehiculo.Texto = "" Then
            Mensaje.Mensaje("No has especificado el vehiculo", "", True, False, True)
            txtVehiculo.Enfoca()
            Exit Sub
        End If
        If txtSupervisor.Texto = "" Then
            Mensaje.Mensaje("No has especificado el supervisor", "", True, False, True)
            txtSupervisor.Enfoca()
            Exit Sub
        End If

        Dim dt As DataTable
        Dim dr As DataRow

        ' The RUTAS schema comes from clsCrearTablas.Rutas(), so the column names filled below
        ' must exist in that table.
        Dim Crear As New clsCrearTablas.clsCrearTablas
        dt = Crear.Rutas()
        dr = dt.NewRow


        dr("CHOFER") = txtChofer.Texto
        dr("VEHICULO") = txtVehiculo.Texto
        dr("SUPERVISOR") = txtSupervisor.Texto
        dr("STATUS") = "A"
        ' FECHA is stored as a yyyyMMdd string, and HORA_SALIDA and HORA_LLEGADA both receive the
        ' same current HH:mm time at creation.
        dr("FECHA") = Format(Date.Now, "yyyyMMdd")
        dr("HORA_SALIDA") = Format(Date.Now, "HH:mm")
        dr("HORA_LLEGADA") = Format(Date.Now, "HH:mm")
        dr("RUTA") = cboRuta.Text
        ' TOTAL and SALDO come from txtGranTotal, the sum of gridTotal, which the check above
        ' also uses.
        dr("TOTAL") = txtGranTotal.Valor
        dr("SALDO") = txtGranTotal.Valor
        dt.Rows.Add(dr)

        Dim conn As New clsConexiones.clsConexiones
        Dim cnnLocal As New SqlClient.SqlConnection
        If Not conn.Conexion(cnnLocal) Then Exit Sub

        ' The returned ID is kept in the field rather than a local because btnImprimir_Click needs
        ' it after this method ends.
        IDRuta = conn.GrabarID("RUTAS", dt, cnnLocal)

        Dim I As Integer
        Dim GranTotal As Double = 0
        Dim sql As String

        ' Adds one DET_RUTAS line per gridTotal row, each starting unpaid: SALDADA 0, ABONOS 0 and
        ' SALDO equal to TOTAL. Appending "" to CLAVE turns a Nothing cell into an empty string
        ' before its quotes are doubled.
        For I = 0 To gridTotal.Rows.Count() - 1
            sql = "INSERT INTO DET_RUTAS " & _
            "(ID_RUTA, ID_VENTA, SALDADA, TOTAL, ABONOS, SALDO, CLIENTE, STATUS)" & _
             " VALUES (" & IDRuta & "," & gridTotal.Item("ID", I).Value & ",0," & gridTotal.Item("TOTAL", I).Value & _
             ",0," & gridTotal.Item("TOTAL", I).Value & _
             ",'" & Replace(gridTotal.Item("CLAVE", I).Value & "", "'", "''") & "','A'); select Scope_Identity();"
            conn.EjecutaSQL(sql, cnnLocal)

            ' Setting CFDI=1 removes the ticket from every listing query on this form, so it
            ' cannot be picked for another route.
            sql = "UPDATE CABEZAS_PAGOS SET CFDI=1 WHERE ID=" & gridTotal.Item("ID", I).Value
            conn.EjecutaSQL(sql, cnnLocal)
        Next


        cnnLocal.Close()

        ' Asignaciones reads cboRuta.SelectedIndex and gridTotal, so it runs while both still hold
        ' this route's data. Printing is enabled only now that IDRuta is set.
        Asignaciones()
        btnImprimir.Enabled = True
        cboRuta.Enabled = False
        Congela()
        Mensaje.Mensaje("Asignación de ruta realizada con éxito", "", True, False, True)
    End Sub
    ''' <summary>
    ''' Records the charge for the selected zone as one ASIGNACIONES row: COBRADOR is the zone ID
    ''' from IDZona, CARGO and SALDO equal txtGranTotal, and ABONO is 0. For example, a 390.50 route
    ''' gives CARGO 390.50, ABONO 0 and SALDO 390.50. Each CXC row whose REFERENCIA matches a
    ''' gridTotal ticket then gets VENDEDOR set to that zone ID and IDASIGNACION set to the new ID.
    ''' </summary>
    Private Sub Asignaciones()
        Dim dc As DataColumn, dr As DataRow, dt As DataTable = New DataTable
        dt.Columns.Add("COBRADOR")

        dc = New DataColumn("CARGO")
        dc.DataType = System.Type.GetType("System.Double")
        dc.DefaultValue = 0
        dt.Columns.Add(dc)

        dc = New DataColumn("ABONO")
        dc.DataType = System.Type.GetType("System.Double")
        dc.DefaultValue = 0
        dt.Columns.Add(dc)

        dc = New DataColumn("SALDO")
        dc.DataType = System.Type.GetType("System.Double")
        dc.DefaultValue = 0
        dt.Columns.Add(dc)

        dc = New DataColumn("FECHA")
        dc.DataType = System.Type.GetType("System.DateTime")
        dt.Columns.Add(dc)

        dr = dt.NewRow
        ' btnAceptar_Click rejects a blank zone, so SelectedIndex is at least 1 here and IDZona
        ' holds a value at that index.
        dr("COBRADOR") = IDZona(cboRuta.SelectedIndex)
        dr("CARGO") = txtGranTotal.Valor
        dr("SALDO") = txtGranTotal.Valor
        dr("ABONO") = 0
        dr("FECHA") = Date.Today
        dt.Rows.Add(dr)

        Dim cnn As New clsConexiones.clsConexiones
        Dim cnnLocal As New SqlClient.SqlConnection
        cnn.Conexion(cnnLocal)

        Dim IDAsignacion As Long
        IDAsignacion = cnn.GrabarID("ASIGNACIONES", dt, cnnLocal)

        Dim I As Integer
        Dim sql As String

        For I = 0 To gridTotal.Rows.Count() - 1
            sql = "UPDATE CXC SET VENDEDOR='" & Replace(IDZona(cboRuta.SelectedIndex), "'", "''") & "', IDASIGNACION=" & IDAsignacion & " WHERE REFERENCIA='" & Replace(gridTotal.Item("REFERENCIA", I).Value & "", "'", "''") & "'"
            cnn.EjecutaSQL(sql, cnnLocal)
        Next

        cnnLocal.Close()
    End Sub
    ''' <summary>
    ''' After a save, this disables adding and removing tickets, editing the route fields and saving
    ''' again; btnNuevo_Click re-enables each of these.
    ''' </summary>
    Private Sub Congela()
        btnMas.Enabled = False
        btnMenos.Enabled = False
        txtChofer.Enabled = False
        txtVehiculo.Enabled = False
        txtSupervisor.Enabled = False
        btnAceptar.Enabled = False
        btnNuevo.Enabled = True
    End Sub
    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub
    ''' <summary>
    ''' Reverses Congela, zeroes both totals, empties gridTotal and reloads Grid for the txtFecha
    ''' date and the current zone, always with the date filter whatever chkNocturno says. IDRuta and
    ''' btnImprimir are left as they were, so the last saved route can still be printed.
    ''' </summary>
    Private Sub btnNuevo_Click(sender As System.Object, e As System.EventArgs) Handles btnNuevo.Click
        txtChofer.Texto = ""
        txtVehiculo.Texto = ""
        txtSupervisor.Texto = ""
        btnMas.Enabled = True
        btnMenos.Enabled = True
        txtChofer.Enabled = True
        txtVehiculo.Enabled = True
        txtSupervisor.Enabled = True
        btnAceptar.Enabled = True

        btnNuevo.Enabled = False
        cboRuta.Enabled = True
        txtTotal.Valor = 0
        txtGranTotal.Valor = 0
        Dim cnn As New clsConexiones.clsConexiones
        Dim Tabla As New DataTable
        Dim cnnLocal As New SqlClient.SqlConnection
        cnn.Conexion(cnnLocal)
        Dim Fecha As String = Format(txtFecha.Fecha, "yyyyMMdd")

        If cboRuta.Text = "" Then
            Tabla = cnn.LeerSQL("SELECT        TOP (100) PERCENT dbo.CABEZAS_PAGOS.FOLIO AS REFERENCIA, dbo.CABEZAS_PAGOS.CLIENTE, " & _
                    " dbo.CLIENTES.NOMBRE, dbo.CABEZAS_PAGOS.TOTAL, dbo.CABEZAS_PAGOS.OBSERVACIONES, dbo.CABEZAS_PAGOS.ID " & _
                    " FROM            dbo.CABEZAS_PAGOS INNER JOIN " & _
                     " dbo.CLIENTES ON dbo.CABEZAS_PAGOS.CLIENTE = dbo.CLIENTES.CLAVE WHERE  " & _
                    " dbo.CABEZAS_PAGOS.FECHA = '" & Fecha & "' " & _
                    " AND CLIENTES.CREDITO=1 " & _
                    " AND CABEZAS_PAGOS.CFDI=0 AND CABEZAS_PAGOS.FORMA_PAGO='CRED' " & _
                    " ORDER BY dbo.CABEZAS_PAGOS.ID", cnnLocal)
        Else
            Tabla = cnn.LeerSQL("SELECT        TOP (100) PERCENT dbo.CABEZAS_PAGOS.FOLIO AS REFERENCIA, dbo.CABEZAS_PAGOS.CLIENTE, " & _
                            " dbo.CLIENTES.NOMBRE, dbo.CABEZAS_PAGOS.TOTAL, dbo.CABEZAS_PAGOS.OBSERVACIONES, dbo.CABEZAS_PAGOS.ID " & _
                            " FROM            dbo.CABEZAS_PAGOS INNER JOIN " & _
                             " dbo.CLIENTES ON dbo.CABEZAS_PAGOS.CLIENTE = dbo.CLIENTES.CLAVE WHERE  " & _
                            " dbo.CABEZAS_PAGOS.FECHA = '" & Fecha & "' AND CLIENTES.ZONA='" & Replace(cboRuta.Text, "'", "''") & "'" & _
                            " AND CLIENTES.CREDITO=1 " & _
                            " AND CABEZAS_PAGOS.CFDI=0 AND CABEZAS_PAGOS.FORMA_PAGO='CRED' " & _
                            " ORDER BY dbo.CABEZAS_PAGOS.ID", cnnLocal)
        End If


        gridTotal.Rows.Clear()
        Grid.Columns.Clear()
        cnnLocal.Close()
        Dim checkmark As New DataGridViewCheckBoxColumn
        Grid.Columns.Add(checkmark)
        checkmark.HeaderText = "SEL"
        checkmark.Name = "SEL"

        Grid.DataSource = Tabla
        Grid.Refresh()
    End Sub
    Private Sub btnMenos_Click(sender As System.Object, e As System.EventArgs) Handles btnMenos.Click
        Try
            ' Removes the current gridTotal row and renumbers. Any exception, for example when no
            ' row is current, is swallowed and the list stays as it was.
            gridTotal.Rows.Remove(gridTotal.CurrentRow)
            GranTotal()
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Reads the route identified by IDRuta together with its tickets and clients, writes the
    ''' result as XML with schema, and passes that file to the Rutas.rpt report.
    ''' </summary>
    Private Sub btnImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btnImprimir.Click
        Dim sql As String

        sql = "SELECT    dbo.RUTAS.SUPERVISOR, dbo.RUTAS.TOTAL AS TOTALRUTA, dbo.RUTAS.CHOFER, dbo.RUTAS.VEHICULO, " & _
                          "dbo.RUTAS.FECHA, dbo.RUTAS.RUTA, dbo.DET_RUTAS.TOTAL AS GRANTOTAL, " & _
                          "dbo.CABEZAS_PAGOS.FOLIO, dbo.CABEZAS_PAGOS.TOTAL, dbo.CABEZAS_PAGOS.ID, " & _
                          "dbo.RUTAS.ID AS IDRUTA, " & _
                          " dbo.CLIENTES.NOMBRE, dbo.CLIENTES.CLAVE " & _
                          "FROM dbo.CLIENTES INNER JOIN " & _
                          " dbo.CABEZAS_PAGOS ON dbo.CLIENTES.CLAVE = dbo.CABEZAS_PAGOS.CLIENTE INNER JOIN " & _
                          " dbo.DET_RUTAS ON dbo.CABEZAS_PAGOS.ID = dbo.DET_RUTAS.ID_VENTA INNER JOIN " & _
                          " dbo.RUTAS ON dbo.DET_RUTAS.ID_RUTA = dbo.RUTAS.ID " & _
                          " WHERE dbo.RUTAS.ID = " & IDRuta


        Dim cnn As New clsConexiones.clsConexiones
        Dim Adaptador As SqlDataAdapter
        Dim dsDatos As DataSet
        Dim cnnLocal As New SqlClient.SqlConnection
        If Not cnn.Conexion(cnnLocal) Then Exit Sub
        dsDatos = New DataSet
        Adaptador = New SqlClient.SqlDataAdapter(sql, cnnLocal)

        ' Fill still works after Close, because SqlDataAdapter.Fill opens a closed connection
        ' itself and closes it again when done.
        cnnLocal.Close()
        Adaptador.Fill(dsDatos)
        dsDatos.Tables(0).TableName = "RUTAS"

        Dim RutaArchivoXML As String
        ' Guardamos los datos en el archivo XML
        RutaArchivoXML = AppPath()
        ' The file goes to an XML folder at the root of the drive holding AppPath(); for example,
        ' C:\POS gives C:\XML\Rutas.xml. This replaces the value set on the previous line, and
        ' each print overwrites the same file.
        RutaArchivoXML = System.IO.Path.GetPathRoot(AppPath()) & "XML\" & "Rutas" & ".xml"
        dsDatos.WriteXml(RutaArchivoXML, XmlWriteMode.WriteSchema)

        Cursor = Cursors.Default
        Dim Reporte As New ReportesImpresiones.clsReportesImpresiones
        Reporte.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Ruta
        Reporte.Titulo = "Impresión de ruta"
        Reporte.Periodo = ""
        ' The report template is read from the application folder and is given the XML path just
        ' written.
        Reporte.SeleccionFormato(AppPath() & "\Rutas.rpt", RutaArchivoXML)
        Reporte = Nothing

    End Sub
    ''' <summary>
    ''' txtChofer, txtVehiculo and txtSupervisor pass focus along through their Avanza events,
    ''' ending on btnAceptar.
    ''' </summary>
    Private Sub txtChofer_Avanza() Handles txtChofer.Avanza
        txtVehiculo.Enfoca()
    End Sub
    Private Sub txtChofer_Load(sender As System.Object, e As System.EventArgs) Handles txtChofer.Load

    End Sub
    Private Sub txtVehiculo_Avanza() Handles txtVehiculo.Avanza
        txtSupervisor.Focus()
    End Sub
    Private Sub txtVehiculo_Load(sender As System.Object, e As System.EventArgs) Handles txtVehiculo.Load

    End Sub
    ''' <summary>
    ''' Runs on every zone change, including the one raised in frmRutas_Load, and relists tickets
    ''' for the txtFecha date, filtered by zone when one is chosen; chkNocturno is not consulted
    ''' here. Unlike btnMostrar_Click, it also formats the TOTAL column.
    ''' </summary>
    Private Sub cboRuta_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboRuta.SelectedIndexChanged

        Dim cnn As New clsConexiones.clsConexiones
        Dim Tabla As New DataTable
        Dim cnnLocal As New SqlClient.SqlConnection
        cnn.Conexion(cnnLocal)
        Grid.Columns.Clear()
        Dim Fecha As String = Format(txtFecha.Fecha, "yyyyMMdd")

        If cboRuta.Text = "" Then
            Tabla = cnn.LeerSQL("SELECT        TOP (100) PERCENT dbo.CABEZAS_PAGOS.FOLIO AS REFERENCIA, dbo.CABEZAS_PAGOS.CLIENTE, " & _
                    " dbo.CLIENTES.NOMBRE, dbo.CABEZAS_PAGOS.TOTAL, dbo.CABEZAS_PAGOS.OBSERVACIONES, dbo.CABEZAS_PAGOS.ID " & _
                    " FROM            dbo.CABEZAS_PAGOS INNER JOIN " & _
                     " dbo.CLIENTES ON dbo.CABEZAS_PAGOS.CLIENTE = dbo.CLIENTES.CLAVE WHERE  " & _
                    " dbo.CABEZAS_PAGOS.FECHA = '" & Fecha & "' " & _
                    " AND CLIENTES.CREDITO=1 " & _
                    " AND CABEZAS_PAGOS.CFDI=0 AND CABEZAS_PAGOS.FORMA_PAGO='CRED' " & _
                    " ORDER BY dbo.CABEZAS_PAGOS.ID", cnnLocal)
        Else
            Tabla = cnn.LeerSQL("SELECT        TOP (100) PERCENT dbo.CABEZAS_PAGOS.FOLIO AS REFERENCIA, dbo.CABEZAS_PAGOS.CLIENTE, " & _
                            " dbo.CLIENTES.NOMBRE, dbo.CABEZAS_PAGOS.TOTAL, dbo.CABEZAS_PAGOS.OBSERVACIONES, dbo.CABEZAS_PAGOS.ID " & _
                            " FROM            dbo.CABEZAS_PAGOS INNER JOIN " & _
                             " dbo.CLIENTES ON dbo.CABEZAS_PAGOS.CLIENTE = dbo.CLIENTES.CLAVE WHERE  " & _
                            " dbo.CABEZAS_PAGOS.FECHA = '" & Fecha & "' AND CLIENTES.ZONA='" & Replace(cboRuta.Text, "'", "''") & "'" & _
                            " AND CLIENTES.CREDITO=1 " & _
                            " AND CABEZAS_PAGOS.CFDI=0 AND CABEZAS_PAGOS.FORMA_PAGO='CRED' " & _
                            " ORDER BY dbo.CABEZAS_PAGOS.ID", cnnLocal)
        End If


        cnnLocal.Close()
        Dim checkmark As New DataGridViewCheckBoxColumn
        Grid.Columns.Add(checkmark)
        checkmark.HeaderText = "SEL"
        checkmark.Name = "SEL"

        Grid.DataSource = Tabla
        Grid.Refresh()
        Grid.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
    End Sub

    ''' <summary>
    ''' F8 on a Grid row resets that ticket's CFDI flag and cancels its CxC movement. It works only
    ''' while btnAceptar is enabled, that is, before a save or after btnNuevo_Click.
    ''' </summary>
    Private Sub Grid_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        If e.KeyCode = Keys.F8 Then
            If Not btnAceptar.Enabled Then
                Exit Sub
            End If
            If Mensaje.Mensaje("¿Deseas cancelar el folio " & Grid("REFERENCIA", Grid.CurrentCell.RowIndex).Value & "?", "", True, True, True) Then

                Dim cnn As New clsConexiones.clsConexiones
                Dim cnnLocal As New SqlClient.SqlConnection
                cnn.Conexion(cnnLocal)
                Dim trans As SqlClient.SqlTransaction
                ' The CFDI update and the CxC cancellation share this transaction, so they are
                ' kept or undone together.
                trans = cnnLocal.BeginTransaction("COMPRA")

                Dim sql As String


                sql = "UPDATE CABEZAS_PAGOS SET CFDI=0 WHERE FOLIO = " & Grid("REFERENCIA", Grid.CurrentCell.RowIndex).Value
                cnn.EjecutaSQLAtomico(sql, cnnLocal, trans)

                '******************************************************************************************
                'Cancelamos las referencias en CXC
                '******************************************************************************************
                Dim IDCXC As Long
                Dim cOrigen As New clsCxC.clsCxC
                'Cancelamos cualquier referencia en CXC, para evitar que se cree una nueva cuenta
                IDCXC = cOrigen.ValidaMovimientoCxC(Grid("CLIENTE", Grid.CurrentCell.RowIndex).Value, Grid("REFERENCIA", Grid.CurrentCell.RowIndex).Value, Grid("REFERENCIA", Grid.CurrentCell.RowIndex).Value)

                ' The commit happens only when a CxC movement is found. With IDCXC 0 or less, the
                ' rollback also undoes the CFDI update, leaving the ticket unchanged.
                If IDCXC > 0 Then
                    sql = cOrigen.CancelaMovimientoCxCAtomico(IDCXC, cnnLocal, trans, "")
                    trans.Commit()
                    cnnLocal.Close()
                    Mensaje.Mensaje("Nota cancelada con éxito", "", True, False, True)
                Else
                    trans.Rollback()
                    cnnLocal.Close()
                End If
            End If
        Else
            Exit Sub
        End If
    End Sub

    Private Sub txtSupervisor_Avanza() Handles txtSupervisor.Avanza
        btnAceptar.Focus()
    End Sub

    Private Sub txtSupervisor_Load(sender As System.Object, e As System.EventArgs) Handles txtSupervisor.Load

    End Sub

    ''' <summary>
    ''' Toggling the check box does not re-query; its state is read only when btnMostrar_Click runs.
    ''' </summary>
    Private Sub chkNocturno_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkNocturno.CheckedChanged

    End Sub
End Class
