''' <summary>
''' What the document screens of other parts call to reach products. Mostrar is the product look-up
''' (AyudaInventario): OK tells whether one was chosen and Codigo holds its code; TD names the document
''' asking, and a purchase is shown costs. NuevoCodigo opens the product form empty for a new product,
''' NuevoCodigoTouch the touch variant; with Modal the caller waits until it is closed.
''' </summary>
Public Class clsInventario

    Public Enum TipoDocto
        Ninguno
        Compra
    End Enum

    Public TD As TipoDocto = TipoDocto.Ninguno
    Public Codigo As String = ""
    Public OK As Boolean

    Public Sub Mostrar(ByVal Buscar As String)
        Dim Ayuda As New AyudaInventario.clsAyudaInventario
        If TD = TipoDocto.Compra Then Ayuda.TD = AyudaInventario.clsAyudaInventario.TipoDocto.FacturasProveedor
        Ayuda.Mostrar(Buscar, Len(Buscar) > 0)
        OK = Ayuda.Ok
        If OK Then Codigo = Ayuda.Codigo
    End Sub

    Public Sub NuevoCodigo(ByVal Modal As Boolean)
        Abre(New frmInventario, Modal)
    End Sub

    Public Sub NuevoCodigoTouch(ByVal Modal As Boolean)
        Abre(New frmInventarioTouch, Modal)
    End Sub

    Private Sub Abre(ByVal Forma As Form, ByVal Modal As Boolean)
        If Modal Then Forma.ShowDialog() Else Forma.Show()
    End Sub

End Class
