''' <summary>
''' Product button of the touch screens: btnGartevik.UserControl1 (picture, text, index, click
''' with the index).
''' </summary>
Public Class btnComanda
    Inherits btnGartevik.UserControl1
End Class
