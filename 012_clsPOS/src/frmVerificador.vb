''' <summary>
''' A price-check form: the user types a code and presses Enter, which looks it up through
''' clsConexiones and fills the description, stock and eight price labels. A second Enter, with the
''' text untouched, sets OK and closes the form, leaving the matched code in Codigo; both are public
''' fields. Encontrado links the two Enter presses, and any edit to the box clears it, so a fresh
''' lookup is needed. Stock labels show only when gloAfectarInventario is True.
''' </summary>
Public Class frmVerificador

    ''' <summary>
    ''' Holds the code as returned by the database, or "" after an unknown code; an empty-box search
    ''' leaves it unchanged.
    ''' </summary>
    Public Codigo As String
    ''' <summary>
    ''' Becomes True only through a second Enter on a found code; closing with btnCerrar leaves it
    ''' False.
    ''' </summary>
    Public OK As Boolean = False

    Private Encontrado As Boolean = False

    Private Sub frmVerificador_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lstPrecios.Items.Add("Precio1")
        lstPrecios.Items.Add("Precio2")
        lstPrecios.Items.Add("Precio3")
        lstPrecios.Items.Add("Precio4")
        lstPrecios.Items.Add("Precio5")
        lstPrecios.Items.Add("Precio6")
        lstPrecios.Items.Add("Precio7")
        lstPrecios.Items.Add("Precio8")

        lblExist.Visible = gloAfectarInventario
        lblExistencia.Visible = gloAfectarInventario

        ' The setting is read as text and passed to CBool, so it must hold text CBool accepts,
        ' such as True or False.
        If CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "POS2018", CStr(False))) Then
            lblF9.Visible = True
        End If

    End Sub

    Private Sub btnConf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConf.Click
        PanelConf.Visible = True
    End Sub

    Private Sub btnAplicar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAplicar.Click
        PanelConf.Visible = False
    End Sub

    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress

        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Enter) Then
            ' Marking the key handled keeps the TextBox from processing Enter itself.
            e.Handled = True
            If Encontrado = False Then
                BuscaCodigo()
            ElseIf Encontrado = True Then
                OK = True
                Me.Close()
            End If
        End If

    End Sub

    Private Sub SeleccionaTexto()
        ' Selecting all text lets the next typed code replace the previous one.
        Me.txtCodigo.Select(0, Len(Me.txtCodigo.Text))

    End Sub

    Private Sub BuscaCodigo()

        ' An empty box resets the display and Encontrado without touching the database.
        If Len(Me.txtCodigo.Text) = 0 Then
            Encontrado = False
            Me.lblDescripcion.Text = ""
            Me.lblDescripcion.ForeColor = Color.Red
            Me.Precio1.Text = "0.00"
            Me.Precio2.Text = "0.00"
            Me.Precio3.Text = "0.00"
            Me.Precio4.Text = "0.00"
            Me.Precio5.Text = "0.00"
            Me.Precio6.Text = "0.00"
            Me.Precio7.Text = "0.00"
            Me.Precio8.Text = "0.00"
            Exit Sub
        End If

        Dim Conx As New clsConexiones.clsConexiones
        Dim Cnx As New SqlClient.SqlConnection

        ' On a failed connection the method exits quietly, keeping the previous display and
        ' Encontrado.
        If Not Conx.Conexion(Cnx) Then Exit Sub

        Dim r As System.Data.DataRow
        Dim Precio1, Precio2, Precio3, Precio4, Precio5, Precio6, Precio7, Precio8 As Double

        r = Conx.BuscaCodigo(Me.txtCodigo.Text, "CODIGO, DESCRIPCION, EXISTENCIA, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, PRECIO6, PRECIO7, PRECIO8", Cnx)
        Cnx.Close()
        ' An unknown code comes back as a row whose first column is DBNull; Encontrado stays
        ' False, so the next Enter searches again.
        If r.Item(0) Is DBNull.Value Then
            Codigo = ""
            Me.lblDescripcion.Text = "CODIGO DESCONOCIDO"
            Me.lblDescripcion.ForeColor = Color.Red
            Me.Precio1.Text = "0.00"
            Me.Precio2.Text = "0.00"
            Me.Precio3.Text = "0.00"
            Me.Precio4.Text = "0.00"
            Me.Precio5.Text = "0.00"
            Me.Precio6.Text = "0.00"
            Me.Precio7.Text = "0.00"
            Me.Precio8.Text = "0.00"
            Me.lblExistencia.Text = ""
        Else
            ' If the stored code differs from the typed text, this assignment raises TextChanged,
            ' which clears Encontrado. That is why Encontrado is set only after this line;
            ' otherwise the second Enter would search again instead of closing.
            Me.txtCodigo.Text = r.Item("CODIGO")
            Codigo = Me.txtCodigo.Text
            Me.lblDescripcion.ForeColor = Color.Black
            Me.lblDescripcion.Text = r.Item("DESCRIPCION")
            ' Rounds the stock to two decimals, so 12.3456 shows as 12.35.
            Me.lblExistencia.Text = Math.Round(r.Item("EXISTENCIA"), 2)
            Encontrado = True

            Precio1 = r.Item("PRECIO1")
            Precio2 = r.Item("PRECIO2")
            Precio3 = r.Item("PRECIO3")
            Precio4 = r.Item("PRECIO4")
            Precio5 = r.Item("PRECIO5")
            Precio6 = r.Item("PRECIO6")
            Precio7 = r.Item("PRECIO7")
            Precio8 = r.Item("PRECIO8")

            ' The format adds group separators and two decimals; 1234.5 becomes 1,234.50 where the
            ' culture groups with commas.
            Me.Precio1.Text = Precio1.ToString("#,##0.00")
            Me.Precio2.Text = Precio2.ToString("#,##0.00")
            Me.Precio3.Text = Precio3.ToString("#,##0.00")
            Me.Precio4.Text = Precio4.ToString("#,##0.00")
            Me.Precio5.Text = Precio5.ToString("#,##0.00")
            Me.Precio6.Text = Precio6.ToString("#,##0.00")
            Me.Precio7.Text = Precio7.ToString("#,##0.00")
            Me.Precio8.Text = Precio8.ToString("#,##0.00")

        End If
        r = Nothing

        SeleccionaTexto()

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Runs once: the timer disables itself, then puts focus in the code box.
        Timer1.Enabled = False
        txtCodigo.Focus()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAyuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAyuda.Click

    End Sub

    Private Sub txtCodigo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodigo.TextChanged
        ' Any edit invalidates the previous match, so the next Enter searches again.
        Encontrado = False
    End Sub
End Class
