''' <summary>
''' Dialog for choosing one component item and its quantity for a parent product. The caller sets
''' CodigoPadre and DescripcionPadre; to edit an entry, it also sets Editar, Codigo, Descripcion and
''' Cantidad before showing the form. The code field's help button and its lost-focus handler fill
''' in the item's description and unit. Accept validates the input, copies it back into the public
''' fields and sets Ok to True, so the caller can tell a confirmed entry from a closed dialog.
''' </summary>
Public Class frmArmadoKitts
    Public CodigoPadre As String
    Public DescripcionPadre As String

    Public Codigo As String
    Public Descripcion As String
    Public Cantidad As Double

    Public Ok As Boolean
    Public Editar As Boolean

    Private Sub txtCodigoAlt1_btnClick() Handles txtCodigoAlt1.btnClick
        Dim frm As New frmAyudaInventario
        frm.ShowDialog()

        If frm.Ok Then
            txtCodigoAlt1.Texto = frm.Codigo
        End If
    End Sub

    Private Sub txtCodigoAlt1_txtLostFocus() Handles txtCodigoAlt1.txtLostFocus

        ' An empty code clears the description but leaves the unit text as it was.
        If Len(txtCodigoAlt1.Texto) = 0 Then
            txtDescripcion1.Texto = ""
        Else
            Dim Procedures As New clsProcedures.clsProcedures
            Dim IRow As DataRow
            ' The extra field names ask BuscaCodigo for a row holding the DESCRIPCION and UMEDIDA
            ' columns read below.
            IRow = Procedures.BuscaCodigo(txtCodigoAlt1.Texto, "DESCRIPCION", "UMEDIDA", "", "", "")

            txtDescripcion1.Texto = IRow("DESCRIPCION")
            txtMed1.Texto = IRow("UMEDIDA")

            Procedures = Nothing
        End If
    End Sub

    Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub frmArmadoKitts_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Enter is swallowed and turned into Tab, so it moves focus to the next field instead of
        ' going to the focused control.
        If e.KeyChar = Chr(Keys.Return) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmArmadoKitts_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Ok is reset on every load, so closing through Cerrar or the window leaves it False.
        Ok = False

        txtCodigo.Texto = CodigoPadre
        txtDescripcion.Texto = DescripcionPadre

        If Editar Then
            txtCantidad1.Texto = Cantidad
            txtCodigoAlt1.Texto = Codigo
            txtDescripcion1.Texto = Descripcion
            ' When editing, the component code is locked and only the quantity can change.
            txtCodigoAlt1.Enabled = False
        End If
    End Sub

    Private Sub btnAceptar_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        ' An empty description means no item was found, so Accept does nothing and gives no
        ' message.
        If txtDescripcion1.Texto = "" Then
            Exit Sub
        End If
        ' This is an exact string comparison, so only a code identical to the parent's is
        ' rejected.
        If txtCodigoAlt1.Texto = CodigoPadre Then
            Mensaje.Mensaje("El código del contenido no puede ser igual que el código del producto", "", True, False, True)
            Exit Sub
        End If

        Dim valorCantidad As Double
        ' TryParse uses the current culture, so the accepted decimal separator depends on the
        ' machine's settings; unparsable text silently keeps the dialog open.
        If Not Double.TryParse(txtCantidad1.Texto, valorCantidad) Then
            Exit Sub
        End If

        Codigo = txtCodigoAlt1.Texto
        Descripcion = txtDescripcion1.Texto
        Cantidad = valorCantidad

        Ok = True

        Me.Close()
    End Sub
End Class
