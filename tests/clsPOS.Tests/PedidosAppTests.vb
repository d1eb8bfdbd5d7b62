Imports System.IO
Imports System.Reflection
Imports Xunit

' Orders from the order app: the order-app service stand-in (stubs/PedidosOff) on a free port, the proxy's URL
' (setting) pointed at it in memory; POS 2024's sync image (Conf.ini NUBE) lists the app's agents and open orders
' (frmBajaPedido) and the chosen order's lines come into the sale at the app's prices, its reference onto the note.
Public Class PedidosAppTests
    Implements IDisposable

    Private ReadOnly Base As New BaseDePrueba
    Private ReadOnly Servicio As Process

    Public Sub New()
        Dim Raiz As String = BaseDePrueba.Carpeta
        Do Until Directory.Exists(Path.Combine(Raiz, "stubs"))
            Raiz = Path.GetDirectoryName(Raiz)
        Loop
        Dim Libre As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Libre.Start()
        Dim Puerto As Integer = CType(Libre.LocalEndpoint, Net.IPEndPoint).Port
        Libre.Stop()
        Dim Datos As String = Path.Combine(Path.GetTempPath(), "pedidos" & Guid.NewGuid().ToString("N"))
        ' Waits for the line it prints once listening: a connection made while HttpListener starts can crash it.
        Servicio = Process.Start(New ProcessStartInfo("dotnet", """" & Path.Combine(Raiz, "stubs/PedidosOff/bin/Debug/net10.0/PedidosOff.dll") & """ """ & Datos & """ " & Puerto) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Servicio.StandardOutput.ReadLine()
        Dim Ajustes As Configuration.SettingsBase = GetType(Global.clsPOS.clsPOS).Assembly.GetType("clsPOS.My.MySettings").GetProperty("Default").GetValue(Nothing)
        Ajustes("clsPOS_ws_wsDaemon") = "http://127.0.0.1:" & Puerto & "/wsPedidosoff.asmx"

        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", CStr(Base.Escalar("SELECT ACCESOS FROM USUARIOS WHERE LOGIN='ADMIN'")))
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PROMOCIONES", "0")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "NUBE", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "EMPRESA", "E1")
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, P_IVA, P_IEPS, STATUS, EXISTENCIA, TIPO) VALUES ('CAFE01', 'CAFE MOLIDO 500G', 'PZA', 116, 16, 0, 'A', 50, 'P')")
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, P_IVA, P_IEPS, STATUS, EXISTENCIA, TIPO) VALUES ('AZUC02', 'AZUCAR ESTANDAR 1KG', 'PZA', 35, 0, 0, 'A', 80, 'P')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The sale screen asks before closing with lines on it: the question is closed too.
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            BaseDePrueba.CerrandoMensajes(Sub() F.Close())
        Next
        Servicio.Kill()
    End Sub

    Private Shared Function Control(Of T As Windows.Forms.Control)(ByVal f As Form, ByVal nombre As String) As T
        Return DirectCast(f.Controls.Find(nombre, True)(0), T)
    End Function

    <Fact>
    Public Sub PedidoDeLaApp_SusPartidasEntranALaVenta()
        ' The order as the app leaves it with the service: agent JUAN, two lines at the app's prices.
        Dim App As New Global.clsPOS.ws.wsPedidosOff
        App.EjecutaSQL("INSERT INTO E1_PEDIDOS (FECHA, FOLIO, USUARIO, TOTAL, OBSERVACIONES, REFERENCIA) VALUES ('2026-12-14', 7, 'JUAN', 305, 'ENTREGAR 5PM', 'APP-7')")
        App.EjecutaSQL("INSERT INTO E1_DETALLE_PEDIDOS (IDPEDIDO, CODIGO, CANTIDAD, PRECIO) VALUES (1, 'CAFE01', 2, 110)")
        App.EjecutaSQL("INSERT INTO E1_DETALLE_PEDIDOS (IDPEDIDO, CODIGO, CANTIDAD, PRECIO) VALUES (1, 'AZUC02', 3, 28.5)")

        Dim POS As New Global.clsPOS.clsPOS
        BaseDePrueba.CerrandoMensajes(Sub() POS.Mostrar2018())
        Application.DoEvents()
        Dim f As Form = Application.OpenForms.OfType(Of Global.clsPOS.frmPOS2024)().Last()
        Dim Elegido As Boolean = False
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each d As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If TypeOf d Is Global.clsPOS.frmBajaPedido AndAlso Not Elegido Then
                                               Elegido = True
                                               Control(Of ComboBox)(d, "cboAgente").SelectedIndex = 0
                                               Dim b As Button = Control(Of Button)(d, "btnAceptar")
                                               d.BeginInvoke(New Action(AddressOf b.PerformClick))
                                           ElseIf d.Modal Then
                                               d.Close()
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            f.GetType().GetMethod("imgSync_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {Nothing, EventArgs.Empty})
        End Using

        Dim Grid As DataGridView = Control(Of DataGridView)(f, "Grid")
        Assert.Equal("CAFE01", CStr(Grid("CODIGO", 0).Value))
        Assert.Equal(2.0, CDbl(Grid("CANTIDAD", 0).Value))
        Assert.Equal("AZUC02", CStr(Grid("CODIGO", 1).Value))
        Assert.Equal(305.5, Control(Of ClassLibrary1.UserControl1)(f, "txtTotal").Valor, 2)
        Assert.Equal("APP-7", Control(Of Label)(f, "lblReferencia").Text)

        ' Sold, the order is marked delivered (STATUS E) with the service and leaves the open orders.
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each d As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If TypeOf d Is Global.clsPOS.frmPantallaCobroNormal Then
                                               DirectCast(d.GetType().GetProperty("btnAceptar", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(d), Button).PerformClick()
                                           ElseIf d.Modal Then
                                               d.Close()
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            f.GetType().GetMethod("Pagar", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Nothing)
        End Using
        Assert.Contains("""E""", App.LeerSQL("SELECT STATUS FROM E1_PEDIDOS WHERE ID=1"))
        ' The note keeps the order's reference and notes.
        Assert.Equal("APP-7/ENTREGAR 5PM", CStr(Base.Escalar("SELECT OBSERVACIONES FROM CABEZAS")))
    End Sub
End Class
