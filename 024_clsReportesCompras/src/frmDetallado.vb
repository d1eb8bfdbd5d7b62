' Collects filters for a detailed report on purchases, purchase orders or purchase returns, runs a
' two-statement SQL query, saves the result as XML and hands it to a print-format class.
' TipoDocumento chooses the family and must be set before the form loads, because Load uses it to
' pick the title, the saved format from formatos.ini and the document types to list. Load fills
' the Doctos array and lstDoctos in parallel, and btnAceptar_Click later maps each selected list
' index back to a Doctos key. One SqlCommand carries the filter text and parameters that both
' statements share.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports ClassLibrary1
Imports ReportesImpresiones

Public Class frmDetallado
    Private Structure RDoctos
        Dim Clave As String
        Dim Concepto As String
    End Structure
    Private Doctos() As RDoctos
    Public Enum famCompras As Integer
        OrdenesCompra = 1
        Compras = 2
        DevCompra = 3
    End Enum

    ''' <summary>
    ''' Its default of 0 matches none of the branches below, so a caller sets it before showing the
    ''' form.
    ''' </summary>
    Public TipoDocumento As famCompras

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim Filtro As String
        Dim Desde As String
        Dim Hasta As String
        Dim Cad As String
        Dim I As Integer
        Dim Sel As Integer
        Dim Archivo As String

        If Len(txtFormato.Texto) = 0 Then
            Module1.Mensaje.Mensaje("Debes especificar el formato de Impresión del reporte.", "", True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        End If
        ' The chosen format is saved under the family's section before any validation, so Load can
        ' offer it again next time.
        If TipoDocumento = famCompras.Compras Then
            EscribirDatosIni(AppPath() & "\Formatos.ini", "COMPRAS", "DETALLADO", txtFormato.Texto)
        ElseIf TipoDocumento = famCompras.DevCompra Then
            EscribirDatosIni(AppPath() & "\Formatos.ini", "DEVCOMPRA", "DETALLADO", txtFormato.Texto)
        ElseIf TipoDocumento = famCompras.OrdenesCompra Then
            EscribirDatosIni(AppPath() & "\Formatos.ini", "ORDENESCOMPRA", "DETALLADO", txtFormato.Texto)
        End If
        ' Together with the next check, this means folios are either both given or both zero; a
        ' non-numeric entry counts as zero through Val.
        If Val(txtFolioIni.Texto) > 0 And Val(txtFolioFin.Texto) = 0 Then
            Module1.Mensaje.Mensaje("No se ha especificado el Folio Final para el filtro.", "", True, False, True)
            txtFolioFin.Enfoca()
            Exit Sub
        End If
        If Val(txtFolioIni.Texto) = 0 And Val(txtFolioFin.Texto) > 0 Then
            Module1.Mensaje.Mensaje("No se ha especificado el Folio Inicial para el filtro.", "", True, False, True)
            txtFolioIni.Enfoca()
            Exit Sub
        End If

        Dim Dbs As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        Dbs.Conexion(Cnn)
        Dim Ds As New DataSet
        Dim Cs As String
        Dim Da As SqlDataAdapter
        Dim Cserie As String
        Dim Tabla As String
        Dim Cmd As New SqlCommand

        If TipoDocumento = famCompras.Compras Then
            Tabla = "COMPRAS_CAB"
        ElseIf TipoDocumento = famCompras.OrdenesCompra Then
            Tabla = "ORDENES_CAB"
        ElseIf TipoDocumento = famCompras.DevCompra Then
            Tabla = "DEVOLUCIONESCMPA_CAB"
        End If

        ' Dates go into the SQL as yyyyMMdd literals with no separators, while every other filter
        ' below is a parameter.
        Desde = Format(txtDesde.Fecha, "yyyyMMdd")
        Hasta = Format(txtHasta.Fecha, "yyyyMMdd")
        ' Cserie collects optional AND clauses; each one is added only when its box has a value,
        ' so empty boxes widen the report.
        If Len(txtSerie.Texto) > 0 Then
            Cserie = " AND SERIE=@Serie "
            Cmd.Parameters.AddWithValue("@Serie", txtSerie.Texto)
        End If
        If Val(txtFolioIni.Texto) > 0 Then
            Cserie = Cserie & " AND FOLIO BETWEEN @FolioIni AND @FolioFin "
            Cmd.Parameters.AddWithValue("@FolioIni", Val(txtFolioIni.Texto))
            Cmd.Parameters.AddWithValue("@FolioFin", Val(txtFolioFin.Texto))
        End If
        If Len(txtUsuario.Texto) > 0 Then
            Cserie = Cserie & " AND USUARIO =@Usuario "
            Cmd.Parameters.AddWithValue("@Usuario", txtUsuario.Texto)
        End If
        If Len(txtProveedorIni.Texto) > 0 Then
            ' The provider column is qualified with the header table so that both statements,
            ' which join different tables, filter on the header.
            Cserie = Cserie & " AND " & _
                Tabla & ".PROVEEDOR  BETWEEN @ProveedorIni AND @ProveedorFin "
            Cmd.Parameters.AddWithValue("@ProveedorIni", txtProveedorIni.Texto)
            ' If converts a Nothing end value to an empty string, so the parameter always has a
            ' value.
            Cmd.Parameters.AddWithValue("@ProveedorFin", If(txtProveedorFin.Texto, ""))
        End If

        ' Each selected list item adds one parameter named by its list index; with items 0 and 2
        ' selected, Cad becomes " AND DOCUMENTO IN(@Docto0,@Docto2," before the trailing comma is
        ' removed.
        Cad = " AND DOCUMENTO IN("
        For I = 0 To lstDoctos.Items.Count - 1
            If lstDoctos.GetSelected(I) Then
                Sel = Sel + 1
                Cad = Cad & "@Docto" & I & ","
                Cmd.Parameters.AddWithValue("@Docto" & I, If(Doctos(I + 1).Clave, ""))
            End If
        Next I
        ' With no items selected the whole DOCUMENTO clause is dropped, so every document type is
        ' reported, not none.
        If Sel > 0 Then
            ' Drops the trailing comma left by the loop, then closes the list.
            Cad = Mid(Cad, 1, Len(Cad) - 1)
            Cad = Cad & ") "
            Cserie = Cserie & Cad
        End If

        ' Each branch issues two statements in one batch: headers joined to their providers, then
        ' lines joined to inventory with the header ID exposed as IDFACT. Both repeat the same
        ' date range and Cserie, so lines are restricted to the same headers.
        If TipoDocumento = famCompras.Compras Then
            Cs = "SELECT     TOP (100) PERCENT dbo.PROVEEDORES.*, dbo.COMPRAS_CAB.*  FROM   dbo.COMPRAS_CAB INNER JOIN  " & _
                 "dbo.PROVEEDORES ON dbo.COMPRAS_CAB.PROVEEDOR = dbo.PROVEEDORES.CLAVE  WHERE dbo.COMPRAS_CAB.FECHA BETWEEN '" & _
                 Desde & "' AND '" & Hasta & "' " & Cserie & ";" & _
                 "SELECT     TOP (100) PERCENT dbo.COMPRAS_PART.*, dbo.INVENTARIO.*, dbo.COMPRAS_CAB.ID AS IDFACT  " & _
                 "FROM  dbo.INVENTARIO INNER JOIN   dbo.COMPRAS_CAB INNER JOIN  dbo.COMPRAS_PART ON dbo.COMPRAS_CAB.ID = dbo.COMPRAS_PART.IDDOCTO ON " & _
                 "dbo.INVENTARIO.CODIGO = dbo.COMPRAS_PART.CODIGO  WHERE dbo.COMPRAS_CAB.FECHA BETWEEN '" & _
                 Desde & "' AND '" & Hasta & "' " & Cserie & " ORDER BY dbo.COMPRAS_PART.ID"
        ElseIf TipoDocumento = famCompras.OrdenesCompra Then
            Cs = "SELECT     TOP (100) PERCENT dbo.PROVEEDORES.*, dbo.ORDENES_CAB.*  FROM   dbo.ORDENES_CAB INNER JOIN  " & _
                 "dbo.PROVEEDORES ON dbo.ORDENES_CAB.PROVEEDOR = dbo.PROVEEDORES.CLAVE  WHERE dbo.ORDENES_CAB.FECHA BETWEEN '" & _
                 Desde & "' AND '" & Hasta & "' " & Cserie & ";" & _
                 "SELECT     TOP (100) PERCENT dbo.ORDENES_PART.*, dbo.INVENTARIO.*, dbo.ORDENES_CAB.ID AS IDFACT  " & _
                 "FROM  dbo.INVENTARIO INNER JOIN   dbo.ORDENES_CAB INNER JOIN  dbo.ORDENES_PART ON dbo.ORDENES_CAB.ID = dbo.ORDENES_PART.IDDOCTO ON " & _
                 "dbo.INVENTARIO.CODIGO = dbo.ORDENES_PART.CODIGO  WHERE dbo.ORDENES_CAB.FECHA BETWEEN '" & _
                 Desde & "' AND '" & Hasta & "' " & Cserie & " ORDER BY dbo.ORDENES_PART.ID"
        ElseIf TipoDocumento = famCompras.DevCompra Then
            Cs = "SELECT     TOP (100) PERCENT dbo.PROVEEDORES.*, dbo.DEVOLUCIONESCMPA_CAB.*  FROM   dbo.DEVOLUCIONESCMPA_CAB INNER JOIN  " & _
                "dbo.PROVEEDORES ON dbo.DEVOLUCIONESCMPA_CAB.PROVEEDOR = dbo.PROVEEDORES.CLAVE  WHERE dbo.DEVOLUCIONESCMPA_CAB.FECHA BETWEEN '" & _
                Desde & "' AND '" & Hasta & "' " & Cserie & ";" & _
                "SELECT     TOP (100) PERCENT dbo.DEVOLUCIONESCMPA_PART.*, dbo.INVENTARIO.*, dbo.DEVOLUCIONESCMPA_CAB.ID AS IDFACT  " & _
                "FROM  dbo.INVENTARIO INNER JOIN   dbo.DEVOLUCIONESCMPA_CAB INNER JOIN  dbo.DEVOLUCIONESCMPA_PART ON dbo.DEVOLUCIONESCMPA_CAB.ID = dbo.DEVOLUCIONESCMPA_PART.IDDOCTO ON " & _
                "dbo.INVENTARIO.CODIGO = dbo.DEVOLUCIONESCMPA_PART.CODIGO  WHERE dbo.DEVOLUCIONESCMPA_CAB.FECHA BETWEEN '" & _
                Desde & "' AND '" & Hasta & "' " & Cserie & " ORDER BY dbo.DEVOLUCIONESCMPA_PART.ID"
        End If
        Cmd.CommandText = Cs
        Cmd.Connection = Cnn
        Da = New SqlDataAdapter(Cmd)

        Try
            ' The Finally closes the connection even when Fill throws; the exception still
            ' propagates, so no XML is written and the form stays open.
            Da.Fill(Ds)
        Finally
            Cnn.Close()
        End Try
        ' Fill creates tables in statement order, so table 0 is the headers and table 1 the lines;
        ' these names are what the XML file carries.
        Ds.Tables(0).TableName = "CABEZAS"
        Ds.Tables(1).TableName = "DETALLES"
        Cnn = Nothing
        Archivo = AppPath()
        ' Keeps only the drive of the application path. For example,
        ' "C:\App" gives "C:\XML\DetComp.xml".
        Archivo = System.IO.Path.GetPathRoot(AppPath()) & "XML\DetComp.xml"
        ' Writing the schema with the data keeps the column types and both table names in the file
        ' the report reads.
        Ds.WriteXml(Archivo, XmlWriteMode.WriteSchema)

        Dim Rep As New clsReportesImpresiones
        Rep.Modo = clsReportesImpresiones.ModoReporte.Reporte
        Rep.Titulo = txtTitulo.Texto
        ' The dates are concatenated using their default string conversion.
        Rep.Periodo = "Periodo: " & txtDesde.Fecha & " al " & txtHasta.Fecha
        ' Passes the format chosen by the user and the path of the XML just written; the form
        ' closes once this call returns.
        Rep.SeleccionFormato(txtFormato.Texto, Archivo)
        Rep = Nothing
        Close()
    End Sub


    Private Sub frmRepGeneralFact_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Enter is swallowed and turned into Tab, so Enter moves focus to the next control.
        If e.KeyChar = Chr(Keys.Enter) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmRepGeneralFact_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The default range runs from the first day of the current month to the value from
        ' Module1.DameFecha.
        txtDesde.Fecha = New Date(Year(Date.Now), Month(Date.Now), 1)
        txtHasta.Fecha = Module1.DameFecha()
        If TipoDocumento = famCompras.Compras Then
            txtTitulo.Texto = "REPORTE GENERAL DE COMPRAS"
            txtFormato.Texto = ObtenerDatosIni(AppPath() & "\formatos.ini", "COMPRAS", "DETALLADO", "")
        ElseIf TipoDocumento = famCompras.DevCompra Then
            txtTitulo.Texto = "REPORTE GENERAL DE DEVOLUCIONES DE COMPRA"
            txtFormato.Texto = ObtenerDatosIni(AppPath() & "\formatos.ini", "DEVCOMPRA", "DETALLADO", "")
        ElseIf TipoDocumento = famCompras.OrdenesCompra Then
            txtTitulo.Texto = "REPORTE GENERAL DE ORDENES DE COMPRA"
            txtFormato.Texto = ObtenerDatosIni(AppPath() & "\formatos.ini", "ORDENESCOMPRA", "DETALLADO", "")
        End If

        Dim Dbs As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        Dim Cs As String
        Dim Dt As DataTable
        Dim R As DataRow
        Dim Indice As Integer

        ' On a failed connection the form stays open with its title and format set, but with empty
        ' provider boxes and no document types listed.
        If Not Dbs.Conexion(Cnn) Then
            Exit Sub
        End If

        ' Preloads the lowest and highest provider keys so the default range covers all providers;
        ' on an empty table MIN and MAX return NULL, whose ToString is an empty string.
        Cs = "Select MIN(clave) from PROVEEDORES"
        Dt = Dbs.LeerSQL(Cs, Cnn)
        txtProveedorIni.Texto = Dt.Rows(0).Item(0).ToString()
        Cs = "Select MAX(Clave) from PROVEEDORES"
        Dt = Dbs.LeerSQL(Cs, Cnn)
        txtProveedorFin.Texto = Dt.Rows(0).Item(0).ToString()

        If TipoDocumento = famCompras.Compras Then
            Cs = "Select Clave, Concepto from Def_Doctos where tipo='COMPRAS' AND FAMILIA='COMPRAS'"
        ElseIf TipoDocumento = famCompras.DevCompra Then
            Cs = "Select Clave, Concepto from Def_Doctos where tipo='COMPRAS' AND FAMILIA='DEVOLUCION DE COMPRA'"
        ElseIf TipoDocumento = famCompras.OrdenesCompra Then
            Cs = "Select Clave, Concepto from Def_Doctos where tipo='COMPRAS' AND FAMILIA='ORDEN DE COMPRA'"
        End If
        Dt = Dbs.LeerSQL(Cs, Cnn)
        For Each R In Dt.Rows
            Indice = Indice + 1
            ' The array grows by one per row and keeps index 0 empty, matching the I + 1 lookup in
            ' btnAceptar_Click.
            ReDim Preserve Doctos(Indice)
            Doctos(Indice).Clave = R.Item("Clave")
            Doctos(Indice).Concepto = R.Item("Concepto")
            lstDoctos.Items.Add(R.Item("Concepto"))
            ' List indexes are zero-based, hence Indice - 1; every type starts selected, so by
            ' default the report includes all of them.
            lstDoctos.SetSelected(Indice - 1, True)
        Next
        Cnn.Close()

    End Sub

    Private Sub txtProveedorIni_btnClick() Handles txtProveedorIni.btnClick
        Dim A As New AyudaProveedores.clsAyudaProveedores
        With A
            .Mostrar()
            ' The box changes only when the lookup ends with Ok; cancelling keeps the previous
            ' key.
            If .Ok Then txtProveedorIni.Texto = .Clave
        End With
        A = Nothing
        txtProveedorIni.Enfoca()
    End Sub

    Private Sub txtProveedorFin_btnClick() Handles txtProveedorFin.btnClick
        Dim A As New AyudaProveedores.clsAyudaProveedores
        With A
            .Mostrar()
            If .Ok Then txtProveedorFin.Texto = .Clave
        End With
        A = Nothing
        txtProveedorFin.Enfoca()

    End Sub

    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim OP As New OpenFileDialog
        OP.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
        OP.Multiselect = False
        ' With CheckFileExists off, a typed name that does not exist is accepted. Cancelling
        ' leaves FileName empty, so the current format stays.
        OP.CheckFileExists = False
        OP.Title = "Selección del archivo"
        OP.ShowDialog()

        If OP.FileName <> "" Then
            Dim _Archivo As String = OP.FileName
            txtFormato.Texto = _Archivo
        End If
        OP = Nothing
    End Sub

    Private Sub txtFormato_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFormato.Load

    End Sub
End Class
