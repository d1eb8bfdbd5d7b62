''' <summary>
''' Dialog that picks one component code for a parent item: the caller sets CodigoPadre, plus Codigo
''' and Descripcion when Editar is True, shows it, then reads Ok, Codigo and Descripcion after it
''' closes. A code is typed or chosen from the inventory help dialog, and leaving the code box fills
''' its description and unit. Ok becomes True only on Accept with a non-empty description.
''' </summary>
Public Class frmArmado

    Public CodigoPadre As String
    Public DescripcionPadre As String
    Public Codigo As String
    Public Descripcion As String
    Public Ok As Boolean
    Public Editar As Boolean

    Private Sub txtCodigoAlt1_btnClick() Handles txtCodigoAlt1.btnClick

        Dim ofr As New frmAyudaInventario()

        ofr.ShowDialog()

        If ofr.Ok = True Then

            txtCodigoAlt1.Texto = ofr.Codigo

        End If

    End Sub

    Private Sub txtCodigoAlt1_txtLostFocus() Handles txtCodigoAlt1.txtLostFocus
        ' An empty code clears only the description, so the unit box keeps its last value.
        If Len(txtCodigoAlt1.Texto) = 0 Then
            txtDescripcion1.Texto = ""
        Else
            Dim _Tools As New clsProcedures.clsProcedures
            Dim dr As DataRow = _Tools.BuscaCodigo(txtCodigoAlt1.Texto, "DESCRIPCION", "UMEDIDA", "", "", "")
            txtDescripcion1.Texto = CStr(dr("DESCRIPCION"))
            txtMed1.Texto = CStr(dr("UMEDIDA"))
            _Tools = Nothing
        End If
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles btnCerrar.Click

        Me.Close()

    End Sub

    Private Sub frmArmadoKitts_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Enter becomes Tab to move between fields; this works form-wide because Load sets
        ' KeyPreview.
        If e.KeyChar = Chr(13) Then

            e.Handled = True
            SendKeys.Send("{TAB}")

        End If
    End Sub

    Private Sub frmArmadoKitts_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Ok = False
        Me.KeyPreview = True
        txtCodigo.Texto = CodigoPadre

        If Editar Then
            txtCodigoAlt1.Texto = Codigo
            txtDescripcion1.Texto = Descripcion
            txtCodigoAlt1.Enabled = False
        End If

    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' A code is accepted only after a lookup or an edit preload has filled the description.
        If txtDescripcion1.Texto = "" Then
            Exit Sub
        End If

        Codigo = txtCodigoAlt1.Texto
        Descripcion = txtDescripcion1.Texto

        Ok = True

        Me.Close()

    End Sub


End Class
