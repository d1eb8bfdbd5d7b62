' Nested types of frmRapida20: a payment concept entry, a document entry and the tax split of a price.
Partial Class frmRapida20

    Private Structure SConceptos
        Dim Clave As String
        Dim Descripcion As String
        Dim Tipo As String
    End Structure

    Private Structure Documentos
        Dim Clave As String
        Dim Descripcion As String
    End Structure

    Private Structure DetalleImpuestos
        Public Precio As Double
        Public IEPS As Double
        Public IVA As Double
    End Structure

End Class
