''' <summary>
''' Customer lookup for the capture screens: Mostrar opens frmAyudaClientes; Ok tells whether a
''' customer was chosen and Clave is its key.
''' </summary>
Public Class clsAyudaClientes
    Public Clave As String
    Public Ok As Boolean

    Public Sub Mostrar()
        Dim frm As New frmAyudaClientes
        frm.ShowDialog()
        Ok = frm.Ok
        Clave = frm.Clave
        frm.Dispose()
    End Sub
End Class
