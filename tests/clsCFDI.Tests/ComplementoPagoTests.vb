' Each test drives real payment screens through Manejar. It first stamps an invoice on
' frmTimbrado40 or builds a clsTimbrado. It then opens a receipt screen through a clsTimbrado
' entry and fills its controls by name, calling private LostFocus handlers by reflection where the
' screen reacts to leaving a box. Finally it presses accept and checks the XML under E.Xml and the
' rows in the shared database. The expected receipt file is Serie & Folio from the DEF_DOCTOS row
' PAGOS, read before the receipt screen runs. All tests share one Empresa, so each uses its own
' invoice folio (301, 401, 402).
Imports System.IO
Imports System.Reflection
Imports System.Xml.Linq
Imports Xunit

''' <summary>A payment receipt (CFDI 4.0, Pagos 2.0) for part of a stamped invoice, through clsTimbrado.CreaComplementos.</summary>
<Collection("PAC")>
Public Class ComplementoPagoTests
    ''' <summary>
    ''' The "PAC" collection's single company: its database, Conf.ini and xml folder are shared by
    ''' every test class of the collection.
    ''' </summary>
    Private ReadOnly E As Empresa

    ''' <summary>
    ''' xUnit hands in the collection fixture, so no test builds its own company or PAC process.
    ''' </summary>
    Public Sub New(ByVal E As Empresa)
        Me.E = E
    End Sub

    <Fact>
    Public Sub TimbraElPagoDeUnaFacturaYRebajaSuSaldo()
        ' The invoice must exist and be stamped before the receipt screen opens, so that it is
        ' among the customer's documents the grid lists.
        Dim Timbrado = TimbradoTests.Factura("301")
        Manejar(Of clsCFDI.frmTimbrado40)(AddressOf Timbrado.Mostrar, Sub(F) TimbradoTests.Aceptar(F, 0))
        ' Serie and folio are read now, before the receipt screen runs, and joined later into the
        ' expected file name.
        Dim Serie As String = E.Escalar("SELECT SERIE FROM DEF_DOCTOS WHERE CLAVE='PAGOS'")
        Dim Folio As String = E.Escalar("SELECT FOLIO FROM DEF_DOCTOS WHERE CLAVE='PAGOS'").ToString()

        Dim Mensajes = Manejar(Of clsCFDI.frmComplementosPagos)(AddressOf Timbrado.CreaComplementos,
            Sub(F)
                ' the customer typed in and left, as the user does
                Control(Of ClassLibrary1.UserControl1)(F, "txtCliente").Texto = "C1"
                ' Setting Texto alone does not run the form's leave handler, so it is invoked
                ' directly; the loop below expects the grid to hold C1's invoices after it.
                F.GetType().GetMethod("txtCliente_txtLostFocus", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, Nothing)
                Dim Grid = Control(Of DataGridView)(F, "Grid")
                ' Only the row of folio 301 is marked and given a payment of 300, so the receipt
                ' relates exactly one document.
                For Each R As DataGridViewRow In Grid.Rows
                    If CInt(R.Cells("FOLIO").Value) = 301 Then
                        R.Cells("SEL").Value = True
                        R.Cells("ABONO").Value = 300
                    End If
                Next
                Control(Of ComboBox)(F, "cboForma").SelectedIndex = 0
                Control(Of Button)(F, "btnAceptar").PerformClick()
            End Sub)

        Dim Archivo As String = Path.Combine(E.Xml, Serie & Folio & ".xml")
        Assert.True(File.Exists(Archivo), String.Join(" | ", Mensajes))
        ' Single fails if the receipt relates none or more than one document, which also checks
        ' that only row 301 was picked.
        Dim Pago = XDocument.Load(Archivo).Descendants(XName.Get("DoctoRelacionado", "http://www.sat.gob.mx/Pagos20")).Single()
        Assert.Equal(300D, CDec(Pago.Attribute("ImpPagado").Value))
        ' Only the date part is compared, since FechaPago carries a time.
        Assert.Equal(Today, CDate(Pago.Parent.Attribute("FechaPago").Value).Date)
        ' The invoice total is 696 (the amount the receivables tests post for the same kind of
        ' invoice), so 696 - 300 = 396 must remain.
        Assert.Equal(396.0, CDbl(E.Escalar("SELECT REMANENTE FROM CFDI WHERE SERIE='A' AND FOLIO=301")))
    End Sub

    ''' <summary>The same receipt from the receivables side (clsTimbrado.CreaComplementosCxC): the amount paid
    ''' is spread over the customer's open invoices and posted to the receivables.</summary>
    <Fact>
    Public Sub TimbraElPagoDesdeCuentasPorCobrarYLoAbona()
        Dim Timbrado = TimbradoTests.Factura("401")
        Manejar(Of clsCFDI.frmTimbrado40)(AddressOf Timbrado.Mostrar, Sub(F) TimbradoTests.Aceptar(F, 0))
        ' Receivables row of the stamped invoice, written by hand: charge and balance 696,
        ' reference A-401. The last assertion reads this same row through REFERENCIA and CABEZA=1.
        E.Ejecuta("INSERT INTO CXC (FECHA, FECHA_VENC, CONCEPTO, CLIENTE, VENDEDOR, REFERENCIA, CARGO, SALDO, STATUS, CABEZA, TD) VALUES (GETDATE(), GETDATE(), 'FAC', 'C1', '', 'A-401', 696, 696, 'A', 1, 'FAC')")
        ' The expected file name is built before the screen runs, as in the first test.
        Dim Archivo As String = Path.Combine(E.Xml, E.Escalar("SELECT SERIE FROM DEF_DOCTOS WHERE CLAVE='PAGOS'") & E.Escalar("SELECT FOLIO FROM DEF_DOCTOS WHERE CLAVE='PAGOS'").ToString() & ".xml")

        Dim Mensajes = Manejar(Of clsCFDI.frmComplementosPagosCxC)(AddressOf Timbrado.CreaComplementosCxC,
            Sub(F)
                Control(Of ClassLibrary1.UserControl1)(F, "txtCliente").Texto = "C1"
                F.GetType().GetMethod("txtCliente_txtLostFocus", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, Nothing)
                Control(Of ClassLibrary1.UserControl1)(F, "txtMonto").Valor = 200
                ' The amount box's leave handler is run by hand, like the customer box's, after
                ' Valor is set to 200.
                F.GetType().GetMethod("txtMonto_txtLostFocus", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, Nothing)
                Control(Of ComboBox)(F, "cboConceptoCxC").SelectedIndex = 1
                Control(Of ComboBox)(F, "cboForma").SelectedIndex = 0
                Control(Of Button)(F, "btnAceptar").PerformClick()
            End Sub)

        Assert.True(File.Exists(Archivo), String.Join(" | ", Mensajes))
        Dim Pago = XDocument.Load(Archivo).Descendants(XName.Get("DoctoRelacionado", "http://www.sat.gob.mx/Pagos20")).Single()
        Assert.Equal(200D, CDec(Pago.Attribute("ImpPagado").Value))
        ' The receivables balance drops by the amount paid: 696 - 200 = 496.
        Assert.Equal(496.0, CDbl(E.Escalar("SELECT SALDO FROM CXC WHERE REFERENCIA='A-401' AND CABEZA=1")))
    End Sub

    ''' <summary>A transfer proof (CEP) named in the receipt's file dialog that is not there is refused with the
    ''' screen's message, and the receipt stays open.</summary>
    <Fact>
    Public Sub CepQueNoExiste_AvisaQueNoEsSPEI()
        ' No invoice is needed; the test only opens the screen to reach its file dialog.
        Dim Timbrado As New clsCFDI.clsTimbrado
        Dim Archivo As String = Path.Combine(E.Xml, "NoExiste.xml")
        ' File.Delete does not fail when the file is absent, so the path is sure to name nothing.
        File.Delete(Archivo)
        Dim Mensajes = Manejar(Of clsCFDI.frmComplementosPagosCxC)(AddressOf Timbrado.CreaComplementosCxC,
            Sub(F)
                Control(Of CheckBox)(F, "chkCargarCEP").Checked = True
                Control(Of Button)(F, "btnCEP").PerformClick()
            End Sub,
            Function(D)
                ' Any other modal form falls to Manejar's default handling: its text is recorded
                ' and it is closed.
                If D.Text <> "Selección del archivo" Then Return False
                ' the file's path in the dialog's name box, then its accept button, once
                If D.Tag Is Nothing Then
                    D.Tag = "escrito"
                    ' The list grows while it is walked by index, giving a breadth-first walk of
                    ' all nested controls. The loop ends when n catches up with the count;
                    ' Integer.MaxValue is only an upper bound.
                    Dim Cajas As New List(Of Control)({D})
                    For n As Integer = 0 To Integer.MaxValue
                        If n >= Cajas.Count Then Exit For
                        Cajas.AddRange(Cajas(n).Controls.Cast(Of Control))
                    Next
                    ' The first editable combo box found is taken as the dialog's name box.
                    Cajas.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = Archivo
                    ' The click is queued on the dialog's own loop rather than made inside the
                    ' tick.
                    D.BeginInvoke(New Action(AddressOf DirectCast(D.AcceptButton, Button).PerformClick))
                End If
                ' True is returned on every tick, not only the first, so Manejar never closes the
                ' dialog itself.
                Return True
            End Function)

        ' The refusal arrives as a clsMensaje box, which Manejar records into Mensajes.
        Assert.Contains(Mensajes, Function(M) M.Contains("no es del tipo SPEI"))
    End Sub

    ''' <summary>The issued receipts list (clsTimbrado.Listado) shows a receipt made from receivables, and the
    ''' receipt reopened from it is cancelled at the SAT (stand-in).</summary>
    <Fact>
    Public Sub ElListadoMuestraElReciboYLoCancela()
        Dim Timbrado = TimbradoTests.Factura("402")
        Manejar(Of clsCFDI.frmTimbrado40)(AddressOf Timbrado.Mostrar, Sub(F) TimbradoTests.Aceptar(F, 0))
        E.Ejecuta("INSERT INTO CXC (FECHA, FECHA_VENC, CONCEPTO, CLIENTE, VENDEDOR, REFERENCIA, CARGO, SALDO, STATUS, CABEZA, TD) VALUES (GETDATE(), GETDATE(), 'FAC', 'C1', '', 'A-402', 696, 696, 'A', 1, 'FAC')")
        ' The folio is read before the receipt is made, so its UUID can be looked up afterwards.
        Dim Folio As String = E.Escalar("SELECT FOLIO FROM DEF_DOCTOS WHERE CLAVE='PAGOS'").ToString()
        Manejar(Of clsCFDI.frmComplementosPagosCxC)(AddressOf Timbrado.CreaComplementosCxC,
            Sub(F)
                Control(Of ClassLibrary1.UserControl1)(F, "txtCliente").Texto = "C1"
                F.GetType().GetMethod("txtCliente_txtLostFocus", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, Nothing)
                Control(Of ClassLibrary1.UserControl1)(F, "txtMonto").Valor = 100
                F.GetType().GetMethod("txtMonto_txtLostFocus", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, Nothing)
                Control(Of ComboBox)(F, "cboConceptoCxC").SelectedIndex = 1
                Control(Of ComboBox)(F, "cboForma").SelectedIndex = 0
                Control(Of Button)(F, "btnAceptar").PerformClick()
            End Sub)
        Dim UUID As String = E.Escalar("SELECT UUID FROM CFDI WHERE FOLIO=" & Folio & " AND TIPOCOMPROBANTE='pagos'")

        ' Both are set inside the lambdas and read only after Manejar returns.
        Dim Listados As Integer = 0, Estatus As String = ""
        Dim Mensajes = Manejar(Of clsCFDI.frmListadoPagos)(AddressOf Timbrado.Listado,
            Sub(F)
                Dim Grid = Control(Of DataGridView)(F, "Grid")
                Listados = Grid.Rows.Count
                        ' The current row must be the receipt's own, found by UUID, for accept to
                        ' reopen that receipt.
                        Grid.CurrentCell = Grid.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells("UUID").Value.ToString() = UUID).Cells("FOLIO")
                Control(Of Button)(F, "btnAceptar").PerformClick()
                        ' Accept opens the receipt as a form of its own; Single requires exactly
                        ' one to be open.
                        Dim Recibo = Application.OpenForms.OfType(Of clsCFDI.frmComplementosPagos)().Single()
                        ' This opens the modal frmCancelarSAT40, and the click returns only once
                        ' that dialog is closed by the Dialogo function below.
                        Control(Of Button)(Recibo, "btnCancelarsat").PerformClick()
                ' Manejar closes the listing only when it is the last open form, so the receipt
                ' must be closed here.
                Recibo.Close()
            End Sub,
            Function(D)
                If Not TypeOf D Is clsCFDI.frmCancelarSAT40 Then Return False
                ' the cancellation screen (modal over the receipt) is driven from its own message loop, once
                If D.Tag Is Nothing Then
                    D.Tag = "cancelando"
                    ' The steps are queued on the modal dialog's message loop, so they run while
                    ' it is up.
                    D.BeginInvoke(Sub()
                                      Control(Of ComboBox)(D, "cboMotivoCancelacion").SelectedIndex = 1
                                      Control(Of Button)(D, "btnCancelar").PerformClick()
                                      ' The status label is read after the cancel click and before
                                      ' the dialog closes; the test expects "201".
                                      Estatus = Control(Of Label)(D, "lblStatus").Text
                                      D.Close()
                                  End Sub)
                End If
                Return True
            End Function)

        ' One assertion carries the row count, status and messages, so a failure shows all three.
        Assert.True(Listados > 0 AndAlso Estatus = "201", Listados & " " & Estatus & " " & String.Join(" | ", Mensajes))
        ' After cancellation the receipt's CFDI row must hold STATUS 0.
        Assert.Equal(0, CInt(E.Escalar("SELECT STATUS FROM CFDI WHERE UUID='" & UUID & "'")))
    End Sub
End Class
