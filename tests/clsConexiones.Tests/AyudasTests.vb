' Drives two help dialogs end to end against the fixture's database: the inventory lookup and the
' lot entry. Each test starts the dialog through ConUsuario, whose timer finds the opened form and
' plays the user's typing and clicks on it, then checks what the class handed back, either in the
' lookup object's properties or in Lote.ini beside the assemblies.
Imports Xunit

Public Class AyudasTests
    Implements IClassFixture(Of BaseDePrueba)

    Private ReadOnly Base As BaseDePrueba

    ''' <summary>
    ''' The fixture is shared only within this class, but Conf.ini is shared by every class in the
    ''' project, so each instance writes its own connection string again before a test runs.
    ''' </summary>
    Public Sub New(ByVal Base As BaseDePrueba)
        Me.Base = Base
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CADENACONEXION", Base.Cadena)
    End Sub

    ' Runs Mostrar while a timer plays the user on the dialog it opens.
    Private Shared Sub ConUsuario(ByVal Mostrar As Action, ByVal Usuario As Action(Of Form))
        ' Mostrar blocks in the dialog it opens; a WinForms timer ticks on the same UI thread
        ' through that dialog's message loop, so the handler reaches the form while Mostrar has
        ' not yet returned.
        Using Reloj As New Timer With {.Interval = 300}
            AddHandler Reloj.Tick, Sub()
                                       ' While no form is open the tick does nothing and waits 300
                                       ' ms for the next one.
                                       Dim F As Form = Application.OpenForms.Cast(Of Form).LastOrDefault()
                                       If F Is Nothing Then Exit Sub
                                       ' Stopped before playing the user so the actions run once,
                                       ' not on every later tick.
                                       Reloj.Stop()
                                       Usuario(F)
                                   End Sub
            Reloj.Start()
            Mostrar()
        End Using
    End Sub

    ''' <summary>
    ''' Find searches nested containers too; indexing the result throws if no control has that name,
    ''' so a renamed control fails the test with an exception.
    ''' </summary>
    Private Shared Function Control(Of T As Control)(ByVal F As Form, ByVal Nombre As String) As T
        Return DirectCast(F.Controls.Find(Nombre, True)(0), T)
    End Function

    <Fact>
    Public Sub AyudaInventario_BuscaPorDescripcionYDevuelveElCodigoElegido()
        ' Two items are seeded and only one has TORN in its description, so a grid of exactly one
        ' row shows the search filtered on that text.
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, PRECIO1) VALUES ('T-1', 'TORNILLO 1/4', 2.5)")
        Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, PRECIO1) VALUES ('C-9', 'CLAVO 2', 1)")
        Dim Ayuda As New AyudaInventario.clsAyudaInventario
        Dim Filas As Integer
        ConUsuario(Sub() Ayuda.Mostrar2018("TORN", True),
                   Sub(F)
                       Dim Grid = Control(Of DataGridView)(F, "Grid")
                       ' Counted inside the handler, while the dialog and its grid still exist.
                       Filas = Grid.Rows.Count
                       Control(Of Button)(F, "btnAceptar").PerformClick()
                   End Sub)
        Assert.Equal(1, Filas)
        Assert.True(Ayuda.Ok)
        Assert.Equal("T-1", Ayuda.Codigo)
    End Sub

    <Fact>
    Public Sub Lote_DejaLoteYCaducidadEnLoteIni()
        Dim Archivo As String = IO.Path.Combine(BaseDePrueba.Carpeta, "Lote.ini")
        ' Deleted first so the asserted values can only have come from this run.
        If IO.File.Exists(Archivo) Then IO.File.Delete(Archivo)
        ConUsuario(Sub() Call New clsLotes.clsLote().Lote("MED-1"),
                   Sub(F)
                       Control(Of TextBox)(F, "txtLote").Text = "A123"
                       Control(Of DateTimePicker)(F, "dtpCaducidad").Value = #5/31/2027#
                       Control(Of Button)(F, "btnAceptar").PerformClick()
                   End Sub)
        ' The product code passed to Lote becomes the section holding LOTE and CADUCIDAD.
        Dim Ini As New ClsIni With {.FileName = Archivo}
        Assert.Equal("A123", Ini.GetString("MED-1", "LOTE", ""))
        Assert.Equal(#5/31/2027#, CDate(Ini.GetString("MED-1", "CADUCIDAD", "")))
    End Sub
End Class
