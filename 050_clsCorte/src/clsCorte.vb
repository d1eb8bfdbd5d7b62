Imports System.Data.SqlClient

' The callers name the class without a namespace, so it stands in the global one.
Namespace Global

    ''' <summary>
    ''' The sale about to be written (set by the sales form before it asks) and whether a date's
    ''' cash cut is still open.
    ''' </summary>
    Public Class clsCorte
        Public Shared ClienteActual As String
        Public Shared TotalNeto As Double
        Public Shared StatusCorte As String
        Public Shared AfectaCorte As Boolean

        ' True while the day has no Corte Z (a CORTEZ row of TIPO 'Z' on that date).
        Public Function ValidaStatusCorte(ByVal Fecha As Date) As Boolean
            Dim Conexiones As New clsConexiones.clsConexiones
            Dim Cnn As New SqlConnection
            If Not Conexiones.Conexion(Cnn) Then Return False
            Dim Cmd As New SqlCommand("SELECT ID FROM CORTEZ WHERE FECHA=@Fecha AND TIPO='Z'", Cnn)
            Cmd.Parameters.AddWithValue("@Fecha", Format(Fecha, "yyyyMMdd"))
            Dim Cerrado As Boolean = Cmd.ExecuteScalar() IsNot Nothing
            Cnn.Close()
            Return Not Cerrado
        End Function
    End Class

End Namespace
