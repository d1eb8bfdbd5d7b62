''' <summary>
''' What the report forms use unqualified: the INI helpers, the message box, today's date and the
''' combo search.
''' </summary>
Module modReportesInve

    Public Mensaje As New clsMensaje.clsMensaje
    Public Acceso As New clsAccesos.clsAcceso

    ''' <summary>
    ''' The folder of this library, with no trailing separator; callers add "\Conf.ini".
    ''' </summary>
    Public Function AppPath() As String
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
    End Function

    Public Function ObtenerDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal ValorDeft As String) As String
        Dim INI As New ClsIni
        INI.FileName = Archivo
        ObtenerDatosIni = INI.GetString(Seccion, Campo, ValorDeft)
        INI = Nothing
    End Function

    Public Sub EscribirDatosIni(ByVal Archivo As String, ByVal Seccion As String, ByVal Campo As String, ByVal Valor As String)
        Dim INI As New ClsIni
        INI.FileName = Archivo
        INI.WriteString(Seccion, Campo, Valor)
        INI = Nothing
    End Sub

    Public Function DameFecha() As Date
        Return DateTime.Today
    End Function

    ''' <summary>
    ''' Selects the first item of the combo whose text is Buscar (ignoring case); the selection is left
    ''' as it was when there is none.
    ''' </summary>
    Public Sub BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String)
        For i As Integer = 0 To objCombo.Items.Count - 1
            If String.Equals(objCombo.Items(i).ToString(), Buscar, StringComparison.OrdinalIgnoreCase) Then
                objCombo.SelectedIndex = i
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Imp Reporte of the inventory listings: the grid's rows (its DataTable) go as table INVENTARIO to
    ''' &lt;root&gt;/XML/&lt;Xml&gt; and to the layout chosen in frmRuta for Reporte.
    ''' </summary>
    Friend Sub ImprimeListado(ByVal Grid As DataGridView, ByVal Reporte As String, ByVal Xml As String, ByVal Titulo As String)
        Dim F As New frmRuta
        F.Reporte = Reporte
        F.ShowDialog()
        If F.Ok = False Then Exit Sub
        Dim DS As New DataSet
        ' The current row's values set in its cells are still an edit of its row: end it before the copy.
        Grid.BindingContext(Grid.DataSource).EndCurrentEdit()
        DS.Tables.Add(CType(Grid.DataSource, DataTable).Copy())
        DS.Tables(0).TableName = "INVENTARIO"
        Dim A As String = System.IO.Path.GetPathRoot(AppPath()) & "XML\" & Xml
        DS.WriteXml(A, XmlWriteMode.WriteSchema)
        Dim rImp As New ReportesImpresiones.clsReportesImpresiones
        rImp.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Lista
        rImp.Titulo = Titulo
        rImp.Periodo = ""
        rImp.SeleccionFormato(F.Formato, A)
    End Sub
End Module
