' Nested types of frmPOS2024: the tax split of a price, a product button's catalogue entry, text alignment, the
' promotion records (header, discount, kit, per-line, price list) its pricing reads, a filled line and a note type.
Partial Class frmPOS2024

    Private Structure DetalleImpuestos
        Public Precio As Double
        Public IEPS As Double
        Public IVA As Double
    End Structure

    Private Structure sCatalogo
        Dim Codigo As String
        Dim Descripción As String
        Dim Precio As Double
        Dim Precio1 As Double
        Dim Precio2 As Double
        Dim Precio3 As Double
        Dim Precio4 As Double
        Dim Precio5 As Double
        Dim Imagen As String
        Dim SePesa As Boolean
        Dim Preguntar As Boolean
    End Structure

    Private Structure Promo
        Dim Clave As String
    End Structure

    Private Enum sAlineacion
        Izquierda = 1
        Centro = 2
        Derecha = 3
    End Enum

    Public Structure PromoCabezas
        Public Clave As String
        Public Aplica As Boolean
        Public Precio As Double
        Public Descto As Double
        Public PrecioOferta As Double
        Public Acumulativa As Boolean
        Public Sustitutiva As Boolean
        Public Doctos() As String
    End Structure

    Private Structure PromoDesctos
        Public Clave As String
        Public Vigencia As Boolean
        Public FechaI As Date
        Public FechaF As Date
        Public Cantidad As Double
        Public Codigos() As String
        Public Doctos() As String
        Public Acumulados As Double
        Public PDescto As Double
    End Structure

    Private Structure PromoKitts
        Public Clave As String
        Public Vigencia As Boolean
        Public FechaI As Date
        Public FechaF As Date
        Public Contenido() As PromoKittsDetalle
        Public Doctos() As String
        Public Acumulados As Double
        Public MontoReal As Double
        Public CantidadKitts As Double
        Public PrecioOferta As Double
        Public HayPromocion As Boolean
        Public Descripcion As String
        Public PrecioReal As Double
        Public Renglon As Integer
    End Structure

    Private Structure PromoKittsDetalle
        Public Codigo As String
        Public Cantidad As Double
        Public Precio As Double
        Public PIEPS As Double
        Public PIVA As Double
        Public Encontrado As Boolean
        Public Meta As Double
        Public PrecioSINPromo As Double
    End Structure

    Private Structure PromoParts
        Public Clave As String
        Public Descripcion As String
        Public Vigencia As Boolean
        Public FechaI As Date
        Public FechaF As Date
        Public Cantidad As Double
        Public PrecioOferta As Double
        Public SeAplica As String
        Public Codigos() As String
        Public Doctos() As String
        Public Acumulados As Double
        Public MontoReal As Double
        Public PrecioPromedio As Double
        Public HayPromocion As Boolean
        Public Renglon As Integer
        Public Costo As Double
        Public PIEPS As Double
        Public PIVA As Double
        Public CuantasPromos As Double
    End Structure

    Private Structure PromoPrecios
        Public Clave As String
        Public Vigencia As Boolean
        Public FechaI As Date
        Public FechaF As Date
        Public Cantidad As Double
        Public ListaPrecios As Integer
        Public Codigos() As String
        Public Doctos() As String
        Public Acumulados As Double
    End Structure

    Private Structure RenglonLLeno
        Public Codigo As String
        Public Precio As Double
        Public Cantidad As Double
        Public PDescto As Double
        Public PIVA As Double
        Public PIEPS As Double
        Public Descripcion As String
    End Structure

    Private Structure TiposNota
        Public Nota As String
        Public Descripcion As String
        Public Precio As Integer
        Public CapturarDesctoPartidas As Boolean
        Public CapturarDesctoCabezas As Boolean
        Public PRECIO_CABEZA As Boolean
        Public MODIFICAR_PRECIOS As Boolean
        Public LISTA_PRECIOS As Integer
        Public DesctoGeneral As Double
        Public CapturarCliente As Boolean
        Public CxC As Boolean
        Public Docto_CxC As String
    End Structure
End Class
