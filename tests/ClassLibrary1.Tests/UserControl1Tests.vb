' Tests the ClassLibrary1 input box: which keystrokes each TipoDato accepts, and how ActualizaDato
' reformats the text for money, dates and times. Nueva hosts the box on a shown form. Teclea
' passes each character through the inner TextBox's KeyPress and inserts only the ones left
' unhandled, the same way real typing works.
Imports Xunit
Imports Caja = ClassLibrary1.UserControl1

Public Class UserControl1Tests
    ' The box as a form's Designer leaves it, on a shown form.
    Private Shared Function Nueva(tipo As Caja.TipoDato) As Caja
        Dim f As New Form
        ' New Date(0L) is zero ticks, the earliest DateTime. TipoCaja is set after Texto and
        ' Valor.
        Dim c As New Caja With {.Fecha = New Date(0L), .Hora = Nothing, .MaxCaracteres = 16, .Texto = Nothing, .TipoCaja = tipo, .Valor = 0R}
        f.Controls.Add(c)
        f.Show()
        Return c
    End Function

    ' Types each character as the keyboard would: the box's KeyPress decides, accepted ones go in.
    Private Shared Sub Teclea(c As Caja, texto As String)
        ' The inner TextBox must be named "txt". If it isn't, the lookup gives Nothing and the
        ' loop fails on its first character.
        Dim tb = DirectCast(c.Controls("txt"), TextBox)
        For Each ch As Char In texto
            Dim e As New KeyPressEventArgs(ch)
            ' OnKeyPress is looked up on Control because it is protected. The virtual call still
            ' reaches the override of the inner TextBox.
            GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tb, {e})
            ' Replacing the selection inserts the character at the caret, as a keystroke would.
            If Not e.Handled Then tb.SelectedText = ch
        Next
    End Sub

    <Fact>
    Public Sub Numero_AceptaCifrasYUnPunto_YMuestraElValorAlSalir()
        Dim c = Nueva(Caja.TipoDato.Moneda)
        c.Texto = ""
        ' The second point and the minus sign are refused, which leaves "12.5".
        Teclea(c, "12.5.-")
        Assert.Equal("12.5", c.Texto)
        c.ActualizaDato()
        ' Money is shown with two decimals, so 12.5 becomes "12.50".
        Assert.Equal("12.50", c.Texto)
        ' a key or a name typed in a number box stays as typed
        c.Texto = ""
        Teclea(c, "C-01")
        c.ActualizaDato()
        Assert.Equal("C-01", c.Texto)
        ' digits alone stay as typed (a postal code keeps its leading zero)
        c.Texto = ""
        Teclea(c, "06000")
        c.ActualizaDato()
        Assert.Equal("06000", c.Texto)
        ' Valor skips the currency sign and the thousands comma, so "$1,234.5" reads as 1234.5.
        c.Texto = "$1,234.5"
        Assert.Equal(1234.5, c.Valor)
        c.Valor = 7
        Assert.Equal("7", c.Texto)
    End Sub

    <Fact>
    Public Sub Fecha_AceptaCifrasYBarras_YVuelveALaUltimaBuena()
        Dim c = Nueva(Caja.TipoDato.SoloFecha)
        ' The letter is refused, and the six digits 141226 are read as day, month and two-digit
        ' year: 14/12/2026.
        Teclea(c, "14a1226")
        Assert.Equal("141226", c.Texto)
        c.ActualizaDato()
        Assert.Equal("14/12/2026", c.Texto)
        Assert.Equal(New Date(2026, 12, 14), c.Fecha)
        ' 31 February is not a date, so the text returns to the last valid date.
        c.Texto = "31/02/2026"
        c.ActualizaDato()
        Assert.Equal("14/12/2026", c.Texto)
    End Sub

    <Fact>
    Public Sub Hora_AceptaCifrasYDosPuntos()
        Dim c = Nueva(Caja.TipoDato.Hora)
        Teclea(c, "7a:05")
        c.ActualizaDato()
        Assert.Equal("07:05", c.Hora)
    End Sub

    <Fact>
    Public Sub Texto_LoAceptaTodoEnMayusculasSalvoOracion_YValorNoLoBorra()
        Dim c = Nueva(Caja.TipoDato.Cadena)
        Teclea(c, "Juárez 12.5")
        Assert.Equal("JUÁREZ 12.5", c.Texto)
        c.Oracion = True
        c.Texto = ""
        Teclea(c, "Juárez")
        Assert.Equal("Juárez", c.Texto)
        c.Texto = "TODOS"
        c.Valor = 0R
        Assert.Equal("TODOS", c.Texto)
    End Sub

    <Fact>
    Public Sub Enter_LevantaAvanzaSinEscribir()
        Dim c = Nueva(Caja.TipoDato.Numero)
        Dim avanzo As Integer
        AddHandler c.Avanza, Sub() avanzo += 1
        c.Texto = "5"
        ' Enter raises Avanza once, is marked handled and is never typed, so the text stays "5".
        Teclea(c, vbCr)
        Assert.Equal(1, avanzo)
        Assert.Equal("5", c.Texto)
    End Sub
End Class
