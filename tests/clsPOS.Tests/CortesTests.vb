Imports System.Data.SqlClient
Imports Xunit

' The default cash cut (clsPOS.CorteZ with neither QUANOLIA nor ALTALIX) and a cash withdrawal, on a new company
' database, till 1, user ADMIN.
Public Class CortesTests
    Implements IDisposable

    Private ReadOnly Base As New BaseDePrueba
    Private ReadOnly Hoy As String = Format(Date.Today, "yyyyMMdd")

    Public Sub New()
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CAJA", "1")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "QUANOLIA", "0")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "ALTALIX", "0")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "IMPRESORAPOS", "TICKETS")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            F.Close()
        Next
    End Sub

    Private Shared Function Control(Of T As Windows.Forms.Control)(ByVal f As Form, ByVal nombre As String) As T
        Return DirectCast(f.Controls.Find(nombre, True)(0), T)
    End Function

    ' Movimientos de caja (clsPOS.Ingresos): Mostrar lists the till's movements and the toolbar's Excel button puts them
    ' in a book through CreateObject("Excel.Application") (the Excel stand-in, saved in EXCEL_STANDIN_DIR).
    <Fact>
    Public Sub MovimientosDeCaja_ExportaAExcel()
        Dim Carpeta = IO.Path.Combine(IO.Path.GetTempPath(), "caja" & Guid.NewGuid().ToString("N").Substring(0, 6))
        IO.Directory.CreateDirectory(Carpeta)
        Environment.SetEnvironmentVariable("EXCEL_STANDIN_DIR", Carpeta)
        Base.Escalar("INSERT INTO INGRESOS_EGRESOS (TIPO, CONCEPTO, IMPORTE, OBSERVACIONES, FECHA, CAJA, USUARIO, STATUS, IDCORTEZ) VALUES ('E', 'PAGO LUZ', -150.5, 'recibo', '" & Hoy & "', 1, 'ADMIN', 'A', 0)")
        Call New Global.clsPOS.clsPOS().Ingresos()
        Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frmListadoIngresos)().Last()
        Control(Of Button)(f, "btnMostrar").PerformClick()
        Dim Barra = Control(Of ToolBar)(f, "ToolBar1")
        Dim Excel = Barra.Buttons.Cast(Of ToolBarButton)().Single(Function(b) CStr(b.Tag) = "EXCEL")
        f.GetType().GetMethod("ToolBar1_ButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {Barra, New ToolBarButtonClickEventArgs(Excel)})

        Using Wb As New ClosedXML.Excel.XLWorkbook(IO.Directory.GetFiles(Carpeta, "*.xlsx").Single())
            Assert.Contains("PAGO LUZ", Wb.Worksheet(1).CellsUsed().Select(Function(c) c.GetString()))
        End Using
    End Sub

    <Fact>
    Public Sub CorteZ_GrabaCorteConVentasYRetirosYMarcaLasNotas()
        Base.Escalar("INSERT INTO CABEZAS (FOLIO, FECHA, CAJA, STATUS, TOTAL, IDCORTEZ) VALUES (7, '" & Hoy & "', 1, 'A', 300, 0)")
        Base.Escalar("INSERT INTO CABEZAS (FOLIO, FECHA, CAJA, STATUS, TOTAL, IDCORTEZ) VALUES (8, '" & Hoy & "', 1, 'A', 200, 0)")
        Base.Escalar("INSERT INTO CABEZAS (FOLIO, FECHA, CAJA, STATUS, TOTAL, IDCORTEZ) VALUES (9, '" & Hoy & "', 1, 'C', 999, 0)")
        Base.Escalar("INSERT INTO INGRESOS_EGRESOS (TIPO, CONCEPTO, IMPORTE, FECHA, CAJA, STATUS, IDCORTEZ) VALUES ('E', 'RETIRO', -120, '" & Hoy & "', 1, 'A', 0)")

        Call New Global.clsPOS.clsPOS().CorteZ(True)
        Application.DoEvents()
        Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frmCorteZ)().Last()
        Assert.Equal(Format(380.0, "#,##0.00"), Control(Of Label)(f, "lblTotal").Text)
        Control(Of Button)(f, "btnAceptar").PerformClick()

        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM CORTEZ WHERE TIPO='Z' AND CAJA=1 AND FOLIOINI=7 AND FOLIOFIN=8 AND MONTO=380")))
        Dim IDCorte As Integer = CInt(Base.Escalar("SELECT ID FROM CORTEZ"))
        Assert.Equal(0, CInt(Base.Escalar("SELECT COUNT(*) FROM CABEZAS WHERE STATUS='A' AND IDCORTEZ<>" & IDCorte)))
        Assert.Equal(IDCorte, CInt(Base.Escalar("SELECT IDCORTEZ FROM INGRESOS_EGRESOS")))
        Assert.False(New Global.clsCorte().ValidaStatusCorte(Date.Today))
    End Sub

    <Fact>
    Public Sub RetiroDeEfectivo_GrabaEgresoDeLaCaja()
        Dim f As New Global.clsPOS.frmIngresosEgresos
        f.Show()
        Control(Of ComboBox)(f, "cboTipo").SelectedIndex = 1
        Control(Of TextBox)(f, "txtConcepto").Text = "pago proveedor"
        Control(Of TextBox)(f, "txtMonto").Text = "150.5"
        Control(Of Button)(f, "btnAceptar").PerformClick()

        Assert.True(f.Ok)
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM INGRESOS_EGRESOS WHERE TIPO='E' AND CONCEPTO='PAGO PROVEEDOR' AND IMPORTE=-150.5 AND USUARIO='ADMIN' AND CAJA=1 AND IDCORTEZ=0")))
    End Sub

    ' Y cut 2019 (frmPOS2024's Corte Y, main menu Corte Y 2019): Mostrar builds the ticket from today's sales of the
    ' till and their cash, less a withdrawal; Imprimir, answered Si, records the Y cut and stamps the sales with it.
    <Fact>
    Public Sub CorteY2019_TotalizaLasVentasYAlImprimirGrabaElCorte()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "ACTIVOS", "True")
        Base.Escalar("INSERT INTO CORTEZ (FECHA, CAJA, TIPO, MONTO) VALUES ('20260101', 1, 'Z', 0)") ' an earlier cut
        Base.Escalar("INSERT INTO CABEZAS (FOLIO, FECHA, CAJA, STATUS, TOTAL, IDCORTEZ, TIPO, USUARIO) VALUES (7, '" & Hoy & "', 1, 'A', 300, 0, 'POS', 'ADMIN')")
        Base.Escalar("INSERT INTO CABEZAS (FOLIO, FECHA, CAJA, STATUS, TOTAL, IDCORTEZ, TIPO, USUARIO) VALUES (8, '" & Hoy & "', 1, 'A', 200, 0, 'POS', 'ADMIN')")
        For Each Mov As String In {"1, 'I', 'EFECT', 300, ''", "2, 'I', 'EFECT', 200, ''", "0, 'E', 'RETIRO', -100, ''"}
            Base.Escalar("INSERT INTO INGRESOS_EGRESOS (IDVENTA, TIPO, CONCEPTO, IMPORTE, REFERENCIA, FECHA, CAJA, USUARIO, STATUS, IDCORTEZ) VALUES (" & Mov & ", '" & Hoy & "', 1, 'ADMIN', 'A', 0)")
        Next
        Dim POS As New Global.clsPOS.clsPOS ' loads Conf.ini (ACTIVOS) into the POS globals
        Dim f As New Global.clsPOS.frmCorteY2019
        f.Show()
        Control(Of Button)(f, "btnMostrar").PerformClick()
        Dim Lineas As String = String.Join(vbLf, Control(Of ListBox)(f, "lstImprimir").Items.Cast(Of Object)())
        Assert.Contains("TOTAL DE VENTAS: 500.00", Lineas)
        Assert.Matches("TOTAL EN CAJA +400.00", Lineas)

        Contestando(Sub() Control(Of Button)(f, "btnImprimir").PerformClick())
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM CORTEZ WHERE TIPO='Y' AND FOLIOINI=7 AND FOLIOFIN=8 AND MONTO=500")))
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM CABEZAS WHERE IDCORTEZ=(SELECT ID FROM CORTEZ WHERE TIPO='Y')")))
    End Sub

    ' With no ACTIVOS key in Conf.ini (the POS parameters never saved), the POS globals take the default every cut
    ' reads (active sales), so Corte Y 2019 stamps the same sales it totals.
    <Fact>
    Public Sub CorteY2019_SinParametrosPOSTomaLasVentasActivas()
        Dim Conf As String = IO.Path.Combine(BaseDePrueba.Carpeta, "Conf.ini")
        IO.File.WriteAllLines(Conf, IO.File.ReadAllLines(Conf).Where(Function(l) Not l.StartsWith("ACTIVOS=")))
        Dim POS As New Global.clsPOS.clsPOS
        Dim f As New Global.clsPOS.frmCorteY2019
        f.Show()
        Assert.True(Control(Of CheckBox)(f, "chkActivos").Checked)
    End Sub

    ' Y cut 2019's Mail button sends the cut's HTML mail to the host and port of Conf.ini [MAIL] SERVIDOR/PUERTO/SSL
    ' (the mail stand-in tests/run.sh starts), not to the fixed outside host of the account.
    <Fact>
    Public Sub CorteY2019_EnviaElCorteAlServidorDeMail()
        Dim Puerto As String = Environment.GetEnvironmentVariable("STANDIN_SMTP_PORT")
        Dim Buzon As String = Environment.GetEnvironmentVariable("STANDIN_SMTP_DIR")
        If String.IsNullOrEmpty(Puerto) OrElse String.IsNullOrEmpty(Buzon) Then Throw New InvalidOperationException("STANDIN_SMTP_PORT/STANDIN_SMTP_DIR no están definidos: inicie el servidor de correo de prueba")
        Dim Para As String = "corte." & Guid.NewGuid().ToString("N").Substring(0, 6) & "@correo.example"
        For Each Clave In {"DATOS|CORREO|True", "DATOS|ACTIVOS|True", "CORREOCORTE|CORREOCORTE|True", "CORREOCORTE|USUARIO|cortes", "CORREOCORTE|ENVIARA|" & Para,
                           "MAIL|SERVIDOR|127.0.0.1", "MAIL|PUERTO|" & Puerto, "MAIL|SSL|False"}
            Dim v = Clave.Split("|"c)
            BaseDePrueba.EscribeIni("Conf.ini", v(0), v(1), v(2))
        Next
        Base.Escalar("INSERT INTO CABEZAS (FOLIO, FECHA, CAJA, STATUS, TOTAL, IDCORTEZ, TIPO, USUARIO) VALUES (7, '" & Hoy & "', 1, 'A', 300, 0, 'POS', 'ADMIN')")
        Base.Escalar("INSERT INTO PARTIDAS (IDVENTA, CODIGO, CANTIDAD, COSTO, PRECIO_POLITICA) SELECT ID, 'X', 1, 100, 300 FROM CABEZAS WHERE FOLIO=7")
        Dim POS As New Global.clsPOS.clsPOS
        Dim f As New Global.clsPOS.frmCorteY2019
        f.Show()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CORREO", "False") ' the other cuts' tests send no mail
        Control(Of Button)(f, "btnMostrar").PerformClick()
        Contestando(Sub() Control(Of Button)(f, "btnMail").PerformClick())

        Dim Correo As String = IO.Directory.GetFiles(IO.Path.Combine(Buzon, "new")).Select(Function(x) IO.File.ReadAllText(x)).Single(Function(x) x.Contains("To: " & Para))
        Dim Cuerpo As String = Text.Encoding.UTF8.GetString(Convert.FromBase64String(Correo.Substring(Correo.IndexOf(vbLf & vbLf) + 2).Replace(vbLf, "").Replace(vbCr, "")))
        Assert.Contains("cortes@gmail.com", Correo)
        Assert.Matches("TOTAL DE VENTAS.*300\.00", Cuerpo)
    End Sub

    ' Y cut 2020 of a cashier without the blind cut (access 670), with Conf.ini ACTIVOS and PAGADOS both False (no status
    ' box checked): Imprimir, answered Si, records the cut and stamps the day's sales of the till with it.
    <Fact>
    Public Sub CorteY2020_SinActivosNiPagadosMarcaLasVentasConElCorte()
        For Each Clave In {"Conf.ini|DATOS|ACTIVOS|False", "Conf.ini|DATOS|PAGADOS|False", "Conf.ini|DATOS|CORTECIEGO|False", "Conf.ini|CORREOCORTE|ENVIARA|", "Sesion.ini|SESION|ACCESO|"}
            Dim v = Clave.Split("|"c)
            BaseDePrueba.EscribeIni(v(0), v(1), v(2), v(3))
        Next
        Base.Escalar("INSERT INTO CABEZAS (FOLIO, FECHA, CAJA, STATUS, TOTAL, IDCORTEZ, TIPO, USUARIO) VALUES (7, '" & Hoy & "', 1, 'A', 300, 0, 'POS', 'ADMIN')")
        Try
            Dim POS As New Global.clsPOS.clsPOS ' loads Conf.ini (ACTIVOS, PAGADOS) into the POS globals
            Dim f As New Global.clsPOS.frmCorteY2020
            f.Show()
            Control(Of Button)(f, "btnMostrar").PerformClick()
            Contestando(Sub() Control(Of Button)(f, "btnImprimir").PerformClick())
        Finally
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "ACTIVOS", "True")
            BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", CStr(Base.Escalar("SELECT ACCESOS FROM USUARIOS WHERE LOGIN='ADMIN'")))
        End Try
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM CABEZAS WHERE IDCORTEZ=(SELECT ID FROM CORTEZ WHERE TIPO='Y')")))
    End Sub

    ' Y cut 2020 with [CORREOCORTE] ENVIARA: Imprimir, answered Si, mails the cut from the account saved in [CORREOCORTE]
    ' (USUARIO @ CUENTA, as frmCorreo writes it), through the EASendMail stand-in to the mail stand-in.
    <Fact>
    Public Sub CorteY2020_EnviaElCorteDesdeLaCuentaGuardada()
        Dim Puerto As String = Environment.GetEnvironmentVariable("STANDIN_SMTP_PORT")
        Dim Buzon As String = Environment.GetEnvironmentVariable("STANDIN_SMTP_DIR")
        If String.IsNullOrEmpty(Puerto) OrElse String.IsNullOrEmpty(Buzon) Then Throw New InvalidOperationException("STANDIN_SMTP_PORT/STANDIN_SMTP_DIR no están definidos: inicie el servidor de correo de prueba")
        Dim Para As String = "cajas." & Guid.NewGuid().ToString("N").Substring(0, 6) & "@correo.example"
        For Each Clave In {"Conf.ini|DATOS|ACTIVOS|True", "Conf.ini|DATOS|PAGADOS|False", "Conf.ini|DATOS|CORTECIEGO|False", "Conf.ini|DATOS|PRIMO|False", "Conf.ini|CORREOCORTE|ENVIARA|" & Para,
                           "Conf.ini|CORREOCORTE|CUENTA|gmail.com", "Conf.ini|CORREOCORTE|USUARIO|tienda", "Conf.ini|CORREOCORTE|CONTRASEÑA|x", "Sesion.ini|SESION|ACCESO|"}
            Dim v = Clave.Split("|"c)
            BaseDePrueba.EscribeIni(v(0), v(1), v(2), v(3))
        Next
        Base.Escalar("INSERT INTO CABEZAS (FOLIO, FECHA, CAJA, STATUS, TOTAL, IDCORTEZ, TIPO, USUARIO, CLIENTE, FORMA_PAGO) VALUES (7, '" & Hoy & "', 1, 'A', 300, 0, 'POS', 'ADMIN', 'MOSTR', 'EFECT')")
        Environment.SetEnvironmentVariable("EASENDMAIL_SERVIDOR", "127.0.0.1:" & Puerto)
        Try
            Dim POS As New Global.clsPOS.clsPOS
            Dim f As New Global.clsPOS.frmCorteY2020
            f.Show()
            Control(Of Button)(f, "btnMostrar").PerformClick()
            Contestando(Sub() Control(Of Button)(f, "btnImprimir").PerformClick())
        Finally
            Environment.SetEnvironmentVariable("EASENDMAIL_SERVIDOR", Nothing)
            BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", CStr(Base.Escalar("SELECT ACCESOS FROM USUARIOS WHERE LOGIN='ADMIN'")))
        End Try
        Dim Correo As String = IO.Directory.GetFiles(IO.Path.Combine(Buzon, "new")).Select(Function(x) IO.File.ReadAllText(x)).Single(Function(x) x.Contains("To: " & Para))
        Assert.Contains("From: tienda@gmail.com", Correo)
    End Sub

    ' Y cut 2021 (frmPOS2024's Corte Y with Conf.ini CORTE2021): the cut shows as the form loads and its mail button
    ' sends the lines to [CORREOCORTE] ENVIARA through the SMTP server of [DATOS] SMTP/SMTPPUERTO (the mail stand-in
    ' tests/run.sh starts).
    <Fact>
    Public Sub CorteY2021_EnviaElCortePorCorreo()
        Dim Puerto As String = Environment.GetEnvironmentVariable("STANDIN_SMTP_PORT")
        Dim Buzon As String = Environment.GetEnvironmentVariable("STANDIN_SMTP_DIR")
        If String.IsNullOrEmpty(Puerto) OrElse String.IsNullOrEmpty(Buzon) Then Throw New InvalidOperationException("STANDIN_SMTP_PORT/STANDIN_SMTP_DIR no están definidos: inicie el servidor de correo de prueba")
        Dim Para As String = "gerente." & Guid.NewGuid().ToString("N").Substring(0, 6) & "@correo.example"
        BaseDePrueba.EscribeIni("Conf.ini", "CORREOCORTE", "ENVIARA", Para)
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "SMTP", "127.0.0.1")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "SMTPPUERTO", Puerto)
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "ACTIVOS", "True")
        Base.Escalar("INSERT INTO CABEZAS (FOLIO, FECHA, CAJA, STATUS, TOTAL, IDCORTEZ, TIPO, USUARIO, CLIENTE) VALUES (7, '" & Hoy & "', 1, 'A', 300, 0, 'POS', 'ADMIN', 'MOSTR')")
        Base.Escalar("INSERT INTO INGRESOS_EGRESOS (IDVENTA, TIPO, CONCEPTO, IMPORTE, REFERENCIA, OBSERVACIONES, FECHA, CAJA, USUARIO, STATUS, IDCORTEZ) VALUES (1, 'I', 'EFECT', 300, '', '', '" & Hoy & "', 1, 'ADMIN', 'A', 0)")
        Base.Escalar("INSERT INTO INGRESOS_EGRESOS (IDVENTA, TIPO, CONCEPTO, IMPORTE, REFERENCIA, OBSERVACIONES, FECHA, CAJA, USUARIO, STATUS, IDCORTEZ) VALUES (0, 'E', 'RETIRO', -100, '', '', '" & Hoy & "', 1, 'ADMIN', 'A', 0)")
        Dim POS As New Global.clsPOS.clsPOS ' loads Conf.ini into the POS globals
        Dim f As New Global.clsPOS.frmCorteY2021
        f.Show()
        Contestando(Sub() Control(Of Button)(f, "btnMail").PerformClick())

        Dim Correo As String = IO.Directory.GetFiles(IO.Path.Combine(Buzon, "new")).Select(Function(x) IO.File.ReadAllText(x)).Single(Function(x) x.Contains("To: " & Para))
        Dim Cuerpo As String = Text.Encoding.UTF8.GetString(Convert.FromBase64String(Correo.Substring(Correo.IndexOf(vbLf & vbLf) + 2).Replace(vbLf, "").Replace(vbCr, "")))
        Assert.Contains("VENTAS TOTALES: 300.00", Cuerpo)
        Assert.Matches("RETIRO +-100.00", Cuerpo)
    End Sub

    ' Z cut 2019 (frmPOS2024's Corte Z, main menu Corte Z 2019): Mostrar lists the day's Y cuts; Imprimir, answered Si,
    ' records the Z cut with their total.
    <Fact>
    Public Sub CorteZ2019_SumaLosCortesYDelDiaYAlImprimirGrabaElCierre()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "ACTIVOS", "True")
        For Each Y As String In {"1, 7, 300", "2, 8, 200"}
            Dim v() As String = Y.Split(","c)
            Base.Escalar("INSERT INTO CORTEZ (FECHA, HORA, USUARIO, CAJA, FOLIOINI, FOLIOFIN, TIPO, MONTO) VALUES ('" & Hoy & "', '10:00:00', 'ADMIN', 1, " & v(1) & ", " & v(1) & ", 'Y', " & v(2) & ")")
            Base.Escalar("INSERT INTO CABEZAS (FOLIO, FECHA, CAJA, STATUS, TOTAL, IDCORTEZ, CORTEZ, TIPO, USUARIO) VALUES (" & v(1) & ", '" & Hoy & "', 1, 'A', " & v(2) & ", " & v(0) & ", 1, 'POS', 'ADMIN')")
        Next
        Dim POS As New Global.clsPOS.clsPOS ' loads Conf.ini (ACTIVOS) into the POS globals
        Dim f As New Global.clsPOS.frmCorteZ2019
        f.Show()
        Control(Of Button)(f, "btnRefresh").PerformClick()
        Contestando(Sub() Control(Of Button)(f, "btnImprimir").PerformClick())

        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM CORTEZ WHERE TIPO='Z' AND FOLIOINI=7 AND FOLIOFIN=8 AND MONTO=500")))
    End Sub

    ' A Y cut that took no ticket (only a return, or one whose update failed) is listed with the others: Mostrar ends.
    <Fact>
    Public Sub CorteZ2019_CorteYSinTicketsSeListaConLosDemas()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "ACTIVOS", "True")
        Base.Escalar("INSERT INTO CORTEZ (FECHA, HORA, USUARIO, CAJA, FOLIOINI, FOLIOFIN, TIPO, MONTO) VALUES ('" & Hoy & "', '10:00:00', 'ADMIN', 1, 7, 7, 'Y', 300)")
        Base.Escalar("INSERT INTO CABEZAS (FOLIO, FECHA, CAJA, STATUS, TOTAL, IDCORTEZ, CORTEZ, TIPO, USUARIO) VALUES (7, '" & Hoy & "', 1, 'A', 300, 1, 1, 'POS', 'ADMIN')")
        Base.Escalar("INSERT INTO CORTEZ (FECHA, HORA, USUARIO, CAJA, FOLIOINI, FOLIOFIN, TIPO, MONTO) VALUES ('" & Hoy & "', '11:00:00', 'ADMIN', 1, 0, 0, 'Y', 0)")
        Dim POS As New Global.clsPOS.clsPOS
        Dim f As New Global.clsPOS.frmCorteZ2019
        f.Show()
        BaseDePrueba.CerrandoMensajes(Sub() Control(Of Button)(f, "btnRefresh").PerformClick())

        Assert.Equal(2, Control(Of ListBox)(f, "lstImprimir").Items.Cast(Of Object).Count(Function(x) CStr(x).StartsWith("IDCORTE")))
    End Sub

    <Fact>
    Public Sub CorteZ2019_ConVentasSinCorteYNoCierra()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "ACTIVOS", "True")
        Base.Escalar("INSERT INTO CABEZAS (FOLIO, FECHA, CAJA, STATUS, TOTAL, IDCORTEZ, TIPO, USUARIO) VALUES (9, '" & Hoy & "', 1, 'A', 50, 0, 'POS', 'ADMIN')")
        Dim POS As New Global.clsPOS.clsPOS
        Dim f As New Global.clsPOS.frmCorteZ2019
        f.Show()
        Dim Mensajes As Integer = BaseDePrueba.CerrandoMensajes(Sub() Control(Of Button)(f, "btnRefresh").PerformClick())

        Assert.True(Mensajes > 0)
        Assert.Equal(0, CInt(Base.Escalar("SELECT COUNT(*) FROM CORTEZ")))
    End Sub

    ' Cut history (main menu Historial de cortes Z, clsPOS.ReporteCorteZ): this month's cuts, newest first.
    <Fact>
    Public Sub HistoriaDeCortes_ListaLosCortesDelMes()
        Base.Escalar("INSERT INTO CORTEZ (FECHA, CAJA, TIPO, MONTO) VALUES ('" & Hoy & "', 1, 'Y', 120)")
        Base.Escalar("INSERT INTO CORTEZ (FECHA, CAJA, TIPO, MONTO) VALUES ('" & Hoy & "', 1, 'Z', 120)")
        Dim f As New Global.clsPOS.frmHistoriaCorteZ
        f.Show()
        Dim Grid As DataGridView = Control(Of DataGridView)(f, "Grid")
        Assert.Equal({"Z", "Y"}, Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("TIPO").Value)).ToArray())
    End Sub

    ' Cancelled notes (main menu Notas canceladas, clsPOS.Eliminadas): only the notes of status C.
    <Fact>
    Public Sub NotasCanceladas_ListaSoloLasCanceladas()
        Base.Escalar("INSERT INTO CABEZAS (FOLIO, FECHA, CAJA, STATUS, TOTAL, IDCORTEZ) VALUES (7, '" & Hoy & "', 1, 'A', 300, 0)")
        Base.Escalar("INSERT INTO CABEZAS (FOLIO, FECHA, CAJA, STATUS, TOTAL, IDCORTEZ) VALUES (8, '" & Hoy & "', 1, 'C', 200, 0)")
        Dim f As New Global.clsPOS.frmListadoCancelados
        f.Show()
        Dim Grid As DataGridView = Control(Of DataGridView)(f, "Grid")
        Assert.Equal({8}, Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells("FOLIO").Value)).ToArray())
    End Sub

    ' POS parameters (main menu Parametros, clsPOS.Parametros): Aceptar writes the switches to Conf.ini once the ticket
    ' format file of each POS document exists (Formatos\Ticket.fid by default).
    <Fact>
    Public Sub ParametrosPOS_GrabaLosTicketsDelCorteEnConfIni()
        Dim Formato As String = IO.Path.Combine(BaseDePrueba.Carpeta, "Formatos", "Ticket.fid")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Formato))
        IO.File.WriteAllText(Formato, "")
        Dim f As New Global.clsPOS.frmParametrosPOS
        f.Show()
        Control(Of RadioButton)(f, "optPagados").Checked = True
        Contestando(Sub() Control(Of Button)(f, "btnAceptar").PerformClick())

        Dim Conf As New ClsIni With {.FileName = IO.Path.Combine(BaseDePrueba.Carpeta, "Conf.ini")}
        Assert.Equal("True", Conf.GetString("DATOS", "PAGADOS", ""))
        Assert.Equal("False", Conf.GetString("DATOS", "ACTIVOS", ""))
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "ACTIVOS", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PAGADOS", "False")
    End Sub

    ' The ticket settings (frmTicket, the 2020 POS parameters' Conf ticket): the 58mm ticket chosen and saved is the one
    ' the settings show when opened again.
    <Fact>
    Public Sub ConfTicket_ElPapelGrabadoSeMuestraAlAbrirDeNuevo()
        BaseDePrueba.EscribeIni("DatosTicket.ini", "DATOS", "TIPO", "1")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CARACTERES", "40")
        Try
            Dim f As New Global.clsPOS.frmTicket
            f.Show()
            Control(Of ComboBox)(f, "cboTipo").SelectedIndex = 1
            Control(Of Button)(f, "btnAceptar").PerformClick()
            f.Close()
            Dim g As New Global.clsPOS.frmTicket
            g.Show()
            Assert.Equal(1, Control(Of ComboBox)(g, "cboTipo").SelectedIndex)
        Finally
            ' The other tickets of these tests print with DatosTicket.ini's defaults.
            IO.File.Delete(IO.Path.Combine(BaseDePrueba.Carpeta, "DatosTicket.ini"))
        End Try
    End Sub

    ' Answers Si to every question the action asks (clsMensaje's frmMensaje) and closes any other dialog.
    Friend Shared Sub Contestando(ByVal Accion As Action)
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If F.Name = "frmMensaje" Then
                                               DirectCast(F.Controls.Find("btnSi", True)(0), Button).PerformClick()
                                               If F.Visible Then F.Close()
                                           ElseIf F.Modal Then
                                               F.Close()
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            Accion()
        End Using
    End Sub

    ' The Altalix Z cut (ALTALIX, with TABERNA) shown with a user's shift still uncut: GRAN TOTAL VENTAS is the Y cuts'
    ' VENTA TOTAL plus the pending sales, each sale counted once.
    <Fact>
    Public Sub CorteZAltalix_ConTurnoPendienteSumaCadaVentaUnaVez()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "ALTALIX", "1")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TABERNA", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TOTALESXLINEA", "False")
        Try
            Base.Escalar("INSERT INTO CORTEZ (FECHA, HORA, USUARIO, CAJA, FOLIOINI, FOLIOFIN, MONTO, TIPO) VALUES ('" & Hoy & "', '" & Hoy & "', 'ADMIN', 1, 7, 7, 300, 'Y')")
            Base.Escalar("INSERT INTO CABEZAS (TIPO, FOLIO, FECHA, CAJA, USUARIO, CLIENTE, STATUS, TOTAL, IDCORTEZ) VALUES ('PUBLICO', 7, '" & Hoy & "', 1, 'ADMIN', 'MOSTR', 'A', 300, 1)")
            Base.Escalar("INSERT INTO INGRESOS_EGRESOS (TIPO, CONCEPTO, IMPORTE, IDVENTA, REFERENCIA, FECHA, USUARIO, CAJA, STATUS, IDCORTEZ) VALUES ('I', 'EFECT', 300, 1, 'PUBLICO-7', '" & Hoy & "', 'ADMIN', 1, 'A', 1)")
            ' CAJERO2's sale of 200, paid in cash, has no Y cut yet.
            Base.Escalar("INSERT INTO CABEZAS (TIPO, FOLIO, FECHA, CAJA, USUARIO, CLIENTE, STATUS, TOTAL, IDCORTEZ) VALUES ('PUBLICO', 8, '" & Hoy & "', 1, 'CAJERO2', 'MOSTR', 'A', 200, 0)")
            Base.Escalar("INSERT INTO INGRESOS_EGRESOS (TIPO, CONCEPTO, IMPORTE, IDVENTA, REFERENCIA, FECHA, USUARIO, CAJA, STATUS, IDCORTEZ) VALUES ('I', 'EFECT', 200, 2, 'PUBLICO-8', '" & Hoy & "', 'CAJERO2', 1, 'A', 0)")

            Call New Global.clsPOS.clsPOS().CorteZ(True)
            Dim f = Application.OpenForms.OfType(Of Global.clsPOS.frmCorteAltalix)().Last()
            ' Mostrar asks whether to show the pending shifts: Yes.
            Using Reloj As New Timer With {.Interval = 200}
                AddHandler Reloj.Tick, Sub()
                                           For Each M As Form In Application.OpenForms.Cast(Of Form).ToList()
                                               If M.GetType().Name = "MessageBoxForm" Then
                                                   Dim Si = Todos(M).OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes" OrElse b.Text.Replace("&", "") = "Sí")
                                                   If Si IsNot Nothing Then Si.PerformClick() Else M.Close()
                                               ElseIf M.Modal Then
                                                   M.Close()
                                               End If
                                           Next
                                       End Sub
                Reloj.Start()
                Control(Of Button)(f, "btnRefresh").PerformClick()
            End Using
            Dim Lineas = Control(Of ListBox)(f, "lstImprimir").Items.Cast(Of Object).Select(Function(l) CStr(l)).ToList()
            Assert.Equal("GRAN TOTAL VENTAS: " & Format(500.0, "#,##0.00"), Lineas.Single(Function(l) l.StartsWith("GRAN TOTAL VENTAS")))
        Finally
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "ALTALIX", "0")
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TABERNA", "False")
        End Try
    End Sub

    Private Shared Function Todos(ByVal c As Windows.Forms.Control) As IEnumerable(Of Windows.Forms.Control)
        Return c.Controls.Cast(Of Windows.Forms.Control).SelectMany(Function(h) {h}.Concat(Todos(h)))
    End Function
End Class
