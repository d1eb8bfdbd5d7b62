' Returns a new table with the source's columns but holding only its rows from inicial through
' final, inclusive.
Imports System.Data

Public Class PaginarDGV
    Public Shared Function paginarDataDridView(ByVal dtPaginar As DataTable, ByVal inicial As Integer, ByVal final As Integer)
        Dim dtPaginacion As New DataTable

        'Siempre se clona
        dtPaginacion = dtPaginar.Clone

        'Primera Parte
        Try
            ' Both bounds are inclusive, so 0 to 9 copies ten rows; an index past the end stops
            ' the loop, and the rows already copied are kept.
            For ContadorFilas As Integer = inicial To final
                dtPaginacion.ImportRow(dtPaginar.Rows(ContadorFilas))
            Next
        Catch

        End Try
        Return dtPaginacion
    End Function

End Class
