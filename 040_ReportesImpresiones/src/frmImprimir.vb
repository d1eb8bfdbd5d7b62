' Builds and shows a printable report: on load it passes Codigo to clsCodigo.Codigo128, shows the
' bitmap and saves it as Codigobarras.jpg beside the application, then binds an XML dataset and
' two parameters to the report named in Conf.ini. Callers set strContado and Codigo before showing
' the form.
Imports System.IO


Public Class frmImprimir
    Private rpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument
    Public strContado As String
    Public Codigo As String

    Private Sub frmImprimir_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Dim intUnidades As Single = 25.0
        Dim strCodigo As String = Codigo
        Dim imageCodigos As Bitmap

        imageCodigos = DirectCast(clsCodigo.Codigo128(strCodigo, False, intUnidades), Bitmap)

        If Not IsNothing(imageCodigos) Then
            pbCodigos.Image = imageCodigos
        End If

        ' Removes any earlier barcode image before the new one is written.
        If File.Exists(System.IO.Path.Combine(AppPath(), "Codigobarras.jpg")) Then
            File.Delete(System.IO.Path.Combine(AppPath(), "Codigobarras.jpg"))
        End If

        imageCodigos.Save(System.IO.Path.Combine(AppPath(), "Codigobarras.jpg"), System.Drawing.Imaging.ImageFormat.Jpeg)

        Dim strRutaInforme As String, strRutaDatos As String
        strRutaInforme = AppPath() & "\Remision.rpt"
        ' Reads from the drive root, e.g. an application in C:\App reads C:\XML\Factura.xml.
        strRutaDatos = System.IO.Path.GetPathRoot(AppPath()) & "XML\Factura.xml"


        strRutaInforme = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RUTAFORMATOCXC", "")

        rpt.Load(strRutaInforme)

        Dim objDatos = New DataSet()

        objDatos.ReadXml(strRutaDatos)

        rpt.SetDataSource(objDatos)
        ' These parameter names must exist in the loaded report.
        rpt.SetParameterValue("Original", strContado)
        rpt.SetParameterValue("Referencia", Codigo)

        CrystalReportViewer1.ReportSource = rpt

    End Sub

    Private Sub btnImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ' Prints two uncollated copies; page range 0 to 0 sends all pages.
        rpt.PrintToPrinter(2, False, 0, 0)
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub


End Class
