''' <summary>
''' Seller lookup for the customer card and the sales filter: AyudaVendedores opens the sellers
''' list (016's frmAyudaVendedores); Ok tells whether one was chosen and Clave is its key.
''' </summary>
Public Class clsVendedores
    Public Clave As String
    Public Ok As Boolean

    Public Sub AyudaVendedores()
        Dim frm As New clsReportesCxC.frmAyudaVendedores
        frm.ShowDialog()
        Ok = frm.Ok
        Clave = frm.Clave
        frm.Dispose()
    End Sub
End Class
