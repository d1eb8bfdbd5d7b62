''' <summary>
''' The large capture box of the POS screens. It is ClassLibrary1's UserControl1 (Texto, Valor,
''' Fecha, Enfoca, Avanza, btnClick ...) under the names the POS screens use for its types, plus
''' SoloNumeros.
''' </summary>
Public Class UserControl1
    Inherits ClassLibrary1.UserControl1

    ''' <summary>
    ''' The POS screens' names, in ClassLibrary1's families: 1 texto, 2 numero.
    ''' </summary>
    Public Shadows Enum TipoDato
        Texto = 1
        Letras = 1
        Direccion_Correo = 1
        Factura = 1
        Serial = 1
        Numero = 2
        Numeros = 2
        Dinero = 2
        Divisa = 2
        Entero = 2
        Entero_Positivo = 2
    End Enum

    Public Shadows Property TipoCaja() As TipoDato
        Get
            Return CType(MyBase.TipoCaja, TipoDato)
        End Get
        Set(ByVal value As TipoDato)
            MyBase.TipoCaja = CType(value, ClassLibrary1.UserControl1.TipoDato)
        End Set
    End Property

    ''' <summary>
    ''' Set, the box takes only digits and the decimal point, whatever its TipoCaja.
    ''' </summary>
    Public Property SoloNumeros() As Boolean

    Public Sub New()
        MyBase.New()
        For Each t As TextBox In Controls.OfType(Of TextBox)()
            AddHandler t.KeyPress, AddressOf txt_KeyPress
        Next
    End Sub

    Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If SoloNumeros AndAlso Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar) OrElse e.KeyChar = "."c) Then e.Handled = True
    End Sub

End Class
