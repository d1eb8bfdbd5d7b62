Imports System.Data.SqlClient
Imports System.Diagnostics
Imports System.IO

''' <summary>
''' The company that stamps: a new database (BaseDePrueba) with its EMPRESA row (PAC account), a customer and two
''' products; its CSD made with openssl (FenlaTix.Tests.Csd); Conf.ini naming them; and the PAC stand-in
''' (stubs/PacTimbrado) on a free port of 127.0.0.1 with that account.
''' </summary>
Public Class Empresa
    Inherits BaseDePrueba
    Implements IDisposable

    Public Const Rfc As String = "EKU9003173C9"
    Public ReadOnly Csd As New CsdConCorreo()
    Public ReadOnly Xml As String = Path.Combine(Csd.Folder, "xml")
    Private ReadOnly Pac As Process

    Public Sub New()
        Directory.CreateDirectory(Xml)
        File.WriteAllText(Path.Combine(Csd.Folder, "usuarios.txt"), "PRUEBA clave-pac" & vbLf)
        Dim Raiz As String = Path.GetFullPath(Path.Combine(Carpeta, "../../../../.."))
        Dim Libre As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Libre.Start()
        Dim Puerto As Integer = CType(Libre.LocalEndpoint, Net.IPEndPoint).Port
        Libre.Stop()
        Pac = Process.Start(New ProcessStartInfo("dotnet", """" & Path.Combine(Raiz, "stubs/PacTimbrado/bin/Debug/net10.0/PacTimbrado.dll") & """ " & Puerto & " """ & Csd.Folder & """") With {.UseShellExecute = False})
        For i As Integer = 1 To 100
            If File.Exists(Path.Combine(Csd.Folder, "pac.cer")) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Threading.Thread.Sleep(300)
        ' The service URLs are settings (the exe's config in the program); under the test runner the settings
        ' come from the runner's own config, so they are pointed at the stand-in here, in memory.
        Dim Ajustes As Configuration.SettingsBase = GetType(clsCFDI.clsTimbrado).Assembly.GetType("clsCFDI.My.MySettings").GetProperty("Default").GetValue(Nothing)
        Ajustes("clsCFDI_mx_facturacfdi_v33_WSForcogsaService") = "http://127.0.0.1:" & Puerto & "/WSForcogsaService"
        Ajustes("clsCFDI_Cancelacion_WSTimbradoCFDIService") = "http://127.0.0.1:" & Puerto & "/WSCancelacion40Service"

        EscribeIni("Conf.ini", "DATOS", "RFC", Rfc)
        EscribeIni("Conf.ini", "DATOS", "CFDI40", "True")
        EscribeIni("Conf.ini", "DATOS", "CFDI33", "True")
        EscribeIni("Conf.ini", "EMPRESA" & Rfc, "RUTACER", Csd.Cer)
        EscribeIni("Conf.ini", "EMPRESA" & Rfc, "RUTAKEY", Csd.Key)
        EscribeIni("Conf.ini", "EMPRESA" & Rfc, "CLAVEPRIVADA", FenlaTix.Tests.Csd.Password)
        EscribeIni("Conf.ini", "EMPRESA" & Rfc, "RUTAXML", Xml)
        EscribeIni("Conf.ini", "DATOS", "RUTAXML", Xml)

        ' the company's one row (the schema seeds it; 041 frmGenerales33 edits it)
        Ejecuta("UPDATE EMPRESA SET RFC='" & Rfc & "', EMPRESA='ESCUELA KEMPER URGATE', CALLE='REFORMA', NO_EXT='10', COLONIA='CENTRO', LOCALIDAD='GUADALAJARA', " &
                "MUNICIPIO='GUADALAJARA', ESTADO='JALISCO', CP='44100', REGIMEN='[601] General de Ley Personas Morales', LUGAREXPEDICION='44100', USUARIOWS='PRUEBA', [CONTRASEÑAWS]='clave-pac', VIGENCIAHASTA='2030-01-01', SERIE='A'")
        Ejecuta("INSERT INTO CLIENTES (CLAVE, NOMBRE, RFC, CP, CALLE, COLONIA, NO_EXT, NO_INT, LOCALIDAD, MUNICIPIO, ESTADO, PAIS, REFERENCIA, EMAIL, REGIMEN) " &
                "VALUES ('C1', 'UNIVERSIDAD ROBOTICA ESPAÑOLA', 'URE180429TM6', '86991', 'JUAREZ', 'CENTRO', '5', '', 'TABASCO', 'CENTRO', 'TABASCO', 'MEXICO', '', 'ure@example.com', '601')")
        Ejecuta("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, CLAVEPRODSERV, CLAVEUNIDAD) VALUES ('P1', 'TORNILLO', '31161500', 'H87')")
        Ejecuta("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, CLAVEPRODSERV, CLAVEUNIDAD) VALUES ('P2', 'SERVICIO DE INSTALACION', '72151500', 'E48')")
    End Sub

    Public Sub Ejecuta(ByVal Sql As String)
        Using Cn As New SqlConnection(Cadena)
            Cn.Open()
            Using Cmd As New SqlCommand(Sql, Cn)
                Cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Pac.HasExited Then Pac.Kill()
        Pac.WaitForExit()
        Csd.Dispose()
    End Sub
End Class

''' <summary>The company CSD with the e-mail the SAT puts last in a seal certificate's subject (QuasaRo tells a CSD from
''' an e.firma by it, for the CFDI 3.3 screens).</summary>
Public Class CsdConCorreo
    Inherits FenlaTix.Tests.Csd

    Public Sub New()
        MyBase.New("/CN=EMPRESA DE PRUEBA/x500UniqueIdentifier=EKU9003173C9/serialNumber=EKU9003173C9/emailAddress=csd@empresa.example")
    End Sub
End Class
