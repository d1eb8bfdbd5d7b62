Imports System.IO
Imports clsMensaje
Public Class clsReportesImpresiones
    Public Enum ModoReporte
        Formato = 1
        Reporte = 2
        CFDI = 3
        ' named by the inventory reports (018): reports too
        Vista = 2
        Lista = 2
        xDatosReporteXML = 2
        ModoInventario = 2
        Inventarios = 2
        NORMAL = 2
        MULTIPLES = 2
        ' named by the receivables reports (016); they are reports, so they pass TITULO, PERIODO and Var1..Var8
        ModoVertical = 2
        porDatasource = 2
        Adicional = 2
        Listado = 2
        Detallado = 2
        Vistas = 2
        DATATABLE = 2
        Querystring = 2
        Pantalla = 2
        VariasFuentes = 2
        ' named by the stamping forms (003): the CFDI's printed representation, and one report
        ptPreview = 3
        FormatoPDF = 3
        ModoCFDI = 3
        Factura = 3
        TimbradoCFDI = 3
        Fijo = 3
        PDF = 3
        Reportes = 2
        ' named by the customers report (022 frmFiltroGeneral): a report
        Rep_Imp = 2
        ' named by the payables reports (017): reports
        Record = 2
        SobreArchivos = 2
        Rpt = 2
        MostrarReporte = 2
        Horizontal = 2
        TablaXML = 2
        _RepSalidas = 2
        ' named by the POS (012): a note's format (Presentacion), the rest reports
        Presentacion = 1
        Rango = 2
        Preliminar = 2
        DirectoAImpresora = 2
        SIMPLE = 2
        Ruta = 2
        Previo = 2
        ' named by the warehouse documents (013): a document's format; the warehouse detailed report (025)
        Imprimir = 1
        Doctos = 1
        DirectoIniciarConPreview = 2
        ' named by purchases 2.0 (007): a purchase, return or order document's format
        Arvhivo = 1
        Entradas = 1
        Cadena = 1
    End Enum
    Public Modo As ModoReporte
    Public Titulo As String
    Public Periodo As String
    Public Serie As String = ""
    Public Folio As Long
    Public Monto As Double
    Public Emisor As String = ""
    Public Receptor As String = ""
    Public Fecha As String = ""
    Public Var1 As String = ""
    Public Var2 As String = ""
    Public Var3 As String = ""
    Public Var4 As String = ""
    Public Var5 As String = ""
    Public Var6 As String = ""
    Public Var7 As String = ""
    Public Var8 As String = ""
    Public EmailCliente As String = ""
    Public Exportar As Boolean = False

    Public Sub Imprimir(ByVal Tipo As String, ByVal Referencia As String)
        Dim Impresion As New frmImprimir


        Impresion.Codigo = Referencia
        Impresion.strContado = Tipo
        Impresion.ShowDialog()
        Impresion.Dispose()

    End Sub

    Public Sub SeleccionFormato(ByVal RutaFormato As String, ByVal XMLLeer As String)

        ' If the layout file is missing, the user sees a message and no dialog opens.
        If File.Exists(RutaFormato) = False Then
            Mensaje.Mensaje("No se encontró el archivo de formato de impresion.", RutaFormato, True, False, True)
            Exit Sub
        End If


        Dim frmMenu As New frmContenedor
        ' The e-mail button is shown only when Exportar is set before this call.
        frmMenu.btnMail.Visible = Exportar
        frmMenu.XMLLeer = XMLLeer
        frmMenu.Serie = Me.Serie
        frmMenu.Folio = Me.Folio
        frmMenu.Monto = Me.Monto
        frmMenu.Emisor = Me.Emisor
        frmMenu.Receptor = Me.Receptor
        frmMenu.Fecha = Me.Fecha
        frmMenu.Var1 = Me.Var1
        frmMenu.Var2 = Me.Var2
        frmMenu.Var3 = Me.Var3
        frmMenu.Var4 = Me.Var4
        frmMenu.Var5 = Me.Var5
        frmMenu.Var6 = Me.Var6
        frmMenu.Var7 = Me.Var7
        frmMenu.Var8 = Me.Var8
        ' This goes into a shared variable, not the form, so the last caller's address applies to
        ' any open dialog.
        EmailClienteG = Me.EmailCliente

        ' This cast works by number, so both ModoReporte enums must keep the same values (1, 2,
        ' 3).
        frmMenu.Modo = CType(Modo, frmContenedor.ModoReporte)
        frmMenu.Titulo = Titulo
        frmMenu.Periodo = Periodo
        frmMenu.Ruta = RutaFormato

        frmMenu.ShowDialog()
        frmMenu.Dispose()
        frmMenu = Nothing
    End Sub

    Public Sub New()
        ' The RFC selects the company section, e.g. RFC "ABC" reads RUTAXML from section
        ' "EMPRESAABC".
        Dim RFC As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "RFC", "")

        ' RutaXML is shared state, so every new instance reloads it from Conf.ini.
        RutaXML = ObtenerDatosIni(AppPath() & "\Conf.ini", "EMPRESA" + RFC, "RUTAXML", "")

    End Sub


End Class
