''' <summary>
''' The sales forms record cash through this name; the work is done by clsIngresos.clsIngresos
''' (its 10-argument GrabaIngreso, with a reference, and its rIngEg).
''' </summary>
Public Class clsIngresos
    Inherits Global.clsIngresos.clsIngresos
End Class
