''' <summary>
''' Copies the rows from index inicial through final, both inclusive, into a new table with the same
''' columns, and returns it as Object; an index past the end stops the copy silently and returns the
''' rows copied so far.
''' </summary>
Public Class PaginarDGV

    Public Shared Function paginarDataDridView(ByVal dtPaginar As DataTable, ByVal inicial As Integer, ByVal final As Integer) As Object
        Dim dtNuevo As New DataTable
        dtNuevo = dtPaginar.Clone


        Try
            For i As Integer = inicial To final
                dtNuevo.ImportRow(dtPaginar.Rows(i))
            Next
        Catch ex As Exception

        End Try
        Return dtNuevo
    End Function
End Class
