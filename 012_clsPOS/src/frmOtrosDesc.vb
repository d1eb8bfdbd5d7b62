''' <summary>
''' Lets the user pick one of an inventory item's eight price levels and a discount percentage. The
''' caller sets Codigo, ListaPrecio, PDescto and the capture flags before showing the form. On load
''' the form reads the item's prices and description. On accept it writes Precio and PDescto back
''' and sets Ok, so the caller can tell acceptance from a plain close.
''' </summary>
Public Class frmOtrosDesc

    Public ListaPrecio As Integer, Codigo As String, Precio As Double, PDescto As Double
    Public Ok As Boolean, CapturaDescto As Boolean, CapturaPrecio As Boolean

    Private Sub btnCerrra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        ' Val returns 0 for empty or non-numeric text, so such a price keeps the form open with Ok
        ' still False.
        If Val(cboPrecio.Text) = 0 Then
            Exit Sub
        End If

        Precio = Val(cboPrecio.Text)
        PDescto = txtPDescto.Valor

        Ok = True
        Me.Close()

    End Sub

    Private Sub frmOtrosDesc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        ' Enter moves focus to the next control by sending a Tab keystroke.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub frmOtrosDesc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim ConSQL As New clsConexiones.clsConexiones, cn As New SqlClient.SqlConnection, Datos As New DataTable
        ConSQL.Conexion(cn)

        Datos = ConSQL.LeerSQL("SELECT  PRECIO1, PRECIO2, PRECIO3, PRECIO4, PRECIO5, PRECIO6, PRECIO7, PRECIO8, DESCRIPCION FROM INVENTARIO WHERE CODIGO='" & Replace(Codigo, "'", "''") & "'", cn)

        cboPrecio.Items.Add(Datos(0)(0))
        cboPrecio.Items.Add(Datos(0)(1))
        cboPrecio.Items.Add(Datos(0)(2))
        cboPrecio.Items.Add(Datos(0)(3))
        cboPrecio.Items.Add(Datos(0)(4))
        cboPrecio.Items.Add(Datos(0)(5))
        cboPrecio.Items.Add(Datos(0)(6))
        cboPrecio.Items.Add(Datos(0)(7))

        lblDescripcion.Text = Datos(0)(8)
        ' ListaPrecio is 1-based, so list 3 selects PRECIO3 at index 2.
        cboPrecio.SelectedIndex = ListaPrecio - 1

        ' The price can be typed only when both the ini setting and CapturaPrecio allow it.
        If (ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PRECIOCAPTURABLE", False) = "True") And CapturaPrecio = True Then
            cboPrecio.DropDownStyle = ComboBoxStyle.DropDown
        Else
            cboPrecio.DropDownStyle = ComboBoxStyle.DropDownList
        End If

        txtPDescto.Enabled = CapturaDescto
        txtPDescto.Valor = PDescto

        Dim Descto2 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DESTO2", False)
        ' The DESTO2 ini setting turns discount entry on even when CapturaDescto is False.
        If Descto2 = True Then txtPDescto.Enabled = True

    End Sub

End Class
