' Each test builds its own temporary folder holding an empty Factura.rpt and a CFDI.xml exported
' from the invoice rows it inserts, and points the company's RUTAXML in Conf.ini at that folder.
' Conduce runs the library call, whose forms are modal, while a timer looks at the topmost visible
' form on every tick. Message forms are read and closed, any other form goes to the test's step,
' and after 30 seconds every form is closed so a stuck dialog cannot hang the run. Because a step
' runs again on each tick, the steps keep flags between calls. The mail tests also set Conf.ini
' for SMTP and then look for the message in the maildir.
Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

' The print library as the invoicing calls it: an invoice of 010 (FACTURAS_CAB) stamped into CFDI/CFDI_PART, its data
' written to XML, then clsReportesImpresiones opens frmContenedor (preview, PDF, XML, mail) or frmImprimir (barcode).
' Mail goes to the local SMTP stand-in whose port and maildir tests/run.sh gives in STANDIN_SMTP_PORT/STANDIN_SMTP_DIR.
Public Class ReportesImpresionesTests
    ''' <summary>
    ''' Each test instance gets its own BaseDePrueba, and the constructor connects to it through
    ''' Cadena.
    ''' </summary>
    Private ReadOnly Db As New BaseDePrueba()
    ''' <summary>
    ''' A fresh folder per instance keeps a PDF or XML left by one test from satisfying another
    ''' test's File.Exists checks.
    ''' </summary>
    Private ReadOnly Carpeta As String = Path.Combine(Path.GetTempPath(), "rpt" & Guid.NewGuid().ToString("N").Substring(0, 8))
    Private ReadOnly Formato As String = Path.Combine(Carpeta, "Factura.rpt")
    Private ReadOnly DatosXml As String = Path.Combine(Carpeta, "CFDI.xml")
    Private Const XmlTimbrado As String = "<cfdi:Comprobante Serie=""A"" Folio=""125"" Total=""1160.00"" />"

    Public Sub New()
        Directory.CreateDirectory(Carpeta)
        ' A zero-length file is written so that the format path exists, as opposed to the missing
        ' NoEsta.rpt used by Formato_QueNoExisteLoDiceYNoAbreLaPrevista.
        File.WriteAllText(Formato, "")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "RFC", "XAXX010101000")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "NOMBREEMPRESA", "EMPRESA DE PRUEBA")
        ' The section name is EMPRESA followed by the RFC written above, and the files the tests
        ' expect, A125.pdf and A125.xml, are looked for in this folder.
        BaseDePrueba.EscribeIni("Conf.ini", "EMPRESAXAXX010101000", "RUTAXML", Carpeta)
        Using Cn As New SqlConnection(Db.Cadena)
            Cn.Open()
            ' Ejecuta binds its single value as @f, which here is the date and in the next
            ' statement is the stamped XML.
            Ejecuta(Cn, "INSERT INTO FACTURAS_CAB (TD, SERIE, FOLIO, CLIENTE, FECHA, TOTAL) VALUES ('FAC', 'A', 125, 'C1', @f, 1160)", Now)
            Ejecuta(Cn, "INSERT INTO CFDI (TIPOCOMPROBANTE, SERIE, FOLIO, CLIENTE, RECEPRFC, RECEPNOMBRE, TOTAL, XML) VALUES ('I', 'A', 125, 'C1', 'XEXX010101000', 'CLIENTE UNO', 1160, @f)", XmlTimbrado)
            ' IDCFDI 1 links this line to the CFDI row above, and the second SELECT below reads
            ' lines by the same id.
            Ejecuta(Cn, "INSERT INTO CFDI_PART (IDCFDI, CODIGO, DESCRIPCION, CANTIDAD, PRECIOUNISD, IMPORTESD) VALUES (1, 'P1', 'TORNILLO', 10, 100, 1000)", Nothing)
            ' The data file the invoice hands to the library: the CFDI head and its lines, schema included.
            Dim Ds As New DataSet
            ' Two SELECTs in one command fill two tables, named Table and Table1, which are
            ' renamed just after.
            Dim Da As New SqlDataAdapter("SELECT * FROM CFDI WHERE SERIE='A' AND FOLIO=125; SELECT * FROM CFDI_PART WHERE IDCFDI=1", Cn)
            Da.Fill(Ds)
            Ds.Tables(0).TableName = "CABEZA"
            Ds.Tables(1).TableName = "PARTIDAS"
            ' WriteSchema stores the column types with the data, so a reader of the file rebuilds
            ' the same typed tables.
            Ds.WriteXml(DatosXml, XmlWriteMode.WriteSchema)
        End Using
    End Sub

    Private Shared Sub Ejecuta(ByVal Cn As SqlConnection, ByVal Sql As String, ByVal Valor As Object)
        Using Cmd As New SqlCommand(Sql, Cn)
            ' When no value is given, no parameter is added, so the statement must not use @f.
            If Valor IsNot Nothing Then Cmd.Parameters.AddWithValue("@f", Valor)
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Function Control(Of T As Windows.Forms.Control)(ByVal f As Form, ByVal Nombre As String) As T
        Return DirectCast(f.Controls.Find(Nombre, True)(0), T)
    End Function

    ''' <summary>
    ''' Runs Accion (which opens modal forms) while Paso is called every 200 ms with the open form on top; the texts of
    ''' the messages (frmMensaje) shown meanwhile are returned, each message closed. After 30 s every form is closed.
    ''' </summary>
    Private Shared Function Conduce(ByVal Accion As Action, ByVal Paso As Action(Of Form)) As List(Of String)
        Dim Mensajes As New List(Of String)
        Dim Inicio As Date = Now
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       ' Only visible forms count, and the last one opened is
                                       ' taken as the form on top.
                                       Dim Abiertas = Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).ToList()
                                       If Abiertas.Count = 0 Then Return
                                       Dim Arriba As Form = Abiertas.Last()
                                       ' Message forms are never passed to Paso. Closing them lets
                                       ' the library's code that showed them carry on.
                                       If Arriba.Name = "frmMensaje" Then
                                           Mensajes.Add(Control(Of Label)(Arriba, "lblMensaje").Text)
                                           Arriba.Close()
                                       ElseIf (Now - Inicio).TotalSeconds > 30 Then
                                           Abiertas.ForEach(Sub(x) x.Close())
                                       Else
                                           ' Posted, so that a modal form Paso opens does not hold up this timer.
                                           Arriba.BeginInvoke(Sub() Paso(Arriba))
                                       End If
                                   End Sub
            Reloj.Start()
            ' Accion runs on this thread, and the ticks are handled inside the modal loops its
            ' forms run, so the timer has to be started before it. Disposing the timer afterwards
            ' stops any further ticks.
            Accion()
        End Using
        Return Mensajes
    End Function

    Private Function NuevoReporte() As ReportesImpresiones.clsReportesImpresiones
        Dim Rep As New ReportesImpresiones.clsReportesImpresiones
        Rep.Exportar = True
        Rep.EmailCliente = "cliente@correo.example"
        ' Serie A and Folio 125 match the inserted rows, and the output files the tests expect are
        ' named from them: A125.pdf and A125.xml.
        Rep.Serie = "A"
        Rep.Folio = 125
        Rep.Monto = 1160
        Rep.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.CFDI
        Return Rep
    End Function

    <Fact>
    Public Sub Cfdi_SeMuestraYDejaSuPdfYSuXmlEnRutaXml()
        Dim Pdf As String = Path.Combine(Carpeta, "A125.pdf")
        Dim Paginas As Integer = 0
        Conduce(Sub() NuevoReporte().SeleccionFormato(Formato, DatosXml),
                Sub(f)
                    ' Paso runs on every tick while the preview is on top, and waiting until the
                    ' PDF exists means the export has finished before the form is read and closed.
                    If f.Name = "frmContenedor" AndAlso File.Exists(Pdf) Then
                        ' More than zero sections shows that a report definition was loaded into
                        ' the viewer.
                        Paginas = DirectCast(Control(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(f, "CrystalReportViewer1").ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument).ReportDefinition.Sections.Count
                        ' The saved XML is then compared with the exact text stored in CFDI.XML.
                        Control(Of Button)(f, "btnXML").PerformClick()
                        f.Close()
                    End If
                End Sub)

        Assert.True(Paginas > 0)
        ' "%PDF" is the signature at the start of every PDF file.
        Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(File.ReadAllBytes(Pdf), 0, 4))
        Assert.Equal(XmlTimbrado, File.ReadAllText(Path.Combine(Carpeta, "A125.xml")))
    End Sub

    <Fact>
    Public Sub Formato_QueNoExisteLoDiceYNoAbreLaPrevista()
        Dim Abiertas As New List(Of String)
        Dim Vistos = Conduce(Sub() NuevoReporte().SeleccionFormato(Path.Combine(Carpeta, "NoEsta.rpt"), DatosXml),
                             Sub(f) Abiertas.Add(f.Name))

        Assert.Equal({"No se encontró el archivo de formato de impresion."}, Vistos)
        Assert.Empty(Abiertas)
    End Sub

    ' Conf.ini [MAIL] USAR=hotmail sends by SMTP; SERVIDOR/PUERTO/SSL point it at the stand-in.
    Private Shared Function BuzonSmtp() As String
        Dim Puerto As String = Environment.GetEnvironmentVariable("STANDIN_SMTP_PORT")
        Dim Buzon As String = Environment.GetEnvironmentVariable("STANDIN_SMTP_DIR")
        ' Failing here gives a clear reason instead of a test that waits for mail which never
        ' arrives.
        If String.IsNullOrEmpty(Puerto) OrElse String.IsNullOrEmpty(Buzon) Then Throw New InvalidOperationException("STANDIN_SMTP_PORT/STANDIN_SMTP_DIR no están definidos: inicie el servidor de correo de prueba")
        BaseDePrueba.EscribeIni("Conf.ini", "MAIL", "USAR", "hotmail")
        BaseDePrueba.EscribeIni("Conf.ini", "MAIL", "SERVIDOR", "127.0.0.1")
        BaseDePrueba.EscribeIni("Conf.ini", "MAIL", "PUERTO", Puerto)
        BaseDePrueba.EscribeIni("Conf.ini", "MAIL", "SSL", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "GMAIL", "CUENTA", "facturas@empresa.example")
        BaseDePrueba.EscribeIni("Conf.ini", "GMAIL", "PASSWORD", "x")
        ' A maildir delivers new messages into its "new" subfolder.
        Return Path.Combine(Buzon, "new")
    End Function

    Private Shared Function CorreosA(ByVal Buzon As String, ByVal Para As String) As List(Of String)
        If Not Directory.Exists(Buzon) Then Return New List(Of String)
        ' A message counts only if it has a "To: " header for this exact recipient.
        Return Directory.GetFiles(Buzon).Select(Function(x) File.ReadAllText(x)).Where(Function(x) x.Contains("To: " & Para)).ToList()
    End Function

    <Fact>
    Public Sub Mail_EnviaElCfdiConSuPdfYSuXmlAlCliente()
        Dim Buzon As String = BuzonSmtp()
        ' The random part makes the recipient unique, so messages left in the maildir by earlier
        ' runs are not counted.
        Dim Para As String = "cliente." & Guid.NewGuid().ToString("N").Substring(0, 6) & "@correo.example"
        Dim Pdf As String = Path.Combine(Carpeta, "A125.pdf")
        Dim Pedido As Boolean = False
        Dim Rep = NuevoReporte()
        Rep.EmailCliente = Para
        Dim Vistos = Conduce(Sub() Rep.SeleccionFormato(Formato, DatosXml),
                             Sub(f)
                                 If f.Name = "frmContenedor" AndAlso File.Exists(Pdf) Then
                                     ' On a single-line If both statements are conditional: once
                                     ' mail has been requested, the next time the preview is on
                                     ' top it is closed.
                                     If Pedido Then f.Close() : Return
                                     Pedido = True
                                     Control(Of Button)(f, "btnXML").PerformClick()
                                     ' The XML is written before mail is requested, and the
                                     ' message is then expected to carry both A125.pdf and
                                     ' A125.xml.
                                     Control(Of Button)(f, "btnMail").PerformClick()
                                 ElseIf f.Name = "frmPrevistaMail" Then
                                     Control(Of Button)(f, "btnEnviar").PerformClick()
                                 End If
                             End Sub)

        Assert.Equal({"Correo enviado con éxito"}, Vistos)
        ' Assert.Single fails on zero or on several matches and otherwise returns the one message.
        Dim Correo As String = Assert.Single(CorreosA(Buzon, Para))
        Assert.Contains("Subject: Comprobante Fiscal Digital por Internet", Correo)
        Assert.Contains("name=A125.pdf", Correo)
        Assert.Contains("name=A125.xml", Correo)
    End Sub

    <Fact>
    Public Sub Mail_SinCorreoDelClienteLoPideYNoEnvia()
        Dim Buzon As String = BuzonSmtp()
        Dim Rep = NuevoReporte()
        Rep.EmailCliente = ""
        Dim Pdf As String = Path.Combine(Carpeta, "A125.pdf")
        Dim Pedido As Boolean = False
        ' The file count before the action is compared at the end, so an unchanged count means
        ' nothing was delivered.
        Dim Antes As Integer = If(Directory.Exists(Buzon), Directory.GetFiles(Buzon).Length, 0)
        Dim Vistos = Conduce(Sub() Rep.SeleccionFormato(Formato, DatosXml),
                             Sub(f)
                                 If f.Name = "frmContenedor" AndAlso File.Exists(Pdf) Then
                                     If Pedido Then f.Close() : Return
                                     Pedido = True
                                     Control(Of Button)(f, "btnMail").PerformClick()
                                 ElseIf f.Name = "frmPrevistaMail" Then
                                     ' The Tag marks the mail preview as already tried. The first
                                     ' tick sends with no recipient, and a later tick, after the
                                     ' message has been closed, closes the preview instead of
                                     ' sending again.
                                     If Control(Of TextBox)(f, "txtPara").Tag Is Nothing Then
                                         Control(Of TextBox)(f, "txtPara").Tag = "visto"
                                         Control(Of Button)(f, "btnEnviar").PerformClick()
                                     Else
                                         Control(Of Button)(f, "btnCerrar").PerformClick()
                                     End If
                                 End If
                             End Sub)

        Assert.Equal({"Debes especificar el Correo Electrónico del cliente."}, Vistos)
        Assert.Equal(Antes, If(Directory.Exists(Buzon), Directory.GetFiles(Buzon).Length, 0))
    End Sub

    <Fact>
    Public Sub Imprimir_RemisionConCodigoDeBarrasDeLaReferencia()
        ' The layout's data file where the caller leaves it: XML\Factura.xml at the root of the program's drive.
        Dim Raiz As String = Path.Combine(Path.GetPathRoot(BaseDePrueba.Carpeta), "XML")
        Directory.CreateDirectory(Raiz)
        ' Overwrite is allowed because the folder at the drive root outlives the test.
        File.Copy(DatosXml, Path.Combine(Raiz, "Factura.xml"), True)
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "RUTAFORMATOCXC", Formato)
        Dim Codigo As String = Path.Combine(BaseDePrueba.Carpeta, "Codigobarras.jpg")
        ' Deleting the image first, which does not throw if it is missing, means its existence
        ' afterwards proves this call wrote it.
        File.Delete(Codigo)
        Dim Parametros As New List(Of String)
        Dim Imagen As Image = Nothing

        Conduce(Sub() Call New ReportesImpresiones.clsReportesImpresiones().Imprimir("Crédito", "N1-125"),
                Sub(f)
                    If f.Name <> "frmImprimir" Then Return
                    Imagen = Control(Of PictureBox)(f, "pbCodigos").Image
                    Dim Rpt = DirectCast(Control(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(f, "CrystalReportViewer1").ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument)
                    For Each P In Rpt.DataDefinition.ParameterFields
                        Parametros.Add(P.Name)
                    Next
                    f.Close()
                End Sub)

        Assert.NotNull(Imagen)
        Assert.True(File.Exists(Codigo))
        ' The parameter names must be exactly these two, in this order.
        Assert.Equal({"Original", "Referencia"}, Parametros)
    End Sub
End Class
