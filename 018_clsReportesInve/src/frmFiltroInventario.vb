' Builds and runs filtered listings of the INVENTARIO table for one of four report types held in
' Tipo, which must be set before the form loads. Load picks the report title and restores the
' saved report format for that type. The refresh buttons fill the filter combos with distinct
' column values. Accept and Excel export each set a base SELECT in strSQL and call ArmaQuery to
' append the WHERE and ORDER BY parts. Accept then writes the rows to an XML file for the Crystal
' Reports format, and export copies them through gridAux into a new Excel workbook.
Imports clsConexiones.clsConexiones
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports ReportesImpresiones.clsReportesImpresiones
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices

Public Class frmFiltroInventario
 ''' <summary>
 ''' The numeric values also form the Formatos.ini key, so ExistCostos is stored as "TIPO1" and
 ''' Selectivo as "TIPO4".
 ''' </summary>
 Public Enum tipoReporte ' enumeracion de los tipos de movimientos de la clase
  ExistCostos = 1
  PendxSurtir = 2
  PendxRecibir = 3
  Selectivo = 4
 End Enum
 ''' <summary>
 ''' WHERE clause under construction, rebuilt from empty on every ArmaQuery call and extended by
 ''' MeteCondicion.
 ''' </summary>
 Dim Condicion As String
 ''' <summary>
 ''' Callers put the SELECT and FROM part here before calling ArmaQuery, which appends to it rather
 ''' than replacing it.
 ''' </summary>
 Public strSQL As String 'almacena la cadena sql principal

 Public Tipo As tipoReporte 'tipo de listado a imprimir

 Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
  Me.Close()
 End Sub

 ''' <summary>
 ''' Reloads the line combo with the distinct non-null LINEA values and keeps the user's previous
 ''' choice when it still exists.
 ''' </summary>
 Private Sub btnRefreshLinea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshLinea.Click
  Dim Conexiones As clsConexiones.clsConexiones
  Dim Cnt As New SqlConnection
  Dim Cmm As SqlCommand
  Dim reader As SqlDataReader
  Dim strSQL As String
  Dim ItemAnterior As String

  Conexiones = New clsConexiones.clsConexiones
  If Not Conexiones.Conexion(Cnt) Then
   MsgBox("No se pudo establecer conexión")
  Else
   Conexiones = Nothing
   strSQL = "SELECT DISTINCT(LINEA) FROM INVENTARIO ORDER BY LINEA"
   Cmm = New SqlCommand(strSQL, Cnt)
   reader = Cmm.ExecuteReader()
   ' The current text is captured before Items.Clear so it can be reselected after the reload.
   ItemAnterior = cboLinea.Text
   cboLinea.Items.Clear()
   Do While reader.Read
    If Not reader.Item(0) Is DBNull.Value Then
     cboLinea.Items.Add(reader.Item(0))
     ' Repeated for every row, so after the loop the first item is selected unless BuscaEnCombo
     ' finds the previous value; with no rows the list stays empty.
     cboLinea.SelectedIndex = 0
    End If
   Loop
   BuscaEnCombo(cboLinea, ItemAnterior)
   reader.Close()
   Cnt.Close()
  End If
 End Sub

 ''' <summary>
 ''' Same reload as the line combo, for MARCA.
 ''' </summary>
 Private Sub btnRefreshMarca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshMarca.Click
  Dim Conexiones As clsConexiones.clsConexiones
  Dim Cnt As New SqlConnection
  Dim Cmm As SqlCommand
  Dim reader As SqlDataReader
  Dim strSQL As String
  Dim ItemAnterior As String

  Conexiones = New clsConexiones.clsConexiones
  If Not Conexiones.Conexion(Cnt) Then
   MsgBox("No se pudo establecer conexión")
  Else
   Conexiones = Nothing
   strSQL = "SELECT DISTINCT(MARCA) FROM INVENTARIO ORDER BY MARCA"
   Cmm = New SqlCommand(strSQL, Cnt)
   reader = Cmm.ExecuteReader()
   ItemAnterior = cboMarca.Text
   cboMarca.Items.Clear()
   Do While reader.Read
    If Not reader.Item(0) Is DBNull.Value Then
     cboMarca.Items.Add(reader.Item(0))
     cboMarca.SelectedIndex = 0
    End If
   Loop
   BuscaEnCombo(cboMarca, ItemAnterior)
   reader.Close()
   Cnt.Close()
  End If
 End Sub

 ''' <summary>
 ''' Selects the first item equal to Buscar and stops there; if nothing matches, the current
 ''' selection is left unchanged.
 ''' </summary>
 Public Sub BuscaEnCombo(ByVal objCombo As ComboBox, ByVal Buscar As String)
  Dim I As Integer
  For I = 0 To objCombo.Items.Count - 1
   If Buscar = objCombo.Items(I) Then 'Si el item es igual al buscado
    objCombo.SelectedIndex = I 'Se coloca en el combo
    Exit Sub
   End If
  Next
 End Sub

 ''' <summary>
 ''' Joins conditions with " AND ", so the first call adds its text with no leading AND.
 ''' </summary>
 Private Sub MeteCondicion(ByVal Texto As String)
  If Len(Condicion) > 0 Then Condicion = Condicion & " AND "
  Condicion = Condicion & Texto
 End Sub

 ''' <summary>
 ''' For example, with only line A'B chosen and chkExistencias checked, it appends " WHERE  LINEA =
 ''' 'A''B'  AND  EXISTENCIA &lt;&gt; 0  ORDER BY CODIGO" to strSQL. Each text filter has its quotes
 ''' doubled before it is placed inside the literal, and each filter is skipped when its field is
 ''' empty.
 ''' </summary>
 Private Function ArmaQuery() As Boolean
  ArmaQuery = False
  Condicion = ""
  ' The code range is applied only when both ends are filled; a single filled end adds no code
  ' condition.
  If Len(txtCodigoI.Texto) > 0 And Len(txtCodigoF.Texto) > 0 Then
   MeteCondicion(" CODIGO BETWEEN '" & Replace(txtCodigoI.Texto, "'", "''") & "' AND '" & Replace(txtCodigoF.Texto, "'", "''") & "' ")
  End If
  If Len(cboLinea.Text) > 0 Then
   MeteCondicion(" LINEA = '" & Replace(cboLinea.Text, "'", "''") & "' ")
  End If
  If Len(cboMarca.Text) > 0 Then
   MeteCondicion(" MARCA = '" & Replace(cboMarca.Text, "'", "''") & "' ")
  End If
  If Len(txtProveedor.Texto) > 0 Then
   MeteCondicion(" PROVEEDOR = '" & Replace(txtProveedor.Texto, "'", "''") & "' ")
  End If
  If Len(txtResponsable.Texto) > 0 Then
   MeteCondicion(" RESPONSABLE = '" & Replace(txtResponsable.Texto, "'", "''") & "' ")
  End If
  If Len(cboClasificacion.Text) > 0 Then
   MeteCondicion(" CLASIFICACION = '" & Replace(cboClasificacion.Text, "'", "''") & "' ")
  End If
  If Len(cboUbicacion.Text) > 0 Then
   MeteCondicion(" UBICACION = '" & Replace(cboUbicacion.Text, "'", "''") & "' ")
  End If
  If Len(txtResponsable.Texto) > 0 Then
   MeteCondicion(" RESPONSABLE = '" & Replace(txtResponsable.Texto, "'", "''") & "' ")
  End If

  If chkExistencias.Checked Then
   MeteCondicion(" EXISTENCIA <> 0")
  End If

  ' For both pending report types, rows with a zero pending quantity of that kind are left out,
  ' whatever the other filters are.
  If Tipo = tipoReporte.PendxRecibir Then
   MeteCondicion(" PENDXRECIBIR<>0")
  ElseIf Tipo = tipoReporte.PendxSurtir Then
   MeteCondicion(" PENDXSURTIR<>0")
  End If

  ' With no filters, no WHERE is added and the whole table is listed in code order.
  If Len(Condicion) > 0 Then Condicion = " WHERE " & Condicion
  strSQL = strSQL & Condicion & "  ORDER BY CODIGO"
  ArmaQuery = True
 End Function


 ''' <summary>
 ''' A format path is required and the file must exist before any query runs.
 ''' </summary>
 Private Sub btnAcepar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAcepar.Click
  Dim Conexiones As clsConexiones.clsConexiones 'objeto para conexion
  Dim Cnt As SqlConnection 'objeto conexion
  Dim DataSet As DataSet 'DataSet usado para crear el archivo xml que sirve para alimentar el reporte
  Dim Adaptador As SqlDataAdapter 'adaptador para llenar el DataSet
  Dim RepIng As ReportesImpresiones.clsReportesImpresiones
  Dim FileXML As String
  If Len(txtFormato.Texto) = 0 Then
   Call Mensaje.Mensaje("Debes especificar el formato de Impresión del documento", "", True, False, True)
   txtFormato.Enfoca()
  Else
   If Not File.Exists(txtFormato.Texto) Then
    Call Mensaje.Mensaje("No se encontro el archivo especificado en la ruta.", txtFormato.Texto, True, False, True)
    txtFormato.Enfoca()
   Else
    ' Saves the chosen format under this report type's key, so frmFiltro_Load shows it the next
    ' time this type is opened.
    EscribirDatosIni(AppPath() & "\Formatos.ini", "INVENTARIO", "TIPO" & CInt(Tipo), txtFormato.Texto) 'Se escribe el formato de impresion en el archivo de formatos
    Me.Cursor = Cursors.WaitCursor
    ' Base query for ArmaQuery; it must be set first because ArmaQuery only appends.
    strSQL = "SELECT * FROM INVENTARIO "
    If Not ArmaQuery() Then Exit Sub 'Se obtiene el query de filtrado para este tipo de consulta

    Conexiones = New clsConexiones.clsConexiones  'objeto para conexion
    Cnt = New SqlConnection 'objeto conexion
    Conexiones.Conexion(Cnt)
    DataSet = New DataSet
    Adaptador = New SqlDataAdapter(strSQL, Cnt)
    Adaptador.Fill(DataSet)
    'El nombre de la tabla en el dataset debe ser el mismo que en el reporte
    DataSet.Tables(0).TableName = "INVENTARIO"
    Cnt.Close()
    Cnt = Nothing

    FileXML = AppPath()
    ' Takes the root of the application path (its drive), e.g.
    ' "C:\XML\Inventario.xml", so that folder must exist on that drive.
    FileXML = System.IO.Path.GetPathRoot(AppPath) & "XML\Inventario.xml"

    ' Writing the schema together with the data keeps the column types in the file that
    ' SeleccionFormato receives.
    DataSet.WriteXml(FileXML, XmlWriteMode.WriteSchema)
    Me.Cursor = Cursors.Default

    RepIng = New ReportesImpresiones.clsReportesImpresiones
    RepIng.Modo = ModoReporte.ModoInventario
    RepIng.Titulo = txtTitulo.Texto
    RepIng.Periodo = ""
    ' The report gets both the format path and the XML file just written, so the file must be
    ' complete before this call.
    RepIng.SeleccionFormato(txtFormato.Texto, FileXML)

    RepIng = Nothing
   End If
  End If
 End Sub

 ''' <summary>
 ''' Opens the inventory lookup and copies the chosen code into the start of the range only when the
 ''' lookup reports Ok.
 ''' </summary>
 Private Sub txtCodigoI_btnClick() Handles txtCodigoI.btnClick
  Dim Ayuda As AyudaInventario.clsAyudaInventario

  Ayuda = New AyudaInventario.clsAyudaInventario
  Ayuda.Mostrar("", False)
  If Ayuda.Ok Then
   txtCodigoI.Texto = Ayuda.Codigo
   txtCodigoI.Enfoca()
  End If
  Ayuda = Nothing
 End Sub

 ''' <summary>
 ''' An Enter key press is swallowed and sent on as Tab, so Enter moves focus to the next control.
 ''' </summary>
 Private Sub frmFiltro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
  If e.KeyChar = Chr(13) Then
   e.Handled = True
   SendKeys.Send("{TAB}")
  End If
 End Sub

 Private Sub frmFiltro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
  ' An empty default leaves the format field blank when this type has no saved entry.
  txtFormato.Texto = ObtenerDatosIni(AppPath() & "\Formatos.ini", "INVENTARIO", "TIPO" & CInt(Tipo), "")
  Select Case Tipo
   Case tipoReporte.ExistCostos
    Me.Text = "Filtro Existencias y Costos"
    txtTitulo.Texto = "EXISTENCIAS Y COSTOS"
   Case tipoReporte.PendxSurtir
    Me.Text = "Filtro Pendientes por Surtir"
    txtTitulo.Texto = "PENDIENTES POR SURTIR"
    chkExistencias.Visible = False
   Case tipoReporte.PendxRecibir
    Me.Text = "Filtro Pendientes por Recibir"
    txtTitulo.Texto = "PENDIENTES POR RECIBIR"
    chkExistencias.Visible = False
   Case tipoReporte.Selectivo
    Me.Text = "Filtro Selectivo Físico"
    txtTitulo.Texto = "LISTADO SELECTIVO"
    chkExistencias.Visible = False
  End Select

  Dim Conexiones As clsConexiones.clsConexiones
  Dim Cnt As New SqlConnection
  Dim Tabla As DataTable
  Dim strSQL As String

  Conexiones = New clsConexiones.clsConexiones
  ' If the connection fails, the form still opens, with the code range left empty.
  If Not Conexiones.Conexion(Cnt) Then
  Else
   ' Fills the code range with the lowest and highest codes so that the first query covers every
   ' item; on an empty table MIN returns NULL and the field becomes "".
   strSQL = "Select MIN(CODIGO) from INVENTARIO"
   Tabla = Conexiones.LeerSQL(strSQL, Cnt)
   txtCodigoI.Texto = Tabla.Rows(0).Item(0).ToString()

   strSQL = "Select MAX(CODIGO) from INVENTARIO"
   Tabla = Conexiones.LeerSQL(strSQL, Cnt)
   txtCodigoF.Texto = Tabla.Rows(0).Item(0).ToString()

   Cnt.Close()
  End If
 End Sub

 ''' <summary>
 ''' Same reload as the line combo, for UBICACION.
 ''' </summary>
 Private Sub btnRefreschUbicacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreschUbicacion.Click
  Dim Conexiones As clsConexiones.clsConexiones
  Dim Cnt As New SqlConnection
  Dim Cmm As SqlCommand
  Dim reader As SqlDataReader
  Dim strSQL As String
  Dim ItemAnterior As String

  Conexiones = New clsConexiones.clsConexiones
  If Not Conexiones.Conexion(Cnt) Then
   MsgBox("No se pudo establecer conexión")
  Else
   Conexiones = Nothing
   strSQL = "SELECT DISTINCT(UBICACION) FROM INVENTARIO ORDER BY UBICACION"
   Cmm = New SqlCommand(strSQL, Cnt)
   reader = Cmm.ExecuteReader()
   ItemAnterior = cboUbicacion.Text
   cboUbicacion.Items.Clear()
   Do While reader.Read
    If Not reader.Item(0) Is DBNull.Value Then
     cboUbicacion.Items.Add(reader.Item(0))
     cboUbicacion.SelectedIndex = 0
    End If
   Loop
   BuscaEnCombo(cboUbicacion, ItemAnterior)
   reader.Close()
   Cnt.Close()
  End If
 End Sub

 ''' <summary>
 ''' Same reload as the line combo, for CLASIFICACION.
 ''' </summary>
 Private Sub btnRefreshClasificacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshClasificacion.Click
  Dim Conexiones As clsConexiones.clsConexiones
  Dim Cnt As New SqlConnection
  Dim Cmm As SqlCommand
  Dim reader As SqlDataReader
  Dim strSQL As String
  Dim ItemAnterior As String

  Conexiones = New clsConexiones.clsConexiones
  If Not Conexiones.Conexion(Cnt) Then
   MsgBox("No se pudo establecer conexión")
  Else
   Conexiones = Nothing
   strSQL = "SELECT DISTINCT(CLASIFICACION) FROM INVENTARIO ORDER BY CLASIFICACION"
   Cmm = New SqlCommand(strSQL, Cnt)
   reader = Cmm.ExecuteReader()
   ItemAnterior = cboClasificacion.Text
   cboClasificacion.Items.Clear()
   Do While reader.Read
    If Not reader.Item(0) Is DBNull.Value Then
     cboClasificacion.Items.Add(reader.Item(0))
     cboClasificacion.SelectedIndex = 0
    End If
   Loop
   BuscaEnCombo(cboClasificacion, ItemAnterior)
   reader.Close()
   Cnt.Close()
  End If
 End Sub

 ''' <summary>
 ''' Fills the end of the code range from the inventory lookup, like txtCodigoI_btnClick.
 ''' </summary>
 Private Sub txtCodigoF_btnClick() Handles txtCodigoF.btnClick
  Dim Ayuda As AyudaInventario.clsAyudaInventario

  Ayuda = New AyudaInventario.clsAyudaInventario
  Ayuda.Mostrar("", False)
  If Ayuda.Ok Then
   txtCodigoF.Texto = Ayuda.Codigo
   txtCodigoF.Enfoca()
  End If
  Ayuda = Nothing
 End Sub

 ''' <summary>
 ''' Copies the chosen supplier's Clave into the field; focus returns to the field even when the
 ''' lookup is cancelled.
 ''' </summary>
 Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick
  Dim Ayuda As AyudaProveedores.clsAyudaProveedores

  Ayuda = New AyudaProveedores.clsAyudaProveedores

  With Ayuda
   .Mostrar()
   If .Ok Then
    Me.txtProveedor.Texto = .Clave
   End If
  End With

  Ayuda = Nothing
  txtProveedor.Enfoca()
  Ayuda = Nothing
 End Sub

 Private Sub txtFormato_btnClick() Handles txtFormato.btnClick
  Dim AbreFile As OpenFileDialog
  Dim NombreArchivoSelec As String

  AbreFile = New OpenFileDialog
  AbreFile.Filter = "Formato de impresión Crystal Reports (*.rpt)|*.rpt"
  AbreFile.Multiselect = False
  AbreFile.CheckFileExists = False 'no para que se pueda seleccionar una archivo que no exista y crear un formato con el nombre del archivo nuevo
  AbreFile.Title = "Selección del archivo"
  AbreFile.ShowDialog()
  ' A cancelled dialog leaves FileName empty, so the current format path stays as it was.
  If AbreFile.FileName <> "" Then
   NombreArchivoSelec = AbreFile.FileName
   txtFormato.Texto = NombreArchivoSelec
  End If
  AbreFile = Nothing
 End Sub

 ''' <summary>
 ''' Reads its data from gridAux, so the grid must already hold the query result before this runs.
 ''' </summary>
 Private Sub ExportaExcel()
  Dim I, j As Integer
  Dim dTable As DataTable
  Dim dRowNew As DataRow
  Dim dRow As DataRow
  Dim dCol As DataColumn
  Dim ds As DataSet
  Dim ObjXL As Microsoft.Office.Interop.Excel.Application
  Dim ObjWB As Microsoft.Office.Interop.Excel.Workbook
  Dim ObjHj As Microsoft.Office.Interop.Excel.Worksheet
  Dim ContFilas As Integer
  Dim ContColumnas As Integer
  Dim Sobreescribir As Boolean
  Dim maxregistros As Integer

  maxregistros = gridAux.Rows.Count - 1

  'Pasa el contenido del Grid a un DataSet por renglones
  ds = New DataSet
  ds.Tables.Add()
  ' Grid header texts become the DataTable column names, and these become the first row of the
  ' sheet.
  For I = 0 To gridAux.ColumnCount - 1
   ds.Tables(0).Columns.Add(gridAux.Columns(I).HeaderText)
  Next
  For I = 0 To gridAux.RowCount - 1
   dRowNew = ds.Tables(0).NewRow
   For j = 0 To gridAux.Columns.Count - 1
    dRowNew(j) = gridAux.Rows(I).Cells(j).Value
   Next
   ds.Tables(0).Rows.Add(dRowNew)
  Next

  'Crea la instancia de Excel
  ' Excel is created through the interop Application type.
  ObjXL = New Microsoft.Office.Interop.Excel.Application

  ' Se crea un nuevo libro
  ObjWB = ObjXL.Workbooks.Add
  ' Se crea una nueva hoja
  ObjHj = ObjWB.ActiveSheet
  ' Asignar nombre
  ObjHj.Name = "Hoja1"

  'Vacía en Excel el contenido del DataSet
  dTable = ds.Tables(0)
  ContColumnas = 0
  ContFilas = 0
  For Each dCol In dTable.Columns
   ContColumnas = ContColumnas + 1
   ObjXL.Cells(1, ContColumnas) = dCol.ColumnName
  Next
  ' Data rows start at sheet row 2, below the header row; for example, the third grid row is
  ' written to sheet row 4.
  For Each dRow In dTable.Rows
   ContFilas = ContFilas + 1
   ContColumnas = 0
   For Each dCol In dTable.Columns
    ContColumnas = ContColumnas + 1
    ObjXL.Cells(ContFilas + 1, ContColumnas) = dRow(dCol.ColumnName)
   Next
  Next
  ObjHj.Columns.AutoFit()

  Sobreescribir = False
  Try
  Catch ex As Exception
   Sobreescribir = False
  End Try

  ' The workbook is left open and unsaved in a visible Excel window for the user.
  ObjXL.Visible = True
 End Sub

 ''' <summary>
 ''' Each report type exports its own column set, filtered by the same ArmaQuery conditions as the
 ''' printed report.
 ''' </summary>
 Private Sub btnExpExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpExcel.Click
  Select Case Tipo
   Case tipoReporte.PendxRecibir
    strSQL = "SELECT CODIGO, DESCRIPCION, PENDXRECIBIR FROM INVENTARIO "
   Case tipoReporte.PendxSurtir
    strSQL = "SELECT CODIGO, DESCRIPCION, PENDXSURTIR FROM INVENTARIO "
   Case tipoReporte.ExistCostos
    strSQL = "SELECT CODIGO, DESCRIPCION,  P_IEPS, P_IVA, EXISTENCIA, COSTO_PROM, ULT_COSTO FROM INVENTARIO "
   Case tipoReporte.Selectivo
    strSQL = "SELECT CODIGO, DESCRIPCION, EXISTENCIA, LINEA, MARCA, UBICACION, PROVEEDOR FROM INVENTARIO "
  End Select

  If Not ArmaQuery() Then Exit Sub

  Dim Conexiones As clsConexiones.clsConexiones
  Dim Cnt As SqlConnection
  Dim Tabla As DataTable

  Me.Cursor = Cursors.WaitCursor
  Conexiones = New clsConexiones.clsConexiones
  Cnt = New SqlConnection
  If Not Conexiones.Conexion(Cnt) Then
   Me.Cursor = Cursors.Default
   MsgBox("No se pudo establecer conexión")
   Exit Sub
  Else

   Tabla = New DataTable

   Tabla = Conexiones.LeerSQL(strSQL, Cnt)

   Cnt.Close()

   ' Binding to gridAux is the only way the rows reach ExportaExcel, so this must happen before
   ' that call.
   gridAux.DataSource = Tabla
   gridAux.Refresh()

   Call ExportaExcel()
   Me.Cursor = Cursors.Default
  End If

 End Sub

 Private Sub txtCodigoI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCodigoI.Load

 End Sub
End Class
