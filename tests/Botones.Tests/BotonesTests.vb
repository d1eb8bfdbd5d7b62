' Checks three button user controls from separate libraries. Each test sets the control's
' properties, reads child controls by name through Hijo, and triggers a child to see which event
' the control raises and with which values.
Imports Xunit

Public Class BotonesTests
    ''' <summary>
    ''' Find searches all descendants and takes the first match. A missing name throws on the index
    ''' and a child of the wrong type fails the cast.
    ''' </summary>
    Private Shared Function Hijo(Of T As Control)(padre As Control, nombre As String) As T
        Return DirectCast(padre.Controls.Find(nombre, True)(0), T)
    End Function

    <Fact>
    Public Sub Pedido_MuestraDatosYDevuelveSuIdAlPulsar()
        Dim b As New btnPedidos.UserControl1
        Dim recibido As Long = -1
        AddHandler b.btnClick, Sub(tag As Long) recibido = tag
        b.ID = 42 : b.Saldo = 1234.5 : b.Status = "T"
        ' The expected text is built with Format, so the separators follow the current culture,
        ' for example "1,234.50" under en-US.
        Assert.Equal(Format(1234.5, "#,##0.00"), Hijo(Of Label)(b, "lblSaldo").Text)
        Assert.Equal("Abono:", Hijo(Of Label)(b, "lblForma").Text)
        Hijo(Of Button)(b, "btnOk").PerformClick()
        Assert.Equal(42L, recibido)
    End Sub

    <Fact>
    Public Sub Pedido19_ElClicEnObservacionesDevuelveIdEIndice()
        Dim b As New btnPedidos19.UserControl1
        Dim id As Long, indice As Long
        AddHandler b.lblClick, Sub(t As Long, i As Long)
                                   id = t : indice = i
                               End Sub
        b.ID = 7 : b.Indice = 3 : b.FormaPago = "EFE"
        Assert.Equal(Color.Red, Hijo(Of Label)(b, "lblSaldo").ForeColor)
        Dim lbl = Hijo(Of Label)(b, "lblObs")
        ' Label has no PerformClick, so the protected OnClick is invoked by reflection to raise
        ' the label's Click, which the control forwards as lblClick.
        lbl.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lbl, {EventArgs.Empty})
        Assert.Equal(7L, id)
        Assert.Equal(3L, indice)
    End Sub

    <Fact>
    Public Sub Gartevik_MuestraTextoYPasaSuIndice()
        Dim b As New btnGartevik.UserControl1
        Dim indice As Integer = -1
        AddHandler b.btnClick, Sub(s As Object, e As EventArgs, i As Integer) indice = i
        b.Texto = "Bebidas" : b.Indice = 5
        Assert.Equal("Bebidas", Hijo(Of Label)(b, "lbl").Text)
        Hijo(Of Button)(b, "btn").PerformClick()
        Assert.Equal(5, indice)
        ' AppPath must equal the folder of the control's own assembly.
        Assert.Equal(IO.Path.GetDirectoryName(GetType(btnGartevik.UserControl1).Assembly.Location), b.AppPath())
    End Sub
End Class
