' The tests drive the program's own start-up forms. PreparaEmpresa writes Empresas.ini with one
' company and runs Esquema.sql on a database with a random name. EligeEmpresa then picks that
' company, so the selection form writes Conf.ini, and Entra signs in through frmCambioUsuario and
' returns the form so the test can read its Ok result. Ini reads back what the forms wrote in the
' folder of the program's assembly. The shared fields keep one server, one database and one
' "already created" flag for every test in the class, so later tests reuse the loaded schema.
Imports System.Data.SqlClient
Imports Xunit

' The start of the program through its real forms: company selection (Empresas.ini -> Conf.ini), then the
' sign-in against table Usuarios of a company database made from Esquema.sql on the stand-in SQL Server.
Public Class InicioTests
    Private Shared ReadOnly Carpeta As String = IO.Path.GetDirectoryName(GetType(RenreRo.net.frmSelecciondeEmpresa).Assembly.Location)
    ''' <summary>
    ''' The "host,port" form is how SqlClient takes a TCP port in the server name, and the port is
    ''' read from the environment.
    ''' </summary>
    Private Shared ReadOnly Servidor As String = "127.0.0.1," & Environment.GetEnvironmentVariable("STANDIN_SQL_PORT")
    ''' <summary>
    ''' Eight hex characters of a new GUID make the database name unique per run, and being Shared
    ''' it is fixed for every test of the class.
    ''' </summary>
    Private Shared ReadOnly BaseDatos As String = "Prueba" & Guid.NewGuid().ToString("N").Substring(0, 8)
    ''' <summary>
    ''' This flag is set only after the script has run without throwing, so a failed load is tried
    ''' again by the next test.
    ''' </summary>
    Private Shared Creada As Boolean

    ' Empresas.ini with the test company, and its database loaded with the shipped script (once).
    Private Shared Sub PreparaEmpresa()
        ' The file is rewritten on every call, even when the database already exists, so the
        ' selection form always lists exactly this one company.
        IO.File.WriteAllLines(IO.Path.Combine(Carpeta, "Empresas.ini"),
            {"[EMPRESA1]", "RFC=XAXX010101000", "NOMBRE=Empresa de Prueba", "SERVIDOR=" & Servidor, "BDS=" & BaseDatos, "CONTRA=x"})
        If Creada Then Return
        Using Cnn As New SqlConnection("SERVER=" & Servidor & ";database=" & BaseDatos & ";User ID=sa;Password=x;")
            Cnn.Open()
            ' The whole script goes to the server as a single command, and Call lets the statement
            ' begin with New.
            Call New SqlCommand(IO.File.ReadAllText(IO.Path.Combine(Carpeta, "Esquema.sql")), Cnn).ExecuteNonQuery()
        End Using
        Creada = True
    End Sub

    ''' <summary>
    ''' Find with True searches nested containers too, and indexing the first match throws if no
    ''' control has that name, which fails the test.
    ''' </summary>
    Private Shared Function Control(Of T As Windows.Forms.Control)(f As Form, nombre As String) As T
        Return DirectCast(f.Controls.Find(nombre, True)(0), T)
    End Function

    Private Shared Function Ini(archivo As String, seccion As String, clave As String) As String
        ' A missing file or key gives the empty default.
        Dim L As New ClsIni With {.FileName = IO.Path.Combine(Carpeta, archivo)}
        Return L.GetString(seccion, clave, "")
    End Function

    ' Chooses the first company of the list and accepts, as the user does at start.
    Private Shared Sub EligeEmpresa()
        Dim f As New RenreRo.net.frmSelecciondeEmpresa
        f.Show()
        ' DoEvents lets pending window messages be handled before the list is touched.
        Application.DoEvents()
        ' Index 0 is EMPRESA1, the only section PreparaEmpresa writes.
        Control(Of ListBox)(f, "lstEmpresa").SelectedIndex = 0
        Control(Of Button)(f, "btnAceptar").PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Function Entra(login As String, password As String) As RenreRo.net.frmCambioUsuario
        Dim f As New RenreRo.net.frmCambioUsuario
        f.Show()
        Application.DoEvents()
        Control(Of ClassLibrary1.UserControl1)(f, "txtUsuario").Texto = login
        Control(Of ClassLibrary1.UserControl1)(f, "txtPassword").Texto = password
        ' The form is returned still open, so the caller reads Ok after the click has been
        ' handled.
        Control(Of Button)(f, "btnAceptar").PerformClick()
        Return f
    End Function

    <Fact>
    Public Sub Inicio_EmpresaElegidaEscribeConfIniYAdminEntra()
        PreparaEmpresa()
        ' Deleting it first means the USUARIO and NOMBRE read below can only have come from this
        ' sign-in.
        IO.File.Delete(IO.Path.Combine(Carpeta, "Sesion.ini"))
        EligeEmpresa()

        ' Unlike the SERVIDOR line, the expected string has spaces after its last two semicolons,
        ' so it is composed from SERVIDOR and BDS rather than copied from Empresas.ini.
        Assert.Equal("SERVER=" & Servidor & ";database=" & BaseDatos & "; User ID=sa; Password=x;", Ini("Conf.ini", "DATOS", "CADENACONEXION"))
        Assert.Equal(BaseDatos, Ini("Conf.ini", "DATOS", "BDS"))
        Assert.Equal("Empresa de Prueba", Ini("Conf.ini", "DATOS", "NOMBREEMPRESA"))

        Assert.True(Entra("ADMIN", "ADMIN").Ok)
        Assert.Equal("ADMIN", Ini("Sesion.ini", "SESION", "USUARIO"))
        Assert.Equal("ADMINISTRADOR", Ini("Sesion.ini", "SESION", "NOMBRE"))
        ' no byte-order mark: the next start reads Conf.ini's first section as [DATOS]
        For Each Archivo In {"Conf.ini", "Sesion.ini"}
            ' A UTF-8 byte-order mark would make the first byte 0xEF instead of the code of "[",
            ' which is 91.
            Assert.Equal(AscW("["c), CInt(IO.File.ReadAllBytes(IO.Path.Combine(Carpeta, Archivo))(0)))
        Next
    End Sub

    <Fact>
    Public Sub Entrar_ConPasswordEquivocadoNoEntraYLoDice()
        PreparaEmpresa()
        EligeEmpresa()
        ' Here the file is deleted after the company is chosen, so its absence at the end shows
        ' that the failed sign-in did not create it.
        IO.File.Delete(IO.Path.Combine(Carpeta, "Sesion.ini"))
        Dim Visto As String = Nothing
        ' The click below blocks while the message form runs its modal loop, and this timer ticks
        ' inside that loop every 100 ms.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim m = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Name = "frmMensaje" AndAlso x.Visible)
                               If m Is Nothing Then Return
                               ' The timer is stopped on the first visible message, so only that
                               ' message's text is kept and later ticks do nothing.
                               t.Stop()
                               Visto = Control(Of Label)(m, "lblMensaje").Text
                               m.Close()
                           End Sub
        t.Start()

        Assert.False(Entra("ADMIN", "otra").Ok)
        Assert.Equal("Usuario o Password Incorrecto.", Visto)
        ' A rejected sign-in writes no session file at all.
        Assert.False(IO.File.Exists(IO.Path.Combine(Carpeta, "Sesion.ini")))
    End Sub
End Class
