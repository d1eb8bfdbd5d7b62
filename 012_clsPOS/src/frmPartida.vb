' Form for capturing one sale line. Entering a code looks it up in INVENTARIO and fills the
' description and default price. The help button can supply the code from a search dialog. Each
' unit-of-measure button checks the entry, copies it into the public fields with its unit code,
' sets Ok and closes. If the form is closed any other way, the fields stay unset and Ok stays
' False.
Imports System.Data.SqlClient
Public Class frmPartida


    Public Codigo As String
    Public Descripcion As String
    Public Cantidad As Double
    Public Precio As Double
    Public UMedida As String
    ''' <summary>
    ''' Only a unit button sets this to True, and only after its checks pass.
    ''' </summary>
    Public Ok As Boolean

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    Private Sub txtCodigo_Avanza() Handles txtCodigo.Avanza
        ' An empty code leaves the previous description and price as they are.
        If Len(txtCodigo.Texto) = 0 Then Exit Sub
        Dim cnn As New clsConexiones.clsConexiones
        Dim sqlcnn As New SqlConnection
        cnn.Conexion(sqlcnn)
        Dim tbl As New DataTable
        ' Single quotes are doubled so a code such as A'1 stays inside the SQL literal. Of the
        ' columns read, only DESCRIPCION and PRECIO1 are used.
        tbl = cnn.LeerSQL("SELECT DESCRIPCION, P_IEPS, P_IVA, UMEDIDA, PRECIO1, BOOLLIBRE1, BOOLLIBRE2 FROM INVENTARIO WHERE CODIGO='" & Replace(txtCodigo.Texto, "'", "''") & "'", sqlcnn)
        ' The DataTable has already been filled, so closing the connection here does not lose the
        ' result.
        sqlcnn.Close()
        If tbl.Rows.Count > 0 Then
            lblDescripcion.Text = tbl(0)("DESCRIPCION")
            ' The first matching row supplies the default price, which the user may still change.
            txtPrecio.Valor = tbl(0)("PRECIO1")
            txtCantidad.Enfoca()
        Else
            ' Clearing the description keeps every unit button from accepting the line until a
            ' valid code is found.
            lblDescripcion.Text = ""
            modPOS.Mensaje.Mensaje("Código no encontrado", "", True, False, True)
        End If
    End Sub
    Private Sub txtCodigo_btnClick() Handles txtCodigo.btnClick
        Dim frmAyuda As New AyudaInventario.clsAyudaInventario
        frmAyuda.TD = AyudaInventario.clsAyudaInventario.TipoDocto.FacturasProveedor
        txtCodigo.ActualizaDato()
        ' The current text is used as the starting search term.
        frmAyuda.Mostrar2018(txtCodigo.Texto, True)
        If frmAyuda.Ok = True Then
            txtCodigo.Texto = frmAyuda.Codigo
        End If
    End Sub
    Private Sub btnArpilla_Click(sender As Object, e As EventArgs) Handles btnArpilla.Click
        ' A line is accepted only with a found description and a quantity and price above zero.
        ' For example, quantity 0 leaves the form open with no fields set.
        If Len(lblDescripcion.Text) > 0 And txtCantidad.Valor > 0 And txtPrecio.Valor > 0 Then
            UMedida = "AR"
            Cantidad = txtCantidad.Valor
            Precio = txtPrecio.Valor
            Codigo = txtCodigo.Texto
            Descripcion = lblDescripcion.Text
            Ok = True
            Me.Close()
        End If
    End Sub
    Private Sub btnKG_Click(sender As Object, e As EventArgs) Handles btnKG.Click
        If Len(lblDescripcion.Text) > 0 And txtCantidad.Valor > 0 And txtPrecio.Valor > 0 Then
            UMedida = "KG"
            Cantidad = txtCantidad.Valor
            Precio = txtPrecio.Valor
            Codigo = txtCodigo.Texto
            Descripcion = lblDescripcion.Text
            Ok = True
            Me.Close()
        End If
    End Sub
    Private Sub btnCaja_Click(sender As Object, e As EventArgs) Handles btnCaja.Click
        If Len(lblDescripcion.Text) > 0 And txtCantidad.Valor > 0 And txtPrecio.Valor > 0 Then
            UMedida = "CJ"
            Cantidad = txtCantidad.Valor
            Precio = txtPrecio.Valor
            Codigo = txtCodigo.Texto
            Descripcion = lblDescripcion.Text
            Ok = True
            Me.Close()
        End If
    End Sub
    Private Sub btnManojo_Click(sender As Object, e As EventArgs) Handles btnManojo.Click
        If Len(lblDescripcion.Text) > 0 And txtCantidad.Valor > 0 And txtPrecio.Valor > 0 Then
            UMedida = "MJ"
            Cantidad = txtCantidad.Valor
            Precio = txtPrecio.Valor
            Codigo = txtCodigo.Texto
            Descripcion = lblDescripcion.Text
            Ok = True
            Me.Close()
        End If
    End Sub
    Private Sub btnPieza_Click(sender As Object, e As EventArgs) Handles btnPieza.Click
        If Len(lblDescripcion.Text) > 0 And txtCantidad.Valor > 0 And txtPrecio.Valor > 0 Then
            UMedida = "PZ"
            Cantidad = txtCantidad.Valor
            Precio = txtPrecio.Valor
            Codigo = txtCodigo.Texto
            Descripcion = lblDescripcion.Text
            Ok = True
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Advancing from the quantity moves focus on to the price.
    ''' </summary>
    Private Sub txtCantidad_Avanza() Handles txtCantidad.Avanza
        txtPrecio.Enfoca()
    End Sub

    Private Sub txtCantidad_Load(sender As Object, e As EventArgs) Handles txtCantidad.Load

    End Sub
End Class
