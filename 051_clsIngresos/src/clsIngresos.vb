' Records a cash movement by running one INSERT on the connection and transaction the caller
' passes. The short GrabaIngreso overload forwards to the full one with an empty Referencia. The
' full one reads the user and the till from the ini files beside the assembly on every call. The
' connection is never opened here, so it must already be open; leaving Cnl at its default of
' Nothing makes ExecuteNonQuery throw. The result is the number of rows inserted.
Imports System.Data.SqlClient

''' <summary>
''' Cash income and outflow: one INGRESOS_EGRESOS row (TIPO 'I' or 'E') written inside the
''' caller's transaction, under the signed-in user (Sesion.ini [SESION] USUARIO) and this
''' till (Conf.ini [DATOS] CAJA).
''' </summary>
Public Class clsIngresos

    ''' <summary>
    ''' Ingreso, Ingresos and esIngreso share the value 0 and are interchangeable, so any of them
    ''' writes an income row.
    ''' </summary>
    Public Enum rIngEg
        Ingreso = 0
        Ingresos = 0
        esIngreso = 0
        Egreso = 1
    End Enum

    ' Marca changes nothing.
    Public Function GrabaIngreso(ByVal IDVenta As Long, ByVal Concepto As String, ByVal Monto As Double, ByVal Observaciones As String, ByVal Fecha As Date, Optional ByVal Tipo As rIngEg = rIngEg.Ingreso, Optional ByVal Marca As Boolean = False, Optional ByVal Cnl As SqlConnection = Nothing, Optional ByVal Trans As SqlTransaction = Nothing) As Integer
        Return GrabaIngreso(IDVenta, Concepto, Monto, "", Observaciones, Fecha, Tipo, Marca, Cnl, Trans)
    End Function

    Public Function GrabaIngreso(ByVal IDVenta As Long, ByVal Concepto As String, ByVal Monto As Double, ByVal Referencia As String, ByVal Observaciones As String, ByVal Fecha As Date, ByVal Tipo As rIngEg, ByVal Marca As Boolean, ByVal Cnl As SqlConnection, ByVal Trans As SqlTransaction) As Integer
        Dim Carpeta As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        Dim Conf As New ClsIni, Sesion As New ClsIni
        Conf.FileName = System.IO.Path.Combine(Carpeta, "Conf.ini")
        Sesion.FileName = System.IO.Path.Combine(Carpeta, "Sesion.ini")
        ' The one @Monto parameter fills both CANTIDAD and IMPORTE, so the two columns always hold
        ' the same amount.
        Dim Cmd As New SqlCommand("INSERT INTO INGRESOS_EGRESOS (IDVENTA, TIPO, CONCEPTO, CANTIDAD, IMPORTE, REFERENCIA, OBSERVACIONES, FECHA, HORA, USUARIO, CAJA, STATUS) " &
                                  "VALUES (@IDVenta, @Tipo, @Concepto, @Monto, @Monto, @Referencia, @Observaciones, @Fecha, @Hora, @Usuario, @Caja, 'A')", Cnl)
        Cmd.Transaction = Trans
        Cmd.Parameters.AddWithValue("@IDVenta", IDVenta)
        ' Only Egreso gives 'E'. Every other value, including a number outside the enum, is
        ' written as 'I'.
        Cmd.Parameters.AddWithValue("@Tipo", If(Tipo = rIngEg.Egreso, "E", "I"))
        ' If(x, "") turns a Nothing text into an empty string before it is stored.
        Cmd.Parameters.AddWithValue("@Concepto", If(Concepto, ""))
        Cmd.Parameters.AddWithValue("@Monto", Monto)
        Cmd.Parameters.AddWithValue("@Referencia", If(Referencia, ""))
        Cmd.Parameters.AddWithValue("@Observaciones", If(Observaciones, ""))
        Cmd.Parameters.AddWithValue("@Fecha", Format(Fecha, "yyyyMMdd"))
        ' The time comes from the clock at the moment of the call, not from Fecha, so a back-dated
        ' movement still gets the current time.
        Cmd.Parameters.AddWithValue("@Hora", Date.Now.ToString("HH:mm:ss"))
        Cmd.Parameters.AddWithValue("@Usuario", Sesion.GetString("SESION", "USUARIO", ""))
        ' A missing CAJA key gives "1", so the till is 1. Val keeps only the leading digits, so
        ' text that does not start with a number becomes 0.
        Cmd.Parameters.AddWithValue("@Caja", Val(Conf.GetString("DATOS", "CAJA", "1")))
        Return Cmd.ExecuteNonQuery()
    End Function

End Class
