''' <summary>
''' Suppliers for the other parts (006/007 purchases, 011 products, 012 POS): Mostrar opens the
''' supplier lookup and gives back Ok and Clave; EditarProveedor opens the supplier card on that key
''' and waits for it to close. Tool shows the card's move bar.
''' </summary>
Public Class clsProveedores
    Public Clave As String
    Public Ok As Boolean

    Public Sub Mostrar()
        Dim Forma As New frmAyudaProveedores
        Forma.ShowDialog()
        Ok = Forma.Ok
        Clave = Forma.Clave
        Forma.Dispose()
    End Sub

    Public Sub EditarProveedor(ByVal ClaveProveedor As String, ByVal Tool As Boolean)
        Dim Forma As New frmProveedores
        Forma.Editar = True
        Forma.Clave = ClaveProveedor
        Forma.Tool = Tool
        Forma.ShowDialog()
        Ok = Forma.Ok
        Clave = Forma.Clave
        Forma.Dispose()
    End Sub
End Class
