''' <summary>
''' Assigns receivable notes to a collector and saves the assignment. On load, the collector combo
''' and the parallel Clave array are filled from VENDEDORES. Each reference entered in txtID is
''' looked up in CXC joined to CLIENTES, checked, and added to the grid, with txtTotal recalculated.
''' Accepting inserts one ASIGNACIONES row through GrabarID, then writes the collector and the
''' returned ID onto every grid reference in CXC. The combo index and the Clave index must stay
''' aligned.
''' </summary>
Public Class frmAsignación
    ''' <summary>
    ''' Collector keys indexed like the cboCobrador items. Slot 0 is never filled, matching the
    ''' blank first item, so Clave(1) holds the key of the first listed name.
    ''' </summary>
    Dim Clave() As String

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' This only runs with a collector chosen, because the button is enabled only while
    ''' SelectedIndex is greater than 0.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        ' Builds a one-row table whose column names and values are passed to GrabarID as the
        ' ASIGNACIONES record. Its numeric columns default to 0.
        Dim Tabla As New DataTable
        Tabla.Columns.Add("COBRADOR")
        Dim Cargo As New DataColumn("CARGO")
        Cargo.DataType = System.Type.GetType("System.Double")
        Cargo.DefaultValue = 0
        Tabla.Columns.Add(Cargo)
        Dim Abono As New DataColumn("ABONO")
        Abono.DataType = System.Type.GetType("System.Double")
        Abono.DefaultValue = 0
        Tabla.Columns.Add(Abono)
        Dim Saldo As New DataColumn("SALDO")
        Saldo.DataType = System.Type.GetType("System.Double")
        Saldo.DefaultValue = 0
        Tabla.Columns.Add(Saldo)
        Dim Fecha As New DataColumn("FECHA")
        Fecha.DataType = System.Type.GetType("System.DateTime")
        Tabla.Columns.Add(Fecha)

        Dim Fila As DataRow
        Fila = Tabla.NewRow
        Fila("COBRADOR") = Clave(cboCobrador.SelectedIndex)
        Fila("CARGO") = txtTotal.Valor
        ' A new assignment starts with its balance equal to its charge and no payment. For
        ' example, a total of 1,500.00 gives CARGO 1500, SALDO 1500 and ABONO 0.
        Fila("SALDO") = txtTotal.Valor
        Fila("ABONO") = 0
        Fila("FECHA") = Date.Today
        Tabla.Rows.Add(Fila)

        Dim Cnx As New clsConexiones.clsConexiones
        Dim Sqlcnn As New SqlClient.SqlConnection
        Cnx.Conexion(Sqlcnn)

        Dim ID As Long
        ' The ID returned for the new assignment links each CXC note to it in the loop below, so
        ' it must be obtained first.
        ID = Cnx.GrabarID("ASIGNACIONES", Tabla, Sqlcnn)

        ' Reopens the connection in case it is closed after GrabarID, so the update commands can
        ' execute.
        If Sqlcnn.State <> ConnectionState.Open Then Sqlcnn.Open()
        Dim Sq As String
        For i As Integer = 0 To Grid.Rows.Count - 1
            ' Runs one UPDATE per grid row, matched by REFERENCIA. Appending "" turns an empty
            ' cell value into an empty string parameter.
            Sq = "UPDATE CXC SET VENDEDOR=@VENDEDOR, IDASIGNACION=@IDASIGNACION WHERE REFERENCIA=@REFERENCIA"
            Using Cmd As New SqlClient.SqlCommand(Sq, Sqlcnn)
                Cmd.Parameters.AddWithValue("@VENDEDOR", Clave(cboCobrador.SelectedIndex))
                Cmd.Parameters.AddWithValue("@IDASIGNACION", ID)
                Cmd.Parameters.AddWithValue("@REFERENCIA", Grid.Item("REFERENCIA", i).Value & "")
                Cmd.ExecuteNonQuery()
            End Using
        Next
        Sqlcnn.Close()
        ' Locking these controls after saving keeps the same grid from being submitted again from
        ' this form.
        cboCobrador.Enabled = False
        txtID.Enabled = False
        btnAceptar.Enabled = False
        modPOS.Mensaje.Mensaje("Asignaciones realizadas con éxito", "", True, False, True)
    End Sub

    Private Sub frmAsignación_Load(sender As Object, e As EventArgs) Handles Me.Load
        Grid.Columns.Add("FECHA", "FECHA")
        Grid.Columns.Add("CLIENTE", "CLIENTE")
        Grid.Columns.Add("NOMBRE", "NOMBRE")
        Grid.Columns.Add("REFERENCIA", "REFERENCIA")
        Grid.Columns.Add("MONTO", "MONTO")
        Grid.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        Grid.Columns("MONTO").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("MONTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Dim Cnx As New clsConexiones.clsConexiones
        Dim Sqlcnn As New SqlClient.SqlConnection
        Cnx.Conexion(Sqlcnn)
        Dim Tabla As New DataTable
        ' The ordering by NOMBRE fixes the combo order, and Clave is filled in that same order.
        Tabla = Cnx.LeerSQL("SELECT CLAVE, NOMBRE FROM VENDEDORES ORDER BY NOMBRE", Sqlcnn)
        Sqlcnn.Close()
        Dim n As Integer = 0
        ' Index 0 is a blank entry meaning no collector. Because n is incremented before ReDim,
        ' the first key lands at Clave(1), next to its name.
        cboCobrador.Items.Add("")
        For Each row As DataRow In Tabla.Rows
            cboCobrador.Items.Add(row("NOMBRE"))
            n += 1
            ReDim Preserve Clave(n)
            Clave(n) = row("CLAVE")
        Next
    End Sub

    ''' <summary>
    ''' Runs when the reference box advances; an empty entry is ignored.
    ''' </summary>
    Private Sub txtID_Avanza() Handles txtID.Avanza
        If txtID.Texto = "" Then Exit Sub
        ' Single quotes become hyphens, and the changed text is also what the query searches for.
        txtID.Texto = Replace(txtID.Texto, "'", "-")
        Dim Cnx As New clsConexiones.clsConexiones
        Dim Sqlcnn As New SqlClient.SqlConnection
        Cnx.Conexion(Sqlcnn)

        Dim Tabla As New DataTable
        Dim Sql As String
        Sql = "SELECT        dbo.CLIENTES.CLAVE, dbo.CLIENTES.NOMBRE, dbo.CXC.FECHA, dbo.CXC.REFERENCIA, dbo.CXC.SALDO, dbo.CXC.IDASIGNACION FROM  dbo.CXC INNER JOIN  dbo.CLIENTES ON dbo.CXC.CLIENTE = dbo.CLIENTES.CLAVE WHERE    dbo.CXC.REFERENCIA = @REFERENCIA"
        Using Cmd As New SqlClient.SqlCommand(Sql, Sqlcnn)
            Cmd.Parameters.AddWithValue("@REFERENCIA", txtID.Texto)
            Using Adaptador As New SqlClient.SqlDataAdapter(Cmd)
                Adaptador.Fill(Tabla)
            End Using
        End Using
        Sqlcnn.Close()
        If Tabla.Rows.Count > 0 Then
            For i As Integer = 0 To Grid.Rows.Count - 1
                ' First check: the reference is rejected if this grid already holds it.
                If Grid.Item("REFERENCIA", i).Value = txtID.Texto Then
                    modPOS.Mensaje.Mensaje("Esa nota ya fue cargada en esta asignación.", "", True, False, True)
                    Exit Sub
                End If
            Next

            ' Second check: a positive IDASIGNACION means an earlier assignment already holds the
            ' note. Only the first returned row is checked.
            If Tabla.Rows(0).Item("IDASIGNACION") > 0 Then
                modPOS.Mensaje.Mensaje("Esa nota ya fue asignada con anterioridad.", "", True, False, True)
                Exit Sub
            End If
            Grid.Rows.Add()
            Dim n As Integer = Grid.Rows.Count - 1
            Grid.Item("FECHA", n).Value = Tabla.Rows(0).Item("FECHA")
            Grid.Item("CLIENTE", n).Value = Tabla.Rows(0).Item("CLAVE")
            Grid.Item("NOMBRE", n).Value = Tabla.Rows(0).Item("NOMBRE")
            Grid.Item("REFERENCIA", n).Value = Tabla.Rows(0).Item("REFERENCIA")
            ' The grid's MONTO comes from the note's current SALDO, not its original amount.
            Grid.Item("MONTO", n).Value = Tabla.Rows(0).Item("SALDO")
            txtID.Texto = ""

            ' The total is rebuilt from every grid row rather than incremented, so it always
            ' matches what the grid shows.
            Dim SaldoGrid As Double = 0
            For i As Integer = 0 To Grid.Rows.Count - 1
                SaldoGrid += Grid.Item("MONTO", i).Value
            Next
            txtTotal.Valor = SaldoGrid
        Else
            modPOS.Mensaje.Mensaje("No se encontró la referencia", "", True, False, True)
        End If
    End Sub

    Private Sub txtID_Load(sender As Object, e As EventArgs) Handles txtID.Load

    End Sub

    Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub cboCobrador_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCobrador.SelectedIndexChanged
        ' Reference entry and acceptance are enabled only when a real collector is chosen, not the
        ' blank index 0.
        If cboCobrador.SelectedIndex > 0 Then
            btnAceptar.Enabled = True
            lblRef.Enabled = True
            txtID.Enabled = True
        Else
            btnAceptar.Enabled = False
            lblRef.Enabled = False
            txtID.Enabled = False
        End If
    End Sub

    Private Sub Grid_KeyDown(sender As Object, e As KeyEventArgs) Handles Grid.KeyDown
        ' Pressing Delete removes the current row, then recalculates the total from the remaining
        ' rows.
        If e.KeyCode = Keys.Delete Then
            If Grid.Rows.Count > 0 Then
                Grid.Rows.Remove(Grid.CurrentRow)
                Dim SaldoGrid As Double = 0
                For i As Integer = 0 To Grid.Rows.Count - 1
                    SaldoGrid += Grid.Item("MONTO", i).Value
                Next
                txtTotal.Valor = SaldoGrid
            End If
        End If
    End Sub
End Class
