Imports System.Data.SqlClient
Imports System.Diagnostics
Imports System.IO

''' <summary>
''' The company that stamps: a new database (BaseDePrueba) with its EMPRESA row (PAC account), a customer and two
''' products; its CSD made with openssl (FenlaTix.Tests.Csd); Conf.ini naming them; and the PAC stand-in
''' (stubs/PacTimbrado) on 127.0.0.1:8741 with that account.
''' </summary>
Public Class Empresa
    Inherits BaseDePrueba
    Implements IDisposable

    Public Const Rfc As String = "EKU9003173C9"
    Public ReadOnly Csd As New FenlaTix.Tests.Csd()
    Public ReadOnly Xml As String = Path.Combine(Csd.Folder, "xml")
    Private ReadOnly Pac As Process

    Public Sub New()
        Directory.CreateDirectory(Xml)
        File.WriteAllText(Path.Combine(Csd.Folder, "usuarios.txt"), "PRUEBA clave-pac" & vbLf)
        Dim Raiz As String = Path.GetFullPath(Path.Combine(Carpeta, "../../../../.."))
        Pac = Process.Start(New ProcessStartInfo("dotnet", """" & Path.Combine(Raiz, "stubs/PacTimbrado/bin/Debug/net10.0/PacTimbrado.dll") & """ 8741 """ & Csd.Folder & """") With {.UseShellExecute = False})
        For i As Integer = 1 To 100
            If File.Exists(Path.Combine(Csd.Folder, "pac.cer")) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Threading.Thread.Sleep(300)
        ' The service URLs are settings (the exe's config in the program); under the test runner the settings
        ' come from the runner's own config, so they are pointed at the stand-in here, in memory.
        Dim Ajustes As Configuration.SettingsBase = GetType(clsCFDI.clsTimbrado).Assembly.GetType("clsCFDI.My.MySettings").GetProperty("Default").GetValue(Nothing)
        Ajustes("clsCFDI_mx_facturacfdi_v33_WSForcogsaService") = "http://127.0.0.1:8741/WSForcogsaService"
        Ajustes("clsCFDI_Cancelacion_WSTimbradoCFDIService") = "http://127.0.0.1:8741/WSCancelacion40Service"

        EscribeIni("Conf.ini", "DATOS", "RFC", Rfc)
        EscribeIni("Conf.ini", "DATOS", "CFDI40", "True")
        EscribeIni("Conf.ini", "DATOS", "CFDI33", "True")
        EscribeIni("Conf.ini", "EMPRESA" & Rfc, "RUTACER", Csd.Cer)
        EscribeIni("Conf.ini", "EMPRESA" & Rfc, "RUTAKEY", Csd.Key)
        EscribeIni("Conf.ini", "EMPRESA" & Rfc, "CLAVEPRIVADA", FenlaTix.Tests.Csd.Password)
        EscribeIni("Conf.ini", "EMPRESA" & Rfc, "RUTAXML", Xml)
        EscribeIni("Conf.ini", "DATOS", "RUTAXML", Xml)

        Ejecuta("INSERT INTO EMPRESA (RFC, EMPRESA, CALLE, NO_EXT, NO_INT, COLONIA, LOCALIDAD, REFERENCIA, MUNICIPIO, ESTADO, CP, EXPEDIDO, REGIMEN, LUGAREXPEDICION, USUARIOWS, [CONTRASEÑAWS], VIGENCIAHASTA, SERIE) " &
                "VALUES ('" & Rfc & "', 'ESCUELA KEMPER URGATE', 'REFORMA', '10', '', 'CENTRO', 'GUADALAJARA', '', 'GUADALAJARA', 'JALISCO', '44100', 0, '601', '44100', 'PRUEBA', 'clave-pac', '2030-01-01', 'A')")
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
        Pac.Kill()
        Pac.WaitForExit()
        Csd.Dispose()
    End Sub
End Class
