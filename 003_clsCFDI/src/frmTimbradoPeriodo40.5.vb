' The amount format the period form calls, the same as frmTimbrado40's.
Partial Public Class frmTimbradoPeriodo40

    Public Function FormaTEO(ByVal Cadena As Double) As String
        ' At least one integer digit and always four decimals. For example, 12.5 gives "12.5000",
        ' 0.5 gives "0.5000" and -3 gives "-3.0000".
        FormaTEO = Cadena.ToString("###0.0000")
    End Function
End Class
