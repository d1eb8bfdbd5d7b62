Imports System.Data.SqlClient
Imports Xunit

Public Class clsProceduresTests
    Private Shared ReadOnly Carpeta As String = IO.Path.GetDirectoryName(GetType(Global.clsProcedures.clsProcedures).Assembly.Location)

    ' A company database made from the shipped Esquema.sql on the stand-in, named in Conf.ini.
    Private Shared Sub Empresa(ParamArray sql() As String)
        Dim cadena = "SERVER=127.0.0.1," & Environment.GetEnvironmentVariable("STANDIN_SQL_PORT") & ";database=P" & Guid.NewGuid().ToString("N").Substring(0, 8) & ";User ID=sa;Password=x;"
        Using cn As New SqlConnection(cadena)
            cn.Open()
            Call New SqlCommand(IO.File.ReadAllText(IO.Path.Combine(Carpeta, "Esquema.sql")), cn).ExecuteNonQuery()
            For Each s In sql
                Call New SqlCommand(s, cn).ExecuteNonQuery()
            Next
        End Using
        IO.File.WriteAllLines(IO.Path.Combine(Carpeta, "Conf.ini"), {"[DATOS]", "CADENACONEXION=" & cadena})
    End Sub

    ' Customer lookup (a missing key gives a blank row with 0 credit days), the clash of an
    ' alternate code already taken by another product, and a well-formed RFC.
    <Fact>
    Public Sub Busquedas_ClienteCodigoAlternoYRFC()
        Empresa("INSERT INTO CLIENTES (CLAVE, NOMBRE, DIAS_CREDITO) VALUES ('C1', 'JUAN PEREZ', 15)",
                "INSERT INTO ALTERNOS (CODIGO, CODALTERNO) VALUES ('P1', '750100')")
        Dim p As New Global.clsProcedures.clsProcedures
        Dim c = p.BuscaCliente("C1", "NOMBRE", "DIAS_CREDITO")
        Assert.Equal("JUAN PEREZ", c("NOMBRE"))
        Assert.Equal(15, CInt(c("DIAS_CREDITO")))
        Dim n = p.BuscaCliente("C9", "NOMBRE", "DIAS_CREDITO")
        Assert.Equal("", n("NOMBRE"))
        Assert.Equal(0, CInt(n("DIAS_CREDITO")))
        Dim alt As New DataTable
        alt.Columns.Add("CODALTERNO")
        alt.Rows.Add("750100")
        Assert.Equal("El código alterno 750100 pertenece al código P1", p.ChocaCodigo("P2", alt))
        Assert.Equal("", p.ChocaCodigo("P1", alt))
        Assert.True(p.ValidaRFC("ABCD800101XX1"))
    End Sub
End Class
