''' <summary>
''' Supplier look-up for other parts: Mostrar opens the suppliers' help form of 015
''' (clsProveedores.frmAyudaProveedores) as a dialog; afterwards Ok tells whether a supplier was
''' chosen and Clave holds its key. 015 is reached by name at run time, not referenced: 015 opens
''' the supplier reports of 038, which use this class, so a reference would close a circle.
''' </summary>
Public Class clsAyudaProveedores
    Public Clave As String
    Public Ok As Boolean

    Public Sub Mostrar()
        Dim Forma As Object = Activator.CreateInstance(Type.GetType("clsProveedores.frmAyudaProveedores, clsProveedores", True))
        Forma.ShowDialog()
        Ok = Forma.Ok
        Clave = Forma.Clave
    End Sub
End Class
