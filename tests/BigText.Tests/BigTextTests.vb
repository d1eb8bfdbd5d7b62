Imports Xunit

Public Class BigTextTests
    Private Shared Function Teclea(t As TextBox, c As Char) As Boolean
        Dim e As New KeyPressEventArgs(c)
        t.GetType().GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(t, {e})
        Return Not e.Handled
    End Function

    ' The POS quantity box: a text-family type (Direccion_Correo) with SoloNumeros still refuses
    ' letters; the price box takes ClassLibrary1's number family and gives back its Valor.
    <Fact>
    Public Sub CajaGrande_SoloNumerosYTipoNumero()
        Dim cantidad As New Global.BigText.UserControl1
        cantidad.SoloNumeros = True
        cantidad.TipoCaja = Global.BigText.UserControl1.TipoDato.Direccion_Correo
        Dim t = cantidad.Controls.OfType(Of TextBox)().First()
        Assert.True(Teclea(t, "7"c))
        Assert.False(Teclea(t, "a"c))

        Dim precio As New Global.BigText.UserControl1
        precio.TipoCaja = Global.BigText.UserControl1.TipoDato.Numero
        Assert.Equal(ClassLibrary1.UserControl1.TipoDato.Numero, DirectCast(precio, ClassLibrary1.UserControl1).TipoCaja)
        precio.Texto = "12.50"
        Assert.Equal(12.5, precio.Valor)
    End Sub
End Class
