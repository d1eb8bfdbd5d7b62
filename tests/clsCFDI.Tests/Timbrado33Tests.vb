Imports System.IO
Imports System.Xml.Linq
Imports Xunit

''' <summary>
''' With Conf.ini CFDI40 off, the CFDI 3.3 stamping screens (invoice, with withholdings, glass trade and
''' the Fer invoice) stamp at the PAC stand-in through their clsTimbrado entries.
''' </summary>
<Collection("PAC")>
Public Class Timbrado33Tests
    Private ReadOnly E As Empresa

    Public Sub New(ByVal E As Empresa)
        Me.E = E
    End Sub

    Private Sub Timbra(Of T As Form)(ByVal Folio As String, ByVal Abrir As Action(Of clsCFDI.clsTimbrado), Optional ByVal Retencion As Boolean = False, Optional ByVal Vidrios As Boolean = False)
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CFDI40", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "RETENCION", Retencion.ToString())
        Try
            Dim Factura = TimbradoTests.Factura(Folio)
            If Vidrios Then
                ' the glass-trade lines carry their kind and measures (010 frmFacturasVidrios)
                For Each C As String In {"TIPO", "ALTO", "ANCHO", "MTS"}
                    Factura.dtPartidas.Columns.Add(C)
                Next
                For Each R As DataRow In Factura.dtPartidas.Rows
                    R("TIPO") = "P" : R("ALTO") = 0 : R("ANCHO") = 0 : R("MTS") = 0
                Next
            End If
            Factura.RetencionISR = "0" : Factura.RetencionIVA = "0" : Factura.PRetencionISR = "0" : Factura.PRetencionIVA = "0"
            Dim Mensajes = Manejar(Of T)(Sub() Abrir(Factura),
                Sub(F)
                    ' one payment: the condition of payment follows the option chosen
                    Control(Of RadioButton)(F, "optParcialidades").Checked = True
                    Control(Of RadioButton)(F, "optUnaSola").Checked = True
                    TimbradoTests.Aceptar(F, 0)
                End Sub)
            Dim Archivo As String = Path.Combine(E.Xml, "A" & Folio & ".xml")
            Assert.True(File.Exists(Archivo), String.Join(" | ", Mensajes))
            Assert.Equal("3.3", XDocument.Load(Archivo).Root.Attribute("Version").Value)
            Assert.NotNull(E.Escalar("SELECT UUID FROM CFDI WHERE SERIE='A' AND FOLIO=" & Folio))
        Finally
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CFDI40", "True")
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "RETENCION", "False")
        End Try
    End Sub

    <Fact>
    Public Sub TimbraLaFactura33()
        Timbra(Of clsCFDI.frmTimbrado33)("501", Sub(T) T.Mostrar())
    End Sub

    <Fact>
    Public Sub TimbraLaFactura33ConRetenciones()
        Timbra(Of clsCFDI.frmTimbrado33Ret)("502", Sub(T) T.Mostrar(), True)
    End Sub

    <Fact>
    Public Sub TimbraLaFacturaDeVidrios()
        ' the invoice 010 saved is marked stamped, so it reopens as CFDI EMITIDO
        E.Ejecuta("INSERT INTO FACTURAS_CAB (SERIE, FOLIO, CFDI) VALUES ('A', 503, 0)")
        Timbra(Of clsCFDI.frmTimbrado33Vidrios)("503", Sub(T) T.MostrarVidrios(), Vidrios:=True)
        Assert.True(CBool(E.Escalar("SELECT CFDI FROM FACTURAS_CAB WHERE SERIE='A' AND FOLIO=503")))
    End Sub

    <Fact>
    Public Sub TimbraLaFacturaFer()
        Timbra(Of clsCFDI.frmTimbradoFer)("504", Sub(T) T.MostrarFer())
    End Sub
End Class
