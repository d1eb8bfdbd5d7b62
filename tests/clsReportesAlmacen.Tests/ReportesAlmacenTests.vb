' Drives the warehouse report facade through its filter screens against a seeded test database,
' then checks the XML data files the reports write. The constructor points Conf.ini at the
' fixture's connection string. It also ensures the XML folder and an empty report format exist,
' and seeds documents once. Each test opens a filter, fills the format box, accepts while
' CerrandoMensajes runs, and reads the output back into a DataSet.
Imports Xunit
Imports ClassLibrary1

Public Class ReportesAlmacenTests
    Implements IClassFixture(Of BaseDePrueba)

    Private ReadOnly Base As BaseDePrueba
    ''' <summary>
    ''' The output folder is the root of the drive holding BaseDePrueba.Carpeta plus XML, e.g.
    ''' C:\XML when that folder is on C:; both tests read their files from here.
    ''' </summary>
    Private Shared ReadOnly Carpeta As String = IO.Path.Combine(IO.Path.GetPathRoot(BaseDePrueba.Carpeta), "XML")
    Private Shared ReadOnly Formato As String = IO.Path.Combine(BaseDePrueba.Carpeta, "Almacen.rpt")

    Public Sub New(ByVal Base As BaseDePrueba)
        Me.Base = Base
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CADENACONEXION", Base.Cadena)
        IO.Directory.CreateDirectory(Carpeta)
        ' An empty file is enough to fill the format box, and rewriting it on each construction
        ' keeps it present for every test.
        IO.File.WriteAllText(Formato, "")
        ' Seeding runs only while DOCTOS_CAB is empty, so the shared fixture database gets one set
        ' of rows however often this class is built; the lines use IDDOCTO 1 and 2, so the two
        ' headers are expected to hold those ids.
        If Base.Escalar("SELECT COUNT(*) FROM DOCTOS_CAB") = 0 Then
            ' Dates go into the SQL as yyyyMMdd text dated today, so both documents fall in the
            ' period the reports read.
            Dim Hoy As String = Date.Today.ToString("yyyyMMdd")
            Base.Escalar("INSERT INTO DOCTOS_CAB (DOCUMENTO, FOLIO, FECHA, USUARIO, STATUS, TOTAL) VALUES ('ENT', 1, '" & Hoy & "', 'ADMIN', 'A', 150)")
            Base.Escalar("INSERT INTO DOCTOS_CAB (DOCUMENTO, FOLIO, FECHA, USUARIO, STATUS, TOTAL) VALUES ('SAL', 1, '" & Hoy & "', 'ADMIN', 'A', 30)")
            Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION) VALUES ('T1', 'TORNILLO')")
            Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION) VALUES ('T2', 'TUERCA')")
            Base.Escalar("INSERT INTO DOCTOS_PART (IDDOCTO, NUM_PARTIDA, CODIGO, CANTIDAD, COSTO, TOTAL) VALUES (1, 1, 'T1', 10, 10, 100)")
            Base.Escalar("INSERT INTO DOCTOS_PART (IDDOCTO, NUM_PARTIDA, CODIGO, CANTIDAD, COSTO, TOTAL) VALUES (1, 2, 'T2', 10, 5, 50)")
            Base.Escalar("INSERT INTO DOCTOS_PART (IDDOCTO, NUM_PARTIDA, CODIGO, CANTIDAD, COSTO, TOTAL) VALUES (2, 1, 'T1', 3, 10, 30)")
        End If
    End Sub

    ''' <summary>
    ''' Searches the whole control tree by name and casts the first match; an absent name fails on
    ''' the index, a wrong type on the cast.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(ByVal F As Control, ByVal Nombre As String) As T
        Return DirectCast(F.Controls.Find(Nombre, True)(0), T)
    End Function

    ' The general warehouse report takes this period's documents to its data file.
    <Fact>
    Public Sub General_LlevaLosDocumentosDelPeriodo()
        Call New Global.clsReportesAlmacen.clsReportesAlmacen().Reporte("GENERAL")
        ' Reporte leaves its filter open and returns, so the newest open form is taken as that
        ' filter; Using disposes it after accepting.
        Using F = Application.OpenForms.Cast(Of Form).Last()
            Assert.Equal("frmFiltroAlmacen", F.Name)
            Ctl(Of UserControl1)(F, "txtFormato").Texto = Formato
            BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        End Using
        Dim Ds As New DataSet
        Ds.ReadXml(IO.Path.Combine(Carpeta, "Almacen.xml"))
        Assert.Equal({"ENT", "SAL"}, Ds.Tables("ALMACEN").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("DOCUMENTO"))).OrderBy(Function(x) x).ToArray())
    End Sub

    ' The detailed warehouse report takes each line of this period's documents, with its product.
    <Fact>
    Public Sub Detallado_LlevaLasPartidasConSuProducto()
        Call New Global.clsReportesAlmacen.clsReportesAlmacen().Reporte("DETALLADO")
        Using F = Application.OpenForms.Cast(Of Form).Last()
            Assert.Equal("frmFiltroDetallado", F.Name)
            Ctl(Of UserControl1)(F, "txtFormato").Texto = Formato
            BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        End Using
        Dim Ds As New DataSet
        Ds.ReadXml(IO.Path.Combine(Carpeta, "DetAlmacen.xml"))
        Dim Lineas = Ds.Tables("ALMACEN").Rows.Cast(Of DataRow)
        Assert.Equal(3, Lineas.Count())
        ' TORNILLO is in two lines, 10 from ENT and 3 from SAL, so 13; the count of 3 is all
        ' seeded lines.
        Assert.Equal(13.0, Lineas.Where(Function(r) CStr(r("DESCRIPCION")) = "TORNILLO").Sum(Function(r) CDbl(r("CANTIDAD"))))
    End Sub
End Class
