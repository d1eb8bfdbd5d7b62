''' <summary>
''' Filters a table or view by code substring, description substring or inclusive code range, and
''' passes the result to the inventory catalog form. The chosen mode is read from fr.ini on load and
''' written back on closing. F5, F6 and F7 switch modes, and each mode's CheckedChanged handler
''' shows the matching inputs and sets focus. Accept, or advancing from the search box or the "to"
''' box, runs AplicarFiltro, which checks input, runs a parameterized query, gives the DataTable to
''' frmCatInventario, refreshes its grid and closes.
''' </summary>
Public Class frmFiltroRapido
    ''' <summary>
    ''' Table or view name, joined into the SQL text as is, so it must be set before a filter runs.
    ''' </summary>
    Public strVista As String


    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        ' Only this button resets Rapidin to 0; the close after a successful filter leaves it
        ' unchanged.
        modInventario.frmCatInventario.Rapidin = 0
        Me.Close()
    End Sub

    Private Sub AplicarFiltro()
        ' Code and description modes need the search text; range mode needs both ends. An empty
        ' field gets focus and nothing is queried.
        If radRangos.Checked = False Then
            If Len(txtBuscar.Texto) = 0 Then
                txtBuscar.Enfoca()
                Exit Sub
            End If
        Else
            If Len(txtDesde.Texto) = 0 Then
                txtDesde.Enfoca()
                Exit Sub
            End If

            If Len(txtHasta.Texto) = 0 Then
                txtHasta.Enfoca()
                Exit Sub
            End If
        End If
        Me.Cursor = Cursors.WaitCursor

        Dim conBase As New SqlClient.SqlConnection
        Dim Base As New clsConexiones.clsConexiones

        ' When Conexion reports failure, the cursor is restored and the dialog stays open so the
        ' user can retry.
        If Not Base.Conexion(conBase) Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Base = Nothing

        Dim Sql As String

        ' With strVista "vInv", code mode and text "AB", this gives "Select * from vInv where
        ' CODIGO LIKE '%' + @Cod + '%'", matching any code that contains AB.
        Sql = "Select * from " & Me.strVista & " where "
        If radCodigo.Checked Then
            Sql = Sql & " CODIGO  LIKE '%' + @Cod + '%'"
        ElseIf radDescripcion.Checked Then
            Sql = Sql & " DESCRIPCION  LIKE '%' + @Cod + '%'"
        ElseIf radRangos.Checked Then
            Sql = Sql & " CODIGO  BETWEEN  @Cod  AND  @Cod2"
        End If


        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(Sql, conBase)

        ' These branches must mirror the SQL branches above, because every @ name in the text
        ' needs a parameter added here.
        If radCodigo.Checked Then
            cmd.Parameters.Add("@Cod", SqlDbType.VarChar)
            cmd.Parameters("@Cod").Value = txtBuscar.Texto

        ElseIf radDescripcion.Checked Then
            cmd.Parameters.Add("@Cod", SqlDbType.VarChar)
            cmd.Parameters("@Cod").Value = txtBuscar.Texto
        ElseIf radRangos.Checked Then
            cmd.Parameters.Add("@Cod", SqlDbType.VarChar)
            cmd.Parameters("@Cod").Value = txtDesde.Texto

            cmd.Parameters.Add("@Cod2", SqlDbType.VarChar)
            cmd.Parameters("@Cod2").Value = txtHasta.Texto

        End If

        Dim adp As New SqlClient.SqlDataAdapter(cmd)
        Dim tbl As New DataTable
        adp.Fill(tbl)
        adp.Dispose()
        cmd.Dispose()
        conBase.Close()
        conBase.Dispose()


        ' The catalog form takes the whole table and redraws its grid; this dialog then closes, so
        ' each filter is one-shot.
        modInventario.frmCatInventario.dt = tbl
        modInventario.frmCatInventario.RefrescaGrid()

        Me.Cursor = Cursors.Default
        Me.Close()

    End Sub

    Private Sub txtBuscar_Avanza() Handles txtBuscar.Avanza
        AplicarFiltro()
    End Sub

    ''' <summary>
    ''' The mode is saved under section DATOS, key TIPO, which Load reads back the next time the
    ''' dialog opens.
    ''' </summary>
    Private Sub frmFiltroRapido_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If radCodigo.Checked Then
            EscribirDatosIni(AppPath() & "\fr.ini", "DATOS", "TIPO", "CODIGO")
        ElseIf radDescripcion.Checked Then
            EscribirDatosIni(AppPath() & "\fr.ini", "DATOS", "TIPO", "DESCRIPCION")
        ElseIf radRangos.Checked Then
            EscribirDatosIni(AppPath() & "\fr.ini", "DATOS", "TIPO", "RANGOS")
        End If

    End Sub

    Private Sub frmFiltroRapido_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Setting Checked fires that button's CheckedChanged handler, which swaps the visible
        ' inputs.
        If e.KeyCode = Keys.F5 Then
            radCodigo.Checked = True
        ElseIf e.KeyCode = Keys.F6 Then
            radDescripcion.Checked = True
        ElseIf e.KeyCode = Keys.F7 Then
            radRangos.Checked = True
        End If

    End Sub

    Private Sub frmFiltroRapido_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        Dim strT As String = ""

        ' DESCRIPCION is the default when the key is missing; any other unknown value changes no
        ' option here.
        strT = ObtenerDatosIni(AppPath() & "\fr.ini", "DATOS", "TIPO", "DESCRIPCION")

        Select Case strT
            Case "CODIGO"
                radCodigo.Checked = True

            Case "DESCRIPCION"
                radDescripcion.Checked = True

            Case "RANGOS"
                radRangos.Checked = True

        End Select

    End Sub

    Private Sub radCodigo_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radCodigo.CheckedChanged
        If radCodigo.Checked Then
            txtBuscar.Visible = True
            txtDesde.Visible = False
            txtHasta.Visible = False
            lblAl.Visible = False
            txtBuscar.Enfoca()
        End If

    End Sub

    Private Sub radDescripcion_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radDescripcion.CheckedChanged
        If radDescripcion.Checked Then
            txtBuscar.Visible = True
            txtDesde.Visible = False
            txtHasta.Visible = False
            lblAl.Visible = False
            txtBuscar.Enfoca()
        End If

    End Sub

    Private Sub radRangos_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radRangos.CheckedChanged
        If radRangos.Checked Then
            ' Range mode hides the single box and shows the from and to boxes with lblAl between
            ' them.
            txtBuscar.Visible = False
            txtDesde.Visible = True
            txtHasta.Visible = True
            lblAl.Visible = True
            txtDesde.Enfoca()
        End If

    End Sub

    Private Sub txtDesde_Avanza() Handles txtDesde.Avanza
        ' Advancing from the "from" box only moves focus; the filter runs from the "to" box.
        txtHasta.Enfoca()
    End Sub

    Private Sub txtHasta_Avanza() Handles txtHasta.Avanza
        AplicarFiltro()
    End Sub

    Private Sub txtDesde_Load(sender As System.Object, e As System.EventArgs) Handles txtDesde.Load

    End Sub

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        AplicarFiltro()
    End Sub
End Class
