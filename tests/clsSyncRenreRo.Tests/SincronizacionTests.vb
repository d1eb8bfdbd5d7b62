' Exercises the program's sync screens against the local cloud service started by Nube. Each test
' seeds rows marked as pending (SINCRONIZADO=0, or SINCRONIZAREXIST=1 for stock) in the company
' database and drives the sending form through its buttons as branch MATRIZ. It then creates a
' second BaseDePrueba, opens the receiving form as another branch and reads that second database
' to check what arrived. Mensajes closes and counts message boxes from a timer while an action
' runs. Rechazando puts a local relay in front of one web service that marks a single key as not
' accepted, and restores the service URL afterwards.
Imports System.Data.SqlClient
Imports Xunit

' Through the program's forms: Configuración › Sincronización opens the sync centre; the customers' screen
' sends the pending customers of one company to the cloud (the sync stand-in) and a second company gets them.
Public Class SincronizacionTests
    Inherits Nube

    ''' <summary>
    ''' Takes the first control of that name anywhere in the form's tree; indexing throws if none
    ''' exists, and DirectCast throws if it is of another type.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(f As Form, nombre As String) As T
        Return DirectCast(f.Controls.Find(nombre, True)(0), T)
    End Function

    ' Runs the action closing the message boxes it shows; gives how many.
    Private Shared Function Mensajes(accion As Action) As Integer
        ' Counts the message windows closed; the tests compare it with 0 or 1 to tell a quiet
        ' action from one that reported an outcome or a refusal.
        Dim Vistos As Integer = 0
        Using Reloj As New Timer With {.Interval = 150}
            AddHandler Reloj.Tick, Sub()
                                       For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           ' The timer only ticks while accion pumps messages, as
                                           ' a modal message box does, so each box is closed from
                                           ' inside its own modal loop. The standard box is
                                           ' recognised by its type name and the program's own
                                           ' message form by its name. The list is copied first
                                           ' because closing forms changes OpenForms.
                                           If F.GetType().Name = "MessageBoxForm" OrElse F.Name = "frmMensaje" Then F.Close() : Vistos += 1
                                       Next
                                   End Sub
            Reloj.Start()
            accion()
        End Using
        ' End Using has disposed the timer, so no tick can change the count after it is returned.
        Return Vistos
    End Function

    ' Runs the action with the service Ws behind a relay that answers MENSAJE 0 (not accepted) for the key Clave, as
    ' a cloud refusing that record would; every other request and answer goes to and from the stand-in as it is.
    Private Shared Sub Rechazando(ByVal Ws As String, ByVal Clave As String, ByVal Accion As Action)
        ' Reaches the generated settings object by reflection, as Nube does, so one service URL
        ' can be swapped in memory without touching config files.
        Dim Ajustes As Configuration.SettingsBase = GetType(Global.clsSyncRenreRo.clsSyncRenreRo).Assembly.GetType("clsSyncRenreRo.My.MySettings").GetProperty("Default").GetValue(Nothing)
        Dim Nombre As String = "clsSyncRenreRo_" & Ws & "_" & Ws
        ' The current URL is kept both as the target the relay forwards to and as the value
        ' restored in Finally.
        Dim Servicio As String = Ajustes(Nombre)
        ' Binding port 0 makes the OS choose a free loopback port; it is read back and released so
        ' the HttpListener can take it.
        Dim Libre As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Libre.Start()
        Dim Url As String = "http://127.0.0.1:" & CType(Libre.LocalEndpoint, Net.IPEndPoint).Port & "/"
        Libre.Stop()
        Using Relevo As New Net.HttpListener
            Relevo.Prefixes.Add(Url)
            Relevo.Start()
            ' The relay runs on a pool thread and serves one request at a time. When the Using
            ' block disposes the listener, GetContext throws and the empty Catch ends the loop.
            Threading.Tasks.Task.Run(Sub()
                                         Try
                                             Do
                                                 Dim C = Relevo.GetContext()
                                                 Using W As New Net.WebClient With {.Encoding = Text.Encoding.UTF8}
                                                     ' Content-Type and SOAPAction are copied so the
                                                     ' service can dispatch the SOAP call as if the
                                                     ' client had called it directly.
                                                     W.Headers("Content-Type") = C.Request.ContentType
                                                     W.Headers("SOAPAction") = C.Request.Headers("SOAPAction")
                                                     ' The body is read in the client's own encoding and
                                                     ' posted unchanged; the WebClient decodes the
                                                     ' service's answer as UTF-8.
                                                     Dim Respuesta As String = W.UploadString(Servicio, New IO.StreamReader(C.Request.InputStream, C.Request.ContentEncoding).ReadToEnd())
                                                     ' Only the status right after this key's CLAVE
                                                     ' changes, in either the XML form or the JSON form,
                                                     ' and only when it is 1 or 2. For example,
                                                     ' >CREC1</CLAVE><MENSAJE>1 becomes
                                                     ' >CREC1</CLAVE><MENSAJE>0, while the entries for
                                                     ' CREC2 and CREC3 pass through unchanged. Clave goes
                                                     ' into the pattern unescaped.
                                                     Dim Bytes = Text.Encoding.UTF8.GetBytes(Text.RegularExpressions.Regex.Replace(Respuesta, "(>" & Clave & "</CLAVE><MENSAJE>|""" & Clave & """,""MENSAJE"":"")[12]", "${1}0"))
                                                     ' The content type declares UTF-8 to match the bytes
                                                     ' written just above.
                                                     C.Response.ContentType = "text/xml; charset=utf-8"
                                                     C.Response.OutputStream.Write(Bytes, 0, Bytes.Length)
                                                     C.Response.Close()
                                                 End Using
                                             Loop
                                         Catch
                                         End Try
                                     End Sub)
            ' The client is pointed at the relay only while Accion runs; Finally restores the
            ' service URL even if Accion throws, before the listener is disposed.
            Ajustes(Nombre) = Url & Ws & ".asmx"
            Try
                Accion()
            Finally
                Ajustes(Nombre) = Servicio
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Clientes_DeUnaEmpresaALaNubeYALaOtra()
        ' Both names contain non-ASCII letters, so the final comparison also checks that the text
        ' survives the trip up and the trip down.
        For Each Cliente In {"NUBE1|Abarrotes Ñuñoa", "NUBE2|Papelería Oaxaca"}
            Using Cn As New SqlConnection(Cadena)
                Cn.Open()
                Using Cmd As New SqlCommand("INSERT INTO CLIENTES (CLAVE, NOMBRE, RFC, SINCRONIZADO) VALUES (@C, @N, 'XAXX010101000', 0)", Cn)
                    Cmd.Parameters.AddWithValue("@C", Cliente.Split("|"c)(0))
                    Cmd.Parameters.AddWithValue("@N", Cliente.Split("|"c)(1))
                    Cmd.ExecuteNonQuery()
                End Using
            End Using
        Next
        ' Session user and access, then company and branch, are written before the main menu
        ' opens; Centro_LaSucursalSeAutenticaSoloConSuEmpresa shows that the company decides
        ' whether the centre's buttons are enabled.
        EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
        EscribeIni("Sesion.ini", "SESION", "ACCESO", "1313")
        EscribeIni("Conf.ini", "DATOS", "EMPRESA", "MI EMPRESA")
        EscribeIni("Conf.ini", "DATOS", "SUCURSAL", "MATRIZ")
        ' customers' sync switched on, as Parámetros leaves it
        GetType(RenreRo.net.frmMenuPrincipal).Assembly.GetType("RenreRo.net.modGlobal").GetField("gloCLOUDClientes").SetValue(Nothing, True)
        Dim Principal As New RenreRo.net.frmMenuPrincipal
        ' Searches the drop-down items of every top-level menu for mnuSincronizacion and clicks
        ' it, as a user would.
        Principal.Controls.OfType(Of MenuStrip).First().Items.OfType(Of ToolStripMenuItem).SelectMany(Function(m) m.DropDownItems.Cast(Of ToolStripItem)).First(Function(i) i.Name = "mnuSincronizacion").PerformClick()
        ' Last picks the centre just opened, even if a centre from an earlier test is still
        ' listed.
        Dim Centro As Form = Application.OpenForms.Cast(Of Form).Last(Function(f) f.Name = "frmMenuSincronizacionSAPy")
        Assert.True(Ctl(Of Button)(Centro, "btnClientes").Enabled)

        Dim Envia As New RenreRo.net.frmSincronizaClientesSAPy
        Envia.Show()
        Ctl(Of TextBox)(Envia, "txtSucursal").Text = "MATRIZ"
        ' With page size 1, the two pending customers span two pages
        ' (Existencias_DeLaPantallaALaNubePaginaAPagina shows this count), so Enviar must go past
        ' the first page.
        Ctl(Of ClassLibrary1.UserControl1)(Envia, "txtMostrar").Texto = "1"
        Ctl(Of Button)(Envia, "btnMostrarClientes").PerformClick()
        ' Sending every page must end with exactly one message.
        Assert.Equal(1, Mensajes(Sub() Ctl(Of Button)(Envia, "btnEnviar").PerformClick()))
        ' The LIKE filter limits the check to this test's customers, so pending rows left by other
        ' tests do not affect it.
        Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM CLIENTES WHERE CLAVE LIKE 'NUBE%' AND SINCRONIZADO=0")))

        ' The receiving form runs after this second database is created, and both names are then
        ' read through Otra.
        Dim Otra As New BaseDePrueba
        Dim Recibe As New RenreRo.net.frmSincronizaClientesSAPy
        Recibe.Show()
        Ctl(Of TextBox)(Recibe, "txtSucursal").Text = "SUCURSAL2"
        Ctl(Of Button)(Recibe, "btnObtener").PerformClick()
        Mensajes(Sub() Ctl(Of Button)(Recibe, "btnActualizaClientes").PerformClick())
        ' Each key must be found with SINCRONIZADO=1. A missing key gives Nothing, which
        ' String.Join turns into an empty segment, so the comparison fails.
        Assert.Equal("Abarrotes Ñuñoa|Papelería Oaxaca", String.Join("|", {"NUBE1", "NUBE2"}.Select(Function(k) Otra.Escalar("SELECT NOMBRE FROM CLIENTES WHERE CLAVE='" & k & "' AND SINCRONIZADO=1"))))
    End Sub

    ' A customer the cloud does not accept stays unsent, and the pages after it still send the customers that follow.
    <Fact>
    Public Sub Clientes_UnoNoAceptadoNoDetieneALosSiguientes()
        ' Three customers with page size 1 give three pages; the relay refuses only the first, so
        ' the later pages test that sending continues after a refusal.
        For Each Clave In {"CREC1", "CREC2", "CREC3"}
            Escalar("INSERT INTO CLIENTES (CLAVE, NOMBRE, RFC, SINCRONIZADO) VALUES ('" & Clave & "', 'Cliente " & Clave & "', 'XAXX010101000', 0)")
        Next
        Dim Envia As New RenreRo.net.frmSincronizaClientesSAPy
        Envia.Show()
        Ctl(Of TextBox)(Envia, "txtSucursal").Text = "MATRIZ"
        Ctl(Of ClassLibrary1.UserControl1)(Envia, "txtMostrar").Texto = "1"
        Ctl(Of Button)(Envia, "btnMostrarClientes").PerformClick()
        Rechazando("wsClientes", "CREC1", Sub() Mensajes(Sub() Ctl(Of Button)(Envia, "btnEnviar").PerformClick()))
        Envia.Close()
        ' The refused customer keeps SINCRONIZADO false because the relay's status 0 reached the
        ' form.
        Assert.False(CBool(Escalar("SELECT SINCRONIZADO FROM CLIENTES WHERE CLAVE='CREC1'")))
        ' Every other CREC customer must have been sent, whichever page it was on.
        Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM CLIENTES WHERE SINCRONIZADO=0 AND CLAVE LIKE 'CREC%' AND CLAVE<>'CREC1'")))
    End Sub

    ' The sync centre signs the branch in; the branch, once registered under its company, is refused under
    ' another one, and then the centre says so and leaves every sync button off.
    <Fact>
    Public Sub Centro_LaSucursalSeAutenticaSoloConSuEmpresa()
        ' Access and branch are the same for both openings, so only the company written inside
        ' Abre differs.
        EscribeIni("Sesion.ini", "SESION", "ACCESO", "1313")
        EscribeIni("Conf.ini", "DATOS", "SUCURSAL", "MATRIZ")
        GetType(RenreRo.net.frmMenuPrincipal).Assembly.GetType("RenreRo.net.modGlobal").GetField("gloCLOUDClientes").SetValue(Nothing, True)
        Dim Abre = Function(Empresa As String) As Form
                       EscribeIni("Conf.ini", "DATOS", "EMPRESA", Empresa)
                       Dim Principal As New RenreRo.net.frmMenuPrincipal
                       ' Opening under MI EMPRESA must show no message, and under any other
                       ' company exactly one, the refusal.
                       Assert.Equal(If(Empresa = "MI EMPRESA", 0, 1), Mensajes(Sub() Principal.Controls.OfType(Of MenuStrip).First().Items.OfType(Of ToolStripMenuItem).SelectMany(Function(m) m.DropDownItems.Cast(Of ToolStripItem)).First(Function(i) i.Name = "mnuSincronizacion").PerformClick()))
                       Return Application.OpenForms.Cast(Of Form).Last(Function(f) f.Name = "frmMenuSincronizacionSAPy")
                   End Function
        ' The first opening signs the branch in under MI EMPRESA, so this call has to come before
        ' the one under another company.
        Dim Centro As Form = Abre("MI EMPRESA")
        Assert.True(Ctl(Of Button)(Centro, "btnClientes").Enabled)
        Centro.Close()
        Centro = Abre("OTRA EMPRESA")
        ' Under the other company the refusal leaves the customers' button off.
        Assert.False(Ctl(Of Button)(Centro, "btnClientes").Enabled)
        Centro.Close()
    End Sub

    ' Receivables downloaded from a cloud nothing was sent to: an empty list, no error.
    <Fact>
    Public Sub CxC_ObtenerDeUnaNubeVaciaMuestraLaListaVacia()
        Dim Recibe As New RenreRo.net.frmSincronizarCxCSAPy
        Recibe.Show()
        Ctl(Of TextBox)(Recibe, "txtSucursal").Text = "SUCURSAL2"
        ' Obtener against a cloud with nothing sent must raise no message at all, not even an
        ' error.
        Assert.Equal(0, Mensajes(Sub() Ctl(Of Button)(Recibe, "btnObtener").PerformClick()))
        ' The grid must have no rows.
        Assert.Equal(0, Ctl(Of DataGridView)(Recibe, "grid").Rows.Count)
        ' With nothing fetched, Procesar stays disabled, so nothing can be applied.
        Assert.False(Ctl(Of Button)(Recibe, "btnProcesar").Enabled)
        Recibe.Close()
    End Sub

    <Fact>
    Public Sub Proveedores_DeUnaEmpresaALaNubeYALaOtra()
        For Each Prov In {"PNUBE1|Aceros del Bajío", "PNUBE2|Cartón Peñasco"}
            Using Cn As New SqlConnection(Cadena)
                Cn.Open()
                Using Cmd As New SqlCommand("INSERT INTO PROVEEDORES (CLAVE, NOMBRE, RFC, SINCRONIZADO) VALUES (@C, @N, 'XAXX010101000', 0)", Cn)
                    Cmd.Parameters.AddWithValue("@C", Prov.Split("|"c)(0))
                    Cmd.Parameters.AddWithValue("@N", Prov.Split("|"c)(1))
                    Cmd.ExecuteNonQuery()
                End Using
            End Using
        Next
        ' The suppliers' form reuses the button name btnMostrarClientes for listing the pending
        ' suppliers.
        Dim Envia As New RenreRo.net.frmSincronizarProveedoresSAPy
        Envia.Show()
        Ctl(Of TextBox)(Envia, "txtSucursal").Text = "MATRIZ"
        Ctl(Of ClassLibrary1.UserControl1)(Envia, "txtMostrar").Texto = "1"
        Ctl(Of Button)(Envia, "btnMostrarClientes").PerformClick()
        Mensajes(Sub() Ctl(Of Button)(Envia, "btnEnviar").PerformClick())
        ' Both PNUBE suppliers must leave the pending state after Enviar.
        Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM PROVEEDORES WHERE CLAVE LIKE 'PNUBE%' AND SINCRONIZADO=0")))

        Dim Otra As New BaseDePrueba
        Dim Recibe As New RenreRo.net.frmSincronizarProveedoresSAPy
        Recibe.Show()
        Ctl(Of TextBox)(Recibe, "txtSucursal").Text = "SUCURSAL2"
        Ctl(Of Button)(Recibe, "btnObtener").PerformClick()
        Mensajes(Sub() Ctl(Of Button)(Recibe, "btnActualizaProveedores").PerformClick())
        ' This check reads only the name, not SINCRONIZADO, so it passes as soon as the second
        ' database holds both suppliers.
        Assert.Equal("Aceros del Bajío|Cartón Peñasco", String.Join("|", {"PNUBE1", "PNUBE2"}.Select(Function(k) Otra.Escalar("SELECT NOMBRE FROM PROVEEDORES WHERE CLAVE='" & k & "'"))))
    End Sub

    ' A supplier the cloud does not accept stays unsent, and the pages after it still send the suppliers that follow.
    <Fact>
    Public Sub Proveedores_UnoNoAceptadoNoDetieneALosSiguientes()
        ' Three suppliers with page size 1; only PREC1 is refused.
        For Each Clave In {"PREC1", "PREC2", "PREC3"}
            Escalar("INSERT INTO PROVEEDORES (CLAVE, NOMBRE, RFC, SINCRONIZADO) VALUES ('" & Clave & "', 'Proveedor " & Clave & "', 'XAXX010101000', 0)")
        Next
        Dim Envia As New RenreRo.net.frmSincronizarProveedoresSAPy
        Envia.Show()
        Ctl(Of TextBox)(Envia, "txtSucursal").Text = "MATRIZ"
        Ctl(Of ClassLibrary1.UserControl1)(Envia, "txtMostrar").Texto = "1"
        Ctl(Of Button)(Envia, "btnMostrarClientes").PerformClick()
        Rechazando("wsProveedores", "PREC1", Sub() Mensajes(Sub() Ctl(Of Button)(Envia, "btnEnviar").PerformClick()))
        Envia.Close()
        Assert.False(CBool(Escalar("SELECT SINCRONIZADO FROM PROVEEDORES WHERE CLAVE='PREC1'")))
        ' The count covers every pending supplier in the database, not only PREC ones, so any
        ' supplier seeded as pending must have been sent by now.
        Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM PROVEEDORES WHERE SINCRONIZADO=0 AND CLAVE<>'PREC1'")))
    End Sub

    ' With the suppliers' cloud switches on, the supplier card refuses a new supplier whose key the cloud already
    ' holds as a supplier (sent by another branch).
    <Fact>
    Public Sub Proveedores_LaTarjetaRechazaUnaClaveQueYaEstaEnLaNube()
        ' A one-row PROVEEDORES table with only CLAVE and NOMBRE, enough for RecibeProveedores.
        Dim Nube As New DataTable("PROVEEDORES")
        Nube.Columns.Add("CLAVE")
        Nube.Columns.Add("NOMBRE")
        Nube.Rows.Add("PDUP1", "Aceros de otra sucursal")
        Dim Ds As New DataSet
        Ds.Tables.Add(Nube)
        ' Places PDUP1 in the cloud as sent by branch SUCURSAL2, so the card meets a key that is
        ' already there.
        Call New Global.clsSyncRenreRo.clsSyncRenreRo().RecibeProveedores("SUCURSAL2", Ds)
        Dim Modulo As Type = GetType(Global.clsProveedores.frmProveedores).Assembly.GetType("clsProveedores.modProveedores")
        ' The card reads these module-level switches; both are set by reflection and set back to
        ' False only after the form is disposed.
        Modulo.GetField("gloCLOUDProveedores").SetValue(Nothing, True)
        Modulo.GetField("gloCLOUDCambioProveedor").SetValue(Nothing, True)
        Using F As New Global.clsProveedores.frmProveedores
            F.Show()
            Ctl(Of ClassLibrary1.UserControl1)(F, "txtClave").Texto = "PDUP1"
            Ctl(Of ClassLibrary1.UserControl1)(F, "txtNombre").Texto = "ACEROS LOCALES"
            ' Accepting with the duplicate key shows a message that Mensajes closes; the count is
            ' not asserted.
            Mensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        End Using
        Modulo.GetField("gloCLOUDProveedores").SetValue(Nothing, False)
        Modulo.GetField("gloCLOUDCambioProveedor").SetValue(Nothing, False)
        ' The refused key must not be saved locally, so the NOMBRE query returns Nothing.
        Assert.Null(Escalar("SELECT NOMBRE FROM PROVEEDORES WHERE CLAVE='PDUP1'"))
    End Sub

    <Fact>
    Public Sub Inventario_DeUnaEmpresaALaNubeYALaOtra()
        For Each Prod In {"INUBE1|Tornillo 1/4 galvanizado", "INUBE2|Pintura vinílica 19 L"}
            Using Cn As New SqlConnection(Cadena)
                Cn.Open()
                ' Products of TIPO 'P' with a price and no stock, flagged as pending.
                Using Cmd As New SqlCommand("INSERT INTO INVENTARIO (TIPO, CODIGO, DESCRIPCION, PRECIO1, SINCRONIZADO) VALUES ('P', @C, @D, 12.5, 0)", Cn)
                    Cmd.Parameters.AddWithValue("@C", Prod.Split("|"c)(0))
                    Cmd.Parameters.AddWithValue("@D", Prod.Split("|"c)(1))
                    Cmd.ExecuteNonQuery()
                End Using
            End Using
        Next
        Dim Envia As New RenreRo.net.frmSincronizarInveSAPy
        Envia.Show()
        Ctl(Of TextBox)(Envia, "txtSucursal").Text = "MATRIZ"
        ' Page size 50 holds both products on a single page.
        Ctl(Of ClassLibrary1.UserControl1)(Envia, "txtMostrar").Texto = "50"
        Ctl(Of Button)(Envia, "btnMostrarInventario").PerformClick()
        Mensajes(Sub() Ctl(Of Button)(Envia, "btnEnviar").PerformClick())
        Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM INVENTARIO WHERE CODIGO LIKE 'INUBE%' AND SINCRONIZADO=0")))

        Dim Otra As New BaseDePrueba
        Dim Recibe As New RenreRo.net.frmSincronizarInveSAPy
        Recibe.Show()
        Ctl(Of TextBox)(Recibe, "txtSucursal").Text = "SUCURSAL2"
        Ctl(Of Button)(Recibe, "btnObtener").PerformClick()
        Mensajes(Sub() Ctl(Of Button)(Recibe, "btnActualizarInventario").PerformClick())
        ' The descriptions, including the fraction and accented text, must arrive unchanged with
        ' SINCRONIZADO=1.
        Assert.Equal("Tornillo 1/4 galvanizado|Pintura vinílica 19 L", String.Join("|", {"INUBE1", "INUBE2"}.Select(Function(k) Otra.Escalar("SELECT DESCRIPCION FROM INVENTARIO WHERE CODIGO='" & k & "' AND SINCRONIZADO=1"))))
    End Sub

    ' A product the cloud does not accept stays unsent, and the pages after it still send the products that follow.
    <Fact>
    Public Sub Inventario_UnoNoAceptadoNoDetieneALosSiguientes()
        ' Two products with page size 1 give two pages; only AREC1 is refused.
        For Each Codigo In {"AREC1", "AREC2"}
            Escalar("INSERT INTO INVENTARIO (TIPO, CODIGO, DESCRIPCION, PRECIO1, SINCRONIZADO) VALUES ('P', '" & Codigo & "', 'Producto " & Codigo & "', 10, 0)")
        Next
        Dim Envia As New RenreRo.net.frmSincronizarInveSAPy
        Envia.Show()
        Ctl(Of TextBox)(Envia, "txtSucursal").Text = "MATRIZ"
        Ctl(Of ClassLibrary1.UserControl1)(Envia, "txtMostrar").Texto = "1"
        Ctl(Of Button)(Envia, "btnMostrarInventario").PerformClick()
        Rechazando("wsInventario", "AREC1", Sub() Mensajes(Sub() Ctl(Of Button)(Envia, "btnEnviar").PerformClick()))
        Envia.Close()
        Assert.False(CBool(Escalar("SELECT SINCRONIZADO FROM INVENTARIO WHERE CODIGO='AREC1'")))
        ' As in the suppliers' test, any other pending product in the database counts against this
        ' check.
        Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM INVENTARIO WHERE SINCRONIZADO=0 AND CODIGO<>'AREC1'")))
    End Sub

    <Fact>
    Public Sub CxC_DeLaPantallaALaNubeYALaOtraEmpresa()
        ' Two charges of 120 and 80, so the receiving side's total for these references must be
        ' 200.
        For Each Cargo In {"CNUBE1|120", "CNUBE2|80"}
            Using Cn As New SqlConnection(Cadena)
                Cn.Open()
                ' Each charge uses the same value @R for REFERENCIA and DOCUMENTO, and the same
                ' value @M for CARGO and MOVIMIENTO.
                Using Cmd As New SqlCommand("INSERT INTO CXC (FECHA, FECHA_VENC, USUARIO, VENDEDOR, CONCEPTO, FOLIO_CONCEPTO, CLIENTE, REFERENCIA, DOCUMENTO, CARGO, ABONO, STATUS, TCARGO, TABONO, IVA, SINCRONIZADO, DESCARGADO, SUCURSAL, EMPRESA, MOVIMIENTO) " &
                                            "VALUES (@F, @F, 'ADMIN', '', 'FAC', 1, 'MOSTR', @R, @R, @M, 0, 'A', 1, 0, 0, 0, 0, 'MATRIZ', 'MI EMPRESA', @M)", Cn)
                    Cmd.Parameters.AddWithValue("@F", New Date(2026, 3, 4))
                    Cmd.Parameters.AddWithValue("@R", Cargo.Split("|"c)(0))
                    Cmd.Parameters.AddWithValue("@M", CDbl(Cargo.Split("|"c)(1)))
                    Cmd.ExecuteNonQuery()
                End Using
            End Using
        Next
        ' The branch is written to Conf.ini before the form opens, and no branch is typed on this
        ' sending form.
        EscribeIni("Conf.ini", "DATOS", "SUCURSAL", "MATRIZ")
        Dim Envia As New RenreRo.net.frmSincronizarCxCSAPy
        Envia.Show()
        Ctl(Of Button)(Envia, "btnMostrarCxC").PerformClick()
        Mensajes(Sub() Ctl(Of Button)(Envia, "btnEnviar").PerformClick())
        ' The first row's MENSAJE shows the service's answer for that charge, with the [01] prefix
        ' on success.
        Assert.Equal("[01] Movimiento creado con éxito", Ctl(Of DataGridView)(Envia, "grid").Rows(0).Cells("MENSAJE").Value)
        Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM CXC WHERE REFERENCIA LIKE 'CNUBE%' AND SINCRONIZADO=0")))
        Envia.Close()

        Dim Otra As New BaseDePrueba
        Dim Recibe As New RenreRo.net.frmSincronizarCxCSAPy
        Recibe.Show()
        Ctl(Of TextBox)(Recibe, "txtSucursal").Text = "SUCURSAL2"
        ' A successful fetch must raise no message.
        Assert.Equal(0, Mensajes(Sub() Ctl(Of Button)(Recibe, "btnObtener").PerformClick()))
        Mensajes(Sub() Ctl(Of Button)(Recibe, "btnProcesar").PerformClick())
        Recibe.Close()
        ' Summing CARGO for customer MOSTR checks that both charges arrived, with their amounts,
        ' in the second company.
        Assert.Equal(200.0, CDbl(Otra.Escalar("SELECT SUM(CARGO) FROM CXC WHERE REFERENCIA LIKE 'CNUBE%' AND CLIENTE='MOSTR'")))
    End Sub

    ' Products whose stock moved (SINCRONIZAREXIST=1, as clsMinv leaves them).
    Private Sub ExistenciaMovida(ByVal Codigo As String, ByVal Existencia As Double)
        Using Cn As New SqlConnection(Cadena)
            Cn.Open()
            ' SINCRONIZADO=1 leaves only the stock flag pending; DESCRIPCION reuses the code.
            Using Cmd As New SqlCommand("INSERT INTO INVENTARIO (TIPO, CODIGO, DESCRIPCION, EXISTENCIA, SINCRONIZADO, SINCRONIZAREXIST) VALUES ('P', @C, @C, @E, 1, 1)", Cn)
                Cmd.Parameters.AddWithValue("@C", Codigo)
                Cmd.Parameters.AddWithValue("@E", Existencia)
                Cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ' What another branch sees of a product in the cloud.
    Private Shared Function EnLaNube(ByVal Codigo As String, ByVal Columna As String) As String
        ' Downloads the inventory as branch SUCURSAL9, with an empty first argument, and returns
        ' one column of the row for Codigo as text; Single fails if the code is missing or
        ' repeated.
        Return New Global.clsSyncRenreRo.clsSyncRenreRo().DescargaInventario("", "SUCURSAL9").Tables(0).Select("CODIGO='" & Codigo & "'").Single()(Columna).ToString()
    End Function

    <Fact>
    Public Sub Existencias_DeLaPantallaALaNubePaginaAPagina()
        ExistenciaMovida("ENUBE1", 7)
        ExistenciaMovida("ENUBE2", 2.5)
        Dim Envia As New RenreRo.net.frmSincronizarExistSAPy
        Envia.Show()
        Ctl(Of TextBox)(Envia, "txtSucursal").Text = "MATRIZ"
        Ctl(Of ClassLibrary1.UserControl1)(Envia, "txtMostrar").Texto = "1"
        Ctl(Of Button)(Envia, "btnMostrarInventario").PerformClick()
        ' Two moved products with page size 1 give a page count of 2.
        Assert.Equal("2", Ctl(Of TextBox)(Envia, "txtPaginas").Text)
        ' Sending both pages ends with exactly one message.
        Assert.Equal(1, Mensajes(Sub() Ctl(Of Button)(Envia, "btnEnviar").PerformClick()))
        Envia.Close()
        ' The count covers every product in the database, so any stock left pending by other tests
        ' would fail it.
        Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM INVENTARIO WHERE SINCRONIZAREXIST=1")))
        ' Each value is converted to Double and back to text, so a cloud value of 7.0 compares as
        ' 7.
        Assert.Equal("7|2.5", CDbl(EnLaNube("ENUBE1", "EXISTENCIA")) & "|" & CDbl(EnLaNube("ENUBE2", "EXISTENCIA")))
    End Sub

    ' A page size of 0 shows nothing and lets nothing be sent.
    <Fact>
    Public Sub Existencias_ConPaginaDeCeroNoSeMuestraNada()
        ExistenciaMovida("ENUBE4", 1)
        Dim Envia As New RenreRo.net.frmSincronizarExistSAPy
        Envia.Show()
        ' A page size of 0 lists nothing, and Enviar must then stay disabled.
        Ctl(Of ClassLibrary1.UserControl1)(Envia, "txtMostrar").Texto = "0"
        Ctl(Of Button)(Envia, "btnMostrarInventario").PerformClick()
        Assert.False(Ctl(Of Button)(Envia, "btnEnviar").Enabled)
        Envia.Close()
    End Sub

    ' With "cada existencia" on (Cloud.ini CAMBIOEXIST), the sale screens call EnviarExistenciasCloud, which
    ' opens frmAfectaInventario; its timer sends the moved stock by itself and closes the window.
    <Fact>
    Public Sub Existencias_SeEnvianSolasTrasUnMovimiento()
        ' CAMBIOEXIST must be on before the call, because it decides whether frmAfectaInventario
        ' sends the stock on its own.
        ExistenciaMovida("ENUBE3", 4)
        EscribeIni("Cloud.ini", "DATOS", "CAMBIOEXIST", "True")
        EscribeIni("Conf.ini", "DATOS", "SUCURSAL", "MATRIZ")
        ' No message may appear while the window sends and closes.
        Assert.Equal(0, Mensajes(Sub()
                                     Call New clsProcedures.clsProcedures().EnviarExistenciasCloud()
                                     ' Waits up to 20 seconds, pumping messages so the window's
                                     ' timer can tick; the window closing ends the loop sooner.
                                     Dim Limite As Date = Now.AddSeconds(20)
                                     Do While Application.OpenForms.Cast(Of Form).Any(Function(f) f.Name = "frmAfectaInventario") AndAlso Now < Limite
                                         Application.DoEvents()
                                         Threading.Thread.Sleep(20)
                                     Loop
                                 End Sub))
        ' The switch is turned back off after the wait, so later tests do not send stock on their
        ' own.
        EscribeIni("Cloud.ini", "DATOS", "CAMBIOEXIST", "False")
        Assert.Equal(0, CInt(Escalar("SELECT COUNT(*) FROM INVENTARIO WHERE SINCRONIZAREXIST=1")))
        ' The stock of 4 must be visible to another branch in the cloud.
        Assert.Equal(4.0, CDbl(EnLaNube("ENUBE3", "EXISTENCIA")))
    End Sub
End Class
