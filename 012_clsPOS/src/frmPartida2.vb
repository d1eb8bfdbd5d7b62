' Dialog that captures one sale line. The user types an item code or picks one from the inventory
' help. The code is looked up in INVENTARIO to show its description and up to three unit buttons.
' The user then enters a quantity and presses a unit button. That copies code, description, unit
' and quantity into the public fields, sets Ok and closes, so the caller reads the fields after
' the form closes.
Imports clsConexiones.clsConexiones
Public Class frmPartida2
    ''' <summary>
    ''' Filled only when a unit button accepts the entry; Ok stays False if the form is closed any
    ''' other way.
    ''' </summary>
    Public Codigo As String
    Public Descripcion As String
    Public Cantidad As Double
    Public Precio As Double
    Public UMedida As String
    Public Ok As Boolean
    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    Private Sub txtCodigo_Avanza() Handles txtCodigo.Avanza
        ' An empty code skips the database lookup entirely.
        If Len(txtCodigo.Texto) = 0 Then Exit Sub
        Dim oconn As New clsConexiones.clsConexiones
        Dim cn As New SqlClient.SqlConnection
        oconn.Conexion(cn)
        Dim dt As New DataTable
        ' Single quotes are doubled so the code stays inside the SQL string literal.
        dt = oconn.LeerSQL("SELECT DESCRIPCION, TXTLIBRE2, TXTLIBRE3, TXTLIBRE4 FROM INVENTARIO WHERE CODIGO='" & Replace(txtCodigo.Texto, "'", "''") & "'", cn)
        cn.Close()
        If dt.Rows.Count > 0 Then
            lblDescripcion.Text = dt(0)("DESCRIPCION")
            btnU1.Text = dt(0)("TXTLIBRE2")
            btnU2.Text = dt(0)("TXTLIBRE3")
            btnU3.Text = dt(0)("TXTLIBRE4")
            ' Buttons with empty unit text are hidden, so an item with one unit shows one button.
            btnU1.Visible = Len(btnU1.Text) > 0
            btnU2.Visible = Len(btnU2.Text) > 0
            btnU3.Visible = Len(btnU3.Text) > 0
            txtCantidad.Enfoca()
        Else
            modPOS.Mensaje.Mensaje("Código no encontrado", "", True, False, True)
        End If
    End Sub

    Private Sub txtCodigo_btnClick() Handles txtCodigo.btnClick
        Dim oAyuda As New AyudaInventario.clsAyudaInventario
        oAyuda.TD = AyudaInventario.clsAyudaInventario.TipoDocto.Ninguno
        txtCodigo.ActualizaDato()
        ' The current text seeds the help search; a confirmed pick replaces the code.
        oAyuda.Mostrar2018(txtCodigo.Texto, True)
        If oAyuda.Ok Then txtCodigo.Texto = oAyuda.Codigo
    End Sub

    Private Sub txtCantidad_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCantidad.Load
    End Sub

    Private Sub txtCodigo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigo.Load

    End Sub

    Private Sub btnU1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnU1.Click
        ' A zero quantity leaves the form open with nothing returned.
        If txtCantidad.Valor = 0 Then Exit Sub
        Codigo = txtCodigo.Texto
        Descripcion = lblDescripcion.Text
        UMedida = btnU1.Text
        Cantidad = txtCantidad.Valor
        Ok = True
        Close()
    End Sub

    ''' <summary>
    ''' Same as btnU1_Click, taking the second unit.
    ''' </summary>
    Private Sub btnU2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnU2.Click
        If txtCantidad.Valor = 0 Then Exit Sub
        Codigo = txtCodigo.Texto
        Descripcion = lblDescripcion.Text
        UMedida = btnU2.Text
        Cantidad = txtCantidad.Valor
        Ok = True
        Close()
    End Sub

    ''' <summary>
    ''' Same as btnU1_Click, taking the third unit.
    ''' </summary>
    Private Sub btnU3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnU3.Click
        If txtCantidad.Valor = 0 Then Exit Sub
        Codigo = txtCodigo.Texto
        Descripcion = lblDescripcion.Text
        UMedida = btnU3.Text
        Cantidad = txtCantidad.Valor
        Ok = True
        Close()
    End Sub
End Class
