' Stamps a CFDI 3.3 invoice through clsTimbrado.MostrarFer with CFDI40 switched off, then works
' frmTimbradoFer's payment options and accepts it. It then reads the XML the stamp wrote and
' checks that the discount on a 0% VAT line is kept unchanged. CFDI40 is set back to True
' afterwards.
Imports System.IO
Imports System.Xml.Linq
Imports Xunit

''' <summary>frmTimbradoFer (the Fer invoice as CFDI 3.3, clsTimbrado.MostrarFer) on a discounted line.</summary>
<Collection("PAC")>
Public Class TimbradoFerTests
    Private ReadOnly E As Empresa

    Public Sub New(ByVal E As Empresa)
        Me.E = E
    End Sub

    <Fact>
    Public Sub DescuentoDeUnaLineaSinIVA_NoSeLeQuitaIVA()
        ' CFDI40 False sends the stamp down the 3.3 path. The Finally block writes True back, the
        ' same value TimbradoPeriodo40Tests sets.
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CFDI40", "False")
        BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "BAUL", "False")
        Try
            ' a 0% VAT line of 100 with a discount of 10: the invoice carries the 10 as it is
            Dim Timbrado = Timbrado40Tests.Factura("11", "P2", 100, 0, 10)
            ' The retentions are zeroed so that the line's only adjustment is its discount.
            Timbrado.RetencionISR = "0" : Timbrado.RetencionIVA = "0" : Timbrado.PRetencionISR = "0" : Timbrado.PRetencionIVA = "0"
            Dim Mensajes = Manejar(Of clsCFDI.frmTimbradoFer)(AddressOf Timbrado.MostrarFer,
                Sub(F)
                    ' Checking optParcialidades before optUnaSola leaves optUnaSola as the checked
                    ' choice, and only after the selection has changed once.
                    Control(Of RadioButton)(F, "optParcialidades").Checked = True
                    Control(Of RadioButton)(F, "optUnaSola").Checked = True
                    TimbradoTests.Aceptar(F, 0)
                End Sub)

            Dim Archivo As String = Path.Combine(E.Xml, "HV11.xml")
            Assert.True(File.Exists(Archivo), String.Join(" | ", Mensajes))
            Dim Concepto = XDocument.Load(Archivo).Descendants(XName.Get("Concepto", "http://www.sat.gob.mx/cfd/3")).Single()
            ' 10 goes in and 10 comes out: no 0% VAT is taken off the discount, so the Concepto's
            ' Descuento stays 10.
            Assert.Equal(10D, CDec(Concepto.Attribute("Descuento").Value))
        Finally
            BaseDePrueba.EscribeIni("Conf.ini", "DATOS", "CFDI40", "True")
        End Try
    End Sub
End Class
