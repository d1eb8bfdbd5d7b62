''' <summary>
''' Sort-order dialog: the checked radio button's modFacturas.Orden value is written to OrdenadoX,
''' and Ok records whether the choice was accepted.
''' </summary>
Public Class frmSort
    ''' <summary>
    ''' Ok becomes True only through Aceptar and stays False otherwise.
    ''' </summary>
    Public Ok As Boolean = False
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' With no radio button checked, OrdenadoX keeps its previous value, yet Ok still becomes
        ' True.
        If radCodigo.Checked Then
            OrdenadoX = modFacturas.Orden.Codigo
        ElseIf radDescripcion.Checked Then
            OrdenadoX = modFacturas.Orden.Descripcion
        ElseIf radLineaCodigo.Checked Then
            OrdenadoX = modFacturas.Orden.LineaCodigo
        ElseIf radLineaDescripcion.Checked Then
            OrdenadoX = modFacturas.Orden.LineaDescripcion
        ElseIf radUbicacionCodigo.Checked Then
            OrdenadoX = modFacturas.Orden.UbicacionCodigo
        ElseIf radUbicacionDescripcion.Checked Then
            OrdenadoX = modFacturas.Orden.UbicacionDescripcion
        End If
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Ok = False
        Me.Close()
    End Sub
End Class
