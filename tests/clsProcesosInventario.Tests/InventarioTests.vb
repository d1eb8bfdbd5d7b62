' Tests the inventory process class by answering its modal dialogs from a WinForms timer and then
' checking the fixture database. The constructor runs once per test, while the shared fixture
' lives across the whole class. It points Conf.ini and Sesion.ini at the fixture and seeds product
' T1. Contestando and the template test each start a timer before calling the blocking entry
' point. The modal dialog's message loop then fires the ticks, which fill in and accept whatever
' form is open. Each test asserts on rows read back through Base.Escalar.
Imports Xunit

Public Class InventarioTests
    Implements IClassFixture(Of BaseDePrueba)

    Private ReadOnly Base As BaseDePrueba

    Public Sub New(ByVal Base As BaseDePrueba)
        Me.Base = Base
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CADENACONEXION", Base.Cadena)
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
        ' The fixture database outlives each test instance, so the seed is guarded by a count to
        ' keep a second constructor run from inserting T1 twice.
        If Base.Escalar("SELECT COUNT(*) FROM INVENTARIO WHERE CODIGO = 'T1'") = 0 Then
            Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, EXISTENCIA, ULT_COSTO, COSTO_PROM, P_IVA, P_IEPS, TIPO) VALUES ('T1', 'TORNILLO', 'PZA', 10, 11.6, 10, 16, 0, 'P')")
        End If
    End Sub

    ''' <summary>Runs the action typing Cantidad in the quantity prompt and taking the first entry and exit concepts.</summary>
    Private Shared Sub Contestando(ByVal Cantidad As String, ByVal Accion As Action)
        Using Reloj As New Timer With {.Interval = 150}
            AddHandler Reloj.Tick, Sub()
                                       ' The modal forms are copied with ToList before they are
                                       ' handled, because clicking Accept or Close changes
                                       ' Application.OpenForms during the loop.
                                       For Each F In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso x.Modal).ToList()
                                           If F.Name = "frmSeleccionConceptos" Then
                                               For Each Combo In {"cboEntrada", "cboSalida"}
                                                   ' Index 0 takes the first concept in each combo.
                                                   ' Find(...)(0) throws if the control is not on the
                                                   ' form.
                                                   DirectCast(F.Controls.Find(Combo, True)(0), ComboBox).SelectedIndex = 0
                                               Next
                                               DirectCast(F.Controls.Find("btnAceptar", True)(0), Button).PerformClick()
                                           ElseIf F.AcceptButton IsNot Nothing Then
                                               Dim Caja = Todos(F).OfType(Of TextBox)().First()
                                               Caja.Text = Cantidad
                                               F.AcceptButton.PerformClick()
                                           Else
                                               F.Close()
                                           End If
                                       Next
                                   End Sub
            ' The timer must be running before Accion, because Accion blocks inside the dialogs.
            ' The Using block disposes the timer only after Accion returns.
            Reloj.Start()
            Accion()
        End Using
    End Sub

    Private Shared Function Todos(ByVal C As Control) As IEnumerable(Of Control)
        ' Walks the control tree depth-first in pre-order, so each control comes before its own
        ' children. That makes First in Contestando pick the outermost, earliest TextBox.
        Return C.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Todos(x)))
    End Function

    ' An adjustment to a counted stock of 7 posts an exit of 3 of the chosen exit type.
    <Fact>
    Public Sub Ajuste_ExistenciaContada_QuedaComoNuevaExistencia()
        Dim Nueva As Double
        Contestando("7", Sub() Nueva = New Global.clsProcesosInventario.clsProcesosInventario().AjusteDesdeListado("T1", "TORNILLO", 10))
        Assert.Equal(7.0, Nueva)
        Assert.Equal(7.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='T1'")))
        ' Exactly one SAL header shows that the adjustment produced a single exit document.
        Assert.Equal(1, CInt(Base.Escalar("SELECT COUNT(*) FROM DOCTOS_CAB WHERE DOCUMENTO='SAL'")))
        ' The document, its MINV row and the counter agree: SAL 1, and the next is 2.
        Assert.Equal(1, CInt(Base.Escalar("SELECT FOLIO FROM DOCTOS_CAB WHERE DOCUMENTO='SAL'")))
        ' The MINV movement names its document as type and folio joined by a hyphen, here SAL-1.
        Assert.Equal(1, CInt(Base.Escalar("SELECT FOLIO_DOCTO FROM MINV WHERE DOCUMENTO='SAL-1'")))
        Assert.Equal(2, CInt(Base.Escalar("SELECT FOLIO FROM DEF_DOCTOS WHERE CLAVE='SAL'")))
    End Sub

    ' The load template with data is an Excel book with the chosen columns and the products.
    <Fact>
    Public Sub Plantilla_LibroConColumnasYProductos()
        ' The "N" format gives a GUID without hyphens, so each run writes into an empty folder and
        ' an old Libro1.xlsx cannot satisfy the assertions.
        Dim Carpeta = IO.Path.Combine(IO.Path.GetTempPath(), "plantilla" & Guid.NewGuid().ToString("N"))
        ' The variable is set for the whole process, and the test expects the generated
        ' Libro1.xlsx to appear in this folder.
        Environment.SetEnvironmentVariable("EXCEL_STANDIN_DIR", Carpeta)
        Using Reloj As New Timer With {.Interval = 150}
            AddHandler Reloj.Tick, Sub()
                                       For Each F In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso x.Name = "frmPlantilla").ToList()
                                           ' The timer stops as soon as the template form is
                                           ' found, so later ticks do not answer it a second time.
                                           Reloj.Stop()
                                           Dim Lista = DirectCast(F.Controls.Find("ListBox", True)(0), ListBox)
                                           Lista.ClearSelected()
                                           For Each Campo In {"CODIGO", "DESCRIPCION"}
                                               ' IndexOf returns -1 for a field that is not listed,
                                               ' and SetSelected would then throw instead of
                                               ' failing the assertion.
                                               Lista.SetSelected(Lista.Items.IndexOf(Campo), True)
                                           Next
                                           ' Checking chkIncluir asks for product rows in the
                                           ' book, which is why TORNILLO is expected below.
                                           DirectCast(F.Controls.Find("chkIncluir", True)(0), CheckBox).Checked = True
                                           DirectCast(F.Controls.Find("btnAceptar", True)(0), Button).PerformClick()
                                           F.Close()
                                       Next
                                   End Sub
            Reloj.Start()
            Call New Global.clsProcesosInventario.clsProcesosInventario().Procesos("PLANTILLA", "")
        End Using
        Using Libro = IO.Compression.ZipFile.OpenRead(IO.Path.Combine(Carpeta, "Libro1.xlsx"))
            Dim Textos = New IO.StreamReader(Libro.GetEntry("xl/sharedStrings.xml").Open()).ReadToEnd()
            Assert.Contains("DESCRIPCION", Textos)
            Assert.Contains("TORNILLO", Textos)
        End Using
    End Sub
End Class
