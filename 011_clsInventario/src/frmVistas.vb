''' <summary>
''' The saved grid views of a section (Vistas.ini [Seccion] VISTAn, DEFAULTn). Aceptar makes the chosen
''' view the default one (the catalogue opens with it); VistaDefault, set by the caller, is marked.
''' </summary>
Public Class frmVistas
    Public Seccion As String
    Public VistaDefault As String

    Private Sub frmVistas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Tabla As New DataTable
        Tabla.Columns.Add("VISTA")
        Tabla.Columns.Add("DEFAULT", GetType(Boolean))
        Dim X As Integer = 1
        Dim Vista As String = ObtenerDatosIni(AppPath() & "\Vistas.ini", Seccion, "VISTA" & X, "")
        Do While Len(Vista) > 0
            Tabla.Rows.Add(Vista, Vista = VistaDefault)
            X = X + 1
            Vista = ObtenerDatosIni(AppPath() & "\Vistas.ini", Seccion, "VISTA" & X, "")
        Loop
        Grid.DataSource = Tabla
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Grid.CurrentRow Is Nothing Then Exit Sub
        For X As Integer = 1 To Grid.Rows.Count
            EscribirDatosIni(AppPath() & "\Vistas.ini", Seccion, "DEFAULT" & X, CStr(X - 1 = Grid.CurrentRow.Index))
        Next
        Me.Close()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
