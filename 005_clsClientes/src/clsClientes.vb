''' <summary>
''' Customers for the other parts (010 documents, 012 POS): Mostrar opens the customer lookup and
''' gives back Ok and Clave; NuevoCliente and EditarCliente open the customer card that Conf.ini
''' [DATOS] chooses (GARTEVIK, CFDI40, FACTURARA), as the catalogue does, and wait for it to close.
''' Tool shows the card's move bar.
''' </summary>
Public Class clsClientes
    Public Clave As String
    Public Ok As Boolean

    Public Sub Mostrar()
        frmAyuda = New frmAyudaClientes
        frmAyuda.ShowDialog()
        Ok = frmAyuda.Ok
        Clave = frmAyuda.Clave
        frmAyuda.Dispose()
    End Sub

    Public Sub NuevoCliente(Optional ByVal Tool As Boolean = False)
        Dim frm As Object = FormaCliente(True)
        frm.Tool = Tool
        frm.ShowDialog()
        Ok = frm.Ok
        Clave = frm.Clave
    End Sub

    Public Sub EditarCliente(ByVal ClaveCliente As String, ByVal Tool As Boolean)
        Dim frm As Object = FormaCliente(False)
        frm.Editar = True
        frm.Clave = ClaveCliente
        frm.Tool = Tool
        frm.ShowDialog()
        Ok = frm.Ok
        Clave = frm.Clave
    End Sub

    ''' <summary>
    ''' The catalogue's order: for a new customer GARTEVIK wins; otherwise CFDI40 off gives
    ''' frmClientes, and with CFDI40 on FACTURARA gives the branch form, then GARTEVIK, then
    ''' frmClientes40.
    ''' </summary>
    Private Function FormaCliente(ByVal Nuevo As Boolean) As Form
        Dim CFDI40 As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "CFDI40", False)
        Dim Facturara As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "FACTURARA", False)
        Dim Gartevik As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "GARTEVIK", False)
        If Nuevo And Gartevik Then Return New frmClientesGartevik
        If Not CFDI40 Then Return New frmClientes
        If Facturara Then Return New frmClientes40Sucursal
        If Gartevik Then Return New frmClientesGartevik
        Return New frmClientes40
    End Function
End Class
