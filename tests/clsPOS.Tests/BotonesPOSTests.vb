Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

' The buttons of frmPOS and frmPOS2024 and the routines they run: cancelling and invoicing the ticket on
' screen through the ticket look-up, and paging POS 2024's product panel. Every dialog is answered or closed by a timer.
Public Class BotonesPOSTests
    Implements IDisposable

    Private ReadOnly Base As New BaseDePrueba

    Public Sub New()
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "USUARIO", "ADMIN")
        BaseDePrueba.EscribeIni("Sesion.ini", "SESION", "ACCESO", CStr(Base.Escalar("SELECT ACCESOS FROM USUARIOS WHERE LOGIN='ADMIN'")))
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PROMOCIONES", "0")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "IMPRESORAPOS", "TICKETS")
        Ejecuta("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, P_IVA, P_IEPS, STATUS, EXISTENCIA, TIPO) VALUES ('CAFE01', 'CAFE MOLIDO 500G', 'PZA', 116, 16, 0, 'A', 50, 'P')")
        Ejecuta("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, P_IVA, P_IEPS, STATUS, EXISTENCIA, TIPO) VALUES ('AZUC02', 'AZUCAR ESTANDAR 1KG', 'PZA', 35, 0, 0, 'A', 80, 'P')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' A sale left on POS 2024 asks before closing.
        Respondiendo(Sub()
                         For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                             F.Close()
                         Next
                     End Sub)
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AFECTA_INV", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CADAVENTA", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "POS2024", "False")
    End Sub

    Private Sub Ejecuta(ByVal Sql As String)
        Using Cn As New SqlConnection(Base.Cadena)
            Cn.Open()
            Call New SqlCommand(Sql, Cn).ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Function Control(Of T As Windows.Forms.Control)(ByVal f As Form, ByVal nombre As String) As T
        Return DirectCast(f.Controls.Find(nombre, True)(0), T)
    End Function

    Private Shared Sub Dispara(ByVal f As Form, ByVal Metodo As String, ParamArray Args() As Object)
        f.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, Args)
    End Sub

    ' Runs the action answering Sí to every question and closing every other modal dialog (Cliente answers the
    ' look-up's customer dialog).
    Private Shared Sub Respondiendo(ByVal Accion As Action, Optional ByVal Cliente As String = "")
        Using Reloj As New Timer With {.Interval = 200}
            AddHandler Reloj.Tick, Sub()
                                       For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If F.GetType().Name = "frmMensaje" AndAlso CObj(F).YesNO Then
                                               Control(Of Button)(F, "btnSi").PerformClick()
                                           ElseIf TypeOf F Is Global.clsPOS.frmClienteCFDI AndAlso Cliente <> "" Then
                                               DirectCast(F, Global.clsPOS.frmClienteCFDI).Cliente = Cliente
                                               DirectCast(F, Global.clsPOS.frmClienteCFDI).Ok = True
                                               F.Close()
                                           ElseIf F.Modal Then
                                               F.Close()
                                           End If
                                       Next
                                   End Sub
            Reloj.Start()
            Accion()
        End Using
    End Sub

    ' A paid cash ticket of 2 CAFE01 and 3 AZUC02, loaded back on the keyboard POS by its ID.
    Private Function TicketCargado() As Global.clsPOS.frmPOS
        Dim POS As New Global.clsPOS.clsPOS
        Respondiendo(Sub() POS.Mostrar())
        Application.DoEvents()
        Dim f As Global.clsPOS.frmPOS = Application.OpenForms.OfType(Of Global.clsPOS.frmPOS)().Last()
        Dim Grid As DataGridView = Control(Of DataGridView)(f, "Grid")
        Dim Lineas() As Object = {2, "CAFE01", 3, "AZUC02"}
        For i As Integer = 0 To Lineas.Length - 1 Step 2
            Dim R As Integer = i \ 2
            If Grid.Rows(R).IsNewRow Then Grid.Rows.Add()
            Grid("CANTIDAD", R).Value = Lineas(i)
            Grid("CODIGO", R).Value = Lineas(i + 1)
            Dispara(f, "Grid_CellEndEdit", Grid, New DataGridViewCellEventArgs(Grid.Columns("CODIGO").Index, R))
        Next
        Dispara(f, "TerminaNota")
        Control(Of ClassLibrary1.UserControl1)(f, "txtPago").Valor = 500
        Respondiendo(Sub() Dispara(f, "txtPago_Avanza"))
        Control(Of ClassLibrary1.UserControl1)(f, "txtID").Texto = CStr(Base.Escalar("SELECT ID FROM CABEZAS"))
        Respondiendo(Sub() Dispara(f, "btnShow_Click", Nothing, EventArgs.Empty))
        Return f
    End Function

    ' Cancelar on a loaded ticket (frmConsultas2's cancellation): the note is marked C, its cash is given back and,
    ' with each sale moving stock, the stock comes back in.
    <Fact>
    Public Sub CancelarTicketEnPantalla_DevuelveExistenciaYEfectivo()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "AFECTA_INV", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CADAVENTA", "True")
        Dim f = TicketCargado()
        Assert.Equal(48.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='CAFE01'")))

        Respondiendo(Sub() Dispara(f, "btnCancelar_Click", Nothing, EventArgs.Empty))

        Assert.Equal("C", CStr(Base.Escalar("SELECT STATUS FROM CABEZAS")))
        Assert.Equal(50.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='CAFE01'")))
        Assert.Equal(80.0, CDbl(Base.Escalar("SELECT EXISTENCIA FROM INVENTARIO WHERE CODIGO='AZUC02'")))
        Assert.Equal(0.0, CDbl(Base.Escalar("SELECT SUM(IMPORTE) FROM INGRESOS_EGRESOS WHERE CONCEPTO='EFECT'")), 2)
        Assert.Equal("DOCUMENTO CANCELADO", Control(Of Label)(f, "lblStatus").Text)
        Assert.Empty(Application.OpenForms.OfType(Of Global.clsPOS.frmConsultas2)())
    End Sub

    ' CFDI on a loaded ticket (frmConsultas2's ticket invoice): the invoice is written for the customer chosen and
    ' the ticket is marked invoiced before the stamping screen opens (closed here unstamped).
    <Fact>
    Public Sub CFDITicketEnPantalla_FacturaElTicketAlCliente()
        Ejecuta("INSERT INTO CLIENTES (CLAVE, NOMBRE, RFC, CREDITO, SALDO) VALUES ('C001', 'ABARROTES LUPITA', 'AAL010101AAA', 0, 0)")
        Dim f = TicketCargado()
        Dim IDTicket As Long = CLng(Base.Escalar("SELECT ID FROM CABEZAS"))

        Respondiendo(Sub() Dispara(f, "btnCFDI_Click", Nothing, EventArgs.Empty), "C001")

        Assert.Equal("F", CStr(Base.Escalar("SELECT STATUS FROM CABEZAS")))
        Assert.Equal(337.0, CDbl(Base.Escalar("SELECT TOTAL FROM FACTURAS_CAB WHERE CLIENTE='C001' AND OBSERVACIONES='ID FACTURADO: " & IDTicket & "'")), 2)
        Assert.Equal("DOCUMENTO FACTURADO", Control(Of Label)(f, "lblStatus").Text)
    End Sub

    ' CFDI on a loaded ticket whose line was saved without its IEPS percentage (NULL): the line is invoiced at 0% IEPS.
    <Fact>
    Public Sub CFDITicketEnPantalla_FacturaUnaLineaSinPorcentajeDeIEPS()
        Ejecuta("INSERT INTO CLIENTES (CLAVE, NOMBRE, RFC, CREDITO, SALDO) VALUES ('C001', 'ABARROTES LUPITA', 'AAL010101AAA', 0, 0)")
        Dim f = TicketCargado()
        Ejecuta("UPDATE PARTIDAS SET IEPS_PORC=NULL WHERE CODIGO='AZUC02'")

        Respondiendo(Sub() Dispara(f, "btnCFDI_Click", Nothing, EventArgs.Empty), "C001")

        Assert.Equal(337.0, CDbl(Base.Escalar("SELECT TOTAL FROM FACTURAS_CAB WHERE CLIENTE='C001'")), 2)
        Assert.Equal(0.0, CDbl(Base.Escalar("SELECT IEPS_PORC FROM FACTURAS_PART WHERE CODIGO='AZUC02'")))
    End Sub

    ' CFDI on a loaded return ticket (negative total) makes the credit note, also when a line was saved without its
    ' IEPS percentage (NULL): the line goes on the note at 0% IEPS.
    <Fact>
    Public Sub CFDITicketDevueltoEnPantalla_HaceLaNotaDeCreditoDeUnaLineaSinPorcentajeDeIEPS()
        Ejecuta("INSERT INTO CLIENTES (CLAVE, NOMBRE, RFC, CREDITO, SALDO) VALUES ('C001', 'ABARROTES LUPITA', 'AAL010101AAA', 0, 0)")
        Dim f = TicketCargado()
        Ejecuta("UPDATE PARTIDAS SET CANTIDAD=-CANTIDAD, SUBTOTAL_ANTES_DESC=-SUBTOTAL_ANTES_DESC, SUBTOTAL_DESP_DESC=-SUBTOTAL_DESP_DESC, IVA=-IVA, TOTAL=-TOTAL")
        Ejecuta("UPDATE PARTIDAS SET IEPS_PORC=NULL WHERE CODIGO='AZUC02'")
        Ejecuta("UPDATE CABEZAS SET SUBTOTAL_ANTES_DESC=-SUBTOTAL_ANTES_DESC, SUBTOTAL_DESP_DESC=-SUBTOTAL_DESP_DESC, IVA=-IVA, TOTAL=-TOTAL")

        Respondiendo(Sub() Dispara(f, "btnCFDI_Click", Nothing, EventArgs.Empty), "C001")

        Assert.Equal(0.0, CDbl(Base.Escalar("SELECT IEPS_PORC FROM DEVOLUCIONES_PART WHERE CODIGO='AZUC02'")))
        Assert.Equal("F", CStr(Base.Escalar("SELECT STATUS FROM CABEZAS")))
    End Sub

    ' POS 2024's product panel shows 24 products a page: Siguiente shows the rest of the line, Anterior the first page.
    <Fact>
    Public Sub PanelDeProductos_SePaginaDe24En24()
        Dim Imagenes As String = IO.Path.Combine(BaseDePrueba.Carpeta, "Imagen")
        IO.Directory.CreateDirectory(Imagenes)
        Using B As New Drawing.Bitmap(8, 8)
            B.Save(IO.Path.Combine(Imagenes, "none.png"), Drawing.Imaging.ImageFormat.Png)
        End Using
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "POS2024", "True")
        Ejecuta("INSERT INTO LINEAS (LINEA, ORDEN, IMAGEN, DESCRIPCION) VALUES ('ABARROTES', 1, 'abarrotes', 'ABARROTES')")
        For i As Integer = 1 To 30
            Ejecuta("INSERT INTO INVENTARIO (CODIGO, DESCRIPCION, UMEDIDA, PRECIO1, STATUS, TIPO, LINEA, NUMLIBRE1, TXTLIBRE1, BOOLLIBRE1, BOOLLIBRE2) VALUES ('P" & i & "', 'PRODUCTO " & i & "', 'PZA', 10, 'A', 'P', 'ABARROTES', " & i & ", '', 0, 0)")
        Next
        Dim POS As New Global.clsPOS.clsPOS
        Respondiendo(Sub() POS.Mostrar2018())
        Application.DoEvents()
        Dim f As Form = Application.OpenForms.OfType(Of Global.clsPOS.frmPOS2024)().Last()
        Dim Panel As Panel = Control(Of Panel)(f, "panelInventario")
        Assert.Equal(48, Panel.Controls.Count)

        Dispara(f, "btnSig_Click", Nothing, EventArgs.Empty)
        Assert.Equal(12, Panel.Controls.Count)
        Assert.Equal("PRODUCTO 25", Panel.Controls(0).Text)
        Assert.False(Control(Of Button)(f, "btnSig").Enabled)

        Dispara(f, "btnAnt_Click", Nothing, EventArgs.Empty)
        Assert.Equal(48, Panel.Controls.Count)
        Assert.False(Control(Of Button)(f, "btnAnt").Enabled)
    End Sub

    ' A note type that captures line discounts (CAPTURA_DESC_PART): after the code, the line discount box ends the line.
    <Fact>
    Public Sub DescuentoDePartida_TerminaLaPartidaConSuDescuento()
        Ejecuta("UPDATE DEF_DOCTOS SET CAPTURA_DESC_PART=1 WHERE CLAVE='POS'")
        Dim POS As New Global.clsPOS.clsPOS
        Respondiendo(Sub() POS.Mostrar2018())
        Application.DoEvents()
        Dim f As Form = Application.OpenForms.OfType(Of Global.clsPOS.frmPOS2024)().Last()
        Control(Of BigText.UserControl1)(f, "txtCodigo").Texto = "CAFE01"
        Respondiendo(Sub() Dispara(f, "txtCodigo_Avanza"))
        Control(Of BigText.UserControl1)(f, "txtPDescto").Valor = 10
        Respondiendo(Sub() Dispara(f, "txtPDescto_Avanza"))

        Dim Grid As DataGridView = Control(Of DataGridView)(f, "Grid")
        Assert.Equal(10.0, CDbl(Grid("%DESCTO", 0).Value))
        Assert.Equal(104.4, Control(Of ClassLibrary1.UserControl1)(f, "txtTotal").Valor, 2)
    End Sub

    ' With the POS open on till 1, a credit ticket (folio 7) of 116 to customer Cliente, who owes Saldo, with Pago paid
    ' and one line of CAFE01; returns that line as the return screens hand it on.
    Private Function TicketDeCreditoDevuelto(ByVal Cliente As String, ByVal Saldo As Double, ByVal Pago As Double) As DataTable
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CAJA", "1")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "TIPOCAJA", "VENTASCOBRO")
        Dim POS As New Global.clsPOS.clsPOS ' its New reads the till and its kind from Conf.ini
        Ejecuta("INSERT INTO CLIENTES (CLAVE, NOMBRE, CREDITO, SALDO) VALUES ('" & Cliente & "', 'TIENDA ROSY', 1, " & Saldo.ToString(Globalization.CultureInfo.InvariantCulture) & ")")
        Ejecuta("INSERT INTO CABEZAS (TIPO, FECHA, FOLIO, CLIENTE, STATUS, FORMA_PAGO, TOTAL, PAGO, CORTEZ, VENDEDOR) VALUES ('POS', '20240105', 7, '" & Cliente & "', 'A', 'CRED', 116, " & Pago.ToString(Globalization.CultureInfo.InvariantCulture) & ", 0, 'ADMIN')")
        Ejecuta("INSERT INTO PARTIDAS (IDVENTA, CODIGO, CANTIDAD, DEVOLUCIONES) SELECT ID, 'CAFE01', 1, 0 FROM CABEZAS")
        Dim Lineas As New DataTable
        For Each Columna As String In {"ID", "CODIGO", "CANTIDAD", "COSTO", "PRECIO", "IVA_PORC"}
            Lineas.Columns.Add(Columna, GetType(Object))
        Next
        Lineas.Rows.Add(Base.Escalar("SELECT ID FROM PARTIDAS"), "CAFE01", 1.0, 60.0, 100.0, 16.0)
        Return Lineas
    End Function

    ' A return on a fully paid credit ticket (Gartevik's return, clsDevolucionesGartevik) is paid back in cash only:
    ' the customer's balance and the ticket's payment are left as they were.
    <Fact>
    Public Sub DevolucionDeCreditoPagado_SoloDevuelveEfectivo()
        Dim Lineas As DataTable = TicketDeCreditoDevuelto("C002", 0, 116)
        Dim ID As Long = CLng(Base.Escalar("SELECT ID FROM CABEZAS"))

        BaseDePrueba.CerrandoMensajes(Sub() Call New Global.clsPOS.clsDevolucionesGartevik().Devolucion(ID, 7, "", "C002", 116, Lineas))

        Assert.Equal(0.0, CDbl(Base.Escalar("SELECT SALDO FROM CLIENTES WHERE CLAVE='C002'")), 2)
        Assert.Equal(116.0, CDbl(Base.Escalar("SELECT PAGO FROM CABEZAS WHERE ID=" & ID)), 2)
    End Sub

    ' A return on a credit ticket still owing cents (clsDevoluciones) goes to the customer's credit, not out of the
    ' till: with 0.50 still owing, the 116 lowers the customer's balance to -115.50.
    <Fact>
    Public Sub DevolucionDeCreditoQueDebeCentavos_VaAlSaldo()
        Dim Lineas As DataTable = TicketDeCreditoDevuelto("C003", 0.5, 115.5)
        Dim ID As Long = CLng(Base.Escalar("SELECT ID FROM CABEZAS"))

        BaseDePrueba.CerrandoMensajes(Sub() Call New Global.clsPOS.clsDevoluciones().Devolucion(ID, "C003", 116, Lineas))

        Assert.Equal("CREDITO", CStr(Base.Escalar("SELECT CONCEPTO FROM INGRESOS_EGRESOS WHERE IDVENTA=" & ID)))
        Assert.Equal(-115.5, CDbl(Base.Escalar("SELECT SALDO FROM CLIENTES WHERE CLAVE='C003'")), 2)
    End Sub
End Class
