' Drives the route, collection-assignment and offer-policy screens and checks the rows they leave
' in the database. Each test inserts its data with Base.Escalar, opens a form, sets controls found
' by name and calls its non-public handlers by name through reflection. A modal dialog blocks the
' line that opens it, so a WinForms Timer started beforehand fills, accepts or closes dialogs from
' its Tick, which still fires inside the dialog's message loop. PorElDialogo is shared by the
' export and load tests: it opens either policy list, presses one toolbar button and answers the
' file dialog with a path.
Imports System.Reflection
Imports Xunit

' Punto de Venta › Rutas y cobranza › Rutas (frmRutas) and Configuración › Políticas de oferta 2021
' (clsPOS.Politicas2021) on a new company database.
Public Class PoliticasRutasTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for every test, so each test works with its own
    ''' BaseDePrueba instance.
    ''' </summary>
    Private ReadOnly Base As New BaseDePrueba

    Public Sub New()
        ' Written before any form is created, so each screen the test opens finds the ADMIN user
        ' in Sesion.ini.
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' OpenForms is copied with ToList first because closing a form removes it from that
        ' collection, and changing a collection while it is being enumerated throws.
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            F.Close()
        Next
    End Sub

    ' The routes screen opens with the route total's ID column hidden.
    <Fact>
    Public Sub Rutas_AbreConElIDOculto()
        Dim f As New Global.clsPOS.frmRutas
        BaseDePrueba.CerrandoMensajes(Sub() f.Show())
        ' Find with True searches nested containers as well; indexing (0) throws if no control has
        ' that name, which fails the test.
        Dim Total As DataGridView = DirectCast(f.Controls.Find("gridTotal", True)(0), DataGridView)
        Assert.False(Total.Columns("ID").Visible)
    End Sub

    ' Nuevo of the 2021 list opens the capture, which saves the group (PROMOS) the list shows; an empty key is refused.
    <Fact>
    Public Sub Politicas2021_NuevoGrabaLaPoliticaQueListaElListado()
        ' Call is needed to invoke a method directly on a newly constructed object; the list form
        ' it opens is then looked up in OpenForms.
        Call New Global.clsPOS.clsPOS().Politicas2021()
        ' Last takes the most recently opened list of that type, in case an earlier one is still
        ' open.
        Dim Lista As Form = Application.OpenForms.OfType(Of Global.clsPOS.frmPoliticasOferta2021)().Last()
        ' True until the first tick that sees the capture form, so that tick presses Aceptar with
        ' the key still empty; every later tick fills the key and promo text before pressing it.
        Dim Vacia As Boolean = True
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each d As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If TypeOf d Is Global.clsPOS.frmPoliticas2021 Then
                                               Dim Clave As TextBox = DirectCast(d.Controls.Find("txtClaveP", True)(0), TextBox)
                                               If Vacia Then
                                                   Vacia = False
                                               Else
                                                   Clave.Text = "P2021"
                                                   DirectCast(d.Controls.Find("txtPromo", True)(0), TextBox).Text = "2X1 EN CAFE"
                                               End If
                                               ' The button is read through a non-public instance
                                               ' property of the capture form, since it is not
                                               ' public.
                                               Dim b As Button = DirectCast(d.GetType().GetProperty("btnAceptar", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(d), Button)
                                               ' BeginInvoke posts the click to the message queue,
                                               ' so the Tick handler returns before Aceptar runs
                                               ' and anything modal that Aceptar opens is handled
                                               ' by a later tick.
                                               d.BeginInvoke(New Action(AddressOf b.PerformClick))
                                           ElseIf d.Modal Then
                                               ' Any other modal form, such as a notice raised by
                                               ' the empty-key attempt, is closed so the run can go
                                               ' on.
                                               d.Close()
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            ' Calls the toolbar handler directly with a button tagged "1" and a null sender; the
            ' timer must already be running because this call blocks while the capture form is
            ' open.
            Lista.GetType().GetMethod("ToolBar1_ButtonClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Lista, {Nothing, New ToolBarButtonClickEventArgs(New ToolBarButton With {.Tag = "1"})})
        End Using
        Assert.Equal("2X1 EN CAFE", CStr(Base.Escalar("SELECT PROMO FROM PROMOS WHERE CLAVE='P2021'")))
        ' Exactly one PROMOS row, even though Aceptar was pressed at least twice: the empty-key
        ' attempt must save nothing.
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM PROMOS")))
        Dim Grid As DataGridView = DirectCast(Lista.Controls.Find("Grid", True)(0), DataGridView)
        Assert.Equal("P2021", CStr(Grid("CLAVE", 0).Value))
    End Sub

    ' A line-item policy with no linked products opens for editing.
    <Fact>
    Public Sub Politicas2015_LaPoliticaSinProductosSeAbreParaEditar()
        Base.Escalar("INSERT INTO POLITICAS (CLAVE, DESCRIPCION, STATUS, TIPOPOLITICA, TIPOOFERTA, SEAPLICA, PORC_DESCTO, CANTIDAD, VIGENCIA, ACUMULATIVA, SUSTITUTIVA, FECHAI, FECHAF) VALUES ('POL1', 'DESCUENTO FRUTA', 'A', 'PARTIDAS', 'DESCUENTO', 'SIEMPRE', 10, 1, 0, 1, 0, '20260301', '20260301')")
        ' Editar and Clave are set before Show so the form loads POL1 for editing when it opens.
        Dim f As New Global.clsPOS.frmPoliticas2015 With {.Editar = True, .Clave = "POL1"}
        BaseDePrueba.CerrandoMensajes(Sub() f.Show())
        Assert.Equal("DESCUENTO FRUTA", DirectCast(f.Controls.Find("txtDescripcion", True)(0), ClassLibrary1.UserControl1).Texto)
        ' One grid row is expected even though no POL_INVENTARIO row exists for POL1.
        Assert.Equal(1, DirectCast(f.Controls.Find("grid", True)(0), DataGridView).Rows.Count)
    End Sub

    ' Soldelin's collection assignment (frmAsignarCobranzaSoldelin): a note taken off the list with Supr before saving
    ' is not charged to the route.
    <Fact>
    Public Sub AsignarCobranza_LaNotaQuitadaNoSeCarga()
        ' One zone for the route combo and two notes for the same customer, with balances of 500
        ' (R-7) and 300 (R-8).
        For Each Sql As String In {"INSERT INTO ZONA (ZONA) VALUES ('RUTA NORTE')",
                                   "INSERT INTO CLIENTES (CLAVE, NOMBRE) VALUES ('C001', 'JUAN PEREZ')",
                                   "INSERT INTO CXC (FECHA, CLIENTE, REFERENCIA, SALDO) VALUES ('20260301', 'C001', 'R-7', 500)",
                                   "INSERT INTO CXC (FECHA, CLIENTE, REFERENCIA, SALDO) VALUES ('20260302', 'C001', 'R-8', 300)"}
            Base.Escalar(Sql)
        Next
        Dim f As New Global.clsPOS.frmAsignarCobranzaSoldelin
        f.Show()
        ' Shorthand for invoking a non-public instance handler by name; Args is Nothing for
        ' handlers that take no parameters.
        Dim Llama = Sub(Metodo As String, Args() As Object) f.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Args)
        ' Setting index 1 throws unless the combo holds at least two items, so one entry sits
        ' ahead of the single zone inserted above.
        DirectCast(f.Controls.Find("cboRuta", True)(0), ComboBox).SelectedIndex = 1
        For Each Ref As String In {"R-7", "R-8"}
            DirectCast(f.Controls.Find("txtID", True)(0), ClassLibrary1.UserControl1).Texto = Ref
            ' Each reference is typed into the ID box and its Avanza handler is called, adding R-7
            ' and then R-8 to the grid.
            Llama("txtID_Avanza", Nothing)
        Next
        Dim Grid As DataGridView = DirectCast(f.Controls.Find("Grid", True)(0), DataGridView)
        ' The current cell must be on row 0 so the Delete key acts on the first note added, R-7
        ' (500).
        Grid.CurrentCell = Grid("REFERENCIA", 0)
        Llama("Grid_KeyDown", {Grid, New KeyEventArgs(Keys.Delete)})
        BaseDePrueba.CerrandoMensajes(Sub() DirectCast(f.Controls.Find("btnAceptar", True)(0), Button).PerformClick())
        ' With R-7 removed only R-8 is charged: 500 + 300 − 500 = 300.
        Assert.Equal(300.0, CDbl(Base.Escalar("SELECT CARGO FROM ASIGNACIONES")), 2)
    End Sub

    ' Soldelin's routes (frmRutasSoldelin): a ticket taken off the assigned list before saving is not charged to the route.
    <Fact>
    Public Sub RutasSoldelin_LaNotaQuitadaNoSeCargaALaRuta()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "FECHA", CStr(Date.Today))
        Base.Escalar("INSERT INTO ZONA (ZONA) VALUES ('RUTA NORTE')")
        Base.Escalar("INSERT INTO CLIENTES (CLAVE, NOMBRE, CREDITO, ZONA) VALUES ('C001', 'JUAN PEREZ', 1, 'RUTA NORTE')")
        Dim f As New Global.clsPOS.frmRutasSoldelin
        f.Show()
        Dim Fecha As String = DirectCast(f.Controls.Find("txtFecha", True)(0), ClassLibrary1.UserControl1).Fecha.ToString("yyyyMMdd")
        Base.Escalar("INSERT INTO CABEZAS_PAGOS (FOLIO, FECHA, CLIENTE, TOTAL, FORMA_PAGO, CFDI) VALUES (21, '" & Fecha & "', 'C001', 500, 'CRED', 0)")
        Base.Escalar("INSERT INTO CABEZAS_PAGOS (FOLIO, FECHA, CLIENTE, TOTAL, FORMA_PAGO, CFDI) VALUES (22, '" & Fecha & "', 'C001', 300, 'CRED', 0)")
        Dim Llama = Sub(Metodo As String, Args() As Object) f.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Args)
        DirectCast(f.Controls.Find("cboRuta", True)(0), ComboBox).SelectedIndex = 1
        Dim Grid As DataGridView = DirectCast(f.Controls.Find("Grid", True)(0), DataGridView)
        Grid("SEL", 0).Value = True
        Grid("SEL", 1).Value = True
        ' Setting a cell's Value in code raises no end-edit event, so the handler is called by
        ' hand for row 1 (column 0).
        Llama("Grid_CellEndEdit", {Grid, New DataGridViewCellEventArgs(0, 1)})
        ' btnMas moves the checked tickets into the total grid; CerrandoMensajes wraps the click.
        BaseDePrueba.CerrandoMensajes(Sub() DirectCast(f.Controls.Find("btnMas", True)(0), Button).PerformClick())
        Dim Total As DataGridView = DirectCast(f.Controls.Find("gridTotal", True)(0), DataGridView)
        ' Row 0 of the total grid is ticket 21 (500); btnMenos then removes it, leaving only
        ' ticket 22.
        Total.CurrentCell = Total("REFERENCIA", 0)
        DirectCast(f.Controls.Find("btnMenos", True)(0), Button).PerformClick()
        ' The driver, vehicle and supervisor boxes are filled with the same text before saving.
        For Each Caja As String In {"txtChofer", "txtVehiculo", "txtSupervisor"}
            DirectCast(f.Controls.Find(Caja, True)(0), ClassLibrary1.UserControl1).Texto = "PEDRO"
        Next
        BaseDePrueba.CerrandoMensajes(Sub() DirectCast(f.Controls.Find("btnAceptar", True)(0), Button).PerformClick())
        ' Both route totals and the assignment charge must be 300, the only ticket left.
        Assert.Equal(300.0, CDbl(Base.Escalar("SELECT TOTAL FROM RUTAS")), 2)
        Assert.Equal(300.0, CDbl(Base.Escalar("SELECT SALDO FROM RUTAS")), 2)
        Assert.Equal(300.0, CDbl(Base.Escalar("SELECT CARGO FROM ASIGNACIONES")), 2)
    End Sub

    ' Soldelin's route detail (frmVerRutaSoldelin, from the open routes' tiles): a settled route whose ticket had a
    ' return shows the balance it was saved with, the ticket total less payments and returns.
    <Fact>
    Public Sub VerRuta_RutaLiquidadaConDevolucion_MuestraSuSaldo()
        ' A settled route (status T), one 500 ticket, and a DEV credit of 50 against reference '7'
        ' in CXC.
        For Each Sql As String In {"INSERT INTO CLIENTES (CLAVE, NOMBRE) VALUES ('C001', 'JUAN PEREZ')",
                                   "INSERT INTO CABEZAS_PAGOS (FOLIO, CLIENTE, TOTAL, STATUS) VALUES (7, 'C001', 500, 'A')",
                                   "INSERT INTO RUTAS (FECHA, CHOFER, VEHICULO, RUTA, HORA_SALIDA, STATUS) VALUES ('20260301', 'PEDRO', 'CAMION 1', 'RUTA NORTE', '08:00', 'T')",
                                   "INSERT INTO CXC (FECHA, CLIENTE, REFERENCIA, CONCEPTO, ABONO) VALUES ('20260301', 'C001', '7', 'DEV', 50)"}
            Base.Escalar(Sql)
        Next
        Dim Ruta As String = CStr(Base.Escalar("SELECT ID FROM RUTAS"))
        ' The detail row stores TOTAL 500, ABONOS 100, DEVOLUCIONES 50 and SALDO 350 = 500 − 100 −
        ' 50; the route and ticket IDs are read back because the database assigns them.
        Base.Escalar("INSERT INTO DET_RUTAS (ID_RUTA, ID_VENTA, TOTAL, ABONOS, DEVOLUCIONES, SALDO, CLIENTE, STATUS) VALUES (" & Ruta & ", " & CStr(Base.Escalar("SELECT ID FROM CABEZAS_PAGOS")) & ", 500, 100, 50, 350, 'C001', 'P')")
        ' ID is set before Show so the form loads this route when it opens.
        Dim f As New Global.clsPOS.frmVerRutaSoldelin With {.ID = Ruta}
        f.Show()
        Dim Grid As DataGridView = DirectCast(f.Controls.Find("Grid", True)(0), DataGridView)
        ' The grid must show the saved balance of 350 for the ticket.
        Assert.Equal(350.0, CDbl(Grid("SALDO", 0).Value), 2)
    End Sub

    ' Cargar of both policy lists (frmPoliticasOferta, frmPoliticasOferta2021) replaces every policy with the file's.
    ' A file whose policies this database can't take (here the ID column another installation's POLITICAS carries)
    ' fails to load with its message, and the policies already saved stay with their documents and products.
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub Politicas_ElArchivoQueNoSeCargaNoBorraLasPoliticas(ByVal De2021 As Boolean)
        ' The existing policy, with one document and one product, must survive the failed load.
        Base.Escalar("INSERT INTO POLITICAS (CLAVE, DESCRIPCION, STATUS, TIPOPOLITICA, TIPOOFERTA, SEAPLICA, PORC_DESCTO, CANTIDAD, VIGENCIA, ACUMULATIVA, SUSTITUTIVA, FECHAI, FECHAF) VALUES ('POL1', 'DESCUENTO FRUTA', 'A', 'PARTIDAS', 'DESCUENTO', 'SIEMPRE', 10, 1, 0, 1, 0, '20260301', '20260301')")
        Base.Escalar("INSERT INTO POL_DOCTOS (CLAVE_POL, CLAVE_DOCTO) VALUES ('POL1', 'NOTA')")
        Base.Escalar("INSERT INTO POL_INVENTARIO (CODIGO, CLAVE, CANTIDAD, PRECIO) VALUES ('MANZ01', 'POL1', 1, 0)")
        Dim Archivo As String = IO.Path.Combine(BaseDePrueba.Carpeta, "Otra.Pol")
        ' The file is built as a DataSet with tables CABEZA, DOCUMENTOS and INVENTARIO, each
        ' carrying an ID column; CABEZA's ID column is the one the test comment says this database
        ' cannot take.
        Using ds As New DataSet
            Dim Cabeza As DataTable = ds.Tables.Add("CABEZA")
            For Each Columna As String In {"ID", "CLAVE", "DESCRIPCION", "STATUS", "TIPOPOLITICA", "TIPOOFERTA"}
                Cabeza.Columns.Add(Columna)
            Next
            Cabeza.Rows.Add("7", "POL9", "2X1 EN CAFE", "A", "PARTIDAS", "PRECIO")
            ds.Tables.Add("DOCUMENTOS").Columns.AddRange({New DataColumn("ID"), New DataColumn("CLAVE_POL"), New DataColumn("CLAVE_DOCTO")})
            ds.Tables("DOCUMENTOS").Rows.Add("3", "POL9", "NOTA")
            ds.Tables.Add("INVENTARIO").Columns.AddRange({New DataColumn("ID"), New DataColumn("CODIGO"), New DataColumn("CLAVE")})
            ds.Tables("INVENTARIO").Rows.Add("4", "CAFE01", "POL9")
            ' WriteSchema stores the table layout inside the XML, so reading the file back yields
            ' the same tables and columns.
            ds.WriteXml(Archivo, XmlWriteMode.WriteSchema)
        End Using
        ' Tag "6" presses Cargar on the chosen list.
        PorElDialogo(De2021, Archivo, "6")
        ' After the failed load, POL1's description, its document and its product must all still
        ' be present.
        Assert.Equal("DESCUENTO FRUTA", CStr(Base.Escalar("SELECT DESCRIPCION FROM POLITICAS WHERE CLAVE='POL1'")))
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM POL_DOCTOS WHERE CLAVE_POL='POL1'")))
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM POL_INVENTARIO WHERE CLAVE='POL1'")))
    End Sub

    ' Opens the policy list (2015 or 2021) and presses its toolbar button Boton (5 Exportar, 6 Cargar), answering the
    ' file dialog with Archivo.
    Private Sub PorElDialogo(ByVal De2021 As Boolean, ByVal Archivo As String, ByVal Boton As String)
        Dim Lista As Form
        If De2021 Then
            ' The 2021 list comes from Politicas2021 and the 2015 list from Politicas; each is
            ' then taken from OpenForms as the most recent of its type.
            Call New Global.clsPOS.clsPOS().Politicas2021()
            Lista = Application.OpenForms.OfType(Of Global.clsPOS.frmPoliticasOferta2021)().Last()
        Else
            Call New Global.clsPOS.clsPOS().Politicas()
            Lista = Application.OpenForms.OfType(Of Global.clsPOS.frmPoliticasOferta)().Last()
        End If
        ' The file dialog: the file's path in its name box, then its accept button.
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       ' The file dialog is recognized by its caption text rather
                                       ' than by its type.
                                       For Each d As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If d.Text = "Selección del archivo" Then
                                               ' A breadth-first walk over the dialog's controls:
                                               ' the list grows while it is read by index, and the
                                               ' loop ends once the index reaches its length, so
                                               ' Integer.MaxValue only serves as an unbounded upper
                                               ' limit.
                                               Dim Cajas As New List(Of Control)({d})
                                               For n As Integer = 0 To Integer.MaxValue
                                                   If n >= Cajas.Count Then Exit For
                                                   Cajas.AddRange(Cajas(n).Controls.Cast(Of Control))
                                               Next
                                               ' The first editable ComboBox (DropDown style) found
                                               ' in that order receives the path; First throws if
                                               ' there is none.
                                               Cajas.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = Archivo
                                               ' The accept button's click is posted with
                                               ' BeginInvoke so it runs after this Tick handler has
                                               ' returned.
                                               d.BeginInvoke(New Action(AddressOf DirectCast(d.AcceptButton, Button).PerformClick))
                                           ElseIf d IsNot Lista AndAlso d.Modal Then
                                               d.Close()
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            ' The toolbar handler is called with a button tagged Boton; the timer is already
            ' running, so it answers the file dialog this call opens.
            Lista.GetType().GetMethod("ToolBar1_ButtonClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Lista, {Nothing, New ToolBarButtonClickEventArgs(New ToolBarButton With {.Tag = Boton})})
        End Using
    End Sub

    ' A file that the list exported (its documents and products come with the ID that Cargar drops) loads back:
    ' the policy keeps its document and its product.
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub Politicas_LoExportadoSeVuelveACargar(ByVal De2021 As Boolean)
        Base.Escalar("INSERT INTO POLITICAS (CLAVE, DESCRIPCION, STATUS, TIPOPOLITICA, TIPOOFERTA, SEAPLICA, PORC_DESCTO, CANTIDAD, VIGENCIA, ACUMULATIVA, SUSTITUTIVA, FECHAI, FECHAF) VALUES ('POL1', 'DESCUENTO FRUTA', 'A', 'PARTIDAS', 'DESCUENTO', 'SIEMPRE', 10, 1, 0, 1, 0, '20260301', '20260301')")
        Base.Escalar("INSERT INTO POL_DOCTOS (CLAVE_POL, CLAVE_DOCTO) VALUES ('POL1', 'NOTA')")
        Base.Escalar("INSERT INTO POL_INVENTARIO (CODIGO, CLAVE, CANTIDAD, PRECIO) VALUES ('MANZ01', 'POL1', 1, 0)")
        Dim Archivo As String = IO.Path.Combine(BaseDePrueba.Carpeta, "Exportado.Pol")
        ' The file is deleted first so the load reads only what this run's export wrote.
        IO.File.Delete(Archivo)
        ' Exportar (5) writes the current policies to the file, then Cargar (6) loads the same
        ' file back into the database.
        PorElDialogo(De2021, Archivo, "5")
        PorElDialogo(De2021, Archivo, "6")
        ' After the round trip POL1 exists exactly once and still has its document NOTA and its
        ' product MANZ01.
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM POLITICAS WHERE CLAVE='POL1'")))
        Assert.Equal("NOTA", CStr(Base.Escalar("SELECT CLAVE_DOCTO FROM POL_DOCTOS WHERE CLAVE_POL='POL1'")))
        Assert.Equal("MANZ01", CStr(Base.Escalar("SELECT CODIGO FROM POL_INVENTARIO WHERE CLAVE='POL1'")))
    End Sub
End Class
