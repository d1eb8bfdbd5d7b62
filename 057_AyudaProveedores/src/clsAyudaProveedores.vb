''' <summary>
''' Supplier look-up for other parts: Mostrar opens the suppliers' help form of 015
''' (clsProveedores.frmAyudaProveedores) as a dialog; afterwards Ok tells whether a supplier was
''' chosen and Clave holds its key.
''' </summary>
Public Class clsAyudaProveedores
    Public Clave As String
    Public Ok As Boolean

    Public Sub Mostrar()
        Dim Forma As New clsProveedores.frmAyudaProveedores
        Forma.ShowDialog()
        Ok = Forma.Ok
        Clave = Forma.Clave
    End Sub
End Class
