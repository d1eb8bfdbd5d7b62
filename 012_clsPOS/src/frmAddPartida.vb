' Looks up an inventory item by the code typed or picked from the help search and reads its
' description, unit and five price levels from the INVENTARIO table. It shows one button per price
' that is above zero. Pressing a button with a quantity above zero copies code, description,
' quantity and that price into the public fields, sets Ok and closes the form. The caller should
' read those fields only after the form closes and Ok is True.
Imports System.Data.SqlClient

Public Class frmAddPartida
    Public Codigo As String
    Public Descripcion As String
    Public Cantidad As Double
    Public Precio As Double
    ''' <summary>
    ''' Price levels from the last successful lookup; the price buttons copy them into Precio when
    ''' clicked.
    ''' </summary>
    Private Precio1 As Double
    Private Precio2 As Double
    Private Precio3 As Double
    Private Precio4 As Double
    Private Precio5 As Double
    Public UMedida As String
    Public Ok As Boolean

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub txtCodigo_Avanza() Handles txtCodigo.Avanza
        ' An empty code skips the query, so the labels and buttons keep their previous state.
        If Len(txtCodigo.Texto) = 0 Then Exit Sub
        Dim dt As New DataTable
        Dim cnn As New SqlConnection
        Dim New_Cnn As New clsConexiones.clsConexiones()
        New_Cnn.Conexion(cnn)
        Try
            ' Single quotes are doubled so a code that contains an apostrophe stays inside the SQL
            ' string literal. The Finally closes the connection whether or not the read throws.
            dt = New_Cnn.LeerSQL("SELECT DESCRIPCION, P_IEPS, P_IVA, UMEDIDA, PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE CODIGO='" & Replace(txtCodigo.Texto, "'", "''") & "'", cnn)
        Finally
            cnn.Close()
        End Try
        If dt.Rows.Count > 0 Then
            ' Only the first row is used if several rows share the code.
            lblDescripcion.Text = dt(0)("DESCRIPCION")
            Precio1 = dt(0)("Precio1")
            Precio2 = dt(0)("Precio2")
            Precio3 = dt(0)("Precio3")
            Precio4 = dt(0)("Precio4")
            Precio5 = dt(0)("Precio5")
            UMedida = dt(0)("UMEDIDA").ToString()
            ' The button captions show the price with thousands separators and two decimals, so
            ' 1234.5 appears as "1,234.50".
            btnPrecio1.Text = Format(Precio1, "#,##0.00")
            btnPrecio2.Text = Format(Precio2, "#,##0.00")
            btnPrecio3.Text = Format(Precio3, "#,##0.00")
            btnPrecio4.Text = Format(Precio4, "#,##0.00")
            btnPrecio5.Text = Format(Precio5, "#,##0.00")
            ' A price of zero or less hides its button, so that level cannot be picked. For
            ' example, Precio3 = 0 leaves only the other four choices.
            btnPrecio1.Visible = (Precio1 > 0)
            btnPrecio2.Visible = (Precio2 > 0)
            btnPrecio3.Visible = (Precio3 > 0)
            btnPrecio4.Visible = (Precio4 > 0)
            btnPrecio5.Visible = (Precio5 > 0)

            ' Focus moves to the quantity once a code is found, ready for a price to be picked.
            txtCantidad.Enfoca()

        Else
            ' When the code is not found, the description is cleared and every price button is
            ' hidden, so the previous item's prices cannot be picked.
            lblDescripcion.Text = ""
            btnPrecio1.Visible = False
            btnPrecio2.Visible = False
            btnPrecio3.Visible = False
            btnPrecio4.Visible = False
            btnPrecio5.Visible = False
            modPOS.Mensaje.Mensaje("Código no encontrado", "", True, False, True)

        End If
    End Sub

    Private Sub txtCodigo_btnClick() Handles txtCodigo.btnClick
        Dim Ayuda As New AyudaInventario.clsAyudaInventario
        Ayuda.TD = AyudaInventario.clsAyudaInventario.TipoDocto.MenosUno
        ' The code control's data is refreshed before its Texto is passed to the search, and the
        ' result replaces the code only when the search reports Ok.
        txtCodigo.ActualizaDato()
        Ayuda.Mostrar2018(txtCodigo.Texto, True)
        If Ayuda.Ok = True Then
            txtCodigo.Texto = Ayuda.Codigo
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnPrecio1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrecio1.Click
        Cantidad = txtCantidad.Valor
        ' A quantity of zero or less leaves the form open with Ok unchanged, so nothing is
        ' returned.
        If Cantidad <= 0 Then Exit Sub
        Precio = Precio1
        Codigo = txtCodigo.Texto
        Descripcion = lblDescripcion.Text
        ' Ok is set only here and in the other price buttons. Closing the form another way leaves
        ' it unset.
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnPrecio2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrecio2.Click
        Cantidad = txtCantidad.Valor
        If Cantidad <= 0 Then Exit Sub
        Precio = Precio2
        Codigo = txtCodigo.Texto
        Descripcion = lblDescripcion.Text
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnPrecio3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrecio3.Click
        Cantidad = txtCantidad.Valor
        If Cantidad <= 0 Then Exit Sub
        Precio = Precio3
        Codigo = txtCodigo.Texto
        Descripcion = lblDescripcion.Text
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnPrecio4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrecio4.Click
        Cantidad = txtCantidad.Valor
        If Cantidad <= 0 Then Exit Sub
        Precio = Precio4
        Codigo = txtCodigo.Texto
        Descripcion = lblDescripcion.Text
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnPrecio5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrecio5.Click
        Cantidad = txtCantidad.Valor
        If Cantidad <= 0 Then Exit Sub
        Precio = Precio5
        Codigo = txtCodigo.Texto
        Descripcion = lblDescripcion.Text
        Ok = True
        Me.Close()
    End Sub

    Private Sub txtCodigo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodigo.Load

    End Sub
End Class
