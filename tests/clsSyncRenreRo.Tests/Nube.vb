Imports System.IO

''' <summary>
''' A company database (BaseDePrueba) plus the cloud sync stand-in (stubs/SyncNube) started on a free port with an
''' empty folder; under the test runner the service URLs (settings) are pointed at it in memory.
''' </summary>
Public Class Nube
    Inherits BaseDePrueba
    Implements IDisposable

    Private ReadOnly Servicio As Process

    Public Sub New()
        Dim Raiz As String = Carpeta
        Do Until Directory.Exists(Path.Combine(Raiz, "stubs"))
            Raiz = Path.GetDirectoryName(Raiz)
        Loop
        Dim Libre As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Libre.Start()
        Dim Puerto As Integer = CType(Libre.LocalEndpoint, Net.IPEndPoint).Port
        Libre.Stop()
        Dim Datos As String = Path.Combine(Path.GetTempPath(), "nube" & Guid.NewGuid().ToString("N"))
        ' Waits for the line it prints once listening: a connection made while HttpListener starts can crash it.
        Servicio = Process.Start(New ProcessStartInfo("dotnet", """" & Path.Combine(Raiz, "stubs/SyncNube/bin/Debug/net10.0/SyncNube.dll") & """ """ & Datos & """ " & Puerto) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Servicio.StandardOutput.ReadLine()
        Dim Ajustes As Configuration.SettingsBase = GetType(Global.clsSyncRenreRo.clsSyncRenreRo).Assembly.GetType("clsSyncRenreRo.My.MySettings").GetProperty("Default").GetValue(Nothing)
        For Each Ws As String In {"wsClientes", "wsCxC", "wsCxP", "wsInventario", "wsProveedores", "wsAutenticar"}
            Ajustes("clsSyncRenreRo_" & Ws & "_" & Ws) = "http://127.0.0.1:" & Puerto & "/" & Ws & ".asmx"
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Servicio.Kill()
    End Sub
End Class
