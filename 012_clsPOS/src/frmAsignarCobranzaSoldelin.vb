' Assigns a batch of receivable notes to a zone. The load handler fills the zone list, and each
' entered reference is looked up in CXC and added to the grid. Aceptar then records one
' ASIGNACIONES row and stamps each listed note with the zone and the new assignment ID. The combo
' items and the IDZona array share indexes, with a blank entry at 0, so a zone must be picked
' before the reference box and Aceptar are enabled. The grid total in txtTotal is recomputed
' whenever rows are added or deleted, and it becomes the assignment's charge and balance.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports clsPOS.modPOS

Public Class frmAsignarCobranzaSoldelin
    ''' <summary>
    ''' Zone IDs aligned with cboRuta's items, so IDZona(i) belongs to combo item i; slot 0 stays
    ''' empty to match the blank first item.
    ''' </summary>
    Dim IDZona() As String

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim R As DataRow
        Dim Col As DataColumn
        Dim Cons As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        Dim dtTabla As New DataTable
        Dim C As Integer
        Dim ID As Long

        ' One-row table passed to GrabarID, whose column names are the fields saved to
        ' ASIGNACIONES; FECHA has no default, so it is set explicitly below.
        dtTabla.Columns.Add("COBRADOR")
        Col = New DataColumn("CARGO")
        Col.DataType = Type.GetType("System.Double")
        Col.DefaultValue = 0
        dtTabla.Columns.Add(Col)
        Col = New DataColumn("ABONO")
        Col.DataType = Type.GetType("System.Double")
        Col.DefaultValue = 0
        dtTabla.Columns.Add(Col)
        Col = New DataColumn("SALDO")
        Col.DataType = Type.GetType("System.Double")
        Col.DefaultValue = 0
        dtTabla.Columns.Add(Col)
        Col = New DataColumn("FECHA")
        Col.DataType = Type.GetType("System.DateTime")
        dtTabla.Columns.Add(Col)

        R = dtTabla.NewRow

        ' The grid total opens the assignment as both charge and balance with nothing paid, e.g.
        ' notes of 150 and 250 give CARGO 400, SALDO 400 and ABONO 0.
        R("COBRADOR") = IDZona(cboRuta.SelectedIndex)
        R("CARGO") = txtTotal.Valor
        R("SALDO") = txtTotal.Valor
        R("ABONO") = 0
        R("FECHA") = Date.Today

        dtTabla.Rows.Add(R)

        Cons.Conexion(Cnn)

        ' The returned value is the ID that links every note in the grid to this assignment in the
        ' updates below.
        ID = Cons.GrabarID("ASIGNACIONES", dtTabla, Cnn)

        ' Opens the connection only if it is not already open, so every update below reuses one
        ' connection.
        If Cnn.State <> ConnectionState.Open Then Cnn.Open()
        ' One UPDATE per grid row, matched on the note's REFERENCIA.
        For C = 0 To Grid.Rows.Count - 1
            Using Cmd As New SqlCommand("UPDATE CXC SET VENDEDOR=@VENDEDOR, IDASIGNACION=@IDASIGNACION WHERE REFERENCIA=@REFERENCIA", Cnn)
                Cmd.Parameters.AddWithValue("@VENDEDOR", IDZona(cboRuta.SelectedIndex))
                Cmd.Parameters.AddWithValue("@IDASIGNACION", ID)
                Cmd.Parameters.AddWithValue("@REFERENCIA", Grid("REFERENCIA", C).Value)
                Cmd.ExecuteNonQuery()
            End Using
        Next
        Cnn.Close()

        ' Locking these controls keeps the same batch from being recorded a second time.
        cboRuta.Enabled = False
        txtID.Enabled = False
        btnAceptar.Enabled = False
        modPOS.Mensaje.Mensaje("Asignaciones realizadas con éxito", "", True, False, True)
    End Sub

    Private Sub frmAsignación_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Grid.Columns.Add("FECHA", "FECHA")
        Grid.Columns.Add("CLIENTE", "CLIENTE")
        Grid.Columns.Add("NOMBRE", "NOMBRE")
        Grid.Columns.Add("REFERENCIA", "REFERENCIA")
        Grid.Columns.Add("MONTO", "MONTO")

        Grid.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        Grid.Columns("MONTO").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("MONTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.RowsDefaultCellStyle.BackColor = Color.White
        Grid.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#EBEBE0")

        Dim Cons As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        Dim DtC As New DataTable
        Dim R As DataRow
        Dim cont As Integer

        Cons.Conexion(Cnn)
        DtC = Cons.LeerSQL("SELECT ZONA,ID FROM ZONA ORDER BY ZONA", Cnn)
        Cnn.Close()
        cont = 0
        ' The blank item at index 0 means no zone; cont reaches 1 for the first zone, so e.g. the
        ' third zone sits at combo index 3 and in IDZona(3).
        cboRuta.Items.Add("")
        For Each R In DtC.Rows
            cboRuta.Items.Add(R("ZONA"))
            cont = cont + 1
            ' Grows the array by one slot while keeping the IDs already stored.
            ReDim Preserve IDZona(cont)
            IDZona(cont) = R("ID")
        Next

    End Sub

    Private Sub txtID_Avanza() Handles txtID.Avanza
        ' An empty entry is ignored without querying.
        If txtID.Texto = "" Then Exit Sub

        ' Apostrophes become hyphens before both the lookup and the duplicate check against the
        ' grid.
        txtID.Texto = Replace(txtID.Texto, "'", "-")
        Dim Cons As New clsConexiones.clsConexiones
        Dim Cnn As New SqlClient.SqlConnection
        Dim DtCliente As New DataTable
        Dim SQL As String
        Dim S As Integer
        Dim S1 As Integer
        Dim sum As Double

        Cons.Conexion(Cnn)
        DtCliente = New DataTable

        SQL = "SELECT        dbo.CLIENTES.CLAVE, dbo.CLIENTES.NOMBRE, dbo.CXC.FECHA, dbo.CXC.REFERENCIA, dbo.CXC.SALDO, dbo.CXC.IDASIGNACION " & _
            "FROM  dbo.CXC INNER JOIN  dbo.CLIENTES ON dbo.CXC.CLIENTE = dbo.CLIENTES.CLAVE " & _
            "WHERE    dbo.CXC.REFERENCIA = @REFERENCIA"
        Using Cmd As New SqlCommand(SQL, Cnn)
            Cmd.Parameters.AddWithValue("@REFERENCIA", txtID.Texto)
            Using Da As New SqlDataAdapter(Cmd)
                Da.Fill(DtCliente)
            End Using
        End Using
        Cnn.Close()

        ' Only the first matching row is used.
        If DtCliente.Rows.Count > 0 Then
            For S = 0 To Grid.Rows.Count - 1
                ' Rejects a reference already listed in this batch.
                If Grid("REFERENCIA", S).Value = txtID.Texto Then
                    modPOS.Mensaje.Mensaje("Esa nota ya fue cargada en esta asignación.", "", True, False, True)
                    Exit Sub
                End If
            Next

            ' A positive IDASIGNACION means the note already belongs to an assignment saved
            ' earlier.
            If DtCliente(0)("IDASIGNACION") > 0 Then
                modPOS.Mensaje.Mensaje("Esa nota ya fue asignada con anterioridad.", "", True, False, True)
                Exit Sub
            End If

            Grid.Rows.Add()
            S1 = Grid.Rows.Count - 1
            Grid("FECHA", S1).Value = DtCliente(0)("FECHA")
            Grid("CLIENTE", S1).Value = DtCliente(0)("CLAVE")
            Grid("NOMBRE", S1).Value = DtCliente(0)("NOMBRE")
            Grid("REFERENCIA", S1).Value = DtCliente(0)("REFERENCIA")
            Grid("MONTO", S1).Value = DtCliente(0)("SALDO")
            ' Clears the box so the next reference can be entered.
            txtID.Texto = ""

            ' The total is rebuilt from every row rather than incremented, so it stays equal to
            ' the grid's MONTO sum.
            sum = 0
            For S = 0 To Grid.Rows.Count - 1
                sum = sum + Grid("MONTO", S).Value
            Next
            txtTotal.Valor = sum

        Else
            modPOS.Mensaje.Mensaje("No se encontró la referencia", "", True, False, True)
        End If
    End Sub

    Private Sub txtID_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtID.Load

    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub cboCobrador_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRuta.SelectedIndexChanged
        ' Index 0 is the blank entry, so the reference box and Aceptar stay disabled until a real
        ' zone is chosen.
        If cboRuta.SelectedIndex > 0 Then
            btnAceptar.Enabled = True
            lblRef.Enabled = True
            txtID.Enabled = True
        Else
            btnAceptar.Enabled = False
            lblRef.Enabled = False
            txtID.Enabled = False
        End If
    End Sub

    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' Removes the current row only when rows exist, then re-sums the remaining MONTO
            ' values; an empty grid gives a total of 0.
            If Grid.Rows.Count > 0 Then Grid.Rows.Remove(Grid.CurrentRow)
            Dim sum As Double = 0
            For S As Integer = 0 To Grid.Rows.Count - 1
                sum = sum + Grid("MONTO", S).Value
            Next
            txtTotal.Valor = sum
        End If
    End Sub
End Class
