''' <summary>
''' Holds a single shared value that the IEPS form writes when accepted.
''' </summary>
Module modulo
    Public auxValorDbl As Double
End Module
