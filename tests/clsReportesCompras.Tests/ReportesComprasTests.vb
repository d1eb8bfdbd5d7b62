' Opens the purchases report facade for family 2 with a GENERAL or DETALLADO tag, fills the filter
' it shows, accepts it, and checks the GenComp.xml or DetComp.xml data file written to the XML
' folder. The constructor writes the connection into Conf.ini and makes the format file. It also
' clears both output files and seeds three purchases once. Filtro and Tabla hold the shared
' open-and-read steps, so each test only sets folios and asserts on the tables.
Imports Xunit
Imports ClassLibrary1

Public Class ReportesComprasTests
    Implements IClassFixture(Of BaseDePrueba)

    Private ReadOnly Base As BaseDePrueba
    Private Shared ReadOnly Carpeta As String = IO.Path.Combine(IO.Path.GetPathRoot(BaseDePrueba.Carpeta), "XML")
    Private Shared ReadOnly Formato As String = IO.Path.Combine(BaseDePrueba.Carpeta, "Compras.rpt")
    ''' <summary>
    ''' Computed once when the class is first used, so every seeded purchase carries the same day.
    ''' </summary>
    Private Shared ReadOnly Hoy As String = Date.Today.ToString("yyyyMMdd")

    Public Sub New(ByVal Base As BaseDePrueba)
        Me.Base = Base
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CADENACONEXION", Base.Cadena)
        IO.Directory.CreateDirectory(Carpeta)
        IO.File.WriteAllText(Formato, "")
        ' xUnit builds a new instance for each test, so these deletions run before every test and
        ' no file left by an earlier one can pass an assertion, above all the one expecting
        ' DetComp.xml to be absent.
        For Each A In {"GenComp.xml", "DetComp.xml"}
            If IO.File.Exists(IO.Path.Combine(Carpeta, A)) Then IO.File.Delete(IO.Path.Combine(Carpeta, A))
        Next
        ' Seeding runs only on an empty COMPRAS_CAB: folios 1, 2, 3 get totals 100, 200, 300 and
        ' one line each with quantity equal to the folio; IDDOCTO is set to the folio, so headers
        ' are expected to hold ids matching their folios.
        If Base.Escalar("SELECT COUNT(*) FROM COMPRAS_CAB") = 0 Then
            Base.Escalar("INSERT INTO PROVEEDORES (CLAVE, NOMBRE) VALUES ('P1', 'ACEROS')")
            Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION) VALUES ('T1', 'TORNILLO')")
            For Folio = 1 To 3
                Base.Escalar("INSERT INTO COMPRAS_CAB (FOLIO, FECHA, PROVEEDOR, DOCUMENTO, TOTAL) VALUES (" & Folio & ", '" & Hoy & "', 'P1', 'COM', " & Folio * 100 & ")")
                Base.Escalar("INSERT INTO COMPRAS_PART (IDDOCTO, CODIGO, CANTIDAD) VALUES (" & Folio & ", 'T1', " & Folio & ")")
            Next
        End If
    End Sub

    ''' <summary>
    ''' Searches all nested controls by name and casts the first match; an absent name or wrong type
    ''' throws.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(ByVal F As Control, ByVal Nombre As String) As T
        Return DirectCast(F.Controls.Find(Nombre, True)(0), T)
    End Function

    ' Opens the purchases report of that TAG as the list tree does, for purchases (family 2).
    Private Shared Function Filtro(ByVal TAG As String, ByVal FolioIni As String, ByVal FolioFin As String) As Form
        ' TipoDocumento is set before Reporte, so the screen it opens for the tag works on family
        ' 2.
        Call New Global.clsReportesCompras.clsReporte With {.TipoDocumento = 2}.Reporte(TAG)
        ' The newest open form is taken as the filter just shown; the caller disposes it through
        ' Using.
        Dim F = Application.OpenForms.Cast(Of Form).Last()
        Ctl(Of UserControl1)(F, "txtFormato").Texto = Formato
        Ctl(Of UserControl1)(F, "txtFolioIni").Texto = FolioIni
        Ctl(Of UserControl1)(F, "txtFolioFin").Texto = FolioFin
        Return F
    End Function

    ''' <summary>
    ''' Returns Nothing when the file has no table of that name, so a later Rows access would throw.
    ''' </summary>
    Private Shared Function Tabla(ByVal Archivo As String, ByVal Nombre As String) As DataTable
        Dim Ds As New DataSet
        Ds.ReadXml(IO.Path.Combine(Carpeta, Archivo))
        Return Ds.Tables(Nombre)
    End Function

    ' The general purchases report takes this month's purchases, with their supplier, to
    ' its data file.
    <Fact>
    Public Sub General_LlevaLasComprasDelPeriodo()
        Using F = Filtro("GENERAL", "", "")
            Assert.Equal("frmFiltro", F.Name)
            ' The test also requires CerrandoMensajes to return a value other than zero.
            Assert.NotEqual(0, BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick()))
        End Using
        Dim Comp = Tabla("GenComp.xml", "COMP")
        Assert.Equal(3, Comp.Rows.Count)
        ' Only supplier P1 is seeded, so any row's NOMBRE is ACEROS.
        Assert.Equal("ACEROS", Comp.Rows(0)("NOMBRE"))
    End Sub

    ' The detailed report of a folio range takes those headers and their lines.
    <Fact>
    Public Sub Detallado_LlevaCabezasYPartidasDelRangoDeFolios()
        Using F = Filtro("DETALLADO", "2", "3")
            Assert.Equal("frmDetallado", F.Name)
            Assert.NotEqual(0, BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick()))
        End Using
        Assert.Equal(2, Tabla("DetComp.xml", "CABEZAS").Rows.Count)
        ' Folios 2 and 3 carry quantities 2 and 3, so their lines add to 5.
        Assert.Equal(5, Tabla("DetComp.xml", "DETALLES").Rows.Cast(Of DataRow).Sum(Function(r) CDbl(r("CANTIDAD"))))
    End Sub

    ' Zero in both folio fields means no folio limit: every header of the period is taken.
    <Fact>
    Public Sub Detallado_FoliosEnCeroNoLimitan()
        Using F = Filtro("DETALLADO", "0", "0")
            BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        End Using
        ' With no folio limit all three seeded folios are taken.
        Assert.Equal(3, Tabla("DetComp.xml", "CABEZAS").Rows.Count)
    End Sub

    ' A folio range with only its last folio is refused before anything is read.
    <Fact>
    Public Sub Detallado_SinFolioInicialNoCorre()
        Using F = Filtro("DETALLADO", "", "3")
            Assert.NotEqual(0, BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick()))
        End Using
        ' Only the constructor's deletion makes the missing file prove that nothing was written.
        Assert.False(IO.File.Exists(IO.Path.Combine(Carpeta, "DetComp.xml")))
    End Sub
End Class
