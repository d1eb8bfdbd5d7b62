''' <summary>
''' Row types the ledger declares arrays of (totalesr, mArticulos); no code fills them.
''' </summary>
Partial Public Class frmCedulaCompras
    Private Structure eDevoluciones
        Dim Total As Double
    End Structure

    Private Structure eArticulos
        Dim Codigo As String
    End Structure
End Class
