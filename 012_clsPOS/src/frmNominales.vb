''' <summary>
''' The cash denominations the cuts count (Montos.ini [DATOS] CAMPO1, CAMPO2, ... read until the first empty
''' one). Aceptar writes the grid's values in order and empties the key after the last, so the list ends there.
''' </summary>
Public Class frmNominales

    Public Ok As Boolean

    Private Archivo As String = AppPath() & "\Montos.ini"

    Private Sub frmNominales_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Grid.Columns.Add("NOMINAL", "NOMINAL")
        Dim H As Integer = 1
        Dim Monto As String = ObtenerDatosIni(Archivo, "DATOS", "CAMPO1", "")
        While Len(Monto) > 0
            Grid.Rows.Add(Monto)
            H += 1
            Monto = ObtenerDatosIni(Archivo, "DATOS", "CAMPO" & CStr(H), "")
        End While
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim H As Integer = 0
        For Each R As DataGridViewRow In Grid.Rows
            If Not R.IsNewRow AndAlso Val(R.Cells(0).Value) > 0 Then
                H += 1
                EscribirDatosIni(Archivo, "DATOS", "CAMPO" & CStr(H), CStr(Val(R.Cells(0).Value)))
            End If
        Next
        EscribirDatosIni(Archivo, "DATOS", "CAMPO" & CStr(H + 1), "")
        Ok = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Ok = False
        Me.Close()
    End Sub

End Class
