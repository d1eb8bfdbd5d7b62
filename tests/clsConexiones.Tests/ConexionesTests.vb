' Exercises clsConexiones and classes that work through it (access rights, income entries, cash
' cuts) against the fixture's freshly built database. Most tests open a connection with Conexion,
' which reads the connection string from Conf.ini, optionally begin a transaction, call the member
' under test and check the outcome with direct queries through Base.Escalar. Sesion.ini values
' written by one test stay for later tests unless another test overwrites them.
Imports System.Data.SqlClient
Imports Xunit

Public Class ConexionesTests
    Implements IClassFixture(Of BaseDePrueba)

    Private ReadOnly Base As BaseDePrueba
    Private ReadOnly Conexiones As New Global.clsConexiones.clsConexiones

    Public Sub New(ByVal Base As BaseDePrueba)
        Me.Base = Base
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CADENACONEXION", Base.Cadena)
    End Sub

    <Fact>
    Public Sub Conexion_AbreLaBaseDeConfIniYLeeDeElla()
        ' Cn starts as Nothing and is closed afterwards, so Conexion hands back the opened
        ' connection through its argument and reports success as its result.
        Dim Cn As SqlConnection = Nothing
        Assert.True(Conexiones.Conexion(Cn))
        ' The COM row of DEF_DOCTOS comes from the schema script, not from this test.
        Dim Dt As DataTable = Conexiones.LeerSQL("SELECT CONCEPTO FROM DEF_DOCTOS WHERE CLAVE='COM'", sqlConn:=Cn)
        Cn.Close()
        Assert.Equal("COMPRA", Dt.Rows(0)(0))
    End Sub

    <Fact>
    Public Sub Conexion_ConCadenaMalaAvisaYDevuelveFalse()
        ' Port 0 lets the system pick a free port; stopping the listener leaves nothing there, so
        ' the connection is refused rather than hanging, and Connect Timeout 3 bounds the wait.
        Dim Libre As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Libre.Start()
        Dim Puerto As Integer = CType(Libre.LocalEndpoint, Net.IPEndPoint).Port
        Libre.Stop()
        ' Conf.ini is left broken here; the next test's constructor writes the good string back.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CADENACONEXION", "SERVER=127.0.0.1," & Puerto & ";database=X; User ID=sa; Password=x; Connect Timeout=3")
        Dim Resultado As Boolean = True
        ' The failure must show exactly one message box, which CerrandoMensajes closes and counts.
        Dim Avisos As Integer = BaseDePrueba.CerrandoMensajes(Sub() Resultado = Conexiones.Conexion(New SqlConnection))
        Assert.False(Resultado)
        Assert.Equal(1, Avisos)
    End Sub

    <Fact>
    Public Sub EjecutaSQLAtomico_UnErrorDeshaceLoEscritoEnLaTransaccion()
        Dim Cn As SqlConnection = Nothing
        Conexiones.Conexion(Cn)
        Dim Tr As SqlTransaction = Cn.BeginTransaction()
        Try
            ' This insert succeeds inside the transaction; the next fails on a missing table, the
            ' SqlException skips Commit, and Rollback must undo this row too, so none remain.
            Conexiones.EjecutaSQLAtomico("INSERT INTO BODEGAS (BODEGA) VALUES ('ATOMICA')", Cn, Tr)
            Conexiones.EjecutaSQLAtomico("INSERT INTO NOEXISTE (X) VALUES (1)", Cn, Tr)
            Tr.Commit()
        Catch ex As SqlException
            Tr.Rollback()
        End Try
        Cn.Close()
        Assert.Equal(0, CInt(Base.Escalar("SELECT COUNT(*) FROM BODEGAS WHERE BODEGA='ATOMICA'")))
    End Sub

    <Fact>
    Public Sub IncrementaFolioAtomico_SaltaLosFoliosOcupadosYGuardaElSiguiente()
        ' Folios 5 and 6 are taken for COM; asked from 5, the call must skip both, return 7 and
        ' store 8 in DEF_DOCTOS.
        Base.Escalar("INSERT INTO COMPRAS_CAB (DOCUMENTO, FOLIO) VALUES ('COM', 5)")
        Base.Escalar("INSERT INTO COMPRAS_CAB (DOCUMENTO, FOLIO) VALUES ('COM', 6)")
        Dim Cn As SqlConnection = Nothing
        Conexiones.Conexion(Cn)
        Dim Tr As SqlTransaction = Cn.BeginTransaction()
        Dim Folio As Long = Conexiones.IncrementaFolioAtomico(Global.clsConexiones.clsConexiones.TipoDoctos.Compras, "COM", 5, Cn, Tr)
        Tr.Commit()
        Cn.Close()
        Assert.Equal(7L, Folio)
        Assert.Equal(8, CInt(Base.Escalar("SELECT FOLIO FROM DEF_DOCTOS WHERE CLAVE='COM'")))
    End Sub

    <Fact>
    Public Sub GrabarID_InsertaElRenglonYDevuelveSuID()
        ' Column names match ASIGNACIONES; GrabarID returns the new row's ID, used below to read
        ' the row back.
        Dim Tabla As New DataTable
        Tabla.Columns.Add("COBRADOR", GetType(Integer))
        Tabla.Columns.Add("CARGO", GetType(Double))
        Tabla.Columns.Add("FECHA", GetType(Date))
        Tabla.Rows.Add(7, 199.5, #1/1/2020#)
        Dim Cn As SqlConnection = Nothing
        Conexiones.Conexion(Cn)
        Dim Id As Long = Conexiones.GrabarID("ASIGNACIONES", Tabla, Cn)
        Cn.Close()
        Assert.Equal(7, CInt(Base.Escalar("SELECT COBRADOR FROM ASIGNACIONES WHERE ID=" & Id)))
        ' A DateTime column keeps the row's value.
        Assert.Equal(#1/1/2020#, CDate(Base.Escalar("SELECT FECHA FROM ASIGNACIONES WHERE ID=" & Id)))
    End Sub

    <Fact>
    Public Sub ExisteColumna_YExisteTabla_PreguntanALaBase()
        Assert.True(Conexiones.ExisteColumna("FOLIO", "DEF_DOCTOS"))
        Assert.False(Conexiones.ExisteColumna("NOEXISTE", "DEF_DOCTOS"))
        Assert.False(Conexiones.existeTabla("NOEXISTE"))
    End Sub

    <Fact>
    Public Sub Acceso_ConcedeLoQueTraeLaSesionYNiegaLoDemas()
        ' 48 is the leading part of both granted codes yet must be refused, so matching is on
        ' whole codes; the refusal shows one message box.
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", "481,483")
        Dim Acceso As New clsAccesos.clsAcceso
        Assert.True(Acceso.Acceso(483, False, ""))
        Dim Permitido As Boolean = True
        Dim Avisos As Integer = BaseDePrueba.CerrandoMensajes(Sub() Permitido = Acceso.Acceso(48, True, ""))
        Assert.False(Permitido)
        Assert.Equal(1, Avisos)
    End Sub

    <Fact>
    Public Sub Acceso_DeOtroUsuarioSeLeeDeUsuarios()
        ' With no rights in the session but a login given, the rights come from USUARIOS for that
        ' login.
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", "")
        Assert.True(New clsAccesos.clsAcceso().Acceso(1101, False, "ADMIN"))
    End Sub

    <Fact>
    Public Sub GrabaIngreso_UnEgresoQuedaComoTipoEConUsuarioYCaja()
        ' Set so the saved row can be checked for the session user and the cash register from
        ' Conf.ini.
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "CAJERO1")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CAJA", "3")
        Dim Cn As SqlConnection = Nothing
        Conexiones.Conexion(Cn)
        Dim Tr As SqlTransaction = Cn.BeginTransaction()
        Call New clsIngresos.clsIngresos().GrabaIngreso(0, "EFECT", -50, "A-9", "", #12/1/2026#, clsIngresos.clsIngresos.rIngEg.Egreso, False, Cn, Tr)
        Tr.Commit()
        Cn.Close()
        ' Four columns are joined into one string so a single scalar query checks type, user,
        ' register and the amount kept negative.
        Assert.Equal("E|CAJERO1|3|-50", Base.Escalar("SELECT TIPO + '|' + USUARIO + '|' + CAST(CAJA AS VARCHAR(10)) + '|' + CAST(CAST(IMPORTE AS INT) AS VARCHAR(10)) FROM INGRESOS_EGRESOS WHERE REFERENCIA='A-9'"))
    End Sub

    <Fact>
    Public Sub ValidaStatusCorte_UnDiaConCorteZEstaCerrado()
        ' A Z cut closes only its own day; the following day must still report open.
        Base.Escalar("INSERT INTO CORTEZ (FECHA, TIPO) VALUES ('20261201', 'Z')")
        Dim Corte As New clsCorte
        Assert.False(Corte.ValidaStatusCorte(#12/1/2026#))
        Assert.True(Corte.ValidaStatusCorte(#12/2/2026#))
    End Sub
End Class
