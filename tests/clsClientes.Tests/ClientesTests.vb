Imports System.Data.SqlClient
Imports Xunit

' The customer jobs of 005 and 022 through their forms, on a company database made from Esquema.sql
' (BaseDePrueba). Message boxes are answered by a timer that records their text.
Public Class ClientesTests
    Private ReadOnly Bd As New BaseDePrueba
    Private ReadOnly Mensajes As New List(Of String)

    Public Sub New()
        For Each Clave In {"CFDI40", "FACTURARA", "GARTEVIK", "FRESNOS", "ACUMULA"}
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", Clave, "False")
        Next
        ' The preview's PDF goes to the company's RUTAXML: a folder of this test, so no older file is met.
        BaseDePrueba.EscribeIni("Conf.ini", "EMPRESA" & Bd.Escalar("SELECT RFC FROM EMPRESA"), "RUTAXML", IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName)
        ' Signed in as ADMIN, as at the program's start.
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", Bd.Escalar("SELECT ACCESOS FROM USUARIOS WHERE LOGIN='ADMIN'"))
        ' The counter customer of the seed rows is left out, so the grids hold only this test's customers.
        Ejecuta("DELETE FROM CLIENTES WHERE CLAVE='MOSTR'")
        Cliente("C001", "FERRETERIA LA LLAVE", "NORTE")
        Cliente("C002", "ABARROTES EL SOL", "SUR")
    End Sub

    ' A customer row as the card saves it: every text column filled.
    Private Sub Cliente(Clave As String, Nombre As String, Zona As String)
        Ejecuta("INSERT INTO CLIENTES (CLAVE, NOMBRE, RFC, ZONA, STATUS, CP, CALLE, COLONIA, NO_EXT, NO_INT, LOCALIDAD, MUNICIPIO, ESTADO, PAIS, REFERENCIA, EMAIL, TELEFONO1, TELEFONO2, TELEFONO3, VENDEDOR, DIA_COBRO, OBSERVACIONES, CLASIFICACION, CC, REGIMEN) " &
                "VALUES ('" & Clave & "', '" & Nombre & "', 'XAXX010101000', '" & Zona & "', 'A', '64000', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '', '')")
    End Sub

    Private Sub Ejecuta(ParamArray Sql() As String)
        For Each s In Sql
            Bd.Escalar(s)
        Next
    End Sub

    Private Shared Function Ctl(Of T As Control)(f As Control, Nombre As String) As T
        Dim c = f.Controls.Find(Nombre, True)
        If c.Length > 0 Then Return DirectCast(c(0), T)
        ' Controls of a tab page the form keeps aside are reached through the form's field.
        Return DirectCast(f.GetType().GetProperty(Nombre, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), T)
    End Function

    ' Runs the action while a timer answers each message box (Si when Si is True) and hands open
    ' dialogs named in Dialogo to Paso.
    Private Sub Contestando(Si As Boolean, Accion As Action, Optional Dialogo As String = "", Optional Paso As Action(Of Form) = Nothing)
        Dim Limite = Now.AddSeconds(20)
        Dim Vistos As New HashSet(Of Form)
        Using Reloj As New Timer With {.Interval = 150}
            AddHandler Reloj.Tick, Sub()
                                       If Now > Limite Then
                                           Mensajes.Add("(sin terminar: " & String.Join(",", Application.OpenForms.Cast(Of Form).Select(Function(x) x.Name)) & ")")
                                           For Each F In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList() : F.Close() : Next
                                           Return
                                       End If
                                       For Each F In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).ToList()
                                           If F.Name = "frmMensaje" Then
                                               If Vistos.Add(F) Then Mensajes.Add(Ctl(Of Label)(F, "lblMensaje").Text)
                                               Ctl(Of Button)(F, If(Si AndAlso Ctl(Of Button)(F, "btnSi").Visible, "btnSi", "btnCerrar")).PerformClick()
                                           ElseIf F.GetType().Name = "MessageBoxForm" Then
                                               If Vistos.Add(F) Then Mensajes.Add(CStr(F.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F)))
                                               F.Close()
                                           ElseIf F.Name = Dialogo AndAlso Paso IsNot Nothing AndAlso F.Controls.Find("btnCerrar", True).All(Function(b) b.CanSelect) AndAlso Vistos.Add(F) Then
                                               ' Posted, so this tick ends and the timer can answer the dialog's own messages.
                                               Dim Responde = Paso, Pantalla = F : Paso = Nothing
                                               F.BeginInvoke(Sub() Responde(Pantalla))
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            Accion()
            Dim Hasta = Now.AddSeconds(3)
            While Now < Hasta AndAlso Application.OpenForms.Cast(Of Form).Any(Function(x) x.Name = "frmMensaje")
                Application.DoEvents()
            End While
        End Using
    End Sub

    Private Function Catalogo() As Global.clsClientes.frmCatalogoClientes
        Dim f As New Global.clsClientes.frmCatalogoClientes
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Private Shared Sub Boton(f As Global.clsClientes.frmCatalogoClientes, Tag As String)
        Dim Barra = Ctl(Of ToolBar)(f, "ToolBar1")
        Dim b = Barra.Buttons.Cast(Of ToolBarButton).First(Function(x) CStr(x.Tag) = Tag)
        GetType(Global.clsClientes.frmCatalogoClientes).GetMethod("ToolBar1_ButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {Barra, New ToolBarButtonClickEventArgs(b)})
    End Sub

    ' The catalogue lists VISTA_CLIENTES filtered on the chosen column ("contains").
    <Fact>
    Public Sub Catalogo_FiltraPorNombre()
        Dim f = Catalogo()
        Ctl(Of ComboBox)(f, "cboFiltrarX").SelectedItem = "NOMBRE"
        Ctl(Of TextBox)(f, "txtFiltro").Text = "SOL"
        Ctl(Of Button)(f, "btnMostrar").PerformClick()
        Dim g = Ctl(Of DataGridView)(f, "Grid")
        Assert.Equal(1, g.Rows.Count)
        Assert.Equal("C002", g.Rows(0).Cells("CLAVE").Value)
        f.Close()
    End Sub

    ' The smart filter (NOMBRE contains SOL) hands its rows back to the catalogue that opened it.
    <Fact>
    Public Sub FiltroRapido_RegresaLosClientesAlCatalogo()
        Dim f = Catalogo()
        Using Reloj As New Timer With {.Interval = 150}
            AddHandler Reloj.Tick, Sub()
                                       For Each Filtro In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso x.Name = "frmSmartView").ToList()
                                           Reloj.Stop()
                                           Dim Caja As Object = Filtro.Controls.Cast(Of Control).First(Function(x) x.GetType().FullName = "clsFiltroVistas.UserControl1" AndAlso CStr(CObj(x).Campo) = "NOMBRE")
                                           Caja.Criterio = "Que contenga"
                                           Caja.Valor = "SOL"
                                           Ctl(Of Button)(Filtro, "btnAceptar").PerformClick()
                                           If Filtro.Visible Then Filtro.Close()
                                       Next
                                   End Sub
            Reloj.Start()
            Boton(f, "SMART")
        End Using
        Dim g = Ctl(Of DataGridView)(f, "Grid")
        Assert.Equal(1, g.Rows.Count)
        Assert.Equal("C002", g.Rows(0).Cells("CLAVE").Value)
        f.Close()
    End Sub

    ' A new customer from the card is saved with its type (FRESNOS lists the CC types).
    <Fact>
    Public Sub NuevoCliente_SeGrabaConSuTipo()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "FRESNOS", "True")
        Ejecuta("INSERT INTO CC (CC) VALUES ('MAYORISTA')")
        Dim f As New Global.clsClientes.frmClientes
        f.Show()
        ' The refresh button beside Clasificación (on the Comerciales page, not the one shown).
        GetType(Global.clsClientes.frmClientes).GetMethod("btnRefreshClasif_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
        Ctl(Of ClassLibrary1.UserControl1)(f, "txtClave").Texto = "C003"
        Ctl(Of ClassLibrary1.UserControl1)(f, "txtNombre").Texto = "PAPELERIA LUNA"
        Ctl(Of ClassLibrary1.UserControl1)(f, "txtCP").Texto = "64000"
        Contestando(False, Sub() Ctl(Of Button)(f, "btnAceptar").PerformClick())
        Assert.Equal("Cliente registrado con éxito", Mensajes(0))
        Assert.Equal("PAPELERIA LUNA|MAYORISTA|A", Bd.Escalar("SELECT NOMBRE + '|' + CLASIFICACION + '|' + STATUS FROM CLIENTES WHERE CLAVE='C003'"))
        f.Close()
    End Sub

    ' The card refuses a customer with no key, and a postal code of 2 to 4 characters.
    <Fact>
    Public Sub NuevoCliente_SinClaveOCPCortoNoSeGraba()
        Dim f As New Global.clsClientes.frmClientes
        f.Show()
        Ctl(Of ClassLibrary1.UserControl1)(f, "txtNombre").Texto = "SIN CLAVE"
        Contestando(False, Sub() Ctl(Of Button)(f, "btnAceptar").PerformClick())
        Ctl(Of ClassLibrary1.UserControl1)(f, "txtClave").Texto = "C009"
        Ctl(Of ClassLibrary1.UserControl1)(f, "txtCP").Texto = "640"
        Contestando(False, Sub() Ctl(Of Button)(f, "btnAceptar").PerformClick())
        Assert.Equal(2, Mensajes.Count)
        Assert.Equal(2, Bd.Escalar("SELECT COUNT(*) FROM CLIENTES"))
        f.Close()
    End Sub

    ' The customer card from the other parts: clsClientes.EditarCliente opens the card of the key, and a change
    ' of name is saved over the same row.
    <Fact>
    Public Sub EditarCliente_GuardaElCambio()
        Dim Abierta As String = ""
        Contestando(False, Sub() Call New Global.clsClientes.clsClientes().EditarCliente("C001", False), "frmClientes",
                    Sub(F)
                        Abierta = Ctl(Of ClassLibrary1.UserControl1)(F, "txtNombre").Texto
                        Ctl(Of ClassLibrary1.UserControl1)(F, "txtNombre").Texto = "FERRETERIA LA LLAVE 2"
                        Ctl(Of Button)(F, "btnAceptar").PerformClick()
                    End Sub)
        Assert.Equal("FERRETERIA LA LLAVE", Abierta)
        Assert.Equal("FERRETERIA LA LLAVE 2", Bd.Escalar("SELECT NOMBRE FROM CLIENTES WHERE CLAVE='C001'"))
        Assert.Equal(2, Bd.Escalar("SELECT COUNT(*) FROM CLIENTES"))
    End Sub

    ' The card's points page (ACUMULA) lists only the points this customer redeemed.
    <Fact>
    Public Sub Puntos_SoloLosAplicadosDelCliente()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "ACUMULA", "True")
        For Each Venta In {({"1", "C001", "30"}), ({"2", "C002", "70"})}
            Ejecuta("INSERT INTO CABEZAS (FOLIO, TIPO, FECHA, STATUS, CLIENTE, TOTAL) VALUES (" & Venta(0) & ", 'V', '" & Format(Today, "yyyyMMdd") & "', 'A', '" & Venta(1) & "', 100)",
                    "INSERT INTO INGRESOS_EGRESOS (IMPORTE, CONCEPTO, IDVENTA) SELECT " & Venta(2) & ", 'PUNTOS', MAX(ID) FROM CABEZAS")
        Next
        Dim Aplicados As DataTable = Nothing
        Contestando(False, Sub() Call New Global.clsClientes.clsClientes().EditarCliente("C001", False), "frmClientes",
                    Sub(F)
                        Aplicados = DirectCast(Ctl(Of DataGridView)(F, "gridAplicados").DataSource, DataTable)
                        F.Close()
                    End Sub)
        Assert.Equal({30.0}, Aplicados.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("IMPORTE"))).ToArray())
    End Sub

    ' ELIMINAR deletes the selected customer once confirmed.
    <Fact>
    Public Sub Eliminar_BorraElClienteSeleccionado()
        Dim f = Catalogo()
        Ctl(Of Button)(f, "btnMostrar").PerformClick()
        Dim g = Ctl(Of DataGridView)(f, "Grid")
        g.CurrentCell = g.Rows(1).Cells(0)
        Contestando(True, Sub() Boton(f, "ELIMINAR"))
        Assert.Equal(0, Bd.Escalar("SELECT COUNT(*) FROM CLIENTES WHERE CLAVE='C002'"))
        Assert.Equal("Cliente eliminado con éxito.", Mensajes.Last())
        f.Close()
    End Sub

    ' A customer named in an invoice is kept.
    <Fact>
    Public Sub Eliminar_RehusaClienteConFacturas()
        Ejecuta("INSERT INTO FACTURAS_CAB (FOLIO, CLIENTE) VALUES (1, 'C001')")
        Dim f = Catalogo()
        Ctl(Of Button)(f, "btnMostrar").PerformClick()
        Dim g = Ctl(Of DataGridView)(f, "Grid")
        g.CurrentCell = g.Rows(0).Cells(0)
        Contestando(True, Sub() Boton(f, "ELIMINAR"))
        Assert.Contains("No puedes eliminar un cliente que tiene Facturas realizadas.", Mensajes)
        Assert.Equal(1, Bd.Escalar("SELECT COUNT(*) FROM CLIENTES WHERE CLAVE='C001'"))
        f.Close()
    End Sub

    ' A customer type is added to CC once; empty and repeated types are refused.
    <Fact>
    Public Sub DetalleTipo_AgregaUnTipoUnaVez()
        For Each Tipo In {"", "MAYORISTA", "MAYORISTA"}
            Dim f As New Global.clsClientes.frmDetalleTipo
            f.Show()
            Ctl(Of ClassLibrary1.UserControl1)(f, "txtTipo").Texto = Tipo
            Contestando(False, Sub() Ctl(Of Button)(f, "btnAceptar").PerformClick())
            f.Close()
        Next
        Assert.Equal({"Debes especificar el tipo.", "Tipo registrado con éxito.", "El tipo ya existe."}, Mensajes)
        Assert.Equal(1, Bd.Escalar("SELECT COUNT(*) FROM CC"))
    End Sub

    ' The views list offers the customer views; choosing one sets the catalogue's filter
    ' columns from it.
    <Fact>
    Public Sub Vistas_EligeLaVistaDelCatalogo()
        Dim f = Catalogo()
        Dim v As New Global.clsClientes.frmVistas With {.Seccion = "CLIENTES", .VistaDefault = f.strVista}
        v.Show()
        Dim Lista = Ctl(Of ListView)(v, "lstNotas")
        Assert.Equal({"VISTA_CLIENTES"}, Lista.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
        Lista.Items(0).Selected = True
        GetType(Global.clsClientes.frmVistas).GetMethod("lstNotas_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(v, {Lista, EventArgs.Empty})
        Assert.Equal("VISTA_CLIENTES", f.strVista)
        Assert.Contains("ZONA", Ctl(Of ComboBox)(f, "cboFiltrarX").Items.Cast(Of String)())
        v.Close() : f.Close()
    End Sub

    ' The GENERAL node opens the general report filter; Aceptar writes the customers
    ' of the key range and zone to \XML\GeneralClientes.xml and shows the report (040's preview).
    <Fact>
    Public Sub ReporteGeneral_EscribeLosClientesDelFiltro()
        Dim Formato = IO.Path.GetTempFileName()
        IO.Directory.CreateDirectory(IO.Path.GetPathRoot(BaseDePrueba.Carpeta) & "XML")
        Dim Xml = IO.Path.GetPathRoot(BaseDePrueba.Carpeta) & "XML/GeneralClientes.xml"
        IO.File.Delete(Xml)
        Dim Vista As Boolean
        EnElFiltroGeneral(Sub(f)
                              Assert.Equal("C001", Ctl(Of ClassLibrary1.UserControl1)(f, "txtClienteIni").Texto)
                              Assert.Equal("C002", Ctl(Of ClassLibrary1.UserControl1)(f, "txtClienteFin").Texto)
                              Ctl(Of ClassLibrary1.UserControl1)(f, "txtFormato").Texto = Formato
                              Ctl(Of ComboBox)(f, "cboZona").Text = "SUR"
                              Contestando(False, Sub() Ctl(Of Button)(f, "btnAceptar").PerformClick(), "frmContenedor",
                                          Sub(P)
                                              Vista = True
                                              P.Close()
                                          End Sub)
                          End Sub)
        Assert.True(Vista)
        Dim ds As New DataSet
        ds.ReadXml(Xml)
        Assert.Equal({"C002"}, ds.Tables("CLIENTES").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("CLAVE"))).ToArray())
    End Sub

    ' Opens the general report filter as the catalogue tree does (022, modal), runs Accion on it and closes it.
    Private Shared Sub EnElFiltroGeneral(ByVal Accion As Action(Of Form))
        Dim Fallo As Runtime.ExceptionServices.ExceptionDispatchInfo = Nothing
        Using Reloj As New Timer With {.Interval = 150}
            AddHandler Reloj.Tick, Sub()
                                       Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Name = "frmFiltroGeneral" AndAlso x.Visible)
                                       If f Is Nothing Then Exit Sub
                                       Reloj.Stop()
                                       Try
                                           Accion(f)
                                       Catch ex As Exception
                                           Fallo = Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex)
                                       End Try
                                       f.Close()
                                   End Sub
            Reloj.Start()
            Call New Global.clsReportesCLientes.clsReportesClientes().Reporte("GENERAL")
        End Using
        If Fallo IsNot Nothing Then Fallo.Throw()
    End Sub

    ' The report needs a format file that exists; otherwise nothing is written.
    <Fact>
    Public Sub ReporteGeneral_SinFormatoNoSeEmite()
        EnElFiltroGeneral(Sub(f)
                              Ctl(Of ClassLibrary1.UserControl1)(f, "txtFormato").Texto = "/no/existe.rpt"
                              Contestando(False, Sub() Ctl(Of Button)(f, "btnAceptar").PerformClick())
                          End Sub)
        Assert.Equal({"No se encontro el archivo especificado en la ruta."}, Mensajes)
    End Sub

    ' The sales report of a seller and period takes his invoices and delivery notes of the
    ' period that are not cancelled.
    <Fact>
    Public Sub ReporteVentas_SoloDelVendedorYNoCanceladas()
        Dim Hoy = Format(Today, "yyyyMMdd")
        Ejecuta("INSERT INTO FACTURAS_CAB (FOLIO, CLIENTE, VENDEDOR, FECHA, STATUS) VALUES (1, 'C001', 'V1', '" & Hoy & "', 'A')",
                "INSERT INTO FACTURAS_CAB (FOLIO, CLIENTE, VENDEDOR, FECHA, STATUS) VALUES (2, 'C001', 'V1', '" & Hoy & "', 'C')",
                "INSERT INTO FACTURAS_CAB (FOLIO, CLIENTE, VENDEDOR, FECHA, STATUS) VALUES (3, 'C002', 'V2', '" & Hoy & "', 'A')",
                "INSERT INTO REMISIONES_CAB (FOLIO, CLIENTE, VENDEDOR, FECHA, STATUS) VALUES (7, 'C002', 'V1', '" & Hoy & "', 'A')")
        IO.Directory.CreateDirectory(IO.Path.GetPathRoot(BaseDePrueba.Carpeta) & "XML")
        Dim Xml = IO.Path.GetPathRoot(BaseDePrueba.Carpeta) & "XML/ReporteVendedor.xml"
        IO.File.Delete(Xml)
        ' Opened as the catalogue opens it: its Reportes node VENDEDORES.
        Dim Cat = Catalogo()
        Dim Arbol = Ctl(Of TreeView)(Cat, "TreeView1")
        Arbol.SelectedNode = Arbol.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Reportes").Nodes.Cast(Of TreeNode).First(Function(n) CStr(n.Tag) = "VENDEDORES")
        Cat.GetType().GetMethod("TreeView1_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Cat, {Cat, EventArgs.Empty})
        Dim f = Application.OpenForms.OfType(Of Global.clsClientes.frmFiltroReporteVentas).Single()
        Ctl(Of ClassLibrary1.UserControl1)(f, "txtVendedor").Texto = "V1"
        Ctl(Of ClassLibrary1.UserControl1)(f, "txtFormato").Texto = IO.Path.GetTempFileName()
        Contestando(False, Sub() Ctl(Of Button)(f, "btnAceptar").PerformClick(), "frmContenedor", Sub(P) P.Close())
        Dim ds As New DataSet
        ds.ReadXml(Xml)
        Assert.Equal({"1", "7"}, ds.Tables("RESUMEN").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("FOLIO"))).ToArray())
        f.Close()
        Cat.Close()
    End Sub

    ' The card a new customer gets follows Conf.ini: GARTEVIK first, then CFDI40 with FACTURARA
    ' (the branch form), then CFDI40 alone.
    <Theory>
    <InlineData("GARTEVIK", "frmClientesGartevik")>
    <InlineData("FACTURARA", "frmClientes40Sucursal")>
    <InlineData("", "frmClientes40")>
    Public Sub NuevoCliente_AbreLaFichaQueDiceConfIni(Bandera As String, Ficha As String)
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CFDI40", "True")
        If Bandera <> "" Then BaseDePrueba.EscribeIni("Conf.ini", "DATOS", Bandera, "True")
        Dim Abierta As Boolean
        Contestando(False, Sub() Call New Global.clsClientes.clsClientes().NuevoCliente(), Ficha,
                    Sub(F)
                        Abierta = True
                        F.Close()
                    End Sub)
        Assert.True(Abierta)
    End Sub
End Class
