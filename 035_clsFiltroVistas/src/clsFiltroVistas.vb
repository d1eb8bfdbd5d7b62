''' <summary>
''' Declares an empty public class that holds no fields or methods.
''' </summary>
Public Class clsFiltroVistas

End Class
