' One test stamps a CFDI 3.3 with withholdings. It turns CFDI 4.0 off and withholdings on in
' Conf.ini and replaces the invoice's lines with three lines. It drives frmTimbrado33Ret, then
' checks discount, withheld tax and total in the XML and in the CFDI row. The Finally block puts
' CFDI40 and RETENCION back, so the other tests of the collection see 4.0 again.
Imports System.IO
Imports System.Xml.Linq
Imports Xunit

''' <summary>The CFDI 3.3 with withholdings (frmTimbrado33Ret) stamps the amounts of its lines: IEPS in the
''' total, an amount discount taken out of the line's own taxes, ISR withheld on the discounted amount.</summary>
<Collection("PAC")>
Public Class Timbrado33RetTests
    Private ReadOnly E As Empresa

    Public Sub New(ByVal E As Empresa)
        Me.E = E
    End Sub

    <Fact>
    Public Sub TimbraLosImportesDeIEPSDescuentoYRetencion()
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CFDI40", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "RETENCION", "True")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "PAPER", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "BAUL", "False")
        Try
            Dim Factura = TimbradoTests.Factura("561")
            ' 125.28 with 8% IEPS and 16% VAT (100 + 8 + 17.28); 580 with 16% VAT less 10% (500 - 50); 100 without
            ' VAT less 10.00; 10% ISR withheld on 640, as 010 computes it
            Factura.dtPartidas.Rows.Clear()
            ' Traced: lines before discount are 100 + 500 + 100 = 700 and the discount is 50 + 10
            ' = 60, so 640 is left. Taxes are IEPS 8 + VAT 17.28 + VAT 72 (16% of 450) = 97.28,
            ' and ISR withheld is 64. The total is 640 + 97.28 - 64 = 673.28.
            Factura.dtPartidas.Rows.Add("P1", "TORNILLO", "PZA", 1, 125.28, 0, 0, 16, 8, 0, 0, 0, 0, 0, 0)
            Factura.dtPartidas.Rows.Add("P2", "SERVICIO DE INSTALACION", "SERV", 1, 580, 10, 0, 16, 0, 0, 0, 0, 0, 0, 0)
            Factura.dtPartidas.Rows.Add("P1", "TORNILLO", "PZA", 1, 100, 0, 10, 0, 0, 0, 0, 0, 0, 0, 0)
            Factura.RetencionISR = "64" : Factura.RetencionIVA = "0" : Factura.PRetencionISR = "10" : Factura.PRetencionIVA = "0"
            Dim Mensajes = Manejar(Of clsCFDI.frmTimbrado33Ret)(AddressOf Factura.Mostrar,
                Sub(F)
                    ' Checking the other option first makes the next assignment a real change, so
                    ' the one-payment option's change handler runs.
                    Control(Of RadioButton)(F, "optParcialidades").Checked = True
                    Control(Of RadioButton)(F, "optUnaSola").Checked = True
                    TimbradoTests.Aceptar(F, 0)
                End Sub)

            Dim Archivo As String = Path.Combine(E.Xml, "A561.xml")
            Assert.True(File.Exists(Archivo), String.Join(" | ", Mensajes))
            Dim Raiz = XDocument.Load(Archivo).Root
            Dim Impuestos = Raiz.Element(XName.Get("Impuestos", "http://www.sat.gob.mx/cfd/3"))
            Assert.Equal(60D, CDec(Raiz.Attribute("Descuento").Value))
            Assert.Equal(64D, CDec(Impuestos.Attribute("TotalImpuestosRetenidos").Value))
            Assert.Equal(673.28D, CDec(Raiz.Attribute("Total").Value))
            ' The stored total is read as Double, unlike the XML, which is compared as Decimal.
            Assert.Equal(673.28, CDbl(E.Escalar("SELECT TOTAL FROM CFDI WHERE SERIE='A' AND FOLIO=561")))
        Finally
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CFDI40", "True")
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "RETENCION", "False")
        End Try
    End Sub
End Class
