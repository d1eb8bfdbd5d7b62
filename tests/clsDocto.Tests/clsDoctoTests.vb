' Saves a warehouse document, its lines and a payment row with the document library in one
' transaction on a new database built from the schema script beside the assembly. The test then
' reads the rows back to check the new ID, the line count, the folio, the user, the amount and the
' date.
Imports System.Data.SqlClient
Imports Xunit

Public Class clsDoctoTests
    ''' <summary>
    ''' The folder of the library's assembly, where Esquema.sql is read from.
    ''' </summary>
    Private Shared ReadOnly Carpeta As String = IO.Path.GetDirectoryName(GetType(Global.clsDocto.clsDocto).Assembly.Location)

    ' A company database made from the shipped Esquema.sql on the stand-in.
    Private Shared Function Empresa() As String
        ' Eight hex characters of a new GUID give each call a distinct database name, and the
        ' server port comes from an environment variable.
        Dim cadena = "SERVER=127.0.0.1," & Environment.GetEnvironmentVariable("STANDIN_SQL_PORT") & ";database=P" & Guid.NewGuid().ToString("N").Substring(0, 8) & ";User ID=sa;Password=x;"
        Using cn As New SqlConnection(cadena)
            cn.Open()
            Call New SqlCommand(IO.File.ReadAllText(IO.Path.Combine(Carpeta, "Esquema.sql")), cn).ExecuteNonQuery()
        End Using
        Return cadena
    End Function

    ' A warehouse document as 013 builds it (clsCrearTablas layouts): the header goes to DOCTOS_CAB,
    ' each line to DOCTOS_PART under the header's new ID, all in the caller's transaction; the
    ' cash rows of a payment go to INGRESOS_EGRESOS with the date as yyyyMMdd.
    <Fact>
    Public Sub GrabaDoctoAtomico_CabezaYPartidasConSuIDEIngresos()
        Dim cadena = Empresa()
        Dim capas As New Global.clsCrearTablas.clsCrearTablas
        Dim cab = capas.DoctosCabeza()
        cab.Rows.Add(cab.NewRow())
        cab.Rows(0)("DOCUMENTO") = "ENT" : cab.Rows(0)("FOLIO") = 7 : cab.Rows(0)("FECHA") = #3/5/2024#
        cab.Rows(0)("STATUS") = "A" : cab.Rows(0)("TOTAL") = 30
        Dim part = capas.DoctosPart()
        For i = 1 To 2
            Dim r = part.NewRow()
            ' Quantities 5 and 10 at cost 2 give 10 and 20, which match the header TOTAL of 30.
            r("IDDOCTO") = 0 : r("NUM_PARTIDA") = i : r("CODIGO") = "P" & i : r("CANTIDAD") = i * 5 : r("COSTO") = 2
            part.Rows.Add(r)
        Next
        Dim ing As New DataTable
        ing.Columns.Add("TIPO") : ing.Columns.Add("CONCEPTO") : ing.Columns.Add("IMPORTE", GetType(Double)) : ing.Columns.Add("CAJA")
        ing.Rows.Add("I", "EFECT", 30, "1")
        Dim id As Long
        Using cn As New SqlConnection(cadena)
            cn.Open()
            Dim tr = cn.BeginTransaction()
            Dim d As New Global.clsDocto.clsDocto
            ' The returned ID is passed to the payment call, so its cash row is tied to this
            ' document through IDVENTA.
            id = d.GrabaDoctoAtomico(cab, part, "DOCTOS", cn, tr)
            d.GrabaIngresoEgresoAtomico(ing, #3/5/2024#, cn, tr, "ADMIN", "1", id)
            ' After the commit, plain commands on cn can read the rows without being attached to a
            ' pending transaction.
            tr.Commit()
            Assert.True(id > 0)
            Assert.Equal(2, CInt(New SqlCommand("SELECT COUNT(*) FROM DOCTOS_PART WHERE IDDOCTO=" & id, cn).ExecuteScalar()))
            Assert.Equal(7, CInt(New SqlCommand("SELECT FOLIO FROM DOCTOS_CAB WHERE ID=" & id, cn).ExecuteScalar()))
            Dim rd = New SqlCommand("SELECT IDVENTA, USUARIO, IMPORTE, FECHA FROM INGRESOS_EGRESOS", cn).ExecuteReader()
            Assert.True(rd.Read())
            Assert.Equal(id, CLng(rd("IDVENTA")))
            Assert.Equal("ADMIN", rd("USUARIO"))
            Assert.Equal(30.0, CDbl(rd("IMPORTE")))
            Assert.Equal(#3/5/2024#, CDate(rd("FECHA")))
        End Using
    End Sub
End Class
