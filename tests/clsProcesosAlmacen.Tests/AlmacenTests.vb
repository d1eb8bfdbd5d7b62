' Runs the warehouse processes of clsProcesosAlmacen through their forms: entries, exits, neutral
' documents, transfers, conversions, physical counts, sheet and model imports, and the documents
' list with its smart filter. IClassFixture shares one BaseDePrueba across all tests of the class,
' while the constructor runs for every test. So the constructor seeds T1 and T2 only when they are
' missing, and tests measure stock before acting and compare by difference. Forms are opened
' through clsProcesos.Proceso or directly. Actions that may raise messages run inside Contestando,
' whose timer answers them and records their text in Mensajes.
Imports Xunit

Public Class AlmacenTests
    Implements IClassFixture(Of BaseDePrueba)

    Private ReadOnly Base As BaseDePrueba
    ''' <summary>
    ''' Mensajes belongs to each test instance, so the conversion test's Mensajes.First() sees only
    ''' that test's messages.
    ''' </summary>
    Private ReadOnly Mensajes As New List(Of String)

    Public Sub New(ByVal Base As BaseDePrueba)
        Me.Base = Base
        ' The fixture's connection string and the ADMIN session are written before any form is
        ' built. Saved documents are expected to carry this user.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CADENACONEXION", Base.Cadena)
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
        ' The session's ACCESO is copied from ADMIN's ACCESOS row, so ADMIN's access rights are
        ' what the processes see.
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", CStr(Base.Escalar("SELECT ACCESOS FROM USUARIOS WHERE LOGIN = 'ADMIN'")))
        ' The fixture keeps its data between tests, so this guard inserts T1 (stock 10) and T2
        ' (stock 4) once. Later constructors find T1 and skip the inserts.
        If Base.Escalar("SELECT COUNT(*) FROM INVENTARIO WHERE CODIGO = 'T1'") = 0 Then
            Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, EXISTENCIA, ULT_COSTO, COSTO_PROM, P_IVA, P_IEPS, TIPO) VALUES ('T1', 'TORNILLO', 'PZA', 10, 11.6, 10, 16, 0, 'P')")
            Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, EXISTENCIA, ULT_COSTO, COSTO_PROM, P_IVA, P_IEPS, TIPO) VALUES ('T2', 'TUERCA', 'PZA', 4, 5, 5, 16, 0, 'P')")
        End If
    End Sub

    ''' <summary>
    ''' F is a Control rather than a Form, so this also searches inside user controls, as the filter
    ''' box in the smart view test needs. A missing name throws on (0).
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(ByVal F As Control, ByVal Nombre As String) As T
        Return DirectCast(F.Controls.Find(Nombre, True)(0), T)
    End Function

    ''' <summary>Runs the action closing the message boxes it opens (Yes where there is one).</summary>
    Private Sub Contestando(ByVal Accion As Action)
        ' Only visible forms are handled. A frmMensaje has its text recorded, then is answered
        ' with btnSi when that button is shown, or with btnCerrar otherwise. Standard message
        ' boxes and every other modal form are simply closed.
        Using Reloj As New Timer With {.Interval = 150}
            AddHandler Reloj.Tick, Sub()
                                       For Each F In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).ToList()
                                           If F.Name = "frmMensaje" Then
                                               Mensajes.Add(Ctl(Of Label)(F, "lblMensaje").Text)
                                               Ctl(Of Button)(F, If(Ctl(Of Button)(F, "btnSi").Visible, "btnSi", "btnCerrar")).PerformClick()
                                           ElseIf F.GetType().Name = "MessageBoxForm" OrElse F.Modal Then
                                               F.Close()
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            ' Accion runs inside the Using, so the timer keeps answering messages until the action
            ' returns, and is disposed afterwards.
            Accion()
        End Using
    End Sub

    ' A new entry (ENT) from the documents list's Nuevo, with two lines, raises the stock of both.
    <Fact>
    Public Sub Entrada_DosPartidas_SubeExistencias()
        Dim Antes1 As Double = Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='T1'")
        Dim Antes2 As Double = Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='T2'")
        ' Forms open before Proceso are recorded, so the form picked after it is the one this call
        ' opened.
        Dim Antes = Application.OpenForms.Cast(Of Form).ToList()
        Contestando(Sub() Call New Global.clsProcesosAlmacen.clsProcesos().Proceso("ENT"))
        Dim f As Global.clsProcesosAlmacen.frmESAlmacen20 = Application.OpenForms.OfType(Of Global.clsProcesosAlmacen.frmESAlmacen20).First(Function(x) Not Antes.Contains(x))
        Contestando(Sub()
                        ' 5 units of T1 and 3 units of T2, matching the +5 and +3 checked below.
                        f.LLenaRenglon("T1", 5, 0, 10, False)
                        f.LLenaRenglon("T2", 3, 1, 5, False)
                        Ctl(Of Button)(f, "btnAceptar").PerformClick()
                    End Sub)
        Assert.Equal(Antes1 + 5, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='T1'")))
        Assert.Equal(Antes2 + 3, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='T2'")))
        ' Exactly one ENT is expected because this is the only test in the class that saves ENT.
        ' The other stock-moving tests use their own keys through AbreDocumento.
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM DOCTOS_CAB WHERE DOCUMENTO='ENT'")))
        ' The document carries the signed-in user (Sesion.ini), read when the part starts.
        Assert.Equal("ADMIN", CStr(Base.Escalar("SELECT USUARIO FROM DOCTOS_CAB WHERE DOCUMENTO='ENT'")))
        f.Close()
    End Sub

    ' An exit (SAL) with two lines lowers the stock of both; one for more than the stock is refused whole.
    <Fact>
    Public Sub Salida_DosPartidas_BajaExistencias_YRehusaSinExistencia()
        Dim Antes1 As Double = Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='T1'")
        Dim Antes2 As Double = Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='T2'")
        ' The first pass takes 2 units of T1. The second asks for 1000 against T1's stock, and the
        ' whole document is refused, T2's line included.
        For Each Cantidad In {2, 1000}
            Dim Antes = Application.OpenForms.Cast(Of Form).ToList()
            Contestando(Sub() Call New Global.clsProcesosAlmacen.clsProcesos().Proceso("SAL"))
            Dim f As Global.clsProcesosAlmacen.frmESAlmacen20 = Application.OpenForms.OfType(Of Global.clsProcesosAlmacen.frmESAlmacen20).First(Function(x) Not Antes.Contains(x))
            Contestando(Sub()
                            f.LLenaRenglon("T1", Cantidad, 0, 10, False)
                            f.LLenaRenglon("T2", 1, 1, 5, False)
                            Ctl(Of Button)(f, "btnAceptar").PerformClick()
                        End Sub)
            f.Close()
        Next
        ' Only the first pass moved stock (T1 −2, T2 −1), and only one SAL document was saved.
        Assert.Equal(Antes1 - 2, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='T1'")))
        Assert.Equal(Antes2 - 1, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='T2'")))
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM DOCTOS_CAB WHERE DOCUMENTO='SAL'")))
    End Sub

    ' A warehouse document whose concept moves no stock (AFECTA_INV 0) opens the neutral screen,
    ' which saves it, with its user and lines, and leaves the stock as it was.
    <Fact>
    Public Sub DocumentoNeutro_DosPartidas_GrabaSinMoverExistencias()
        ' AFECTA_INV 0 makes this concept one that moves no stock, which is what sends Proceso to
        ' frmDoctoNeutro.
        Base.Escalar("INSERT INTO DEF_DOCTOS (CLAVE, CONCEPTO, TIPO, FAMILIA, [DEFAULT], SERIE, FOLIO, AFECTA_INVENTARIO, COSTO_PROMEDIO, ULTIMO_COSTO, AFECTA_INV, CANCELABLE) VALUES ('MUE', 'MUESTRAS', 'ALMACEN', 'ALMACEN', 0, '', 1, 0, 0, 0, 0, 1)")
        Dim Antes1 As Double = Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='T1'")
        Dim Antes = Application.OpenForms.Cast(Of Form).ToList()
        Contestando(Sub() Call New Global.clsProcesosAlmacen.clsProcesos().Proceso("MUE"))
        Dim f As Global.clsProcesosAlmacen.frmDoctoNeutro = Application.OpenForms.OfType(Of Global.clsProcesosAlmacen.frmDoctoNeutro).First(Function(x) Not Antes.Contains(x))
        Dim Grid = Ctl(Of DataGridView)(f, "Grid")
        For Each Linea In {New Object() {"T1", 4}, New Object() {"T2", 1}}
            Dim R = Grid.Rows.Add()
            Grid("CODIGO", R).Value = Linea(0)
            Grid("CANTIDAD", R).Value = Linea(1)
            ' Each row gets only its code and quantity. LLenaRenglon(R, True) fills in the rest of
            ' the row, as capture would.
            f.LLenaRenglon(R, True)
        Next
        Contestando(Sub() Ctl(Of Button)(f, "btnAceptar").PerformClick())
        f.Close()
        Assert.Equal("ADMIN", CStr(Base.Escalar("SELECT USUARIO FROM DOCTOS_CAB WHERE DOCUMENTO='MUE'")))
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM DOCTOS_PART P INNER JOIN DOCTOS_CAB C ON P.IDDOCTO=C.ID WHERE C.DOCUMENTO='MUE'")))
        Assert.Equal(Antes1, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='T1'")))
        ' No MINV rows either, so the document was saved without any stock movement.
        Assert.Equal(0, CInt(Base.Escalar("SELECT COUNT(*) FROM MINV WHERE DOCUMENTO='MUE'")))
    End Sub

    ' A transfer of two lines moves their stock from one warehouse to the other and saves a TRASP document.
    <Fact>
    Public Sub Traspaso_DosPartidas_MueveEntreBodegas()
        ' A second warehouse is added so the destination list has a second entry for this transfer
        ' to use.
        Base.Escalar("INSERT INTO BODEGAS (BODEGA, PRIORIDAD) VALUES ('SUCURSAL', 2)")
        Base.Escalar("INSERT INTO EXISTENCIAS (CODIGO, BODEGA, EXISTENCIA) VALUES ('T1', 'GENERAL', 10)")
        Base.Escalar("INSERT INTO EXISTENCIAS (CODIGO, BODEGA, EXISTENCIA) VALUES ('T2', 'GENERAL', 4)")
        Dim f As New Global.clsProcesosAlmacen.frmTraspaso
        f.Show()
        Dim G = Ctl(Of DataGridView)(f, "Grid")
        ' The second entry is picked, which the assertions expect to be SUCURSAL.
        Ctl(Of ComboBox)(f, "cboDestino").SelectedIndex = 1
        Contestando(Sub()
                        For Each Linea In {New Object() {"T1", 4}, New Object() {"T2", 1}}
                            Dim R = G.Rows.Count - 1
                            ' Each row is inserted just above the grid's last row and filled
                            ' there.
                            G.Rows.Insert(R, 1)
                            For Each Col In {"CODIGO", "CANTIDAD"}
                                G.Item(Col, R).Value = Linea(If(Col = "CODIGO", 0, 1))
                                ' The private end-of-edit handler is called by reflection after
                                ' each cell, as if the user had left the cell. It is what looks up
                                ' the code and takes the quantity.
                                f.GetType().GetMethod("Grid_CellEndEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {G, New DataGridViewCellEventArgs(G.Columns(Col).Index, R)})
                            Next
                        Next
                        Ctl(Of Button)(f, "btnAceptar").PerformClick()
                    End Sub)
        f.Close()
        ' GENERAL had 10 units of T1, and 4 were sent, leaving 6. SUCURSAL receives the 1 unit of
        ' T2.
        Assert.Equal(6.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM EXISTENCIAS WHERE CODIGO='T1' AND BODEGA='GENERAL'")))
        Assert.Equal(1.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM EXISTENCIAS WHERE CODIGO='T2' AND BODEGA='SUCURSAL'")))
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM DOCTOS_CAB WHERE DOCUMENTO='TRASP'")))
    End Sub

    ' The documents list opens from the entry class with its tree of reports and processes from MENUS (ALM).
    <Fact>
    Public Sub Listado_MuestraReportesYProcesos()
        Dim Antes = Application.OpenForms.Cast(Of Form).ToList()
        Contestando(Sub() Call New Global.clsProcesosAlmacen.clsProcesos().VerListado())
        Dim f = Application.OpenForms.OfType(Of Global.clsProcesosAlmacen.frmListadoAlmacen).First(Function(x) Not Antes.Contains(x))
        Dim Arbol = Ctl(Of TreeView)(f, "TreeView1")
        Assert.Equal({"Reportes", "Procesos"}, Arbol.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
        ' The Reportes children are compared by Tag, not by their text.
        Assert.Equal({"GENERAL", "DETALLADO"}, Arbol.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) CStr(n.Tag)).ToArray())
        f.Close()
    End Sub

    ' The physical count sheet of one line lists that line's products with their stock.
    <Fact>
    Public Sub InventarioFisico_HojaDeUnaLinea()
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, LINEA, EXISTENCIA) VALUES ('P1', 'PINTURA', 'PINTURAS', 3)")
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, LINEA, EXISTENCIA) VALUES ('P2', 'BROCHA', 'PINTURAS', 8)")
        Dim Hoja As New List(Of String)
        Dim f As New Global.clsProcesosAlmacen.frmFiltroInventarioFisico
        f.Show()
        Ctl(Of ComboBox)(f, "cboLinea").Text = "PINTURAS"
        Using Reloj As New Timer With {.Interval = 150}
            AddHandler Reloj.Tick, Sub()
                                       For Each H In Application.OpenForms.OfType(Of Global.clsProcesosAlmacen.frmInventarioFisico).Where(Function(x) x.Visible).ToList()
                                           ' The sheet's rows are collected as CODIGO=EXISTENCIA,
                                           ' skipping the new row, and the sheet is closed so the
                                           ' button's click can return.
                                           Hoja.AddRange(H.Controls.Find("Grid", True).OfType(Of DataGridView)().First().Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells("CODIGO").Value & "=" & r.Cells("EXISTENCIA").Value)))
                                           H.Close()
                                       Next
                                   End Sub
            Reloj.Start()
            ' The button's name is used exactly as the form declares it.
            Ctl(Of Button)(f, "btnAcepar").PerformClick()
        End Using
        ' Only the PINTURAS products appear, in code order, with their stock of 3 and 8.
        Assert.Equal({"P1=3", "P2=8"}, Hoja.ToArray())
    End Sub

    ' On the count sheet a count above the stock goes to AJUSTE POS, one below it to AJUSTE NEG.
    <Fact>
    Public Sub InventarioFisico_ConteoDaAjustePositivoONegativo()
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, LINEA, EXISTENCIA) VALUES ('F1', 'FOCO', 'FOCOS', 10)")
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, LINEA, EXISTENCIA) VALUES ('F2', 'FUSIBLE', 'FOCOS', 10)")
        Dim f As New Global.clsProcesosAlmacen.frmInventarioFisico With {.strSQL = "SELECT LINEA, CODIGO, DESCRIPCION, EXISTENCIA FROM INVENTARIO WHERE LINEA = 'FOCOS' ORDER BY CODIGO"}
        f.Show()
        Dim G = Ctl(Of DataGridView)(f, "Grid")
        For Each Linea In {New Object() {0, "13"}, New Object() {1, "6"}}
            ' Counts are typed as text, and each is followed by the end-of-edit handler, which
            ' fills in the adjustment columns.
            G.Item("CONTEO", Linea(0)).Value = Linea(1)
            f.GetType().GetMethod("Grid_CellEndEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {G, New DataGridViewCellEventArgs(G.Columns("CONTEO").Index, Linea(0))})
        Next
        ' F1: a count of 13 against stock 10 gives 3 in AJUSTE POS. F2: a count of 6 against 10
        ' gives 4 in AJUSTE NEG. Convert.ToString turns an empty cell into "", which is why the
        ' other column reads blank.
        Assert.Equal({"F1 +3 -", "F2 + -4"}, G.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells("CODIGO").Value & " +" & Convert.ToString(r.Cells("AJUSTE POS").Value) & " -" & Convert.ToString(r.Cells("AJUSTE NEG").Value)).ToArray())
        f.Close()
    End Sub

    ' Lines imported from a sheet into a neutral document are added after the lines it already has.
    <Fact>
    Public Sub ImportarExcel_AgregaTrasLasPartidasExistentes()
        Base.Escalar("INSERT INTO DEF_DOCTOS (CLAVE, CONCEPTO, TIPO, FAMILIA, [DEFAULT], SERIE, FOLIO, AFECTA_INVENTARIO, COSTO_PROMEDIO, ULTIMO_COSTO, AFECTA_INV, CANCELABLE) VALUES ('MUX', 'MUESTRAS X', 'ALMACEN', 'ALMACEN', 0, '', 1, 0, 0, 0, 0, 1)")
        Dim Antes = Application.OpenForms.Cast(Of Form).ToList()
        Contestando(Sub() Call New Global.clsProcesosAlmacen.clsProcesos().Proceso("MUX"))
        Dim f As Global.clsProcesosAlmacen.frmDoctoNeutro = Application.OpenForms.OfType(Of Global.clsProcesosAlmacen.frmDoctoNeutro).First(Function(x) Not Antes.Contains(x))
        Dim Grid = Ctl(Of DataGridView)(f, "Grid")
        Dim R = Grid.Rows.Add()
        Grid("CODIGO", R).Value = "T1"
        Grid("CANTIDAD", R).Value = 4
        f.LLenaRenglon(R, True)
        Dim Hoja As New DataTable
        Hoja.Columns.Add("SKU")
        Hoja.Columns.Add("CANT")
        Hoja.Rows.Add("T2", "2")
        Dim i As New Global.clsProcesosAlmacen.frmImportarExcel With {.TipoDocto = Global.clsProcesosAlmacen.frmImportarExcel.famCompras.Almacen}
        i.Show()
        Ctl(Of DataGridView)(i, "Grid").DataSource = Hoja
        ' The quantity and code boxes name the sheet's columns, CANT and SKU, that the import
        ' reads.
        Ctl(Of ClassLibrary1.UserControl1)(i, "txtCantidad").Texto = "CANT"
        Ctl(Of ClassLibrary1.UserControl1)(i, "txtCodigo").Texto = "SKU"
        Ctl(Of RadioButton)(i, "optUltCosto").Checked = True
        ' Validar enables Aceptar once the preview has rows; here the preview is set directly.
        Ctl(Of Button)(i, "btnAceptar").Enabled = True
        Contestando(Sub() Ctl(Of Button)(i, "btnAceptar").PerformClick())
        ' The imported T2 line follows the T1 line captured before the import, rather than
        ' replacing it.
        Assert.Equal({"T1=4", "T2=2"}, Grid.Rows.Cast(Of DataGridViewRow).Where(Function(x) Not x.IsNewRow).Select(Function(x) x.Cells("CODIGO").Value & "=" & x.Cells("CANTIDAD").Value).ToArray())
        f.Close()
    End Sub

    ' A conversion of 2 packages of T1 holding 12 each takes 2 T1 out and puts 24 T2 in; an empty field is refused.
    <Fact>
    Public Sub Conversion_SacaPaquetesYMeteUnidades()
        Dim Antes1 As Double = Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='T1'")
        Dim Antes2 As Double = Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='T2'")
        ' The first pass leaves the outgoing code empty and must be refused with a message. The
        ' second pass converts 2 packages of T1.
        For Each Codigo In {"", "T1"}
            Using f As New Global.clsProcesosAlmacen.frmESConversion
                f.Show()
                Ctl(Of TextBox)(f, "txtCodigoSale").Text = Codigo
                Ctl(Of TextBox)(f, "txtCantidadSale").Text = "2"
                Ctl(Of TextBox)(f, "txtCodigoEntra").Text = "T2"
                Ctl(Of TextBox)(f, "txtContenido").Text = "12"
                Contestando(Sub() Ctl(Of Button)(f, "btnAceptar").PerformClick())
            End Using
        Next
        ' Only the empty pass raised a message, so the first recorded text is the refusal.
        Assert.Equal("Debes indicar los dos códigos, la cantidad y el contenido.", Mensajes.First())
        Assert.Equal(Antes1 - 2, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='T1'")))
        ' 2 packages × 12 units each = 24 units of T2 added, while T1 loses the 2 packages.
        Assert.Equal(Antes2 + 24, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='T2'")))
    End Sub

    ''' <summary>Opens the capture screen of a new stock-moving document kind (its own, so the ENT/SAL counts stay).</summary>
    Private Function AbreDocumento(ByVal Clave As String, ByVal AfectaInv As Integer) As Global.clsProcesosAlmacen.frmESAlmacen20
        ' AFECTA_INVENTARIO 1 gives each test its own stock-moving document kind, so its document
        ' counts apart from the ENT and SAL tests.
        Base.Escalar("INSERT INTO DEF_DOCTOS (CLAVE, CONCEPTO, TIPO, FAMILIA, [DEFAULT], SERIE, FOLIO, AFECTA_INVENTARIO, COSTO_PROMEDIO, ULTIMO_COSTO, AFECTA_INV, CANCELABLE) VALUES ('" & Clave & "', 'PRUEBA " & Clave & "', 'ALMACEN', 'ALMACEN', 0, '', 1, 1, 0, 0, " & AfectaInv & ", 1)")
        Dim Antes = Application.OpenForms.Cast(Of Form).ToList()
        Contestando(Sub() Call New Global.clsProcesosAlmacen.clsProcesos().Proceso(Clave))
        Return Application.OpenForms.OfType(Of Global.clsProcesosAlmacen.frmESAlmacen20).First(Function(x) Not Antes.Contains(x))
    End Function

    Private Shared Sub Invoca(ByVal F As Form, ByVal Metodo As String, ByVal ParamArray Argumentos() As Object)
        ' The method is looked up among non-public instance members. A wrong name makes GetMethod
        ' return Nothing, so the Invoke fails at once.
        F.GetType().GetMethod(Metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, Argumentos)
    End Sub

    ''' <summary>Writes a model document (.Alm: header table, then lines table) with the given lines of code and quantity.</summary>
    Private Shared Function Modelo(ByVal Nombre As String, ByVal ParamArray Lineas()() As Object) As String
        Dim Ds As New DataSet
        Dim Cab As DataTable = Ds.Tables.Add("CABEZA")
        For Each Col In {"ID", "FOLIO"}
            Cab.Columns.Add(Col, GetType(Integer))
        Next
        Cab.Columns.Add("FECHA", GetType(Date))
        Cab.Columns.Add("TOTAL", GetType(Double))
        For Each Col In {"USUARIO", "STATUS", "OBSERVACIONES", "BODEGAORIGEN"}
            Cab.Columns.Add(Col, GetType(String))
        Next
        ' A single header row. Its totals are not used by the tests.
        Cab.Rows.Add(1, 1, New Date(2026, 3, 1), 0, "ADMIN", "A", "MODELO", "GENERAL")
        Dim Part As DataTable = Ds.Tables.Add("PARTIDAS")
        For Each Col In {"UMEDIDA", "CODIGO", "DESCRIPCION"}
            Part.Columns.Add(Col, GetType(String))
        Next
        For Each Col In {"CANTIDAD", "COSTO", "TOTAL"}
            Part.Columns.Add(Col, GetType(Double))
        Next
        For Each Linea In Lineas
            ' Each line has cost 1, so its TOTAL equals its quantity.
            Part.Rows.Add("PZA", Linea(0), "ARTICULO " & CStr(Linea(0)), Linea(1), 1, Linea(1))
        Next
        Dim Archivo As String = IO.Path.Combine(BaseDePrueba.Carpeta, Nombre & ".Alm")
        ' WriteSchema stores the column types with the data, so a reader gets integers, dates and
        ' doubles back rather than text.
        Ds.WriteXml(Archivo, XmlWriteMode.WriteSchema)
        Return Archivo
    End Function

    ' A line captured by its code (code box, quantity, cost) is saved with the product's unit.
    <Fact>
    Public Sub Entrada_PartidaPorCodigo_GrabaSuUnidad()
        Dim f = AbreDocumento("EUM", 1)
        Ctl(Of ClassLibrary1.UserControl1)(f, "txtCodigo").Texto = "T2"
        ' Running the code box's advance handler loads T2's product data before the quantity is
        ' typed.
        Invoca(f, "txtCodigo_Avanza")
        Ctl(Of ClassLibrary1.UserControl1)(f, "txtCantidad").Texto = "2"
        Contestando(Sub()
                        ' The cost box's advance handler adds the line, so the saved line carries
                        ' T2's unit.
                        Invoca(f, "txtCosto_Avanza")
                        Ctl(Of Button)(f, "btnAceptar").PerformClick()
                    End Sub)
        f.Close()
        Assert.Equal("PZA", CStr(Base.Escalar("SELECT P.UMEDIDA FROM DOCTOS_PART P INNER JOIN DOCTOS_CAB C ON P.IDDOCTO=C.ID WHERE C.DOCUMENTO='EUM'")))
    End Sub

    ' "+" with the code box empty adds one to the last line, which is saved with it.
    <Fact>
    Public Sub Entrada_MasSumaUnoALaUltimaPartida()
        Dim Antes1 As Double = Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='T1'")
        Dim f = AbreDocumento("EMA", 1)
        Contestando(Sub()
                        f.LLenaRenglon("T1", 5, 0, 10, False)
                        ' The Add key arrives with the code box empty, which adds one to T1's
                        ' line: 5 + 1 = 6, the increase asserted below.
                        Invoca(f, "txtCodigo_KeyPush", New KeyEventArgs(Keys.Add))
                        Ctl(Of Button)(f, "btnAceptar").PerformClick()
                    End Sub)
        f.Close()
        Assert.Equal(Antes1 + 6, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='T1'")))
    End Sub

    ' A model imported after a line was captured is added after it, and the document saves both.
    <Fact>
    Public Sub Entrada_ModeloTrasUnaPartida_GrabaAmbas()
        Dim f = AbreDocumento("EMO", 1)
        Dim Archivo As String = Modelo("ModeloEMO", New Object() {"T2", 3})
        ' The file Importar opens, as the Importar button's file dialog leaves it (saving marks it processed).
        f.GetType().GetField("ficheroOpen", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, Archivo)
        Contestando(Sub()
                        f.LLenaRenglon("T1", 2, 0, 10, False)
                        ' The model's T2 line is added after the captured T1 line, so the saved
                        ' document has both lines.
                        Invoca(f, "Importar", Archivo)
                        Ctl(Of Button)(f, "btnAceptar").PerformClick()
                    End Sub)
        f.Close()
        Dim Sql As String = "SELECT P.CANTIDAD FROM DOCTOS_PART P INNER JOIN DOCTOS_CAB C ON P.IDDOCTO=C.ID WHERE C.DOCUMENTO='EMO' AND P.CODIGO="
        Assert.Equal(2.0, CDbl(Base.Escalar(Sql & "'T1'")))
        ' Each line keeps its own quantity: 2 for T1 from capture and 3 for T2 from the model.
        Assert.Equal(3.0, CDbl(Base.Escalar(Sql & "'T2'")))
    End Sub

    ' A model of two lines imported on the neutral screen saves both lines.
    <Fact>
    Public Sub DocumentoNeutro_ModeloImportado_GrabaTodasLasPartidas()
        Base.Escalar("INSERT INTO DEF_DOCTOS (CLAVE, CONCEPTO, TIPO, FAMILIA, [DEFAULT], SERIE, FOLIO, AFECTA_INVENTARIO, COSTO_PROMEDIO, ULTIMO_COSTO, AFECTA_INV, CANCELABLE) VALUES ('MUI', 'MUESTRAS IMPORTADAS', 'ALMACEN', 'ALMACEN', 0, '', 1, 0, 0, 0, 0, 1)")
        Dim Archivo As String = Modelo("ModeloMUI", New Object() {"T1", 1}, New Object() {"T2", 1})
        Dim Antes = Application.OpenForms.Cast(Of Form).ToList()
        Contestando(Sub() Call New Global.clsProcesosAlmacen.clsProcesos().Proceso("MUI"))
        Dim f As Global.clsProcesosAlmacen.frmDoctoNeutro = Application.OpenForms.OfType(Of Global.clsProcesosAlmacen.frmDoctoNeutro).First(Function(x) Not Antes.Contains(x))
        Contestando(Sub()
                        Invoca(f, "Importar", Archivo)
                        Ctl(Of Button)(f, "btnAceptar").PerformClick()
                    End Sub)
        f.Close()
        ' Both model lines are saved, one for T1 and one for T2.
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM DOCTOS_PART P INNER JOIN DOCTOS_CAB C ON P.IDDOCTO=C.ID WHERE C.DOCUMENTO='MUI'")))
    End Sub

    ' The week's list, then the smart filter's "Mayor a" on TOTAL, leaves only the documents above the amount.
    <Fact>
    Public Sub FiltroInteligente_MayorAListaSoloLosDocumentosArriba()
        For Each Total In {50, 500}
            ' Both documents are dated today, so the week's list includes them. OBSERVACIONES
            ' 'FILTRO' separates them from any other row already in the shared table.
            Base.Escalar("INSERT INTO DOCTOS_CAB (DOCUMENTO, FOLIO, FECHA, TOTAL, OBSERVACIONES) VALUES ('FIL', 1, '" & Format(Date.Today, "yyyy-MM-dd") & "', " & Total & ", 'FILTRO')")
        Next
        Dim Antes = Application.OpenForms.Cast(Of Form).ToList()
        Contestando(Sub() Call New Global.clsProcesosAlmacen.clsProcesos().VerListado())
        Dim f = Application.OpenForms.OfType(Of Global.clsProcesosAlmacen.frmListadoAlmacen).First(Function(x) Not Antes.Contains(x))
        ' btnMostrar fills the list before the filter opens, so the filter has rows to work on.
        Ctl(Of Button)(f, "btnMostrar").PerformClick()
        Invoca(f, "SmartFiltro")
        Dim s = Application.OpenForms.OfType(Of Global.clsProcesosAlmacen.frmSmartView).First(Function(x) Not Antes.Contains(x))
        ' Among the filter boxes, the one bound to the TOTAL field is picked.
        Dim Caja = s.Controls.OfType(Of Global.clsFiltroVistas.UserControl1).First(Function(x) x.Campo = "TOTAL")
        Ctl(Of ClassLibrary1.UserControl1)(Caja, "txtInicial").Texto = "100"
        Ctl(Of ComboBox)(Caja, "cboFiltro").SelectedItem = "Mayor a"
        Ctl(Of Button)(s, "btnAceptar").PerformClick()
        ' Only the 500 document is above 100, so f.dt keeps that row and drops the 50 one.
        Assert.Equal({500.0}, f.dt.Select("OBSERVACIONES = 'FILTRO'").Select(Function(r) CDbl(r("TOTAL"))).ToArray())
        s.Close()
        f.Close()
    End Sub
End Class
