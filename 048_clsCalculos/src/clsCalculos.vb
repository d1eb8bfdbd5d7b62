''' <summary>
''' Amounts of one document line. Percentages are given as 0-100. The discounts PDesc, PDesc2 and
''' PDesc3 apply one after another; IEPS is charged on the discounted amount and IVA on that
''' amount plus IEPS.
''' </summary>
Public Class clsCalculos

    Public Structure Resultado
        Public Subtotal As Double       ' quantity × price before discounts, without taxes
        Public Descuentos As Double
        Public SubtotalDesc As Double   ' Subtotal less Descuentos
        Public IEPS As Double
        Public IVA As Double
        Public Total As Double
        Public PrecioConDesc As Double  ' unit price after discounts
    End Structure

    Public Precio As Double
    Public Costo As Double
    Public Cantidad As Double
    Public PDesc As Double
    Public PDesc2 As Double
    Public PDesc3 As Double
    Public IVA As Double
    Public IEPS As Double

    Private Function FactorDescuento() As Double
        Return (1 - PDesc / 100) * (1 - PDesc2 / 100) * (1 - PDesc3 / 100)
    End Function

    Private Function Calcula(ByVal PrecioSinImpuestos As Double) As Resultado
        Dim R As Resultado
        R.Subtotal = Cantidad * PrecioSinImpuestos
        R.SubtotalDesc = R.Subtotal * FactorDescuento()
        R.Descuentos = R.Subtotal - R.SubtotalDesc
        R.IEPS = R.SubtotalDesc * IEPS / 100
        R.IVA = (R.SubtotalDesc + R.IEPS) * IVA / 100
        R.Total = R.SubtotalDesc + R.IEPS + R.IVA
        R.PrecioConDesc = PrecioSinImpuestos * FactorDescuento()
        Return R
    End Function

    ' Precio without taxes.
    Public Function Calculos() As Resultado
        Return Calcula(Precio)
    End Function

    ' Costo (a purchase) without taxes.
    Public Function CalculosCompra() As Resultado
        Return Calcula(Costo)
    End Function

    ' Precio with IEPS and IVA included (shelf price): the taxes are taken out of it, and the
    ' unit price after discounts stays with taxes.
    Public Function CalculosPOS() As Resultado
        Dim R As Resultado = Calcula(Precio / (1 + IEPS / 100) / (1 + IVA / 100))
        R.PrecioConDesc = Precio * FactorDescuento()
        Return R
    End Function

End Class
