''' <summary>
''' A TabControl whose pages can be hidden and shown again; a page shown again returns to the
''' place it had among the pages added in the designer.
''' </summary>
Public Class ExtendedTabControl
    Inherits TabControl

    ' Every page in the order it was first added.
    Private ReadOnly Orden As New List(Of TabPage)

    Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
        Dim Pagina As TabPage = TryCast(e.Control, TabPage)
        If Pagina IsNot Nothing AndAlso Not Orden.Contains(Pagina) Then Orden.Add(Pagina)
        MyBase.OnControlAdded(e)
    End Sub

    Public Sub HideTabPage(ByVal Pagina As TabPage)
        If TabPages.Contains(Pagina) Then TabPages.Remove(Pagina)
    End Sub

    Public Sub ShowTabPage(ByVal Pagina As TabPage)
        If TabPages.Contains(Pagina) Then Exit Sub
        If Not Orden.Contains(Pagina) Then Orden.Add(Pagina)
        ' Placed before the first shown page that came after it.
        Dim Posicion As Integer = TabPages.Count
        For I = 0 To TabPages.Count - 1
            If Orden.IndexOf(TabPages(I)) > Orden.IndexOf(Pagina) Then Posicion = I : Exit For
        Next
        TabPages.Insert(Posicion, Pagina)
    End Sub

End Class
