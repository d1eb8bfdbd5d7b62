' Runs clsMinv inventory operations against a new company database for each test. Empresa names a
' database P plus eight hex digits, runs Esquema.sql and then any seed statements, and points
' Conf.ini beside the assembly at it. Empresa must therefore run before any clsMinv call that
' opens its own connection. Each test queues lines with AddPartida after Inicializa, applies them
' through the atomic calls inside one transaction, commits, and then checks the rows with Valor.
Imports System.Data.SqlClient
Imports Xunit

Public Class clsMinvTests
    Private Shared ReadOnly Carpeta As String = IO.Path.GetDirectoryName(GetType(Global.clsMinv.clsMinv).Assembly.Location)

    ' A company database made from the shipped Esquema.sql on the stand-in, named in Conf.ini.
    Private Shared Function Empresa(ParamArray sql() As String) As String
        Dim cadena = "SERVER=127.0.0.1," & Environment.GetEnvironmentVariable("STANDIN_SQL_PORT") & ";database=P" & Guid.NewGuid().ToString("N").Substring(0, 8) & ";User ID=sa;Password=x;"
        Using cn As New SqlConnection(cadena)
            cn.Open()
            ' The schema goes first so the seed INSERTs find their tables.
            Call New SqlCommand(IO.File.ReadAllText(IO.Path.Combine(Carpeta, "Esquema.sql")), cn).ExecuteNonQuery()
            For Each s In sql
                Call New SqlCommand(s, cn).ExecuteNonQuery()
            Next
        End Using
        ' Conf.ini is overwritten on every call, so clsMinv connects to the most recent company
        ' database.
        IO.File.WriteAllLines(IO.Path.Combine(Carpeta, "Conf.ini"), {"[DATOS]", "CADENACONEXION=" & cadena, "PROMEDIO=True"})
        Return cadena
    End Function

    ''' <summary>
    ''' Valor uses a separate connection, so it sees only committed rows; tests commit before
    ''' calling it.
    ''' </summary>
    Private Shared Function Valor(cadena As String, sql As String) As Object
        Using cn As New SqlConnection(cadena)
            cn.Open()
            Return New SqlCommand(sql, cn).ExecuteScalar()
        End Using
    End Function

    ' A warehouse entry of 10 at 6 onto 10 at 4 in stock: stock 20, average cost 5, one MINV row.
    <Fact>
    Public Sub Entrada_SubeExistenciaYPromediaElCosto()
        Dim cadena = Empresa("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, EXISTENCIA, COSTO_PROM) VALUES ('P1', 'TORNILLO', 10, 4)")
        Using cn As New SqlConnection(cadena)
            cn.Open()
            Dim tr = cn.BeginTransaction()
            Dim m As New Global.clsMinv.clsMinv
            m.Inicializa(True, False)
            ' Averaging gives (10 × 4 + 10 × 6) / 20 = 100 / 20 = 5.
            m.CostoPromedio = True : m.UltimoCosto = True
            m.AddPartida("ES", "P1", 10, 6, 0, #3/5/2024#, "", "", "ADMIN", "", "ENT", 1, True, False, "1")
            ' The 1 passed here equals the 1 given to AddPartida.
            m.EntradaAtomica(#3/5/2024#, 1, cn, tr)
            tr.Commit()
            Assert.Equal(20.0, m.DameExistencia("P1", cn))
        End Using
        Assert.Equal(5.0, CDbl(Valor(cadena, "SELECT COSTO_PROM FROM INVENTARIO WHERE CODIGO='P1'")))
        Assert.Equal(1, CInt(Valor(cadena, "SELECT COUNT(*) FROM MINV WHERE CODIGO='P1' AND CANTIDAD=10")))
    End Sub

    ' An exit of 5 with 3 in stock: the check lists the shortage in frmNohay and says no; an exit
    ' of 2 then lowers stock to 1.
    <Fact>
    Public Sub Salida_SinExistenciaMuestraFaltantesYConExistenciaDescuenta()
        Dim cadena = Empresa("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, EXISTENCIA, COSTO_PROM) VALUES ('P2', 'TUERCA', 3, 1)")
        ' The value −1 shows that the grid was never read.
        Dim faltantes As Integer = -1
        ' ValidaInventarioAtomica waits on frmNohay, so this timer reads the shortage and closes
        ' the form to let the call return.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Name = "frmNohay" AndAlso x.Visible)
                               If f Is Nothing Then Return
                               t.Stop()
                               Dim g = DirectCast(f.Controls.Find("Grid", True)(0), DataGridView)
                               faltantes = CInt(g.Rows(0).Cells("FALTANTES").Value)
                               f.Close()
                           End Sub
        t.Start()
        Using cn As New SqlConnection(cadena)
            cn.Open()
            Dim tr = cn.BeginTransaction()
            Dim m As New Global.clsMinv.clsMinv
            m.Inicializa(False, True)
            m.AddPartida("ES", "P2", 5, 1, 0, #3/5/2024#, "", "", "ADMIN", "", "SAL", 1, False, True, "1")
            Assert.False(m.ValidaInventarioAtomica(cn, tr))
            ' Asking for 5 with 3 in stock leaves a shortage of 5 − 3 = 2.
            Assert.Equal(2, faltantes)
            ' Inicializa is called again so that only the exit of 2 is checked: 3 − 2 = 1 remains.
            m.Inicializa(False, True)
            m.AddPartida("ES", "P2", 2, 1, 0, #3/5/2024#, "", "", "ADMIN", "", "SAL", 2, False, True, "1")
            Assert.True(m.ValidaInventarioAtomica(cn, tr))
            m.SalidaAtomica(#3/5/2024#, 2, cn, tr, True)
            tr.Commit()
            Assert.Equal(1.0, m.DameExistencia("P2", cn))
        End Using
    End Sub

    ' A transfer moves stock between warehouses in EXISTENCIAS only.
    <Fact>
    Public Sub Traspasa_MueveEntreBodegas()
        Dim cadena = Empresa("INSERT INTO EXISTENCIAS (CODIGO, BODEGA, EXISTENCIA) VALUES ('P3', '1', 8)",
                             "INSERT INTO EXISTENCIAS (CODIGO, BODEGA, EXISTENCIA) VALUES ('P3', '2', 1)")
        ' Traspasa takes no connection and reaches the database through Conf.ini; the stock moves
        ' 8 − 3 = 5 and 1 + 3 = 4.
        Assert.Equal(2, New Global.clsMinv.clsMinv().Traspasa("P3", 3, "1", "2"))
        Assert.Equal(5.0, CDbl(Valor(cadena, "SELECT EXISTENCIA FROM EXISTENCIAS WHERE CODIGO='P3' AND BODEGA='1'")))
        Assert.Equal(4.0, CDbl(Valor(cadena, "SELECT EXISTENCIA FROM EXISTENCIAS WHERE CODIGO='P3' AND BODEGA='2'")))
    End Sub

    ' Breaking 1 box of 12 that costs 116 with IVA 16 enters the 12 pieces at 116 / 12, IVA
    ' counted once, as their average cost.
    <Fact>
    Public Sub Conversion_PromedioDelComponenteSinIvaDoble()
        Dim cadena = Empresa("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, EXISTENCIA, COSTO_PROM, P_IVA) VALUES ('CJ', 'CAJA', 2, 116, 16)",
                             "INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, EXISTENCIA, COSTO_PROM, P_IVA) VALUES ('PZ', 'PIEZA', 0, 0, 16)")
        Using cn As New SqlConnection(cadena)
            cn.Open()
            Dim tr = cn.BeginTransaction()
            Dim m As New Global.clsMinv.clsMinv
            m.Inicializa(True, True)
            m.Conversion("PZ", "CJ", 116, 12, 1, 12, cn, tr)
            tr.Commit()
        End Using
        ' 116 / 12 ≈ 9.6667, compared to four decimal places.
        Assert.Equal(116 / 12, CDbl(Valor(cadena, "SELECT COSTO_PROM FROM INVENTARIO WHERE CODIGO='PZ'")), 4)
    End Sub

    ' An exit of two rows dated 5 and 6 March stores each row with its own date.
    <Fact>
    Public Sub Salida_CadaRenglonConSuFecha()
        Dim cadena = Empresa("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, EXISTENCIA, COSTO_PROM) VALUES ('P4', 'ARANDELA', 9, 1)")
        Using cn As New SqlConnection(cadena)
            cn.Open()
            Dim tr = cn.BeginTransaction()
            Dim m As New Global.clsMinv.clsMinv
            m.Inicializa(False, True)
            m.AddPartida("ES", "P4", 1, 1, 0, #3/5/2024#, "", "", "ADMIN", "", "SAL", 3, False, True, "1")
            m.AddPartida("ES", "P4", 2, 1, 0, #3/6/2024#, "", "", "ADMIN", "", "SAL", 3, False, True, "1")
            ' The date given here is 6 March, yet the quantity-1 row must keep its own 5 March.
            m.SalidaAtomica(#3/6/2024#, 3, cn, tr, True)
            tr.Commit()
        End Using
        ' Exits are stored with a negative CANTIDAD, so −1 picks out the first row.
        Assert.Equal(#3/5/2024#, CDate(Valor(cadena, "SELECT FECHA FROM MINV WHERE CODIGO='P4' AND CANTIDAD=-1")))
    End Sub
End Class
