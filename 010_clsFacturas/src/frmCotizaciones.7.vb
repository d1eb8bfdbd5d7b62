''' <summary>
''' A member of the quote form that its print piece calls: leaves or enters the edit mode (Editando) of a
''' quote that is shown.
''' </summary>
Partial Public Class frmCotizaciones

    Private Sub Modificar(ByVal Editable As Boolean)
        Editando = Editable
    End Sub

End Class
