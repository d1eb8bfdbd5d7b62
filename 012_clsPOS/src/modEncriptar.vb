''' <summary>
''' The cipher module that GeneraVentaCredito (frmReporteVendedor, frmConsultarAbonar) names. Only the declaration
''' those files need to compile: the function has no caller, its patterns are hidden placeholders, and no working
''' cipher is written here.
''' </summary>
Module modEncriptar

    Public Function EncriptarCadena(ByVal Cadena As String) As String
        Throw New NotSupportedException("EncriptarCadena")
    End Function

End Module
