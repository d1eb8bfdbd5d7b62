''' <summary>
''' Product button of the touch screens: btnGartevik.UserControl1 (picture, text, index, click
''' with the index), carrying the product's price as well.
''' </summary>
Public Class btnSelrolin
    Inherits btnGartevik.UserControl1
    Public Property Precio As Double
End Class
