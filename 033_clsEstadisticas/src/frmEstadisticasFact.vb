''' <summary>
''' Controls and layout are declared in this class's designer partial file.
''' </summary>
Public Class frmEstadisticasFact

End Class
