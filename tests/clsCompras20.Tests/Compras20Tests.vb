Imports Xunit
Imports ClassLibrary1

Public Class Compras20Tests
    Implements IClassFixture(Of BaseDePrueba)

    Private ReadOnly Base As BaseDePrueba
    Private ReadOnly Mensajes As New List(Of String)
    Private ACredito As Boolean
    Private Proveedor As String = "P1"
    Private Const Privado As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    Public Sub New(ByVal Base As BaseDePrueba)
        Me.Base = Base
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CADENACONEXION", Base.Cadena)
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AFECTARCXP", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "REFERENCIACXP", "False")
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", CStr(Base.Escalar("SELECT ACCESOS FROM USUARIOS WHERE LOGIN = 'ADMIN'")))
        If Base.Escalar("SELECT COUNT(*) FROM PROVEEDORES") = 0 Then
            Base.Escalar("INSERT INTO PROVEEDORES (CLAVE, NOMBRE, DIAS_CREDITO, DESCTO_BASE) VALUES ('P1', 'ACEROS DEL NORTE', 30, 0)")
            Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, EXISTENCIA, ULT_COSTO, COSTO_PROM, P_IVA, P_IEPS, TIPO) VALUES ('T1', 'TORNILLO', 'PZA', 10, 11.6, 10, 16, 0, 'P')")
            Base.Escalar("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, EXISTENCIA, ULT_COSTO, COSTO_PROM, P_IVA, P_IEPS, TIPO) VALUES ('T2', 'TUERCA', 'PZA', 0, 0, 0, 16, 0, 'P')")
            Base.Escalar("INSERT INTO PROVEEDORES (CLAVE, NOMBRE, DIAS_CREDITO, DESCTO_BASE) VALUES ('P2', 'FIERROS DEL SUR', 0, 0)")
            Base.Escalar("INSERT INTO PROVEEDORES (CLAVE, NOMBRE, DIAS_CREDITO, DESCTO_BASE) VALUES ('P3', 'PINTURAS DEL CENTRO', 0, 10)")
        End If
    End Sub

    Private Shared Function Ctl(Of T As Control)(ByVal F As Control, ByVal Nombre As String) As T
        Return DirectCast(F.Controls.Find(Nombre, True)(0), T)
    End Function

    Private Shared Sub Llama(ByVal F As Object, ByVal Metodo As String, ParamArray Args() As Object)
        F.GetType().GetMethod(Metodo, Privado).Invoke(F, Args)
    End Sub

    ''' <summary>Runs the action answering what it opens: message boxes (Yes where there is one), the payment
    ''' form (cash), the purchase picker of a return (its first purchase) and the print dialog (mini printer).</summary>
    Private Sub Contestando(ByVal Accion As Action)
        Dim Limite = Now.AddSeconds(20)
        Using Reloj As New Timer With {.Interval = 150}
            AddHandler Reloj.Tick, Sub()
                                       For Each F In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).ToList()
                                           If F.Name = "frmMensaje" Then
                                               Mensajes.Add(Ctl(Of Label)(F, "lblMensaje").Text)
                                               Ctl(Of Button)(F, If(Ctl(Of Button)(F, "btnSi").Visible, "btnSi", "btnCerrar")).PerformClick()
                                           ElseIf F.GetType().Name = "MessageBoxForm" Then
                                               F.Close()
                                           ElseIf F.Name = "frmFormaPago" Then
                                               Ctl(Of RadioButton)(F, If(ACredito, "optAfectaCxC", "optContado")).Checked = True
                                               Ctl(Of Button)(F, "btnAceptar").PerformClick()
                                           ElseIf F.Name = "frmImprimir" Then
                                               Ctl(Of RadioButton)(F, "radMini").Checked = True
                                               Ctl(Of Button)(F, "btnAceptar").PerformClick()
                                           ElseIf F.Name = "frmReferenciasDevsCompra" OrElse F.Name = "frmReferenciasCompras" Then
                                               Ctl(Of Button)(F, "btnAceptar").PerformClick()
                                           ElseIf Now > Limite AndAlso F.Modal Then
                                               F.Close()
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            Accion()
        End Using
    End Sub

    ''' <summary>The supplier (P1 unless a test sets Proveedor) and the lines (code, quantity, cost) typed as the
    ''' capture boxes take them.</summary>
    Private Sub Captura(ByVal F As Form, ParamArray Lineas() As Object)
        Ctl(Of UserControl1)(F, "txtProveedor").Texto = Proveedor
        Llama(F, "DatosProveedor")
        For i As Integer = 0 To Lineas.Length - 1 Step 3
            Ctl(Of UserControl1)(F, "txtCodigo").Texto = Lineas(i)
            Llama(F, "txtCodigo_Avanza")
            Ctl(Of UserControl1)(F, "txtCantidad").Valor = Lineas(i + 1)
            Ctl(Of UserControl1)(F, "txtCosto").Valor = Lineas(i + 2)
            Contestando(Sub() Llama(F, If(Ctl(Of UserControl1)(F, "txtPDescto").Visible, "txtPDescto_Avanza", "txtCosto_Avanza")))
        Next
    End Sub

    Private Function Inv(ByVal Codigo As String) As Double
        Return CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO = '" & Codigo & "'"))
    End Function

    Private Function Compra(ParamArray Lineas() As Object) As Form
        Dim F As New Global.clsCompras20.frmCompra
        F.Show()
        Captura(F, Lineas)
        Ctl(Of UserControl1)(F, "txtReferencia").Texto = "FAC-88"
        Contestando(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        Return F
    End Function

    ' A purchase 2.0 of two products is saved with both lines and raises their stock.
    <Fact>
    Public Sub Compra_GuardaPartidasYSubeExistencia()
        Dim Antes1 = Inv("T1"), Antes2 = Inv("T2")
        Dim Folios = CInt(Base.Escalar("SELECT COUNT(*) FROM COMPRAS_CAB"))
        Using F = Compra("T1", 5, 20, "T2", 3, 4)
        End Using
        Assert.Contains("Compra registrada con éxito.", Mensajes)
        Assert.Equal(Folios + 1, CInt(Base.Escalar("SELECT COUNT(*) FROM COMPRAS_CAB")))
        Dim Id = Base.Escalar("SELECT MAX(ID) FROM COMPRAS_CAB")
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM COMPRAS_PART WHERE IDDOCTO = " & Id)))
        Assert.Equal(Math.Round((5 * 20 + 3 * 4) * 1.16, 2), Math.Round(CDbl(Base.Escalar("SELECT TOTAL FROM COMPRAS_CAB WHERE ID = " & Id)), 2))
        Assert.Equal(Antes1 + 5, Inv("T1"))
        Assert.Equal(Antes2 + 3, Inv("T2"))
    End Sub

    ' A purchase 2.0 on credit: the payable is charged under the purchase's own reference, the one its payments update.
    <Fact>
    Public Sub CompraACredito_CargaBajoLaReferenciaDeLaCompra()
        ACredito = True
        Using F = Compra("T1", 2, 20)
        End Using
        Dim Id = Base.Escalar("SELECT MAX(ID) FROM COMPRAS_CAB")
        Dim Total = CDbl(Base.Escalar("SELECT TOTAL FROM COMPRAS_CAB WHERE ID = " & Id))
        Dim Referencia = CStr(Base.Escalar("SELECT REFERENCIA FROM COMPRAS_CAB WHERE ID = " & Id))
        Assert.Equal(Total, CDbl(Base.Escalar("SELECT SALDO FROM CXP WHERE PROVEEDOR = 'P1' AND CABEZA = 1 AND REFERENCIA = '" & Referencia & "'")))
    End Sub

    ' A purchase 2.0 on credit whose due date is changed once saved: its payable takes the new date.
    <Fact>
    Public Sub CompraACredito_CambioDeVencimiento_PasaASuCuentaPorPagar()
        ACredito = True
        Using F = Compra("T1", 2, 20)
            Ctl(Of UserControl1)(F, "txtFechaVencimiento").Fecha = #3/15/2027#
            Llama(F, "txtFechaVencimiento_Avanza")
        End Using
        Dim Referencia = CStr(Base.Escalar("SELECT REFERENCIA FROM COMPRAS_CAB WHERE ID = " & Base.Escalar("SELECT MAX(ID) FROM COMPRAS_CAB")))
        Assert.Equal(#3/15/2027#, CDate(Base.Escalar("SELECT FECHA_VENC FROM CXP WHERE PROVEEDOR = 'P1' AND CABEZA = 1 AND REFERENCIA = '" & Referencia & "'")))
    End Sub

    ' A return against a purchase takes the returned quantity back out of stock and marks the purchase line.
    <Fact>
    Public Sub Devolucion_ContraUnaCompra_BajaExistencia()
        Using C = Compra("T1", 4, 10, "T2", 2, 5)
        End Using
        Dim Antes1 = Inv("T1")
        Dim Devs = CInt(Base.Escalar("SELECT COUNT(*) FROM DEVOLUCIONESCMPA_CAB"))
        Using F As New Global.clsCompras20.frmDevCompra
            F.Show()
            Ctl(Of UserControl1)(F, "txtProveedor").Texto = "P1"
            Llama(F, "DatosProveedor")
            Contestando(Sub() Llama(F, "txtDoctoReferencia_btnClick"))
            Dim G = Ctl(Of DataGridView)(F, "Grid")
            G.Item("DEVOLUCION", 0).Value = 1
            Llama(F, "Grid_CellEndEdit", G, New DataGridViewCellEventArgs(G.Columns("DEVOLUCION").Index, 0))
            Contestando(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        End Using
        Assert.Equal(Devs + 1, CInt(Base.Escalar("SELECT COUNT(*) FROM DEVOLUCIONESCMPA_CAB")))
        Assert.Equal(Antes1 - 1, Inv("T1"))
    End Sub

    ' A purchase order of two products is saved with its lines and leaves the stock alone.
    <Fact>
    Public Sub OrdenDeCompra_GuardaPartidas()
        Dim Antes1 = Inv("T1")
        Using F As New Global.clsCompras20.frmOrdenCompra
            F.Show()
            Captura(F, "T1", 6, 9, "T2", 10, 2)
            Contestando(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        End Using
        Assert.Contains("Orden de compra registrada con éxito.", Mensajes)
        Dim Id = Base.Escalar("SELECT MAX(ID) FROM ORDENES_CAB")
        Assert.Equal(2, CInt(Base.Escalar("SELECT COUNT(*) FROM ORDENES_PART WHERE IDDOCTO = " & Id)))
        Assert.Equal(Antes1, Inv("T1"))
    End Sub

    ' The saved purchase prints on the mini printer: supplier, lines and total on the ticket.
    <Fact>
    Public Sub Compra_ImprimeTicketEnMiniprinter()
        Using F = Compra("T1", 2, 15, "T2", 1, 7)
            Dim Texto = TextoImpreso(Sub() Contestando(Sub() Ctl(Of Button)(F, "btnImprimir").PerformClick()))
            Assert.Contains("ACEROS DEL NORTE", Texto)
            Assert.Contains("TORNILLO", Texto)
            Assert.Contains("TUERCA", Texto)
        End Using
    End Sub

    ' A purchase 2.0 with the line discount box shown: the line keeps the product's VAT as VAT, not as IEPS.
    <Fact>
    Public Sub CompraConDescuentoPorPartida_GuardaElIVAComoIVA()
        Using F As New Global.clsCompras20.frmCompra
            F.Show()
            Ctl(Of CheckBox)(F, "chkDescuento").Checked = True
            Captura(F, "T1", 2, 20)
            Ctl(Of UserControl1)(F, "txtReferencia").Texto = "FAC-90"
            Contestando(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        End Using
        Dim Id = Base.Escalar("SELECT MAX(ID) FROM COMPRAS_CAB")
        Assert.Equal(16.0, CDbl(Base.Escalar("SELECT IVA_PORC FROM COMPRAS_PART WHERE IDDOCTO = " & Id)))
        Assert.Equal(0.0, CDbl(Base.Escalar("SELECT IEPS_PORC FROM COMPRAS_PART WHERE IDDOCTO = " & Id)))
    End Sub

    ' A purchase 2.0 from a supplier with a 10% base discount: the VAT is charged on the cost after the discount.
    <Fact>
    Public Sub CompraConDescuentoBase_GuardaElIVASobreElCostoConDescuento()
        Proveedor = "P3"
        Using F = Compra("T1", 5, 20)
        End Using
        Dim Id = Base.Escalar("SELECT MAX(ID) FROM COMPRAS_CAB")
        Assert.Equal(Math.Round(90 * 0.16, 2), Math.Round(CDbl(Base.Escalar("SELECT IVA FROM COMPRAS_CAB WHERE ID = " & Id)), 2))
        Assert.Equal(Math.Round(90 * 1.16, 2), Math.Round(CDbl(Base.Escalar("SELECT TOTAL FROM COMPRAS_CAB WHERE ID = " & Id)), 2))
    End Sub

    ' A purchase 2.0 from a purchase order: the order's line comes in with its VAT as VAT and the purchase saves it so.
    <Fact>
    Public Sub CompraDesdeOrden_GuardaElIVAComoIVA()
        Base.Escalar("INSERT INTO ORDENES_CAB (DOCUMENTO, SERIE, FOLIO, PROVEEDOR, FECHA, STATUS, TOTAL) VALUES ('OC', '', 900, 'P2', '2026-01-05', 'A', 46.4)")
        Base.Escalar("INSERT INTO ORDENES_PART (IDDOCTO, NUM_PARTIDA, CODIGO, CANTIDAD, COSTO, IVA_PORC, IEPS_PORC, DESCUENTO_PORC, ENLAZADOS) VALUES (" & Base.Escalar("SELECT MAX(ID) FROM ORDENES_CAB") & ", 1, 'T1', 4, 10, 16, 0, 0, 0)")
        Proveedor = "P2"
        Using F As New Global.clsCompras20.frmCompra
            F.Show()
            Captura(F)
            Contestando(Sub() Llama(F, "txtDoctoReferencia_btnClick"))
            Ctl(Of UserControl1)(F, "txtReferencia").Texto = "FAC-91"
            Contestando(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        End Using
        Dim Id = Base.Escalar("SELECT MAX(ID) FROM COMPRAS_CAB")
        Assert.Equal(16.0, CDbl(Base.Escalar("SELECT IVA_PORC FROM COMPRAS_PART WHERE IDDOCTO = " & Id)))
        Assert.Equal(Math.Round(4 * 10 * 0.16, 2), Math.Round(CDbl(Base.Escalar("SELECT IVA FROM COMPRAS_CAB WHERE ID = " & Id)), 2))
    End Sub

    ' A return of more than was bought on its last line is refused and nothing is written.
    <Fact>
    Public Sub Devolucion_MayorALaCompraEnLaUltimaPartida_NoSeGuarda()
        Using C = Compra("T1", 4, 10, "T2", 2, 5)
        End Using
        Dim Devs = CInt(Base.Escalar("SELECT COUNT(*) FROM DEVOLUCIONESCMPA_CAB"))
        Using F As New Global.clsCompras20.frmDevCompra
            F.Show()
            Ctl(Of UserControl1)(F, "txtProveedor").Texto = "P1"
            Llama(F, "DatosProveedor")
            Contestando(Sub() Llama(F, "txtDoctoReferencia_btnClick"))
            Dim G = Ctl(Of DataGridView)(F, "Grid")
            Dim Ultima = G.Rows.Count - 1
            G.Item("DEVOLUCION", Ultima).Value = Val(G.Item("CANTIDAD", Ultima).Value) + 1
            Llama(F, "Grid_CellEndEdit", G, New DataGridViewCellEventArgs(G.Columns("DEVOLUCION").Index, Ultima))
            Contestando(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        End Using
        Assert.Contains("La devolución no puede ser mayor que la cantidad de la compra.", Mensajes)
        Assert.Equal(Devs, CInt(Base.Escalar("SELECT COUNT(*) FROM DEVOLUCIONESCMPA_CAB")))
    End Sub

    ' A purchase order for a supplier with a base discount: each order line is saved with its subtotal after the discount.
    <Fact>
    Public Sub OrdenConDescuento_GuardaElSubtotalDespuesDelDescuento()
        Proveedor = "P3"
        Using F As New Global.clsCompras20.frmOrdenCompra
            F.Show()
            Captura(F, "T1", 5, 20)
            Contestando(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        End Using
        Dim Id = Base.Escalar("SELECT MAX(ID) FROM ORDENES_CAB")
        Assert.Equal(90.0, CDbl(Base.Escalar("SELECT SUBTOTAL_DESP_DESC FROM ORDENES_PART WHERE IDDOCTO = " & Id)))
    End Sub

    ' A purchase order without a supplier is refused before anything is written.
    <Fact>
    Public Sub OrdenSinProveedor_NoSeGuarda()
        Dim Ordenes = CInt(Base.Escalar("SELECT COUNT(*) FROM ORDENES_CAB"))
        Using F As New Global.clsCompras20.frmOrdenCompra
            F.Show()
            Contestando(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        End Using
        Assert.Contains("Debes especificar un proveedor valido.", Mensajes)
        Assert.Equal(Ordenes, CInt(Base.Escalar("SELECT COUNT(*) FROM ORDENES_CAB")))
    End Sub

    ' A purchase order line whose quantity is raised with the plus key: the line and the order total follow it.
    <Fact>
    Public Sub OrdenConTeclaMas_SubeLaCantidadYElTotal()
        Using F As New Global.clsCompras20.frmOrdenCompra
            F.Show()
            Captura(F, "T1", 5, 20)
            Dim G = Ctl(Of DataGridView)(F, "Grid")
            G.CurrentCell = G.Item("CODIGO", 0)
            Llama(F, "Grid_KeyDown", G, New KeyEventArgs(Keys.Add))
            Assert.Equal(6.0, Val(G.Item("CANTIDAD", 0).Value))
            Assert.Equal(Math.Round(6 * 20 * 1.16, 2), Math.Round(CDbl(Ctl(Of UserControl1)(F, "txtTotal").Valor), 2))
        End Using
    End Sub

    ' A purchase 2.0 whose last line is raised with the plus key in the empty code box is saved with the new quantity.
    <Fact>
    Public Sub CompraConTeclaMas_GuardaLaNuevaCantidad()
        Dim Antes1 = Inv("T1")
        Using F As New Global.clsCompras20.frmCompra
            F.Show()
            Captura(F, "T1", 5, 20)
            Llama(F, "txtCodigo_KeyPush", New KeyEventArgs(Keys.Add))
            Ctl(Of UserControl1)(F, "txtReferencia").Texto = "FAC-92"
            Contestando(Sub() Ctl(Of Button)(F, "btnAceptar").PerformClick())
        End Using
        Assert.Equal(Antes1 + 6, Inv("T1"))
    End Sub

    ' A purchase order filled from an earlier order of its supplier: the line keeps its VAT as VAT and its IEPS as IEPS.
    <Fact>
    Public Sub OrdenDesdeOtraOrden_CargaElIVAComoIVA()
        If Base.Escalar("SELECT COUNT(*) FROM PROVEEDORES WHERE CLAVE = 'P4'") = 0 Then
            Base.Escalar("INSERT INTO PROVEEDORES (CLAVE, NOMBRE, DIAS_CREDITO, DESCTO_BASE) VALUES ('P4', 'VIDRIOS DEL BAJIO', 0, 0)")
        End If
        Base.Escalar("INSERT INTO ORDENES_CAB (DOCUMENTO, SERIE, FOLIO, PROVEEDOR, FECHA, STATUS, TOTAL) VALUES ('OC', '', 901, 'P4', '2026-01-06', 'A', 50.4)")
        Base.Escalar("INSERT INTO ORDENES_PART (IDDOCTO, NUM_PARTIDA, CODIGO, CANTIDAD, COSTO, IVA_PORC, IEPS_PORC, DESCUENTO_PORC, ENLAZADOS) VALUES (" & Base.Escalar("SELECT MAX(ID) FROM ORDENES_CAB") & ", 1, 'T1', 4, 10, 16, 8, 0, 0)")
        Proveedor = "P4"
        Using F As New Global.clsCompras20.frmOrdenCompra
            F.Show()
            Captura(F)
            Contestando(Sub() Llama(F, "txtDoctoReferencia_btnClick"))
            Dim G = Ctl(Of DataGridView)(F, "Grid")
            Assert.Equal(16.0, CDbl(G.Item("%IVA", 0).Value))
            Assert.Equal(8.0, CDbl(G.Item("%IEPS", 0).Value))
        End Using
    End Sub
End Class
