''' <summary>
''' Product look-up for the document screens: Mostrar opens frmAyudaInventario as a dialog; after it
''' Ok tells whether a product was chosen and Codigo holds its code. TD names the document asking:
''' a supplier invoice is shown costs, every other document prices.
''' </summary>
Public Class clsAyudaInventario

    Public Enum TipoDocto
        Ninguno
        MenosUno
        PuntoVenta
        POS
        Ventas
        Venta
        FacturasProveedor
        Inventario
        Ajustes
        Factura
    End Enum

    Public TD As TipoDocto = TipoDocto.Ninguno
    Public Codigo As String = ""
    Public Ok As Boolean

    ' With Filtrar the list opens already searched by Buscar.
    Public Sub Mostrar(ByVal Buscar As String, ByVal Filtrar As Boolean)
        Dim Forma As New frmAyudaInventario
        Forma.Costos = (TD = TipoDocto.FacturasProveedor)
        If Filtrar Then Forma.txtBuscar.Text = Buscar
        Ok = Forma.ShowDialog() = DialogResult.OK
        If Ok Then Codigo = Forma.Codigo
    End Sub

    Public Sub Mostrar2018(ByVal Buscar As String, ByVal Filtrar As Boolean)
        Mostrar(Buscar, Filtrar)
    End Sub

End Class
