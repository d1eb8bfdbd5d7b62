' Builds a route from pending credit sales: it lists CABEZAS_PAGOS rows of credit clients that
' have CFDI=0 and FORMA_PAGO 'CRED'. The user ticks rows in Grid, moves them into gridTotal, and
' saves them with a driver, vehicle and supervisor. Saving inserts one RUTAS row and keeps its
' returned ID in IDRuta. It then writes one DET_RUTAS row per gridTotal row and sets CFDI=1 on
' each header, so later listings leave it out. Printing reads the route back by IDRuta, writes it
' to XML and hands that file to the report class. Congela and btnNuevo switch the form between a
' saved, locked state and a fresh editable one, while F8 on Grid reverses a header's flag and
' cancels its receivables movement in one transaction.
Imports System.Data.OleDb
Imports clsConexiones.clsConexiones
Imports System.data.SqlClient
Imports clsCrearTablas.clsCrearTablas
Imports ReportesImpresiones.clsReportesImpresiones
Imports clsCxC.clsCxC
Imports System.Data.Common
Imports clsPOS.modPOS


Public Class frmRutas
    ''' <summary>
    ''' Set only by btnAceptar from the value GrabarID returns; btnImprimir filters its report query
    ''' on it.
    ''' </summary>
    Dim IDRuta As Long
    Public Fecha As Date

    ''' <summary>
    ''' Only the SEL checkbox can be edited; every data column cancels the edit, so the loaded rows
    ''' stay read-only and only the ticks change.
    ''' </summary>
    Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
        Dim NCell As String

        NCell = Grid.Columns(e.ColumnIndex).Name

        If Not (NCell = "SEL") Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Fills Grid with pending credit headers using one of four queries. chkNocturno decides
    ''' whether the date filter applies, and a blank cboRuta drops the ZONA filter.
    ''' </summary>
    Private Sub btnMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMostrar.Click
        Dim Con As New clsConexiones.clsConexiones
        Dim Cmd As SqlConnection
        Dim Fecha1 As String
        Dim Dt As DataTable
        Dim Chk As DataGridViewCheckBoxColumn

        Cmd = New SqlConnection

        Con.Conexion(Cmd)

        Dt = New DataTable()

        ' Gives eight digits (year, month, day), which the queries compare as text with
        ' CABEZAS_PAGOS.FECHA.
        Fecha1 = Format(txtFecha.Fecha, "yyyyMMdd")

        ' When checked, the FECHA condition is left out, so pending headers of every date are
        ' listed.
        If chkNocturno.Checked = True Then
            If cboRuta.Text = "" Then
                Dt = Con.LeerSQL("SELECT        TOP (100) PERCENT dbo.CABEZAS_PAGOS.FOLIO, dbo.CABEZAS_PAGOS.CLIENTE,  dbo.CLIENTES.NOMBRE, dbo.CABEZAS_PAGOS.TOTAL, dbo.CABEZAS_PAGOS.OBSERVACIONES, dbo.CABEZAS_PAGOS.ID  FROM            dbo.CABEZAS_PAGOS INNER JOIN  dbo.CLIENTES ON dbo.CABEZAS_PAGOS.CLIENTE = dbo.CLIENTES.CLAVE WHERE CLIENTES.CREDITO=1  AND CABEZAS_PAGOS.CFDI=0 AND CABEZAS_PAGOS.FORMA_PAGO='CRED'  ORDER BY dbo.CABEZAS_PAGOS.ID", Cmd)
            Else
                ' Doubling single quotes keeps a zone name such as A'B inside one SQL string
                ' literal.
                Dt = Con.LeerSQL("SELECT        TOP (100) PERCENT dbo.CABEZAS_PAGOS.FOLIO, dbo.CABEZAS_PAGOS.CLIENTE,  dbo.CLIENTES.NOMBRE, dbo.CABEZAS_PAGOS.TOTAL, dbo.CABEZAS_PAGOS.OBSERVACIONES, dbo.CABEZAS_PAGOS.ID  FROM            dbo.CABEZAS_PAGOS INNER JOIN  dbo.CLIENTES ON dbo.CABEZAS_PAGOS.CLIENTE = dbo.CLIENTES.CLAVE WHERE  CLIENTES.ZONA='" & cboRuta.Text.Replace("'", "''") & "' AND CLIENTES.CREDITO=1  AND CABEZAS_PAGOS.CFDI=0 AND CABEZAS_PAGOS.FORMA_PAGO='CRED'  ORDER BY dbo.CABEZAS_PAGOS.ID", Cmd)
            End If
        Else
            If cboRuta.Text = "" Then
                Dt = Con.LeerSQL("SELECT        TOP (100) PERCENT dbo.CABEZAS_PAGOS.FOLIO, dbo.CABEZAS_PAGOS.CLIENTE,  dbo.CLIENTES.NOMBRE, dbo.CABEZAS_PAGOS.TOTAL, dbo.CABEZAS_PAGOS.OBSERVACIONES, dbo.CABEZAS_PAGOS.ID  FROM            dbo.CABEZAS_PAGOS INNER JOIN  dbo.CLIENTES ON dbo.CABEZAS_PAGOS.CLIENTE = dbo.CLIENTES.CLAVE WHERE   dbo.CABEZAS_PAGOS.FECHA = '" & Fecha1 & "'  AND CLIENTES.CREDITO=1  AND CABEZAS_PAGOS.CFDI=0 AND CABEZAS_PAGOS.FORMA_PAGO='CRED'  ORDER BY dbo.CABEZAS_PAGOS.ID", Cmd)
            Else
                Dt = Con.LeerSQL("SELECT        TOP (100) PERCENT dbo.CABEZAS_PAGOS.FOLIO, dbo.CABEZAS_PAGOS.CLIENTE,  dbo.CLIENTES.NOMBRE, dbo.CABEZAS_PAGOS.TOTAL, dbo.CABEZAS_PAGOS.OBSERVACIONES, dbo.CABEZAS_PAGOS.ID  FROM            dbo.CABEZAS_PAGOS INNER JOIN  dbo.CLIENTES ON dbo.CABEZAS_PAGOS.CLIENTE = dbo.CLIENTES.CLAVE WHERE   dbo.CABEZAS_PAGOS.FECHA = '" & Fecha1 & "' AND CLIENTES.ZONA='" & cboRuta.Text.Replace("'", "''") & "' AND CLIENTES.CREDITO=1  AND CABEZAS_PAGOS.CFDI=0 AND CABEZAS_PAGOS.FORMA_PAGO='CRED'  ORDER BY dbo.CABEZAS_PAGOS.ID", Cmd)
            End If
        End If


        Cmd.Close()

        ' The SEL column is unbound, so its ticks live only in the grid and never reach Dt.
        Chk = New DataGridViewCheckBoxColumn()
        Grid.Columns.Add(Chk)
        Chk.HeaderText = "SEL"
        Chk.Name = "SEL"

        Grid.DataSource = Dt
        Grid.Refresh()


    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    ''' <summary>
    ''' Recomputes txtTotal from scratch over every row, so unticking lowers it. A cell ticked and
    ''' then unticked holds False, which the late-bound = Nothing treats as empty. Example: totals
    ''' 100, 250 and 40 with the first and third ticked give 140.
    ''' </summary>
    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Dim Suma As Double = 0
        Dim I As Integer

        For I = 0 To Grid.Rows.Count - 1
            If Grid(Grid.Columns("SEL").Index, I).Value = Nothing Then
            Else
                Suma = Suma + Grid(Grid.Columns("TOTAL").Index, I).Value
            End If
        Next

        txtTotal.Valor = Suma

    End Sub

    ''' <summary>
    ''' Order matters here: txtFecha is set before cboRuta gets its items. Setting SelectedIndex to
    ''' 0 then raises SelectedIndexChanged, which loads Grid for that date.
    ''' </summary>
    Private Sub frmRutas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Grid.RowsDefaultCellStyle.BackColor = Color.White
        Grid.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue


        gridTotal.RowsDefaultCellStyle.BackColor = Color.White
        gridTotal.AlternatingRowsDefaultCellStyle.BackColor = Color.LightBlue

        gridTotal.Columns.Add("RENGLON", "RENGLON")
        gridTotal.Columns.Add("REFERENCIA", "REFERENCIA")
        gridTotal.Columns.Add("CLAVE", "CLAVE")
        gridTotal.Columns.Add("CLIENTE", "CLIENTE")
        gridTotal.Columns.Add("TOTAL", "TOTAL")
        gridTotal.Columns.Add("ID", "ID")
        gridTotal.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
        gridTotal.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' Halves the default width, e.g. 100 becomes 50.
        gridTotal.Columns("RENGLON").Width = gridTotal.Columns("RENGLON").Width * 0.5

        ' Hidden but kept, because btnAceptar needs it for DET_RUTAS.ID_VENTA and for the
        ' CABEZAS_PAGOS update.
        gridTotal.Columns("ID").Visible = False

        txtFecha.Fecha = modPOS.DameFechaPOS
        txtHora.Hora = Now


        Dim Con As New clsConexiones.clsConexiones
        Dim Cmd As SqlConnection
        Dim R As DataRow
        Dim Dt As DataTable

        Con.Conexion(Cmd)

        Dt = New DataTable()
        Dt = Con.LeerSQL("SELECT ZONA FROM ZONA ORDER BY ZONA", Cmd)
        Cmd.Close()

        ' The blank first item makes cboRuta.Text empty, which selects the queries without a ZONA
        ' condition.
        cboRuta.Items.Add("")
        For Each R In Dt.Rows
            cboRuta.Items.Add(R(0))
        Next
        cboRuta.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Copies each ticked Grid row into gridTotal unless Existe finds its REFERENCIA there already.
    ''' A duplicate shows a message per row instead. Ticks stay set, so pressing again reports every
    ''' row already loaded.
    ''' </summary>
    Private Sub btnMas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMas.Click
        Dim I, J As Integer

        For I = 0 To Grid.Rows.Count - 1
            If Grid(Grid.Columns("SEL").Index, I).Value = Nothing Then
            Else
                If Existe(Grid("REFERENCIA", I).Value) = True Then
                    modPOS.Mensaje.Mensaje("Ya fue cargado ese folio con anterioridad.", "", True, False, True)
                Else
                    gridTotal.Rows.Add()
                    J = gridTotal.Rows.Count - 1
                    gridTotal("REFERENCIA", J).Value = Grid("REFERENCIA", I).Value
                    ' Column names shift: Grid's CLIENTE (the key) goes to CLAVE, and NOMBRE goes
                    ' to CLIENTE.
                    gridTotal("CLAVE", J).Value = Grid("CLIENTE", I).Value
                    gridTotal("CLIENTE", J).Value = Grid("NOMBRE", I).Value
                    gridTotal("TOTAL", J).Value = Grid("TOTAL", I).Value
                    gridTotal("ID", J).Value = Grid("ID", I).Value

                    GranTotal()

                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' Renumbers RENGLON from 1 and sums TOTAL into txtGranTotal. It is called after every add and
    ''' remove, so numbering stays contiguous. Example: rows 100, 250 and 40 give 1, 2, 3 and 390;
    ''' removing the middle gives 1, 2 and 140.
    ''' </summary>
    Private Sub GranTotal()
        Dim I As Integer
        Dim Gran As Double = 0

        For I = 0 To gridTotal.Rows.Count - 1
            gridTotal("RENGLON", I).Value = (I + 1)
            Gran = Gran + gridTotal("TOTAL", I).Value
        Next

        txtGranTotal.Valor = Gran
    End Sub

    ''' <summary>
    ''' Linear scan of gridTotal that stops at the first REFERENCIA equal to the argument.
    ''' </summary>
    Private Function Existe(ByVal Referencia As String) As Boolean
        Dim I As Integer
        Dim S As Boolean = False

        For I = 0 To gridTotal.Rows.Count - 1
            If gridTotal("REFERENCIA", I).Value = Referencia Then
                S = True
                Exit For
            End If
        Next

        Return S

    End Function

    ''' <summary>
    ''' Checks run in this order and each stops the save: nonzero grand total, driver, vehicle,
    ''' supervisor. Only then is the RUTAS row built on the table from Tb.Rutas().
    ''' </summary>
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim Con As clsConexiones.clsConexiones
        Dim Dr As DataRow
        Dim Dt As DataTable
        Dim Tb As clsCrearTablas.clsCrearTablas
        Dim Cmd As SqlConnection
        Dim I As Integer
        Dim Sql As String
        Dim Suma As Double

        If txtGranTotal.Valor = 0 Then
            modPOS.Mensaje.Mensaje("No se han asignado tickets a la ruta.", "", True, False, True)
            Exit Sub
        End If

        If txtChofer.Texto = "" Then
            modPOS.Mensaje.Mensaje("No has especificado el nombre del chofer", "", True, False, True)
            txtChofer.Enfoca()
            Exit Sub
        End If

        If txtVehiculo.Texto = "" Then
            modPOS.Mensaje.Mensaje("No has especificado el vehiculo", "", True, False, True)
            txtVehiculo.Enfoca()
            Exit Sub
        End If

        If txtSupervisor.Texto = "" Then
            modPOS.Mensaje.Mensaje("No has especificado el supervisor", "", True, False, True)
            txtSupervisor.Enfoca()
            Exit Sub
        End If

        Tb = New clsCrearTablas.clsCrearTablas()

        Dt = Tb.Rutas()

        Dr = Dt.NewRow

        Dr("CHOFER") = txtChofer.Texto
        Dr("VEHICULO") = txtVehiculo.Texto
        Dr("SUPERVISOR") = txtSupervisor.Texto
        Dr("STATUS") = "A"
        ' FECHA and both hours come from the clock at saving, not from txtFecha, so departure and
        ' arrival start out equal.
        Dr("FECHA") = Format(Now, "yyyyMMdd")
        Dr("HORA_SALIDA") = Format(Now, "HH:mm")
        Dr("HORA_LLEGADA") = Format(Now, "HH:mm")
        Dr("RUTA") = cboRuta.Text
        ' SALDO starts equal to TOTAL.
        Dr("TOTAL") = txtGranTotal.Valor
        Dr("SALDO") = txtGranTotal.Valor

        Dt.Rows.Add(Dr)

        Con = New clsConexiones.clsConexiones
        Cmd = New SqlClient.SqlConnection

        ' A False result leaves before anything is written, and the form stays editable.
        If Con.Conexion(Cmd) = False Then Exit Sub

        ' The returned ID links every DET_RUTAS row below and is later used for printing.
        IDRuta = Con.GrabarID("RUTAS", Dt, Cmd)

        Suma = 0
        ' Each detail starts with SALDADA 0, ABONOS 0 and SALDO equal to TOTAL. Appending "" to
        ' CLAVE turns an empty cell into an empty string before the quotes are doubled.
        For I = 0 To gridTotal.Rows.Count - 1

            Sql = "INSERT INTO DET_RUTAS (ID_RUTA, ID_VENTA, SALDADA, TOTAL, ABONOS, SALDO, CLIENTE, STATUS) " & _
              "VALUES (" & IDRuta & "," & gridTotal("ID", I).Value & ",0," & gridTotal("TOTAL", I).Value & ",0," & gridTotal("TOTAL", I).Value & ",'" & Replace(gridTotal("CLAVE", I).Value & "", "'", "''") & "','A'); select Scope_Identity();"
            Con.EjecutaSQL(Sql, Cmd)


            ' Setting CFDI=1 makes the header fail the CFDI=0 condition of every listing query, so
            ' a saved sale cannot be picked again.
            Sql = "UPDATE CABEZAS_PAGOS SET CFDI=1 WHERE ID=" & gridTotal("ID", I).Value
            Con.EjecutaSQL(Sql, Cmd)

        Next


        Cmd.Close()

        ' Printing is enabled and the zone locked only after a save reaches this point.
        btnImprimir.Enabled = True
        cboRuta.Enabled = False

        Congela()

        modPOS.Mensaje.Mensaje("Asignación de ruta realizada con éxito", "", True, False, True)

    End Sub

    ''' <summary>
    ''' Locks everything that could change the saved route; btnNuevo becomes the only way back to
    ''' editing.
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

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears the form fields, empties gridTotal and reloads Grid for the current date and zone.
    ''' IDRuta keeps the last saved route.
    ''' </summary>
    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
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


        Dim Con As New clsConexiones.clsConexiones
        Dim Cmd As SqlConnection
        Dim Fecha1 As String
        Dim Dt As DataTable
        Dim Chk As DataGridViewCheckBoxColumn

        Cmd = New SqlConnection

        Con.Conexion(Cmd)

        Dt = New DataTable()

        Fecha1 = Format(txtFecha.Fecha, "yyyyMMdd")

        If cboRuta.Text = "" Then
            Dt = Con.LeerSQL("SELECT        TOP (100) PERCENT dbo.CABEZAS_PAGOS.REFERENCIA, dbo.CABEZAS_PAGOS.FOLIO, dbo.CABEZAS_PAGOS.CLIENTE,  dbo.CLIENTES.NOMBRE, dbo.CABEZAS_PAGOS.TOTAL, dbo.CABEZAS_PAGOS.OBSERVACIONES, dbo.CABEZAS_PAGOS.ID  FROM            dbo.CABEZAS_PAGOS INNER JOIN  dbo.CLIENTES ON dbo.CABEZAS_PAGOS.CLIENTE = dbo.CLIENTES.CLAVE WHERE   dbo.CABEZAS_PAGOS.FECHA = '" & Fecha1 & "'  AND CLIENTES.CREDITO=1  AND CABEZAS_PAGOS.CFDI=0 AND CABEZAS_PAGOS.FORMA_PAGO='CRED'  ORDER BY dbo.CABEZAS_PAGOS.ID", Cmd)
        Else
            Dt = Con.LeerSQL("SELECT        TOP (100) PERCENT dbo.CABEZAS_PAGOS.REFERENCIA, dbo.CABEZAS_PAGOS.FOLIO, dbo.CABEZAS_PAGOS.CLIENTE,  dbo.CLIENTES.NOMBRE, dbo.CABEZAS_PAGOS.TOTAL, dbo.CABEZAS_PAGOS.OBSERVACIONES, dbo.CABEZAS_PAGOS.ID  FROM            dbo.CABEZAS_PAGOS INNER JOIN  dbo.CLIENTES ON dbo.CABEZAS_PAGOS.CLIENTE = dbo.CLIENTES.CLAVE WHERE   dbo.CABEZAS_PAGOS.FECHA = '" & Fecha1 & "' AND CLIENTES.ZONA='" & cboRuta.Text.Replace("'", "''") & "' AND CLIENTES.CREDITO=1  AND CABEZAS_PAGOS.CFDI=0 AND CABEZAS_PAGOS.FORMA_PAGO='CRED'  ORDER BY dbo.CABEZAS_PAGOS.ID", Cmd)
        End If

        gridTotal.Rows.Clear()
        ' Clearing the columns removes the previous SEL column, so the one added below is the only
        ' checkbox column.
        Grid.Columns.Clear()

        Cmd.Close()

        Chk = New DataGridViewCheckBoxColumn()
        Grid.Columns.Add(Chk)
        Chk.HeaderText = "SEL"
        Chk.Name = "SEL"

        Grid.DataSource = Dt
        Grid.Refresh()

    End Sub

    ''' <summary>
    ''' Removes the selected gridTotal row and renumbers. With no current row, Remove throws and the
    ''' Catch leaves grid and totals unchanged.
    ''' </summary>
    Private Sub btnMenos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenos.Click

        Try
            gridTotal.Rows.Remove(gridTotal.CurrentRow)
            GranTotal()
        Catch Ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Reads the saved route by joining CLIENTES, CABEZAS_PAGOS, DET_RUTAS and RUTAS on IDRuta.
    ''' RUTAS.TOTAL is aliased TOTALRUTA and DET_RUTAS.TOTAL is aliased GRANTOTAL, so they don't
    ''' clash with CABEZAS_PAGOS.TOTAL.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim QyBus As String
        Dim Con As New clsConexiones.clsConexiones
        Dim Cmd As New SqlConnection
        Dim DsDatos As DataSet
        Dim Da As SqlDataAdapter
        Dim Archivo As String
        Dim Rpt As clsReportesImpresiones

        QyBus = "SELECT    dbo.RUTAS.SUPERVISOR, dbo.RUTAS.TOTAL AS TOTALRUTA, dbo.RUTAS.CHOFER, dbo.RUTAS.VEHICULO, dbo.RUTAS.FECHA, dbo.RUTAS.RUTA, dbo.DET_RUTAS.TOTAL AS GRANTOTAL, dbo.CABEZAS_PAGOS.FOLIO, dbo.CABEZAS_PAGOS.TOTAL, dbo.CABEZAS_PAGOS.ID, dbo.RUTAS.ID AS IDRUTA,  dbo.CLIENTES.NOMBRE, dbo.CLIENTES.CLAVE FROM dbo.CLIENTES INNER JOIN  dbo.CABEZAS_PAGOS ON dbo.CLIENTES.CLAVE = dbo.CABEZAS_PAGOS.CLIENTE INNER JOIN  dbo.DET_RUTAS ON dbo.CABEZAS_PAGOS.ID = dbo.DET_RUTAS.ID_VENTA INNER JOIN  dbo.RUTAS ON dbo.DET_RUTAS.ID_RUTA = dbo.RUTAS.ID  WHERE dbo.RUTAS.ID = " & IDRuta

        If Con.Conexion(Cmd) = False Then Exit Sub

        DsDatos = New DataSet
        Da = New SqlDataAdapter(QyBus, Cmd)
        Cmd.Close()

        ' Fill works on the closed connection because SqlDataAdapter opens it for the fill and
        ' closes it again.
        Da.Fill(DsDatos)
        ' Renames the default table so the XML carries the name RUTAS.
        DsDatos.Tables(0).TableName = "RUTAS"

        Archivo = AppPath()
        ' Keeps only the root of AppPath (the drive), e.g. "C:\" gives
        ' "C:\XML\Rutas.xml".
        Archivo = System.IO.Path.GetPathRoot(AppPath) & "XML\Rutas.xml"
        ' Writing the schema too keeps column types in the file the report reads.
        DsDatos.WriteXml(Archivo, XmlWriteMode.WriteSchema)

        Me.Cursor = Cursors.Default

        Rpt = New clsReportesImpresiones

        Rpt.Modo = clsReportesImpresiones.ModoReporte.Previo
        Rpt.Titulo = "Impresión de ruta"
        Rpt.Periodo = ""
        ' The report file is looked up beside the application, while the data file sits under the
        ' drive root.
        Rpt.SeleccionFormato(AppPath() & "\Rutas.rpt", Archivo)

        Rpt = Nothing

    End Sub

    ''' <summary>
    ''' The Avanza handlers move focus driver, vehicle, supervisor, accept, the same order
    ''' btnAceptar checks them.
    ''' </summary>
    Private Sub txtChofer_Avanza() Handles txtChofer.Avanza
        txtVehiculo.Enfoca()
    End Sub

    Private Sub txtChofer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtChofer.Load

    End Sub

    Private Sub txtVehiculo_Avanza() Handles txtVehiculo.Avanza
        txtSupervisor.Focus()
    End Sub

    Private Sub txtVehiculo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVehiculo.Load

    End Sub

    ''' <summary>
    ''' Reloads Grid for the current date and selected zone. This query always filters by date,
    ''' whatever chkNocturno says, and includes REFERENCIA.
    ''' </summary>
    Private Sub cboRuta_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRuta.SelectedIndexChanged
        Dim Con As New clsConexiones.clsConexiones
        Dim Cmd As SqlConnection
        Dim Fecha1 As String
        Dim Dt As DataTable
        Dim Chk As DataGridViewCheckBoxColumn

        Cmd = New SqlConnection

        Con.Conexion(Cmd)

        Dt = New DataTable()
        Grid.Columns.Clear()
        Fecha1 = Format(txtFecha.Fecha, "yyyyMMdd")

        If cboRuta.Text = "" Then
            Dt = Con.LeerSQL("SELECT        TOP (100) PERCENT dbo.CABEZAS_PAGOS.REFERENCIA, dbo.CABEZAS_PAGOS.FOLIO, dbo.CABEZAS_PAGOS.CLIENTE,  dbo.CLIENTES.NOMBRE, dbo.CABEZAS_PAGOS.TOTAL, dbo.CABEZAS_PAGOS.OBSERVACIONES, dbo.CABEZAS_PAGOS.ID  FROM            dbo.CABEZAS_PAGOS INNER JOIN  dbo.CLIENTES ON dbo.CABEZAS_PAGOS.CLIENTE = dbo.CLIENTES.CLAVE WHERE   dbo.CABEZAS_PAGOS.FECHA = '" & Fecha1 & "'  AND CLIENTES.CREDITO=1  AND CABEZAS_PAGOS.CFDI=0 AND CABEZAS_PAGOS.FORMA_PAGO='CRED'  ORDER BY dbo.CABEZAS_PAGOS.ID", Cmd)
        Else
            Dt = Con.LeerSQL("SELECT        TOP (100) PERCENT dbo.CABEZAS_PAGOS.REFERENCIA, dbo.CABEZAS_PAGOS.FOLIO, dbo.CABEZAS_PAGOS.CLIENTE,  dbo.CLIENTES.NOMBRE, dbo.CABEZAS_PAGOS.TOTAL, dbo.CABEZAS_PAGOS.OBSERVACIONES, dbo.CABEZAS_PAGOS.ID  FROM            dbo.CABEZAS_PAGOS INNER JOIN  dbo.CLIENTES ON dbo.CABEZAS_PAGOS.CLIENTE = dbo.CLIENTES.CLAVE WHERE   dbo.CABEZAS_PAGOS.FECHA = '" & Fecha1 & "' AND CLIENTES.ZONA='" & cboRuta.Text.Replace("'", "''") & "' AND CLIENTES.CREDITO=1  AND CABEZAS_PAGOS.CFDI=0 AND CABEZAS_PAGOS.FORMA_PAGO='CRED'  ORDER BY dbo.CABEZAS_PAGOS.ID", Cmd)
        End If


        Cmd.Close()

        Chk = New DataGridViewCheckBoxColumn()
        Grid.Columns.Add(Chk)
        Chk.HeaderText = "SEL"
        Chk.Name = "SEL"

        Grid.DataSource = Dt
        Grid.Refresh()
        ' The TOTAL column exists only after binding generates it, so its format must be set after
        ' DataSource.
        Grid.Columns("TOTAL").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

    End Sub

    ''' <summary>
    ''' F8 works only while btnAceptar is enabled, that is, before saving or after btnNuevo. It acts
    ''' on the row of the current cell once the user confirms.
    ''' </summary>
    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown

        If e.KeyCode = Keys.F8 Then
            If btnAceptar.Enabled = False Then Exit Sub
            If modPOS.Mensaje.Mensaje("¿Deseas cancelar el folio " & Grid("FOLIO", Grid.CurrentCell.RowIndex).Value & "?", "", True, True, True) = True Then
                Dim Con As New clsConexiones.clsConexiones
                Dim Sql As String
                Dim Cmd As New SqlConnection
                Dim Cobranza As clsCxC.clsCxC
                Dim IDCobro As Long
                Dim Tran As SqlTransaction
                Dim DocCanc As String

                Con.Conexion(Cmd)

                ' The UPDATE and the receivables cancel share this transaction, so both apply or
                ' neither does.
                Tran = Cmd.BeginTransaction("COMPRA")

                Sql = "UPDATE CABEZAS_PAGOS SET CFDI=0 WHERE FOLIO = " & Grid("FOLIO", Grid.CurrentCell.RowIndex).Value
                Con.EjecutaSQLAtomico(Sql, Cmd, Tran)

                Cobranza = New clsCxC.clsCxC()

                ' Passes the client and the folio, the folio twice; a result above zero identifies
                ' the movement to cancel.
                IDCobro = Cobranza.ValidaMovimientoCxC(Grid("CLIENTE", Grid.CurrentCell.RowIndex).Value, Grid("FOLIO", Grid.CurrentCell.RowIndex).Value, Grid("FOLIO", Grid.CurrentCell.RowIndex).Value)

                ' Without a movement the rollback undoes the CFDI reset, so nothing changes and no
                ' message is shown.
                If IDCobro > 0 Then
                    DocCanc = Cobranza.CancelaMovimientoCxCAtomico(IDCobro, Cmd, Tran, "")
                    Tran.Commit()
                    Cmd.Close()
                    modPOS.Mensaje.Mensaje("Nota cancelada con éxito", "", True, False, True)
                Else
                    Tran.Rollback()
                    Cmd.Close()
                End If


            Else

            End If
        End If

    End Sub

    Private Sub txtSupervisor_Avanza() Handles txtSupervisor.Avanza
        btnAceptar.Focus()
    End Sub

    Private Sub txtSupervisor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSupervisor.Load

    End Sub

    Private Sub chkNocturno_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNocturno.CheckedChanged

    End Sub
End Class
