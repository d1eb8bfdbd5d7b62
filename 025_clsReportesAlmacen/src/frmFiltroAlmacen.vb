''' <summary>
''' Lets the user choose a date range, warehouse document types and a Crystal Reports format, then
''' produces the report. On load it restores the last format path from Formatos.ini and fills the
''' document list from DEF_DOCTOS, keeping a Doctos array whose index matches each list position. On
''' accept it checks and saves the format path and queries DOCTOS_CAB headers in the range. When
''' types are selected, the query is limited to their keys; with none selected, every document type
''' in the range is returned. The result is written as XML, the format and XML path are passed to
''' the printing class, and the form closes.
''' </summary>
Public Class frmFiltroAlmacen

    Public RutaFormato As String

    Private Doctos() As RDoctos                                                                                                                         'documentos

    Private ElaboraDoctos() As RDoctos

    Private PFiltro As Boolean


    Structure RDoctos                                                                                                                                   'tabla de documentos
        Dim Clave As String
        Dim Nombre As String
    End Structure

    Private Sub frmFiltroAlmacen_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Enter acts like Tab and moves focus to the next control; marking it handled keeps the
        ' key from reaching the focused control.
        If e.KeyChar = Chr(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub frmFiltroAlmacen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "ALMACEN", "GENERAL", "")
        ' The start date is the first day of the current month.
        txtFechaI.Fecha = New Date(Year(Now), Month(Now), 1)                                                                                                                            'Se establece la fecha inicial
        txtFechaF.Fecha = DameFecha()                                                                                                                                                          'Se establece la fecha final
        LlenadoFiltroX()                                                                                                                                                                       'llenado de listas
    End Sub

    Private Sub LlenadoFiltroX()
        Dim k As Integer

        Dim cnn As New SqlClient.SqlConnection
        Dim cls As New clsConexiones.clsConexiones
        ' If the connection fails, Doctos stays empty and the list has no items, so accepting runs
        ' without a document filter.
        If cls.Conexion(cnn) = False Then                                                                                                                       'se establece la conexion
            MsgBox("No se pudo establecer conexión")                                                                                                            'Validacion de conexion
        Else
            cls = Nothing

            'LLENADO DOCUMENTOS
            Dim cmdX As New SqlClient.SqlCommand                                                                                                                'Comando de creacion 
            Dim consultaXX As String = "SELECT CLAVE, CONCEPTO FROM DEF_DOCTOS WHERE TIPO='ALMACEN' ORDER BY CONCEPTO"                                  'Variable de sentencia
            cmdX = New SqlClient.SqlCommand(consultaXX, cnn)
            Dim dr As SqlClient.SqlDataReader = cmdX.ExecuteReader                                                                                              'creando lectura
            Do While dr.Read                                                                                                                                    'mientras lea datos
                ' Rows with a null key are left out of both the array and the list, which keeps
                ' Doctos(k) on the same index as list item k; btnAceptar relies on this to map a
                ' selected index to its key.
                If dr.Item(0) IsNot DBNull.Value Then                                                                                                           'si existen datos
                    ReDim Preserve Doctos(k)                                                                                                                   'redimensionando
                    Doctos(k).Clave = dr.Item(0)                                                                                                               'obteniendo Clave
                    Doctos(k).Nombre = dr.Item(1)                                                                                                               'obteniendo Nombre
                    lstDoctos.Items.Add(dr.Item(1))                                                                                                             'colocando en la lista
                    k = k + 1                                                                                                                                   'siguiente posicion
                End If
            Loop
            cnn.Close()
        End If
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()                                                                                                                                  'Cierra el formulario
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click

        Dim Cont As Integer, Folios As String
        Dim Sel As Integer

        If Len(txtFormato.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar el formato de Impresión del documento.", "", True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        End If
        If IO.File.Exists(txtFormato.Texto) = False Then
            Mensaje.Mensaje("No se encontro el archivo especificado en la ruta.", txtFormato.Texto, True, False, True)
            txtFormato.Enfoca()
            Exit Sub
        End If

        ' The path is saved before querying, so it is kept for the next load even if the later
        ' steps fail.
        EscribirDatosIni(AppPath() & "\Formatos.ini", "ALMACEN", "GENERAL", txtFormato.Texto)


        ' With nothing selected, Folios stays unset and no document filter is added.
        If lstDoctos.SelectedIndex = -1 Then

        Else

            For Sel = 0 To lstDoctos.Items.Count - 1
                If lstDoctos.GetSelected(Sel) = True Then
                    Cont += 1

                    ' Selecting "Entrada" and "Salida" gives "Entrada|Salida|", which the Mid
                    ' below trims to "Entrada|Salida".
                    Folios += lstDoctos.Items(Sel).ToString + "|"

                End If
            Next
            Folios = Mid(Folios, 1, Len(Folios) - 1)

        End If


        Dim cls As New clsConexiones.clsConexiones
        Dim cnn As New SqlClient.SqlConnection                                                                                     'Conexion para consultas
        If cls.Conexion(cnn) = False Then
            MsgBox("No se pudo establecer conexión")
            Exit Sub
        End If
        Dim ds As New DataSet

        ' Dates are sent as eight-digit year-month-day text, and BETWEEN includes both ends of the
        ' range.
        Dim Fecha1 As String = Format(txtFechaI.Fecha, "yyyyMMdd")
        Dim Fecha2 As String = Format(txtFechaF.Fecha, "yyyyMMdd")

        Dim Consulta As String = "SELECT     TOP (100) PERCENT STATUS, DOCUMENTO, FOLIO, FECHA, USUARIO, TOTAL, OBSERVACIONES  " & _
                                 "FROM DOCTOS_CAB WHERE FECHA BETWEEN @Fecha1 AND @Fecha2 "

        Dim LmXFactS As String = ""

        For j As Integer = 0 To lstDoctos.Items.Count - 1
            If lstDoctos.GetSelected(j) = True Then
                ' Each parameter name carries the list index, so selecting items 0 and 2 gives
                ' "@Docto0,@Docto2,".
                LmXFactS = LmXFactS & "@Docto" & j & ","
            End If
        Next

        'Se aplica filtro si existe
        If Cont > 0 Then
            ' Cont > 0 means at least one name and comma were added, so the last character is
            ' always the trailing comma, e.g. "@Docto0,@Docto2".
            LmXFactS = Mid(LmXFactS, 1, Len(LmXFactS) - 1)
            Consulta = Consulta & " AND DOCUMENTO IN (" & LmXFactS & ")"
        End If

        Dim da1 As New SqlClient.SqlDataAdapter(Consulta, cnn)
        da1.SelectCommand.Parameters.AddWithValue("@Fecha1", Fecha1)
        da1.SelectCommand.Parameters.AddWithValue("@Fecha2", Fecha2)
        For j As Integer = 0 To lstDoctos.Items.Count - 1
            If lstDoctos.GetSelected(j) = True Then
                ' The value bound is the key, not the shown name, taken from Doctos at the same
                ' index used in the parameter name.
                da1.SelectCommand.Parameters.AddWithValue("@Docto" & j, Doctos(j).Clave)
            End If
        Next
        da1.Fill(ds)
        ' Fill puts the result in the first table; renaming it sets the table name written to the
        ' XML.
        ds.Tables(0).TableName = "ALMACEN"
        cnn.Close()
        cnn = Nothing

        Dim Ruta As String = AppPath()
        ' Keeps only the root of the application path. For "C:\App" the file goes
        ' to "C:\XML\Almacen.xml".
        Ruta = System.IO.Path.GetPathRoot(AppPath()) & "XML\Almacen.xml"
        ' WriteSchema stores the column schema with the rows, so a reader can rebuild the table
        ' with its types.
        ds.WriteXml(Ruta, XmlWriteMode.WriteSchema)

        Dim z As New ReportesImpresiones.clsReportesImpresiones
        z.Modo = ReportesImpresiones.clsReportesImpresiones.ModoReporte.Reporte
        z.Titulo = txtTitulo.Texto
        z.Periodo = "Periodo: " & txtFechaI.Texto & " al " & txtFechaF.Texto
        ' The printing class receives the format file and the path of the XML just written.
        z.SeleccionFormato(txtFormato.Texto, Ruta)
        z = Nothing
        Me.Close()
    End Sub

    Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
        Dim DbBusca As New OpenFileDialog
        DbBusca.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
        DbBusca.Multiselect = False
        ' With the existence check off, any typed name is accepted here; btnAceptar rejects a
        ' missing file later.
        DbBusca.CheckFileExists = False
        DbBusca.Title = "Selección del archivo"
        DbBusca.ShowDialog()
        ' A cancelled dialog leaves FileName empty, so the current path is kept.
        If DbBusca.FileName <> "" Then
            Dim Direccion As String
            Direccion = DbBusca.FileName
            txtFormato.Texto = Direccion
        End If
        DbBusca = Nothing
    End Sub
End Class
