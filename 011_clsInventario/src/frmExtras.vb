''' <summary>
''' A modal dialog for entering or editing one content item (code, description, quantity) of a
''' parent product. The caller sets CodigoPadre and DescripcionPadre, plus Codigo, Descripcion,
''' Cantidad and Editar=True when editing, then shows it. Load copies these into the fields and
''' locks the code in edit mode. On accept it writes the item back and sets Ok; any other close
''' leaves Ok False.
''' </summary>
Public Class frmExtras
    Public CodigoPadre, DescripcionPadre As String
    Public Codigo, Descripcion As String
    Public Cantidad As Double
    Public Ok, Editar As Boolean

    Private Sub txtCodigoAlt1_btnClick() Handles txtCodigoAlt1.btnClick
        Dim Aux As New frmAyudaInventario
        Aux.ShowDialog()
        ' Only a confirmed pick replaces the code; cancelling keeps the current one.
        If Aux.Ok Then
            txtCodigoAlt1.Texto = Aux.Codigo
        End If
    End Sub

    Private Sub txtCodigoAlt1_txtLostFocus() Handles txtCodigoAlt1.txtLostFocus
        If Len(txtCodigoAlt1.Texto) = 0 Then
            txtDescripcion1.Texto = ""
        Else
            Dim Cnn As New clsProcedures.clsProcedures
            ' The returned row is read for its DESCRIPCION and UMEDIDA columns.
            Dim Tbl As DataRow = Cnn.BuscaCodigo(txtCodigoAlt1.Texto, "DESCRIPCION", "UMEDIDA", "", "", "")
            txtDescripcion1.Texto = Tbl("DESCRIPCION")
            txtMed1.Texto = Tbl("UMEDIDA")
            Cnn = Nothing
        End If
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub frmArmadoKitts_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = ChrW(13) Then
            e.Handled = True
            ' Enter moves focus to the next field instead of being typed.
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmArmadoKitts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Ok = False
        txtCodigo.Texto = CodigoPadre
        txtDescripcion.Texto = DescripcionPadre
        If Editar Then
            txtCantidad1.Texto = Cantidad
            txtCodigoAlt1.Texto = Codigo
            txtDescripcion1.Texto = Descripcion
            txtCodigoAlt1.Enabled = False
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' An empty description means no code was looked up, so accepting does nothing.
        If txtDescripcion1.Texto = "" Then Exit Sub
        ' With parent "A1" and content "A1", the message shows and the dialog stays open.
        If txtCodigoAlt1.Texto = CodigoPadre Then
            Mensaje.Mensaje("El código del contenido no puede ser igual que el código del producto", "", True, False, True)
            Exit Sub
        End If
        ' These are set before the quantity check, so a rejected quantity still changes them while
        ' Ok stays False.
        Codigo = txtCodigoAlt1.Texto
        Descripcion = txtDescripcion1.Texto
        ' Non-numeric quantity text would fail the conversion to Double, so it is not accepted.
        If Not IsNumeric(txtCantidad1.Texto) Then Exit Sub
        Cantidad = txtCantidad1.Texto
        Ok = True
        Me.Close()
    End Sub
End Class
