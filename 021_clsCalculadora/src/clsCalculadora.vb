''' <summary>
''' Entrada de la calculadora para otras partes: muestra el formulario y deja su resultado en Ok y Valor.
''' </summary>
Public Class clsCalculadora
    Public Ok As Boolean
    Public Valor As Double

    ''' <summary>
    ''' Calculadora de operaciones; Valor es lo que quedo en pantalla al aceptar.
    ''' </summary>
    Public Sub MostrarCalculadora()
        Dim frm As New frmCalculadora
        frm.ShowDialog()
        Ok = frm.OK
        Valor = modulo.auxValorDbl
    End Sub

    ''' <summary>
    ''' Calculadora de costo neto con IEPS e IVA partiendo del costo del proveedor.
    ''' </summary>
    Public Sub CalculadoraCosto(ByVal Costo As Double)
        Dim frm As New frmCalculadoraIEPS
        frm.CostoBase = Costo
        frm.ShowDialog()
        Ok = frm.OK
        Valor = modulo.auxValorDbl
    End Sub
End Class
