' Drives clsCalculadora's dialogs through their buttons and text boxes, then checks Ok and Valor
' on the facade. Usar must be called before the call that shows the dialog, because the dialog
' blocks until it closes. Usar's timer keeps ticking while the dialog is open, finds the dialog by
' name and runs the steps once.
Imports Xunit
Imports Caja = ClassLibrary1.UserControl1

Public Class clsCalculadoraTests
    ' Works the dialog the facade opens, once it is shown, as a user would.
    Private Shared Sub Usar(nombre As String, pasos As Action(Of Form))
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' Only a visible form counts, so the steps wait until the dialog is
                               ' actually shown.
                               Dim f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Name = nombre AndAlso x.Visible)
                               If f Is Nothing Then Return
                               ' The timer is stopped before the steps so that a later tick cannot
                               ' run them a second time.
                               t.Stop()
                               pasos(f)
                           End Sub
        t.Start()
    End Sub

    Private Shared Function Hijo(Of T As Control)(f As Form, nombre As String) As T
        ' Find searches nested controls too. When nothing matches, the index (0) throws.
        Return DirectCast(f.Controls.Find(nombre, True)(0), T)
    End Function

    <Fact>
    Public Sub Calculadora_SumaConLosBotonesYDevuelveElResultado()
        Usar("frmCalculadora", Sub(f)
                                   ' Read as 1, 2, +, 3, =, the clicks give 12 + 3, which is the
                                   ' 15 asserted below.
                                   For Each b In {"Command1", "Command2", "Command19", "Command3", "Command12"}
                                       Hijo(Of Button)(f, b).PerformClick()
                                   Next
                                   Hijo(Of Button)(f, "btnAceptar").PerformClick()
                               End Sub)
        Dim cal As New Global.clsCalculadora.clsCalculadora
        cal.MostrarCalculadora()
        Assert.True(cal.Ok)
        Assert.Equal(15.0, cal.Valor)
    End Sub

    ' Adding 0 keeps the running value: 5 + 0 = gives 5.
    <Fact>
    Public Sub Calculadora_SumarCeroConservaElValor()
        Usar("frmCalculadora", Sub(f)
                                   For Each b In {"Command5", "Command19", "Command10", "Command12", "btnAceptar"}
                                       Hijo(Of Button)(f, b).PerformClick()
                                   Next
                               End Sub)
        Dim cal As New Global.clsCalculadora.clsCalculadora
        cal.MostrarCalculadora()
        Assert.Equal(5.0, cal.Valor)
    End Sub

    <Fact>
    Public Sub CalculadoraCosto_CargaIEPSYLuegoIVASobreElCosto()
        Dim mostrado As String = Nothing
        Usar("frmCalculadoraIEPS", Sub(f)
                                       mostrado = Hijo(Of Caja)(f, "txtCosto").Texto
                                       Dim ieps = Hijo(Of Caja)(f, "txtIEPS"), iva = Hijo(Of Caja)(f, "txtIVA")
                                       ' Each box is focused before its text is set, as a user
                                       ' would type into it.
                                       ieps.Enfoca() : ieps.Texto = "8"
                                       iva.Enfoca() : iva.Texto = "16"
                                       Hijo(Of Button)(f, "btnAceptar").Focus()
                                       Hijo(Of Button)(f, "btnAceptar").PerformClick()
                                   End Sub)
        Dim cal As New Global.clsCalculadora.clsCalculadora
        cal.CalculadoraCosto(100)
        Assert.Equal("100", mostrado)
        Assert.True(cal.Ok)
        ' 100 plus 8% IEPS is 108, and 16% VAT on 108 gives 125.28. The result is compared to six
        ' decimals.
        Assert.Equal(125.28, cal.Valor, 6)
    End Sub
End Class
