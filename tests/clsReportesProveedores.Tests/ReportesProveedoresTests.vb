' Drives the general suppliers report through its modal filter window against a fixture database
' seeded with three suppliers. The constructor points Conf.ini at that database, writes an empty
' layout file and deletes any earlier data file, so a test can tell from the file's presence alone
' whether the report wrote anything. Filtro opens the report and waits for the modal filter to
' appear; a timer then fills the key range and layout, runs the test's action and closes the
' filter. An assertion that fails inside that timer is captured and rethrown once the report call
' returns, so it still fails the test.
Imports Xunit
Imports ClassLibrary1

Public Class ReportesProveedoresTests
    Implements IClassFixture(Of BaseDePrueba)

    Private ReadOnly Base As BaseDePrueba
    ' The report data goes to XML\GeneralProveedores.xml on the program's drive.
    Private Shared ReadOnly Datos As String = IO.Path.Combine(IO.Path.GetPathRoot(BaseDePrueba.Carpeta), "XML", "GeneralProveedores.xml")
    ''' <summary>
    ''' Path typed into the filter's layout box; the constructor writes it as an empty file before
    ''' each test so a file exists at that path.
    ''' </summary>
    Private Shared ReadOnly Formato As String = IO.Path.Combine(BaseDePrueba.Carpeta, "Proveedores.rpt")

    Public Sub New(ByVal Base As BaseDePrueba)
        Me.Base = Base
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CADENACONEXION", Base.Cadena)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Datos))
        IO.File.WriteAllText(Formato, "")
        ' Removing the data file up front lets General_SinClaveFinalNoCorre prove nothing was
        ' written, and makes the other test read only this run's output.
        If IO.File.Exists(Datos) Then IO.File.Delete(Datos)
        ' The class fixture shares one database across tests, so R1, R2 and R3 are inserted only
        ' while the table is empty; a range R1 to R2 then leaves R3 out of the report.
        If Base.Escalar("SELECT COUNT(*) FROM PROVEEDORES") = 0 Then
            For Each Clave In {"R1", "R2", "R3"}
                Base.Escalar("INSERT INTO PROVEEDORES (CLAVE, NOMBRE) VALUES ('" & Clave & "', 'PROVEEDOR " & Clave & "')")
            Next
        End If
    End Sub

    Private Shared Function Ctl(Of T As Control)(ByVal F As Control, ByVal Nombre As String) As T
        Return DirectCast(F.Controls.Find(Nombre, True)(0), T)
    End Function

    ' Opens the filter as the catalogue does (modal), types the key range and the layout, runs Accion on it
    ' and closes it.
    Private Shared Sub Filtro(ByVal Ini As String, ByVal Fin As String, ByVal Accion As Action(Of Form))
        ' An exception thrown in the timer handler cannot reach the test through the filter's
        ' modal loop, so it is captured here and rethrown at the end with its original stack.
        Dim Fallo As Runtime.ExceptionServices.ExceptionDispatchInfo = Nothing
        Using Reloj As New Timer With {.Interval = 150}
            AddHandler Reloj.Tick, Sub()
                                       ' Reporte blocks while the filter is shown modally, so the
                                       ' window is found by polling every 150 ms; if several
                                       ' visible forms share the name, the last one opened is
                                       ' taken.
                                       Dim F = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Name = "frmFiltroGeneral" AndAlso x.Visible)
                                       If F Is Nothing Then Exit Sub
                                       ' Stopping first keeps later ticks from filling the filter
                                       ' again while Accion pumps messages, for example under a
                                       ' message box.
                                       Reloj.Stop()
                                       Try
                                           Ctl(Of UserControl1)(F, "txtProveedorIni").Texto = Ini
                                           Ctl(Of UserControl1)(F, "txtProveedorFin").Texto = Fin
                                           Ctl(Of UserControl1)(F, "txtFormato").Texto = Formato
                                           Accion(F)
                                       Catch ex As Exception
                                           Fallo = Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex)
                                       End Try
                                       ' Closing the filter ends its modal loop whether or not
                                       ' Accion failed, which is what lets the Reporte call below
                                       ' return.
                                       F.Close()
                                   End Sub
            Reloj.Start()
            Call New Global.clsReportesProveedores.clsReportesProveedores().Reporte("GENERAL")
        End Using
        If Fallo IsNot Nothing Then Fallo.Throw()
    End Sub

    ' The general suppliers report takes the suppliers of the key range to its data file
    ' and opens the report on it.
    <Fact>
    Public Sub General_LlevaLosProveedoresDelRangoAlReporte()
        ' Accept must raise at least one message, which CerrandoMensajes closes and counts; the
        ' data file must then list exactly R1 and R2, sorted here so row order does not matter.
        Filtro("R1", "R2", Sub(F) Assert.NotEqual(0, BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())))
        Dim Ds As New DataSet
        Ds.ReadXml(Datos)
        Assert.Equal({"R1", "R2"}, Ds.Tables("PROVEEDORES").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("CLAVE"))).OrderBy(Function(c) c).ToArray())
    End Sub

    ' A range with only its first key is refused before anything is read.
    <Fact>
    Public Sub General_SinClaveFinalNoCorre()
        ' An empty final key must still raise a message, and because the constructor deleted the
        ' data file, its absence shows the report stopped before writing.
        Filtro("R1", "", Sub(F) Assert.NotEqual(0, BaseDePrueba.CerrandoMensajes(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())))
        Assert.False(IO.File.Exists(Datos))
    End Sub
End Class
