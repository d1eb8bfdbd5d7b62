' Lets the user type rows of a classification plus eight price columns into a grid, then inserts
' each filled row into CLAS_PRECIOS. The load handler creates the columns by name, and the accept
' handler looks cells up by those same names, so the two lists must stay in step.
Imports System.Data.SqlClient
Public Class frmClasificacion
    Private Sub frmClasificacion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Grid
            .Columns.Add("CLASIFICACION", "CLASIFICACION")
            .Columns.Add("P1", "P1")
            .Columns.Add("P2", "P2")
            .Columns.Add("P3", "P3")
            .Columns.Add("P4", "P4")
            .Columns.Add("P5", "P5")
            .Columns.Add("P6", "P6")
            .Columns.Add("P7", "P7")
            .Columns.Add("P8", "P8")
        End With
    End Sub


    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim Conexion As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection

        ' Nothing is inserted when Conexion reports failure for Cnn.
        If Conexion.Conexion(Cnn) = False Then
            Exit Sub
        End If

        Dim i As Integer
        For i = 0 To Grid.Rows.Count - 1
            ' Skips the grid's blank entry row so it yields no empty insert.
            If Grid.Rows(i).IsNewRow Then Continue For

            Dim it As String

            ' Every value, prices included, is sent as a quoted text literal.
            it = "Insert into CLAS_PRECIOS (CLASIFICACION, P1,P2,P3,P4,P5,P6,P7,P8) VALUES (" & TextoSQL(Grid.Item(Grid.Columns("CLASIFICACION").Index, i).Value) & "," & TextoSQL(Grid.Item(Grid.Columns("P1").Index, i).Value) & "," & TextoSQL(Grid.Item(Grid.Columns("P2").Index, i).Value) & "," & TextoSQL(Grid.Item(Grid.Columns("P3").Index, i).Value) & "," & TextoSQL(Grid.Item(Grid.Columns("P4").Index, i).Value) & "," & TextoSQL(Grid.Item(Grid.Columns("P5").Index, i).Value) & "," & TextoSQL(Grid.Item(Grid.Columns("P6").Index, i).Value) & "," & TextoSQL(Grid.Item(Grid.Columns("P7").Index, i).Value) & "," & TextoSQL(Grid.Item(Grid.Columns("P8").Index, i).Value) & ")"

            Conexion.EjecutaSQL(it, Cnn)

        Next

        Cnn.Close()
    End Sub

    ''' <summary>
    ''' Doubles each single quote and wraps the result in quotes, so ab'c becomes 'ab''c'.
    ''' </summary>
    Private Function TextoSQL(ByVal valor As Object) As String
        Return "'" & Replace(Convert.ToString(valor), "'", "''") & "'"
    End Function
End Class
