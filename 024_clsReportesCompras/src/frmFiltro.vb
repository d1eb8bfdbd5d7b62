' Collects filters for a general purchases, purchase returns or purchase orders report, builds one
' SQL query from them, saves the result as XML with its schema and hands it to a report printer
' with a chosen format file. The caller must set TipoDocumento before the form loads, because Load
' and Aceptar both branch on it to pick the INI section, title, header table and document family.
' Load fills Doctos and the list box in parallel, and Aceptar reads them back by position to build
' the document filter.
Imports clsMensaje.Module1
Imports clsConexiones
Imports System.Data
Imports System.Data.SqlClient
Public Class frmFiltro
    ''' <summary>
    ''' One document definition read in Load; Clave is what goes into the query, Concepto is what
    ''' the list shows.
    ''' </summary>
    Private Structure RDoctos
        Dim Clave As String
        Dim Concepto As String
    End Structure
    ''' <summary>
    ''' Filled from index 1, leaving 0 unused, so list item i matches Doctos(i + 1).
    ''' </summary>
    Private Doctos() As RDoctos

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Numbering starts at 1, so an unset TipoDocumento (0) matches none of the branches below.
    ''' </summary>
    Enum famCompras
        OrdenesCompra = 1
        Compras
        DevCompra
    End Enum

    Public TipoDocumento As famCompras
    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Len(txtFormato.Texto) = 0 Then
            Mensaje("Debes especificar el formato de Impresión del reporte.", "", True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        End If
        ' The format path is remembered per document type under the GENERAL key, so Load can
        ' restore it next time.
        If TipoDocumento = famCompras.Compras Then
            EscribirDatosIni(AppPath() & "\Formatos.ini", "COMPRAS", "GENERAL", txtFormato.Texto)
        ElseIf TipoDocumento = famCompras.DevCompra Then
            EscribirDatosIni(AppPath() & "\Formatos.ini", "DEVCOMPRA", "GENERAL", txtFormato.Texto)
        ElseIf TipoDocumento = famCompras.OrdenesCompra Then
            EscribirDatosIni(AppPath() & "\Formatos.ini", "ORDENESCOMPRA", "GENERAL", txtFormato.Texto)
        End If
        ' Folio range must be both given or both absent; Val turns empty or non-numeric text into
        ' 0, which counts as absent.
        If Val(txtFolioIni.Texto) > 0 And Val(txtFolioFin.Texto) = 0 Then
            Mensaje("No se ha especificado el Folio Final para el filtro.", "", True, False, True)
            txtFolioFin.Enfoca()
            Exit Sub
        End If
        If Val(txtFolioIni.Texto) = 0 And Val(txtFolioFin.Texto) > 0 Then
            Mensaje("No se ha especificado el Folio Inicial para el filtro.", "", True, False, True)
            txtFolioIni.Enfoca()
            Exit Sub
        End If
        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        Con.Conexion(Cnn)
        Dim Ds As New DataSet
        Dim musDesde As String
        ' The yyyyMMdd form has no separators, which SQL Server reads the same way under any
        ' language or date setting.
        musDesde = Format(txtDesde.Fecha, "yyyyMMdd")
        Dim musHasta As String
        musHasta = Format(txtHasta.Fecha, "yyyyMMdd")
        Dim SQL As String
        Dim Str As String
        Dim Doctos As String
        Dim NumDoctos As Integer
        ' Each optional filter adds its clause only when its start field has a value, e.g. an
        ' empty Serie leaves series out of the filter.
        If Len(txtSerie.Texto) > 0 Then
            SQL = SQL & " AND SERIE=@SERIE "
        End If
        ' Only the start folio is tested here because the checks above already require the end
        ' folio whenever a start folio exists.
        If Val(txtFolioIni.Texto) > 0 Then
            SQL = SQL & " AND FOLIO BETWEEN @FOLIOINI AND @FOLIOFIN "
        End If
        If Len(txtUsuario.Texto) > 0 Then
            SQL = SQL & " AND USUARIO =@USUARIO "
        End If
        If Len(txtProveedorIni.Texto) > 0 Then
            SQL = SQL & " AND PROVEEDOR  BETWEEN @PROVEEDORINI AND @PROVEEDORFIN "
        End If
        ' The local Doctos string hides the field of the same name, so the array is reached
        ' through Me.Doctos.
        Doctos = " AND DOCUMENTO IN("
        For Ct = 0 To lstDoctos.Items.Count - 1
            If lstDoctos.GetSelected(Ct) Then
                NumDoctos += 1
                ' Each selected key is quoted and followed by a comma, e.g. keys A and B give "
                ' AND DOCUMENTO IN('A','B',".
                Doctos = Doctos & "'" & Me.Doctos(Ct + 1).Clave & "',"
            End If
        Next
        ' With nothing selected no document clause is added, so every document family entry is
        ' included; otherwise the last comma is cut and the list closed.
        If NumDoctos > 0 Then
            Doctos = Mid(Doctos, 1, Len(Doctos) - 1)
            Doctos = Doctos & ") "
            SQL = SQL & Doctos
        End If
        ' The three queries differ only in the header table joined to PROVEEDORES; the optional
        ' clauses follow the date range and come before ORDER BY.
        If TipoDocumento = famCompras.Compras Then
            Str = "SELECT     TOP (100) PERCENT dbo.PROVEEDORES.*, dbo.COMPRAS_CAB.* " & _
            " FROM   dbo.COMPRAS_CAB INNER JOIN " & _
            " dbo.PROVEEDORES ON dbo.COMPRAS_CAB.PROVEEDOR = dbo.PROVEEDORES.CLAVE " & _
            " WHERE dbo.COMPRAS_CAB.FECHA BETWEEN '" & musDesde & "' AND '" & musHasta & "' " & SQL & " ORDER BY dbo.COMPRAS_CAB.ID"
        ElseIf TipoDocumento = famCompras.OrdenesCompra Then
            Str = "SELECT     TOP (100) PERCENT dbo.PROVEEDORES.*, dbo.ORDENES_CAB.* " & _
            " FROM   dbo.ORDENES_CAB INNER JOIN " & _
            " dbo.PROVEEDORES ON dbo.ORDENES_CAB.PROVEEDOR = dbo.PROVEEDORES.CLAVE " & _
            " WHERE dbo.ORDENES_CAB.FECHA BETWEEN '" & musDesde & "' AND '" & musHasta & "' " & SQL & " ORDER BY dbo.ORDENES_CAB.ID"
        ElseIf TipoDocumento = famCompras.DevCompra Then
            Str = "SELECT     TOP (100) PERCENT dbo.PROVEEDORES.*, dbo.DEVOLUCIONES_CAB.* " & _
           " FROM   dbo.DEVOLUCIONES_CAB INNER JOIN " & _
           " dbo.PROVEEDORES ON dbo.DEVOLUCIONES_CAB.PROVEEDOR = dbo.PROVEEDORES.CLAVE " & _
           " WHERE dbo.DEVOLUCIONES_CAB.FECHA BETWEEN '" & musDesde & "' AND '" & musHasta & "' " & SQL & " ORDER BY dbo.DEVOLUCIONES_CAB.ID"
        End If

        ' All six parameters are always added; only those named in the appended clauses affect the
        ' result.
        Dim Da As New SqlDataAdapter(Str, Cnn)
        Da.SelectCommand.Parameters.AddWithValue("@SERIE", txtSerie.Texto & "")
        Da.SelectCommand.Parameters.AddWithValue("@FOLIOINI", Val(txtFolioIni.Texto))
        Da.SelectCommand.Parameters.AddWithValue("@FOLIOFIN", Val(txtFolioFin.Texto))
        Da.SelectCommand.Parameters.AddWithValue("@USUARIO", txtUsuario.Texto & "")
        Da.SelectCommand.Parameters.AddWithValue("@PROVEEDORINI", txtProveedorIni.Texto & "")
        Da.SelectCommand.Parameters.AddWithValue("@PROVEEDORFIN", txtProveedorFin.Texto & "")
        Da.Fill(Ds)
        ' The table name is written into the XML file with its schema.
        Ds.Tables(0).TableName = "COMP"
        Cnn.Close()
        Cnn = Nothing
        Dim Archivo As String
        Archivo = AppPath()
        ' The root of AppPath is the drive, so the file goes to a folder such as C:\XML on the
        ' program's drive.
        Archivo = System.IO.Path.GetPathRoot(AppPath()) & "XML\GenComp.xml"
        Ds.WriteXml(Archivo, XmlWriteMode.WriteSchema)
        With New ReportesImpresiones.clsReportesImpresiones
            .Modo = 2
            .Titulo = txtTitulo.Texto
            .Periodo = "Periodo: " & txtDesde.Fecha & " al " & txtHasta.Fecha
            .SeleccionFormato(txtFormato.Texto, Archivo)
        End With
        Me.Close()
    End Sub

    Private Sub frmRepGeneralFact_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = Chr(13) Then
            e.Handled = True

            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmRepGeneralFact_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The first of the current month, built from its year, month and day.
        Me.txtDesde.Fecha = New Date(Year(Date.Now), Month(Date.Now), 1)
        ' The end date comes from DameFecha rather than the local clock used for the start date.
        Me.txtHasta.Fecha = clsMensaje.Module1.DameFecha()
        If TipoDocumento = famCompras.Compras Then
            txtTitulo.Texto = "REPORTE GENERAL DE COMPRAS"
            txtFormato.Texto = ObtenerDatosIni(AppPath() & "\formatos.ini", "COMPRAS", "GENERAL", "")
        ElseIf TipoDocumento = famCompras.DevCompra Then
            txtTitulo.Texto = "REPORTE GENERAL DE DEVOLUCIONES DE COMPRA"
            txtFormato.Texto = ObtenerDatosIni(AppPath() & "\formatos.ini", "DEVCOMPRA", "GENERAL", "")
        ElseIf TipoDocumento = famCompras.OrdenesCompra Then
            txtTitulo.Texto = "REPORTE GENERAL DE ORDENES DE COMPRA"
            txtFormato.Texto = ObtenerDatosIni(AppPath() & "\formatos.ini", "ORDENESCOMPRA", "GENERAL", "")
        End If
        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Con.Conexion(Cnn) Then
            Exit Sub
        End If
        Dim Str As String
        ' Defaulting the provider range to the lowest and highest keys covers every provider; with
        ' an empty table MIN returns NULL, whose ToString is empty, so the provider filter is
        ' skipped.
        Str = "Select MIN(clave) from PROVEEDORES"
        Dim Ds As DataTable
        Ds = Con.LeerSQL(Str, Cnn)
        txtProveedorIni.Texto = Ds.Rows(0).Item(0).ToString()
        Str = "Select MAX(Clave) from PROVEEDORES"
        Ds = Con.LeerSQL(Str, Cnn)
        txtProveedorFin.Texto = Ds.Rows(0).Item(0).ToString()
        Dim X As DataRow
        Dim Iddocto As Integer
        If TipoDocumento = famCompras.Compras Then
            Str = "Select Clave, Concepto from Def_Doctos where tipo='COMPRAS' AND FAMILIA='COMPRAS'"
        ElseIf TipoDocumento = famCompras.DevCompra Then
            Str = "Select Clave, Concepto from Def_Doctos where tipo='COMPRAS' AND FAMILIA='DEVOLUCION DE COMPRA'"
        ElseIf TipoDocumento = famCompras.OrdenesCompra Then
            Str = "Select Clave, Concepto from Def_Doctos where tipo='COMPRAS' AND FAMILIA='ORDEN DE COMPRA'"
        End If
        Ds = Con.LeerSQL(Str, Cnn)
        ' Every family entry is added to both the array and the list and selected, so by default
        ' the report includes all of them.
        For Each X In Ds.Rows
            Iddocto += 1
            ' ReDim Preserve grows the array one slot per row while keeping earlier entries.
            ReDim Preserve Doctos(Iddocto)
            Me.Doctos(Iddocto).Clave = X.Item("Clave")
            Me.Doctos(Iddocto).Concepto = X.Item("Concepto")
            lstDoctos.Items.Add(X.Item("Concepto"))
            ' The list is zero-based while Iddocto starts at 1, hence the minus one.
            lstDoctos.SetSelected(Iddocto - 1, True)
        Next
        Cnn.Close()
    End Sub

    ''' <summary>
    ''' The field changes only if the lookup reports Ok; either way focus returns to it.
    ''' </summary>
    Private Sub txtProveedorIni_btnClick() Handles txtProveedorIni.btnClick
        With New AyudaProveedores.clsAyudaProveedores
            .Mostrar()
            If .Ok Then txtProveedorIni.Texto = .Clave
        End With
        txtProveedorIni.Enfoca()

    End Sub

    Private Sub txtProveedorFin_btnClick() Handles txtProveedorFin.btnClick
        With New AyudaProveedores.clsAyudaProveedores
            .Mostrar()
            If .Ok Then txtProveedorFin.Texto = .Clave
        End With
        txtProveedorFin.Enfoca()

    End Sub

    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim Btn As New OpenFileDialog
        With Btn
            .Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
            .Multiselect = False
            ' With CheckFileExists off, a typed name for a file that does not exist yet is
            ' accepted; a cancelled dialog leaves FileName empty and the field unchanged.
            .CheckFileExists = False
            .Title = "Selección del archivo"
            .ShowDialog()
            If .FileName <> "" Then
                Dim Archivo As String
                Archivo = .FileName
                txtFormato.Texto = Archivo
            End If
        End With
    End Sub


    Private Sub txtFormato_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFormato.Load

    End Sub
End Class
