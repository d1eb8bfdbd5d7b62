' Each test creates a BaseDePrueba database, optionally writes a session into Sesion.ini, and
' opens a program form either directly or through Menu. It fills controls found by name, clicks
' buttons, and then reads the results back through Base.Escalar or INI files. Mensajes wraps any
' click that may show dialogs: a timer closes them and records their texts, so the click can
' return. Abierta locates forms that earlier clicks opened, such as the chained wizard steps.
Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

' The 041 administration jobs through the program's own forms, each on a fresh company database (BaseDePrueba of the
' clsConexiones tests) with the session of a signed-in user in Sesion.ini beside the program.
Public Class AdminTests

    ''' <summary>
    ''' Searches all descendants and takes the first match. It throws if no control has that name or
    ''' if the control has another type.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(f As Form, nombre As String) As T
        Return DirectCast(f.Controls.Find(nombre, True)(0), T)
    End Function

    Private Shared Function Texto(f As Form, nombre As String) As ClassLibrary1.UserControl1
        Return Ctl(Of ClassLibrary1.UserControl1)(f, nombre)
    End Function

    Private Shared Function Abierta(nombre As String) As Form
        ' Last picks the most recently opened visible form with that name, and it throws
        ' InvalidOperationException when there is none.
        Return Application.OpenForms.Cast(Of Form).Last(Function(f) f.Name = nombre AndAlso f.Visible)
    End Function

    ' Runs the action answering (closing) only the message boxes it shows; gives their texts.
    Private Shared Function Mensajes(accion As Action) As List(Of String)
        Dim Vistos As New List(Of String)
        ' The Using block disposes the timer once the action returns, so its ticks cannot close
        ' dialogs shown by later steps.
        Using Reloj As New Timer With {.Interval = 150}
            AddHandler Reloj.Tick, Sub()
                                       For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           ' Dialogs are recognised either by the type name
                                           ' MessageBoxForm or as the program's frmMensaje. Every
                                           ' other open form is left alone.
                                           If F.GetType().Name = "MessageBoxForm" OrElse F.Name = "frmMensaje" Then
                                               ' The recorded text joins the children's texts, the
                                               ' caption, and the private msgbox_text field when
                                               ' the type has one. When it has none, ?. gives
                                               ' Nothing and CStr turns that into an empty string.
                                               Vistos.Add(String.Join(" ", F.Controls.Cast(Of Control).Select(Function(x) x.Text)) & F.Text & CStr(F.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(F)))
                                               ' Closing the dialog lets the blocking call inside
                                               ' the action return, so the action can finish.
                                               F.Close()
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            ' The action runs on the test thread, so ticks arrive only while it pumps messages,
            ' for example while a dialog is open.
            accion()
        End Using
        Return Vistos
    End Function

    Private Shared Sub Sesion(accesos As String)
        ' The signed-in user is always ADMIN, and ACCESO holds a comma-separated list of access
        ' codes.
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", accesos)
    End Sub

    Private Shared Sub Menu(nombre As String)
        Dim Principal As New RenreRo.net.frmMenuPrincipal
        ' Only the direct drop-down items of the first MenuStrip's top-level menus are searched. A
        ' deeper nested item is not found, and First throws.
        Dim Menus = Principal.Controls.OfType(Of MenuStrip).First().Items.OfType(Of ToolStripMenuItem)
        Menus.SelectMany(Function(m) m.DropDownItems.Cast(Of ToolStripItem)).First(Function(i) i.Name = nombre).PerformClick()
    End Sub

    <Fact>
    Public Sub Usuarios_NuevoConAccesosLimitadosEntraYSoloTieneEsos()
        Dim Base As New BaseDePrueba
        Sesion("1301,1308,1314")
        Dim f As New RenreRo.net.frmAccesos
        f.Show()
        Ctl(Of TextBox)(f, "txtLogin").Text = "CAJERO"
        Ctl(Of TextBox)(f, "txtNombre").Text = "Cajero Uno"
        Ctl(Of TextBox)(f, "txtPassword").Text = "c4j3r0"
        Dim Lista = Ctl(Of CheckedListBox)(f, "lstAccesos")
        ' The new user gets only 1308, one of the three codes the signed-in administrator holds.
        Lista.SetItemChecked(Lista.Items.IndexOf("1308"), True)
        Mensajes(Sub() Ctl(Of Button)(f, "btnAceptar").PerformClick())

        ' After signing in as CAJERO, clsAcceso answers for the new session: 1308 is granted and
        ' 1301 is not.
        Dim Entrada As New RenreRo.net.frmCambioUsuario
        Entrada.Show()
        Texto(Entrada, "txtUsuario").Texto = "CAJERO"
        Texto(Entrada, "txtPassword").Texto = "c4j3r0"
        Ctl(Of Button)(Entrada, "btnAceptar").PerformClick()
        Dim Acceso As New clsAccesos.clsAcceso
        Assert.True(Acceso.Acceso(1308))
        Assert.False(Acceso.Acceso(1301))
    End Sub

    <Fact>
    Public Sub Usuarios_LoginRepetidoNoSeGraba()
        Dim Base As New BaseDePrueba
        Sesion("1301")
        Dim f As New RenreRo.net.frmAccesos
        f.Show()
        Ctl(Of TextBox)(f, "txtLogin").Text = "ADMIN"
        Ctl(Of TextBox)(f, "txtPassword").Text = "otra"
        ' A duplicate login gives exactly one message, and the stored password stays the seeded
        ' one rather than "otra".
        Dim Vistos = Mensajes(Sub() Ctl(Of Button)(f, "btnAceptar").PerformClick())
        Assert.Single(Vistos)
        Assert.Equal("ADMIN", Base.Escalar("SELECT PASSWORD FROM USUARIOS WHERE LOGIN='ADMIN'"))
    End Sub

    <Fact>
    Public Sub Asistente_DelMenuHastaLaNubeGrabaCadaPasoYLosCierra()
        Dim Base As New BaseDePrueba
        Sesion("1304")
        ' Each wizard step opens the next one on Aceptar, so Abierta finds every step by name in
        ' order.
        Menu("mnuAsistente")
        Dim f = Abierta("frmConfInve")
        Ctl(Of RadioButton)(f, "optNo").Checked = True
        Ctl(Of Button)(f, "btnAceptar").PerformClick()
        f = Abierta("frmConfCosto")
        Ctl(Of RadioButton)(f, "optPromedio").Checked = True
        Ctl(Of Button)(f, "btnAceptar").PerformClick()
        f = Abierta("frmConfPOS")
        Ctl(Of RadioButton)(f, "optCadaVenta").Checked = True
        Ctl(Of Button)(f, "btnAceptar").PerformClick()
        Ctl(Of Button)(Abierta("frmConfCxC"), "btnContinuar").PerformClick()
        f = Abierta("frmConfCxP")
        Ctl(Of RadioButton)(f, "radProveedor").Checked = True
        Ctl(Of Button)(f, "btnAceptar").PerformClick()
        Mensajes(Sub() Ctl(Of Button)(Abierta("frmGenerales33"), "btnSiguiente").PerformClick())
        f = Abierta("frmConfTicket")
        Ctl(Of TextBox)(f, "txtTitulo").Text = "ABARROTES DE PRUEBA"
        Ctl(Of Button)(f, "btnAceptar").PerformClick()
        f = Abierta("frmConfCaja")
        Ctl(Of TextBox)(f, "txtCaja").Text = "2"
        Ctl(Of Button)(f, "btnAceptar").PerformClick()
        f = Abierta("frmConfCloud")
        Ctl(Of RadioButton)(f, "radSi").Checked = True
        Ctl(Of CheckBox)(f, "chkSincronizarClientes").Checked = True
        Ctl(Of Button)(f, "btnAceptar").PerformClick()

        ' Each PARAMETROS column is converted with CBool and joined in key order. optNo leaves
        ' AFECTA_INV False, the single checked sync box sets SINCRONIZARCLIE, and SINCRONIZARCXC
        ' stays False.
        Assert.Equal("False|True|True|True|True|True|False", String.Join("|", {"AFECTA_INV", "CADAVENTA", "CXC", "CXP", "REFERENCIA", "SINCRONIZARCLIE", "SINCRONIZARCXC"}.Select(Function(k) CBool(Base.Escalar("SELECT " & k & " FROM PARAMETROS")))))
        Assert.Equal("ABARROTES DE PRUEBA", New ClsIni With {.FileName = Path.Combine(BaseDePrueba.Carpeta, "DatosTicket.ini")}.GetString("DATOS", "TITULO", ""))
        Dim Pasos = {"frmConfInve", "frmConfCosto", "frmConfPOS", "frmConfCxC", "frmConfCxP", "frmGenerales33", "frmConfTicket", "frmConfCaja", "frmConfCloud"}
        ' After the last step, none of the nine step forms may still be visible.
        Assert.Empty(Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso Pasos.Contains(x.Name)))
    End Sub

    <Fact>
    Public Sub FormasPago_NuevaDeEgresoYRepetidaNo()
        Dim Base As New BaseDePrueba
        Dim f As New RenreRo.net.frmIE
        f.Show()
        Ctl(Of TextBox)(f, "txtClave").Text = "GASTO"
        Ctl(Of TextBox)(f, "txtDescripcion").Text = "Gastos menores"
        Ctl(Of RadioButton)(f, "radEgreso").Checked = True
        Ctl(Of Button)(f, "btnAceptar").PerformClick()
        Assert.True(f.Ok)
        ' radEgreso is stored as TIPO 'E'.
        Assert.Equal("E", Base.Escalar("SELECT TIPO FROM FORMAS_PAGO WHERE CLAVE='GASTO'"))

        Dim Otra As New RenreRo.net.frmIE
        Otra.Show()
        Ctl(Of TextBox)(Otra, "txtClave").Text = "GASTO"
        Ctl(Of TextBox)(Otra, "txtDescripcion").Text = "Otra"
        Mensajes(Sub() Ctl(Of Button)(Otra, "btnAceptar").PerformClick())
        ' A second form with the same key refuses it. Ok stays False and the table still holds one
        ' GASTO.
        Assert.False(Otra.Ok)
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM FORMAS_PAGO WHERE CLAVE='GASTO'")))
    End Sub

    <Fact>
    Public Sub Respaldo_ConUsuarioSqlYRestauracionDevuelveLosDatos()
        Dim Base As New BaseDePrueba
        Dim Cadena As New SqlConnectionStringBuilder(Base.Cadena)
        Dim Carpeta As String = Path.Combine(Path.GetTempPath(), "resp" & Guid.NewGuid().ToString("N").Substring(0, 6))
        Directory.CreateDirectory(Carpeta)
        Dim Bak As String = Path.Combine(Carpeta, "Empresa.bak")

        Dim r As New RenreRo.net.frmRespaldos
        r.Show()
        Ctl(Of ComboBox)(r, "cmbserver").Text = Cadena.DataSource
        Ctl(Of RadioButton)(r, "radUsuario").Checked = True
        Texto(r, "txtUsuario").Texto = "sa"
        Texto(r, "txtPassword").Texto = "x"
        ' Probar connects with SQL authentication and fills the database list, so cmbdatabase can
        ' be set only after this click.
        Mensajes(Sub() Ctl(Of Button)(r, "btnProbar").PerformClick())
        Ctl(Of ComboBox)(r, "cmbdatabase").SelectedItem = Cadena.InitialCatalog
        Texto(r, "TxtRespaldo").Texto = Bak
        Mensajes(Sub() Ctl(Of Button)(r, "btnAceptar").PerformClick())
        ' The backup ends up zipped as Empresa.zip in the same folder, named after the .bak file.
        Assert.True(File.Exists(Path.Combine(Carpeta, "Empresa.zip")))

        ' Rows are deleted after the backup, so a nonzero count after the restore shows the data
        ' came back from the file.
        Base.Escalar("DELETE FROM FORMAS_PAGO")
        ' The restore form reads the .bak file, so it is extracted from the zip first.
        Using Zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(Path.Combine(Carpeta, "Empresa.zip"))
            Zip.ExtractAll(Carpeta)
        End Using
        Dim s As New RenreRo.net.frmRestauraSysalor
        s.Show()
        Texto(s, "txtServer").Texto = Cadena.DataSource
        Texto(s, "txtUsername").Texto = "sa"
        Texto(s, "txtPassword").Texto = "x"
        Texto(s, "txtRutaSQL").Texto = Carpeta
        Texto(s, "txtDB1").Texto = Cadena.InitialCatalog
        Texto(s, "txtLogico1").Texto = Cadena.InitialCatalog
        Texto(s, "txtArchivo1").Texto = Bak
        Ctl(Of Button)(s, "Restaurar").PerformClick()
        Assert.True(CInt(Base.Escalar("SELECT COUNT(*) FROM FORMAS_PAGO")) > 0)
    End Sub

    ' A backup the server can't write (its folder doesn't exist) shows the server's error, not the success message.
    <Fact>
    Public Sub Respaldo_QueElServidorNoEscribeAvisaElError()
        Dim Base As New BaseDePrueba
        Dim Cadena As New SqlConnectionStringBuilder(Base.Cadena)
        ' The random folder is never created, so the server cannot write the .bak there. The error
        ' must name the file, and no message may report success.
        Dim Bak As String = Path.Combine(Path.GetTempPath(), "resp" & Guid.NewGuid().ToString("N").Substring(0, 6), "Empresa.bak")

        Dim r As New RenreRo.net.frmRespaldos
        r.Show()
        Ctl(Of ComboBox)(r, "cmbserver").Text = Cadena.DataSource
        Ctl(Of RadioButton)(r, "radUsuario").Checked = True
        Texto(r, "txtUsuario").Texto = "sa"
        Texto(r, "txtPassword").Texto = "x"
        Mensajes(Sub() Ctl(Of Button)(r, "btnProbar").PerformClick())
        Ctl(Of ComboBox)(r, "cmbdatabase").SelectedItem = Cadena.InitialCatalog
        Texto(r, "TxtRespaldo").Texto = Bak
        Dim Vistos = Mensajes(Sub() Ctl(Of Button)(r, "btnAceptar").PerformClick())
        Assert.DoesNotContain(Vistos, Function(m) m.Contains("con éxito"))
        Assert.Contains(Vistos, Function(m) m.Contains("Empresa.bak"))
    End Sub

    <Fact>
    Public Sub AltaDesdeExcel_ClientesNuevosSinRepetirNiVacios()
        Dim Base As New BaseDePrueba
        Dim Libro As String = Path.Combine(Path.GetTempPath(), "clientes" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".xlsx")
        Using x As New ClosedXML.Excel.XLWorkbook
            Dim h = x.AddWorksheet("Hoja1")
            ' Row 4 repeats C900 and row 5 is empty. Importar returns 2: C900 keeps its first
            ' name, and C902 after the empty row is never read. The extra third column does not
            ' block the import.
            h.Cell(1, 1).Value = "CLAVE" : h.Cell(1, 2).Value = "NOMBRE" : h.Cell(1, 3).Value = "COLOR FAVORITO"
            h.Cell(2, 1).Value = "C900" : h.Cell(2, 2).Value = "Ferretería Norte" : h.Cell(2, 3).Value = "azul"
            h.Cell(3, 1).Value = "C901" : h.Cell(3, 2).Value = "Papelería Sur"
            h.Cell(4, 1).Value = "C900" : h.Cell(4, 2).Value = "Repetido"
            h.Cell(6, 1).Value = "C902" : h.Cell(6, 2).Value = "Tras el renglón vacío"
            x.SaveAs(Libro)
        End Using
        Dim f As New RenreRo.net.frmClientes
        Assert.Equal(2, f.Importar(Libro))
        Assert.Equal("Ferretería Norte", Base.Escalar("SELECT NOMBRE FROM CLIENTES WHERE CLAVE='C900'"))
        Assert.Equal(0, CInt(Base.Escalar("SELECT COUNT(*) FROM CLIENTES WHERE CLAVE='C902'")))
    End Sub

    <Fact>
    Public Sub Herramientas_PreciosEspecialesSoloDeLaLinea()
        Dim Base As New BaseDePrueba
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, LINEA, PRECIO2) VALUES ('A1', 'Martillo', 'HERR', 100)")
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, LINEA, PRECIO2) VALUES ('B1', 'Cuaderno', 'PAPE', 100)")
        Dim f As New RenreRo.net.frmEspecial
        f.Show()
        Ctl(Of TextBox)(f, "txtLinea").Text = "HERR"
        Ctl(Of TextBox)(f, "txtPrecio").Text = "2"
        Ctl(Of TextBox)(f, "txtPorcentaje").Text = "10"
        Mensajes(Sub() Ctl(Of Button)(f, "btnAceptar").PerformClick())
        ' Only line HERR changes. txtPrecio "2" targets PRECIO2, so A1 goes from 100 to 110 at
        ' +10% while B1 stays at 100. Both are compared to 6 decimal places.
        Assert.Equal(110.0, CDbl(Base.Escalar("SELECT PRECIO2 FROM INVENTARIO WHERE CODIGO='A1'")), 6)
        Assert.Equal(100.0, CDbl(Base.Escalar("SELECT PRECIO2 FROM INVENTARIO WHERE CODIGO='B1'")), 6)
    End Sub

    <Fact>
    Public Sub Herramientas2018_ConsultaSqlLlenaLaRejilla()
        Dim Base As New BaseDePrueba
        Dim f As New RenreRo.net.frmConsultasSQL
        f.Show()
        Ctl(Of TextBox)(f, "txtSQL").Text = "SELECT LOGIN, NOMBRE FROM USUARIOS"
        Ctl(Of Button)(f, "btnAceptar").PerformClick()
        Dim Rejilla = Ctl(Of DataGridView)(f, "Grid")
        Assert.Equal("ADMIN", Rejilla.Rows(0).Cells("LOGIN").Value)
    End Sub

    ' La Loma copies each delivery note's salesperson onto its inventory movements; one without its note is skipped.
    <Fact>
    Public Sub Herramientas2018_VendedorDeLaRemisionAunqueFalteOtra()
        Dim Base As New BaseDePrueba
        ' Folio 901 has no delivery note and 902 has one with V07. The run must still fill 902
        ' even though 901 is missing.
        Base.Escalar("INSERT INTO MINV (TIPO_DOCTO, FOLIO_DOCTO, VENDEDOR) VALUES ('REM', 901, '')")
        Base.Escalar("INSERT INTO MINV (TIPO_DOCTO, FOLIO_DOCTO, VENDEDOR) VALUES ('REM', 902, '')")
        Base.Escalar("INSERT INTO REMISIONES_CAB (SERIE, FOLIO, VENDEDOR) VALUES ('A', 902, 'V07')")
        Dim f As New RenreRo.net.frmTools2018
        f.Show()
        Ctl(Of Button)(f, "btnLaLoma").PerformClick()
        Assert.Equal("V07", Base.Escalar("SELECT VENDEDOR FROM MINV WHERE FOLIO_DOCTO=902"))
    End Sub

    <Fact>
    Public Sub EtiquetasZebra_PorCodigosLlenaLaPlantillaConElProducto()
        Dim Base As New BaseDePrueba
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, LINEA, PRECIO1) VALUES ('HER-001', 'Martillo', 'HERR', 1234.5)")
        Dim Plantilla As String = Path.Combine(Path.GetTempPath(), "etiqueta" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".zpl")
        ' [DESCRIPCION] and [PRECIO1] are replaced with the product's values, and the price is
        ' formatted with two decimals and a thousands separator: 1234.5 gives "1,234.50".
        File.WriteAllText(Plantilla, "^XA^FD[DESCRIPCION]^FS^FD[PRECIO1]^FS^XZ")
        Dim f As New RenreRo.net.frmEtiquetasZebra
        f.Show()
        Ctl(Of RadioButton)(f, "radCodigos").Checked = True
        Texto(f, "txtCodigoI").Texto = "HER-001"
        Texto(f, "txtCodigoF").Texto = "HER-001"
        Texto(f, "txtFormato").Texto = Plantilla
        Mensajes(Sub() Ctl(Of Button)(f, "btnImprimir").PerformClick())
        ' Label.txt is written in the program folder. Trim and a leading U+FEFF strip keep a byte
        ' order mark or trailing line break from failing the comparison.
        Assert.Equal("^XA^FDMartillo^FS^FD1,234.50^FS^XZ", File.ReadAllText(Path.Combine(BaseDePrueba.Carpeta, "Label.txt")).Trim().TrimStart(ChrW(&HFEFF)))
    End Sub

    <Fact>
    Public Sub Documentos_NuevoTipoDeFacturaConSuSerie()
        Dim Base As New BaseDePrueba
        Dim f As New RenreRo.net.frmConfigurarDoctos
        f.Show()
        Texto(f, "txtClave").Texto = "FM"
        Texto(f, "txtDescripcion").Texto = "Factura de mostrador"
        ' The first serie in the list gives the new document the FACTURAS family.
        Ctl(Of ComboBox)(f, "cboSerie").SelectedIndex = 0
        Mensajes(Sub() Ctl(Of Button)(f, "btnAceptar").PerformClick())
        Assert.Equal("FACTURAS", Base.Escalar("SELECT FAMILIA FROM DEF_DOCTOS WHERE CLAVE='FM'"))
    End Sub
    ' The start (modGlobal.Main, after sign-in) loads the globals Parámetros keeps in PARAMETROS; a sync switch written in
    ' Cloud.ini (the sync options) stands over PARAMETROS' one, and one not written there keeps it.
    <Fact>
    Public Sub Inicio_CargaParametrosYOpcionesDeSincronizacion()
        Dim Base As New BaseDePrueba
        ' CXC is 0 and CXP is 1 in PARAMETROS. Cloud.ini then sets CXC to True and leaves CXP
        ' unwritten, so gloCLOUDCxC becomes True by override and gloCLOUDCxP stays True from
        ' PARAMETROS.
        Base.Escalar("UPDATE PARAMETROS SET SINCRONIZARCXC=0, SINCRONIZARCXP=1")
        Dim Cloud As String = Path.Combine(BaseDePrueba.Carpeta, "Cloud.ini")
        ' Cloud.ini is deleted before and after the test, so no earlier or later test sees these
        ' switches.
        File.Delete(Cloud)
        BaseDePrueba.EscribeIni("Cloud.ini", "DATOS", "SINCRONIZARINVE", "True")
        BaseDePrueba.EscribeIni("Cloud.ini", "DATOS", "SINCRONIZARCXC", "True")
        Try
            ' modGlobal is reached through reflection on the program's assembly. Its method and
            ' fields are read as static members, so Nothing is passed as the target.
            Dim Modulo As Type = GetType(RenreRo.net.frmMenuPrincipal).Assembly.GetType("RenreRo.net.modGlobal")
            Modulo.GetMethod("CargarParametros").Invoke(Nothing, Nothing)
            Dim Valor = Function(n As String) Modulo.GetField(n).GetValue(Nothing)
            Assert.Equal("MI EMPRESA|MATRIZ", Valor("EMPRESA") & "|" & Valor("SUCURSAL"))
            Assert.Equal("True|True|True|True", String.Join("|", {"gloAfectarCxC", "gloCLOUDInventario", "gloCLOUDCxC", "gloCLOUDCxP"}.Select(Function(n) Valor(n))))
        Finally
            File.Delete(Cloud)
        End Try
    End Sub

    ' Etiquetas Zebra and Sincronización ask permissions of their own: a user holding only the sync's opens it and
    ' is refused the labels.
    <Fact>
    Public Sub Menu_ZebraYSincronizacionSeConcedenAparte()
        Dim Base As New BaseDePrueba
        Sesion("1315")
        ' Code 1315 opens the labels form with no message, and that form is then closed. Code 1313
        ' alone gets exactly one refusal.
        Assert.Empty(Mensajes(Sub() Menu("mnuEtiquetasZebra")))
        Abierta("frmEtiquetasZebra").Close()
        Sesion("1313")
        Assert.Single(Mensajes(Sub() Menu("mnuEtiquetasZebra")))
    End Sub

    ' Aplicar abonos (CxC and its CxP copy) rebuilds each listed charge from its own client's payments: F-1 charged
    ' twice to C1 and once to C2, paid 30 and 50, ends with ABONO 30 on each C1 charge and 50 on C2's.
    <Fact>
    Public Sub AplicarAbonos_CadaCargoConLosAbonosDeSuCliente()
        ' Both forms run the same scenario, each on its own new database.
        For Each f As Form In {New RenreRo.net.frmAplicarAbonosCxC, New RenreRo.net.frmAplicarAbonosCxP}
            Dim Base As New BaseDePrueba
            ' The fields are CLIENTE, CARGO, MOVIMIENTO, CABEZA and DETALLE. There are three 100
            ' charges (CABEZA=1) and two payments (DETALLE=1) of -30 and -50.
            For Each v In {"'C1', 100, 0, 1, 0", "'C1', 100, 0, 1, 0", "'C2', 100, 0, 1, 0", "'C1', 0, -30, 0, 1", "'C2', 0, -50, 0, 1"}
                Base.Escalar("INSERT INTO CXC (REFERENCIA, STATUS, CLIENTE, CARGO, MOVIMIENTO, CABEZA, DETALLE) VALUES ('F-1', 'A', " & v & ")")
            Next
            Base.Escalar("UPDATE CXC SET SALDO=CARGO, TCARGO=CABEZA, TABONO=DETALLE")
            f.Show()
            Mensajes(Sub() Ctl(Of Button)(f, "btnMostrar").PerformClick())
            Ctl(Of Button)(f, "btnAceptar").PerformClick()
            f.Close()
            ' Each of C1's two charges gets its own client's 30, so the sum is 60. C2's single
            ' charge gets 50.
            Assert.Equal(60.0, CDbl(Base.Escalar("SELECT SUM(ABONO) FROM CXC WHERE CABEZA=1 AND CLIENTE='C1'")))
            Assert.Equal(50.0, CDbl(Base.Escalar("SELECT SUM(ABONO) FROM CXC WHERE CABEZA=1 AND CLIENTE='C2'")))
        Next
    End Sub

    ' Cuadrar existencias with nothing listed leaves the per-warehouse stock as it was.
    <Fact>
    Public Sub Auditor_SinListaNoBorraExistenciasPorBodega()
        Dim Base As New BaseDePrueba
        ' A single per-warehouse row of 7 must survive Aceptar when nothing is listed.
        Base.Escalar("INSERT INTO EXISTENCIAS (CODIGO, BODEGA, EXISTENCIA) VALUES ('A1', 'MATRIZ', 7)")
        Dim f As New RenreRo.net.frmAuditor
        f.Show()
        Mensajes(Sub() Ctl(Of Button)(f, "btnAceptar").PerformClick())
        f.Close()
        Assert.Equal(7.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM EXISTENCIAS WHERE CODIGO='A1'")))
    End Sub

    ' CxP step of the wizard: Aceptar with nothing changed keeps the stored reference (the supplier's invoice number).
    <Fact>
    Public Sub ConfCxP_SinCambiosConservaLaReferenciaGuardada()
        Dim Base As New BaseDePrueba
        Base.Escalar("UPDATE PARAMETROS SET CXP=1, REFERENCIA=1")
        Dim f As New RenreRo.net.frmConfCxP
        f.Show()
        Ctl(Of Button)(f, "btnAceptar").PerformClick()
        ' Aceptar on the CxP step opens frmGenerales33, which is closed here so it does not remain
        ' on screen.
        Abierta("frmGenerales33").Close()
        Assert.True(CBool(Base.Escalar("SELECT REFERENCIA FROM PARAMETROS")))
    End Sub

    ' Validar with a typed path to no file: a message, no crash.
    <Fact>
    Public Sub Generales_ValidarCertificadoInexistenteAvisa()
        Dim Base As New BaseDePrueba
        Dim f As New RenreRo.net.frmGenerales33
        f.Show()
        ' The certificate controls sit on tabPage5, which is selected before the path is typed.
        Ctl(Of TabControl)(f, "tabControl1").SelectedTab = Ctl(Of TabPage)(f, "tabPage5")
        Texto(f, "txtCertificado").Texto = Path.Combine(Path.GetTempPath(), "no" & Guid.NewGuid().ToString("N") & ".cer")
        ' The file name includes a new GUID, so no such file exists, and Validar must show exactly
        ' one message.
        Assert.Single(Mensajes(Sub() Ctl(Of Button)(f, "btnValidar").PerformClick()))
        f.Close()
    End Sub
End Class
