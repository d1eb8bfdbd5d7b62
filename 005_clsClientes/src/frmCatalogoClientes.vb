' Customer catalogue form. It loads rows from a configurable view into dt and shows them a page at
' a time in Grid. btnMostrar_Click, FiltroExterno and Refrescada each refill dt, rebuild the page
' list in cbxPaginas and call paginar to bind the first slice; cbxPaginas_SelectedIndexChanged
' then pages with cambiar_pagina, while PFiltro keeps that handler quiet during rebuilds. The
' toolbar opens a customer editor form chosen by INI switches, deletes a customer only after
' checking four document tables, and exports dt to Excel. The tree on the left is built from the
' Menus table, and Perfil, filled in the same pass, supplies the access code checked before a
' report opens. strVista must be set before any query runs, which Load does before LlenadoFiltroX.
Imports clsConexiones.clsConexiones
Imports System.Data
Imports System.Data.SqlClient
Imports ClassLibrary1.ClsMethodosGlobales
Imports clsAccesos
Imports clsProcedures.PaginarDataGridView
Imports clsProcedures
Imports clsSyncRenreRo.SaminConsultaSQL
Imports ClassLibrary1
Imports clsClientes.modClientes
Imports clsReportesCLientes
Imports clsMensaje
Imports Excel = Microsoft.Office.Interop.Excel

 
Public Class frmCatalogoClientes


  ''' <summary>
  ''' Pairs a menu TAG with the number passed to Acceso.Acceso before that tree entry may open.
  ''' </summary>
  Private Structure Perfiles
    Public Vector As Integer
    Public TAG As String
  End Structure
  ''' <summary>
  ''' Holds one table, TablaArbol, with the menu rows flattened to name, node id, parent id, tag and
  ''' image; CrearNodosDelPadre walks it by parent id.
  ''' </summary>
  Private dataSetArbol As DataSet
  ''' <summary>
  ''' False while cbxPaginas is being refilled, so the SelectedIndex changes made then do not
  ''' trigger cambiar_pagina and paginar.
  ''' </summary>
  Dim PFiltro As Boolean
  Dim BindingSource1 As New BindingSource()
  ''' <summary>
  ''' ini and fin are the first and last row indexes in dt of the page on screen; paginar hands them
  ''' to paginarDataDridView.
  ''' </summary>
  Dim ini As Integer
  Dim fin As Integer
  ''' <summary>
  ''' Rows per page, taken again from txtRegistros on every refill, so an edit there takes effect
  ''' only at the next query.
  ''' </summary>
  Dim VistaDefault As Integer
  Dim TotalPaginas As Integer
  ''' <summary>
  ''' Last result set; paging and ExportaExcel both read it, and every refill replaces it with a new
  ''' DataTable.
  ''' </summary>
  Public dt As System.Data.DataTable
  Dim meColor As Color
  ''' <summary>
  ''' View or table name that each query inserts into its SQL text; it comes from Vistas.ini on
  ''' Load, or from LlenadoFiltroX when that gets a non-empty argument.
  ''' </summary>
  Public strVista As String
  ''' <summary>
  ''' Index i matches row i of the Menus query in CrearDataSet; it stays Nothing until that query
  ''' returns rows.
  ''' </summary>
  Dim Perfil() As Perfiles

  Private Sub ToolBar1_ButtonClick(sender As System.Object, e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
    ' Tags are compared as strings, so a button whose Tag matches no Case does nothing.
    Select Case e.Button.Tag
      Case "NUEVO"

        Dim CFDI40 As Boolean
        Dim Gartevik As Boolean
        CFDI40 = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "CFDI40", False)
        Gartevik = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "GARTEVIK", False)

        ' GARTEVIK is tested first, so it wins over CFDI40 and FACTURARA for new customers; Ver
        ' tests the same flags in a different order.
        If Gartevik Then
          Dim frm As New frmClientesGartevik
          frm.Show()
          ' Setting the variable to Nothing only drops the local reference; the modeless form
          ' shown above stays open.
          frm = Nothing
          Exit Select
        End If

        If Not CFDI40 Then
          Dim frm As New frmClientes
          frm.Show()
          frm = Nothing
          Exit Select
        Else
          Dim Facturara As Boolean
          Facturara = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "FACTURARA", False)
          If Facturara Then
            Dim frm As New frmClientes40Sucursal
            frm.Show()
            frm = Nothing
            Exit Select
          Else
            Dim frm As New frmClientes40
            frm.Show()
            frm = Nothing
            Exit Select
          End If
        End If


      Case "VER"

        Ver()

      Case "ELIMINAR"

        Eliminar()

      Case "VISTAS"

        ' Seccion "CLIENTES" is the same key Load reads from Vistas.ini to choose strVista.
        Dim frm As New frmVistas
        frm.Seccion = "CLIENTES"
        frm.VistaDefault = strVista
        frm.Show()
        frm = Nothing

      Case "SMART"

        SmartFiltro()

      Case "EXCEL"

        ExportaExcel()

      Case "CC"

        Dim frm As New frmTipos
        frm.Show()

    End Select
  End Sub

  Private Sub InicioBotones()
    ' Buttons are addressed by position, so the toolbar order must stay NUEVO, VER, ELIMINAR,
    ' VISTAS, SMART, EXCEL. Load calls this first and then disables button 0 again when
    ' PeriodoCargado is True, so that call must stay after this one.
    ToolBar1.Buttons(0).Enabled = Acceso.Acceso(1101, False, "")  'NUEVO
    ToolBar1.Buttons(1).Enabled = Acceso.Acceso(1102, False, "")  'VER'
    ToolBar1.Buttons(2).Enabled = Acceso.Acceso(1105, False, "")  'ELIMINAR
    ToolBar1.Buttons(3).Enabled = Acceso.Acceso(1106, False, "")  'VISTAS
    ToolBar1.Buttons(4).Enabled = Acceso.Acceso(1107, False, "")  'SMART
    ToolBar1.Buttons(5).Enabled = Acceso.Acceso(1108, False, "")  'EXCEL
  End Sub

  Private Sub SmartFiltro()
    ' ShowDialog blocks this form until frmSmartView closes; Llamador gives it a reference back to
    ' this instance.
    Dim frm As New frmSmartView
    frm.strVista = strVista
    frm.Llamador = Me
    frm.ShowDialog()
    frm = Nothing
  End Sub

  ''' <summary>
  ''' Copies dt through gridAux into a plain DataSet, then writes it to a new Excel workbook one
  ''' cell at a time: headers go in row 1 and data from row 2. With 3 columns and 2 rows, the
  ''' headers fill A1:C1 and the data fills A2:C3. Any failure, Excel included, ends in a MsgBox
  ''' with the cursor reset.
  ''' </summary>
  Private Sub ExportaExcel()
    Try
      Me.Cursor = Cursors.WaitCursor
      Dim RegistrosTotal As Integer = dt.Rows.Count - 1

      'INICIO AGREGANDO LAS COLUMNAS
      gridAux.DataSource = dt
      gridAux.Refresh()

      Dim dataset As New DataSet
      dataset.Tables.Add()
      Dim i As Integer
      For i = 0 To gridAux.ColumnCount - 1
        ' Columns added by name alone are typed String, so every value reaches Excel as text. Two
        ' grid columns with the same HeaderText would make Add throw, which the outer Catch
        ' reports.
        dataset.Tables(0).Columns.Add(gridAux.Columns(i).HeaderText)
      Next

      For i = 0 To gridAux.RowCount - 1
        Dim nr As DataRow = dataset.Tables(0).NewRow()
        Dim c As Integer
        For c = 0 To gridAux.Columns.Count - 1
          nr(c) = gridAux.Rows(i).Cells(c).Value
        Next
        dataset.Tables(0).Rows.Add(nr)
      Next


      Dim xlsAp As Excel.Application
      xlsAp = New Excel.Application
      Dim xlsLibro As Excel.Workbook
      xlsLibro = xlsAp.Workbooks.Add
      Dim xlsHoja As Excel.Worksheet
      xlsHoja = xlsLibro.ActiveSheet
      xlsHoja.Name = "Catálogo"

      Dim xlsColum As DataColumn
      Dim xlsFila As DataRow

      ' Enviamos los encabezados de las columnas del dataset al Excel:
      Dim NumeroColumna As Integer = 0
      Dim NumeroFila As Integer = 0
      With dataset.Tables(0)
        For Each xlsColum In .Columns
          NumeroColumna += 1
          ' Excel cell indexes start at 1, which is why the counters are incremented before use.
          xlsAp.Cells(1, NumeroColumna) = xlsColum.ColumnName
        Next
        ' Enviamos las columnas del dataset al Excel:
        For Each xlsFila In .Rows
          NumeroFila += 1
          NumeroColumna = 0
          For Each xlsColum In .Columns
            NumeroColumna += 1
            ' The + 1 keeps row 1 for the headers written above.
            xlsAp.Cells(NumeroFila + 1, NumeroColumna) = xlsFila(xlsColum.ColumnName)
          Next
        Next
      End With

      ' Algunas propiedades del libro, hoja:
      xlsHoja.Columns.AutoFit()

      Try

      Catch ex As Exception
        Exit Try
      End Try

      ' Showing the application hands the workbook to the user; nothing here saves or closes it.
      xlsAp.Visible = True
      Me.Cursor = Cursors.Default
    Catch ex As Exception
      MsgBox(ex.Message)
      Me.Cursor = Cursors.Default
    End Try

  End Sub

  ''' <summary>
  ''' Deletes the customer on the current grid row. It refuses MOSTR and asks for confirmation. It
  ''' then checks FACTURAS_CAB, REMISIONES_CAB, PEDIDOS_CAB and DEVOLUCIONES_CAB in that order,
  ''' stopping at the first table that has any row for the key. Only when all four come back empty
  ''' does it run the DELETE and reload the grid through Refrescada.
  ''' </summary>
  Private Sub Eliminar()
    Dim Conx As SqlConnection = Nothing
    Try
      Dim Clave As String

      ' With no current row, this throws before Conx is created, and the Catch then shows no
      ' message.
      Clave = Grid.Item(Grid.Columns("CLAVE").Index, Grid.CurrentRow.Index).Value

      If Clave = "MOSTR" Then
        Mensaje.Mensaje("El cliente MOSTR no se puede eliminar", "", True, False, True)
        Exit Sub
      End If


      If Not Mensaje.Mensaje("¿Deseas realmente eliminar el cliente con la clave " + Clave + "?", "", True, True, True) Then
        Exit Sub
      End If

      ' Doubling single quotes keeps the key inside the SQL literals below, for example O'NEIL
      ' becomes O''NEIL; the comparison with MOSTR above uses the raw key.
      Dim ClaveSQL As String = Replace(Clave, "'", "''")

      Dim oConn As clsConexiones.clsConexiones
      oConn = New clsConexiones.clsConexiones
      Conx = New SqlConnection

      ' When Conexion returns False, the method leaves without telling the user.
      If Not oConn.Conexion(Conx) Then
        Exit Sub
      End If

      Dim dd As New DataTable

      dd = oConn.LeerSQL("SELECT FOLIO FROM FACTURAS_CAB WHERE CLIENTE='" + ClaveSQL + "'", Conx)

      If dd.Rows.Count > 0 Then
        Mensaje.Mensaje("No puedes eliminar un cliente que tiene Facturas realizadas.", "", True, False, True)
        Conx.Close()
        Exit Sub
      End If

      dd = New DataTable
      dd = oConn.LeerSQL("SELECT FOLIO FROM REMISIONES_CAB WHERE CLIENTE='" + ClaveSQL + "'", Conx)

      If dd.Rows.Count > 0 Then
        Mensaje.Mensaje("No puedes eliminar un cliente que tiene Remisiones realizadas.", "", True, False, True)
        Conx.Close()
        Exit Sub
      End If

      dd = New DataTable
      dd = oConn.LeerSQL("SELECT FOLIO FROM PEDIDOS_CAB WHERE CLIENTE='" + ClaveSQL + "'", Conx)

      If dd.Rows.Count > 0 Then
        Mensaje.Mensaje("No puedes eliminar un cliente que tiene Pedidos realizadas.", "", True, False, True)
        Conx.Close()
        Exit Sub
      End If

      dd = New DataTable
      dd = oConn.LeerSQL("SELECT FOLIO FROM DEVOLUCIONES_CAB WHERE CLIENTE='" + ClaveSQL + "'", Conx)

      If dd.Rows.Count > 0 Then
        Mensaje.Mensaje("No puedes eliminar un cliente que tiene Devoluciones realizadas.", "", True, False, True)
        Conx.Close()
        Exit Sub
      End If

      ' Reached only when none of the four tables holds a document for this key.
      oConn.EjecutaSQL("Delete from clientes where clave='" + ClaveSQL + "'", Conx)
      Conx.Close()

      ' Refrescada reloads with the current filter and tries to return to the same page and row,
      ' so the grid stays near the deleted customer.
      Refrescada()

      Mensaje.Mensaje("Cliente eliminado con éxito.", "", True, False, True)

    Catch ex As Exception
      ' The message is shown only when the failure happened after the connection object was
      ' created.
      If Conx IsNot Nothing Then
        Conx.Close()
        MsgBox(ex.Message)
      End If
    End Try



  End Sub

  ''' <summary>
  ''' Opens the editor form for the current row's CLAVE with Editar and Tool set to True. The form
  ''' type depends on the INI switches, in the order given below. Any exception, such as having no
  ''' current row, is swallowed silently.
  ''' </summary>
  Private Sub Ver()
    Try

      Dim Clave As String
      Dim CFDI40 As Boolean

      Clave = Grid.Item(Grid.Columns("CLAVE").Index, Grid.CurrentRow.Index).Value
      CFDI40 = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "CFDI40", False)


      ' With CFDI40 off, frmClientes always opens, even when GARTEVIK is set. With CFDI40 on,
      ' FACTURARA beats GARTEVIK, and frmClientes40 is the fallback.
      If Not CFDI40 Then
        Dim frm As New frmClientes
        frm.Editar = True
        frm.Clave = Clave
        frm.Tool = True
        frm.Show()
        frm = Nothing
      Else

        Dim Facturara As Boolean
        Dim Gartevik As Boolean

        Facturara = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "FACTURARA", False)
        Gartevik = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "GARTEVIK", False)

        If Facturara Then
          Dim frm As New frmClientes40Sucursal
          frm.Editar = True
          frm.Clave = Clave
          frm.Tool = True
          frm.Show()
          frm = Nothing
          Exit Sub
        End If

        If Gartevik Then
          Dim frm As New frmClientesGartevik
          frm.Editar = True
          frm.Clave = Clave
          frm.Tool = True
          frm.Show()
          frm = Nothing
          Exit Sub
        End If

        Dim frm2 As New frmClientes40
        frm2.Editar = True
        frm2.Clave = Clave
        frm2.Tool = True
        frm2.Show()
        frm2 = Nothing
      End If

    Catch ex As Exception

    End Try

  End Sub

  ''' <summary>
  ''' Reloads dt and always uses the contains match, whatever cboCondicion shows, with the column
  ''' and text currently in the filter controls. It rebuilds the page list, then returns to the page
  ''' and row that were selected before. Unlike RefrescaGrid, it does not reapply stored widths or
  ''' number formats.
  ''' </summary>
  Private Sub Refrescada()
    Dim cnx As SqlConnection = Nothing
    Try
      Grid.VirtualMode = True
      dt = New DataTable
      Dim filtro As String
      ' Captured before cbxPaginas is cleared below, since clearing resets SelectedIndex.
      Dim paginaAct As Integer = cbxPaginas.SelectedIndex
      Dim filaActual As Long = 0
      If Grid.CurrentRow IsNot Nothing Then filaActual = Grid.CurrentRow.Index

      cnx = New SqlConnection
      Dim Cn As New clsConexiones.clsConexiones

      If Not Cn.Conexion(cnx) Then Exit Sub

      filtro = cboFiltrarX.Text

      ' filtro is one of the column names that LlenadoFiltroX read from strVista; the search text
      ' goes through @Cod, so "ANA" becomes LIKE '%ANA%'.
      Dim cmd As New SqlCommand("Select * from " + strVista + " where " + filtro + " LIKE '%' + @Cod + '%'", cnx)

      cmd.Parameters.Add("@Cod", SqlDbType.VarChar)
      cmd.Parameters("@Cod").Value = txtFiltro.Text
      Dim da As New SqlDataAdapter(cmd)
      da.Fill(dt)

      txtTotal.Text = dt.Rows.Count
      ' Implicit conversion from text: a non-numeric value throws, and 0 makes the Mod below throw
      ' DivideByZeroException; both end in the Catch.
      VistaDefault = txtRegistros.Text
      Dim TT As Double

      ' Assigning a Double to the Integer TotalPaginas rounds to the nearest even number, and the
      ' check below adds the missing page. With 1050 rows and 500 per page, 2.1 gives 2, and 2 ×
      ' 500 < 1050 makes it 3. With 1250 rows, 2.5 rounds to 2 and is then raised to 3. With 1400
      ' rows, 2.8 gives 3 and stays. With 0 rows, the count is 0 and no page items are added.
      If ((dt.Rows.Count) Mod VistaDefault) = 0 Then
        TotalPaginas = dt.Rows.Count / VistaDefault
      Else
        TT = dt.Rows.Count / VistaDefault
        TotalPaginas = TT
      End If

      If (TotalPaginas * VistaDefault) < dt.Rows.Count Then
        TotalPaginas = TotalPaginas + 1
      End If

      cbxPaginas.Items.Clear()
      ' Selecting index 0 while PFiltro is False leaves the binding to the paginar call below,
      ' instead of the change handler.
      PFiltro = False
      Dim u As Integer

      For u = 0 To TotalPaginas - 1
        cbxPaginas.Items.Add(u + 1)
      Next
      If cbxPaginas.Items.Count > 0 Then
        cbxPaginas.SelectedIndex = 0
      End If

      PFiltro = True

      ini = 0
      fin = VistaDefault - 1
      paginar()

      BindingSource1.DataSource = dt

      cnx.Close()
      cnx = Nothing

      ' PFiltro is True again, so this selection fires SelectedIndexChanged and pages to the saved
      ' page, when that page and row still exist.
      If paginaAct >= 0 AndAlso paginaAct < cbxPaginas.Items.Count Then cbxPaginas.SelectedIndex = paginaAct
      ' filaActual is a row index within the page; if the new page has fewer rows, the selection
      ' is not restored.
      If filaActual < Grid.Rows.Count Then
        Grid.Rows(filaActual).Selected = True
        Grid.CurrentCell = (Grid.Rows(filaActual).Cells(0))
      End If


    Catch ex As Exception
      ' As in Eliminar, the error text is shown only if the connection object exists.
      If cnx IsNot Nothing Then
        cnx.Close()
        MsgBox(ex.Message)
      End If
    End Try

  End Sub

  ''' <summary>
  ''' Grid is bound to the slice that paginarDataDridView builds from dt for ini to fin, not to dt
  ''' itself.
  ''' </summary>
  Private Sub paginar()
    Grid.DataSource = paginarDataDridView(dt, ini, fin)
  End Sub

  ''' <summary>
  ''' Maps the page number in cbxPaginas to ini and fin. With 100 per page, page 1 gives 0 to 99,
  ''' page 2 gives 100 to 199 and page 3 gives 200 to 299. fin is capped to the last row index once
  ''' it reaches the row count.
  ''' </summary>
  Private Sub cambiar_pagina()
    ini = 0 : fin = 0
    If cbxPaginas.Text = "1" Then
      fin = VistaDefault - 1
    Else
      ini = ((Convert.ToInt32(cbxPaginas.Text) - 1) * (VistaDefault))
      fin = ini + VistaDefault - 1
    End If
    ' Example: 250 rows at 100 per page, page 3, gives ini 200 and fin 299, and fin is lowered to
    ' 249 here.
    If fin >= dt.Rows.Count Then
      fin = dt.Rows.Count - 1
    End If
  End Sub

  Private Sub frmCatalogoClientes_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    ' The customer cards move through this catalogue's grid; the cloud and CxC switches come from the INI files.
    frmCatClientes = Me
    ' The INI reads below set up state the later steps need: page size into txtRegistros, then
    ' strVista, which LlenadoFiltroX queries.
    DatosINI()
    Dim EsElEjemplo As Boolean

    EsElEjemplo = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "FRESNOS", False)
    ' Button 6 is shown only when the FRESNOS key is set in Conf.ini.
    ToolBar1.Buttons(6).Visible = EsElEjemplo

    ' REGISTROS falls back to "500"; txtRegistros then feeds VistaDefault on every refill.
    GloRegistros = Val(ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "REGISTROS", "500"))
    txtRegistros.Text = GloRegistros

    strVista = ObtenerDatosIni(AppPath() + "\Vistas.ini", "DATOS", "CLIENTES", "VISTA_CLIENTES")
    Dim CreditoPos As Boolean = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "CREDITOPOS", False)

    ' No rows are loaded on Load; the grid stays empty until btnMostrar or btnRefresh runs a
    ' query.
    LlenadoFiltroX()

    cbxPaginas.DropDownStyle = ComboBoxStyle.DropDownList

    With cboCondicion
      .Items.Clear()
      .Items.Add("Que comience con")
      .Items.Add("Que contenga")
      .Items.Add("Que sea igual")
      .DropDownStyle = ComboBoxStyle.DropDownList
      ' Index 1 makes "contains" the default match for btnMostrar_Click.
      .SelectedIndex = 1
    End With

    'GRID 
    Grid.RowsDefaultCellStyle.BackColor = Color.White
    Grid.AlternatingRowsDefaultCellStyle.BackColor = ConvertToRbg("#D4C5CF")


    ' Acceso a Controles
    InicioBotones()

    ' Ajustar tamaño de panel 1 y tamaño de columnas grid
    SplitContainer1.Panel1MinSize = 10
    SplitContainer1.Panel2MinSize = 50
    SplitContainer1.SplitterDistance = 120
    SplitContainer1.SplitterIncrement = 10
    SplitContainer1.SplitterWidth = 4

    '------INICIO DE MENUS DE ARBOL---------------

    CrearDataSet()
    TreeView1.ImageList = ImageList2
    CrearNodosDelPadre(0, Nothing)

    If PeriodoCargado() Then
      ToolBar1.Buttons(0).Enabled = False
    End If


    Dim NOMBRE As String

    NOMBRE = ObtenerDatosIni(AppPath() + "\Conf.ini", "DATOS", "NOMBREEMPRESA", "")

    If Len(NOMBRE) > 0 Then

      Me.Text = Me.Text + " ... [" + NOMBRE + "]"

    End If


  End Sub

  ''' <summary>
  ''' Opens the report for the double-clicked node. Nodes with an empty Tag, and those named
  ''' REPORTES or PROCESOS, are groups and do nothing. The loop checks each Perfil entry whose TAG
  ''' matches, and opens the report at the first one that Acceso.Acceso accepts. A refused entry
  ''' lets the loop go on to later entries with the same tag. Errors, including having no selected
  ''' node, are swallowed.
  ''' </summary>
  Private Sub TreeView1_DoubleClick(sender As Object, e As System.EventArgs) Handles TreeView1.DoubleClick
    Try
      If TreeView1.SelectedNode.Tag <> "" Then

        Dim NODO As String
        NODO = UCase(TreeView1.SelectedNode.Text)
        If NODO = "REPORTES" Or NODO = "PROCESOS" Then
          Exit Sub
        End If

        Dim I As Integer
        For I = 0 To UBound(Perfil)

          If Perfil(I).TAG = TreeView1.SelectedNode.Tag Then
            If Acceso.Acceso(Perfil(I).Vector, True, "") Then
              ' The sales-by-seller report is this part's own form; the other tags go to 022.
              If TreeView1.SelectedNode.Tag = "VENDEDORES" Then
                Dim frm As New frmFiltroReporteVentas
                frm.Show()
                Exit Sub
              End If
              Dim oReportesCLientes As New clsReportesCLientes.clsReportesClientes
              oReportesCLientes.Reporte(TreeView1.SelectedNode.Tag)
              oReportesCLientes = Nothing
              Exit Sub
            End If
          End If
        Next

      End If
    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Reads the CLIE menu rows and copies them into TablaArbol, while filling Perfil with each row's
  ''' tag and ID in the same order. Columns are read by position: 1 is the name, 2 the node id, 3
  ''' the parent id, 4 the tag and 5 the image index; the access code comes from the column named
  ''' ID.
  ''' </summary>
  Private Sub CrearDataSet()
    dataSetArbol = New DataSet("DataSetArbol")
    Dim dTable As New DataTable

    Dim oConn As New clsConexiones.clsConexiones
    Dim Conx As New SqlConnection

    If Not oConn.Conexion(Conx) Then
      Exit Sub
    End If


    dTable = oConn.LeerSQL("Select * from Menus Where Seccion='CLIE' order by column2", Conx)

    ' The connection is closed as soon as the rows are in dTable; the rest works on memory only.
    Conx.Close()

    Dim dataTableArbol As DataTable = dataSetArbol.Tables.Add("TablaArbol")


    With dataTableArbol
      .Columns.Add("NombreNodo", GetType(String))
      .Columns.Add("IdentificadorNodo", GetType(Integer))
      .Columns.Add("IdentificadorPadre", GetType(Integer))
      .Columns.Add("TAG", GetType(String))
      .Columns.Add("Imagen", GetType(Integer))
    End With

    Dim i As Integer
    For i = 0 To dTable.Rows.Count - 1
      ' Perfil grows by one slot per row, so Perfil(i) always lines up with dTable row i.
      ReDim Preserve Perfil(i)
      Perfil(i).TAG = dTable.Rows(i).Item(4)
      Perfil(i).Vector = dTable.Rows(i).Item("ID")
      InsertarDataRow(dTable.Rows(i).Item(1).ToString, dTable.Rows(i).Item(2), dTable.Rows(i).Item(3), dTable.Rows(i).Item(4).ToString, dTable.Rows(i).Item(5))
    Next i

  End Sub

  ''' <summary>
  ''' Builds the tree depth first: each call adds the rows whose parent id equals indicePadre, then
  ''' calls itself with each added row's own id. A row with id 5 and parent 0 becomes a root node,
  ''' and rows with parent 5 go under it. The ids must form a tree, because a row that is its own
  ''' ancestor would make the recursion endless.
  ''' </summary>
  Private Sub CrearNodosDelPadre(ByVal indicePadre As Integer, ByVal nodePadre As TreeNode)

    ' se crea un DataView por cada llamado
    Dim dataView As New DataView(dataSetArbol.Tables("TablaArbol"))

    ' búsqueda sólo en las filas cuyo padre es el indice proporcionado
    dataView.RowFilter = (dataSetArbol.Tables("TablaArbol").Columns("IdentificadorPadre").ColumnName & " = " & indicePadre.ToString())

    Dim elemento As DataRowView

    For Each elemento In dataView
      Dim childNode As New TreeNode

      childNode.Text = elemento("NombreNodo").ToString.Trim
      childNode.Tag = elemento("TAG").ToString.Trim

      ' Seleccionar dos imagenes diferentes
      If elemento("Imagen") = 0 Then 'Menu y reportes
        childNode.ImageIndex = 0
        childNode.SelectedImageIndex = 0
        childNode.StateImageKey = 0
      Else
        childNode.ImageIndex = (elemento("Imagen"))
        childNode.SelectedImageIndex = elemento("Imagen")
      End If


      ' Primer nivel
      If nodePadre Is Nothing Then
        TreeView1.Nodes.Add(childNode)
      Else  ' Segundo nivel ... NODO
        nodePadre.Nodes.Add(childNode)
      End If

      ' The recursion starts only after childNode is attached, so its children are added under a
      ' node that is already in the tree.
      CrearNodosDelPadre(Integer.Parse(elemento("IdentificadorNodo").ToString()), childNode)
    Next
  End Sub

  ''' <summary>
  ''' column1, column2 and column3 hold the node name, node id and parent id, in that order.
  ''' </summary>
  Private Sub InsertarDataRow(ByVal column1 As String, ByVal column2 As Integer, ByVal column3 As Integer, ByVal TAG As String, ByVal Imagen As Integer)
    Dim dataRow As DataRow = dataSetArbol.Tables("TablaArbol").NewRow()
    dataRow("NombreNodo") = column1
    dataRow("IdentificadorNodo") = column2
    dataRow("IdentificadorPadre") = column3
    dataRow("TAG") = TAG
    dataRow("Imagen") = Imagen
    dataSetArbol.Tables("TablaArbol").Rows.Add(dataRow)
  End Sub

  ''' <summary>
  ''' Fills cboFiltrarX with the column names of strVista and selects the first one. A non-empty
  ''' Vista argument replaces strVista first, while an empty one keeps the current view. The full
  ''' view is read just to learn its columns. The local dt here hides the form's dt field, which
  ''' stays untouched.
  ''' </summary>
  Public Sub LlenadoFiltroX(Optional ByVal Vista As String = "")
    If Len(Vista) > 0 Then
      strVista = Vista
    End If

    Dim Conx As New SqlConnection
    Dim oConn As New clsConexiones.clsConexiones

    If Not oConn.Conexion(Conx) Then
      Exit Sub
    End If

    Dim sql As SqlCommand = New SqlCommand()
    Dim dt As DataSet = New DataSet()
    Dim queries As String

    queries = "Select * From " + strVista
    sql.Connection = Conx
    sql.CommandType = CommandType.Text
    sql.CommandText = queries
    Dim da As SqlDataAdapter = New SqlDataAdapter(sql)
    da.Fill(dt, "Employee")
    Dim i As Integer

    cboFiltrarX.Items.Clear()
    For i = 0 To dt.Tables(0).Columns.Count - 1
      cboFiltrarX.Items.Add(dt.Tables(0).Columns(i).ColumnName)
    Next

    With cboFiltrarX
      .DropDownStyle = ComboBoxStyle.DropDownList 'Impedir que las combos escriban
      .SelectedIndex = 0
    End With

    ' The connection is closed only on the normal path; an exception from Fill leaves this method
    ' before this line.
    Conx.Close()
  End Sub


  Private Sub btnMostrar_Click(sender As System.Object, e As System.EventArgs) Handles btnMostrar.Click
    Me.Cursor = Cursors.WaitCursor
    Grid.VirtualMode = True
    dt = New DataTable
    Dim filtro As String

    Dim cnx As New SqlConnection
    Dim Cn As New clsConexiones.clsConexiones


    If Not Cn.Conexion(cnx) Then
      Me.Cursor = Cursors.Default
      Exit Sub
    End If

    filtro = cboFiltrarX.Text

    Dim cmd As SqlCommand
    Dim BusquedaSQL As String

    If Len(txtFiltro.Text) = 0 Then
      BusquedaSQL = "Select * from " + strVista
    Else
      If cboCondicion.SelectedIndex = 0 Then
        'COMIENCE
        BusquedaSQL = "Select * from " + strVista + " where " + filtro + " LIKE @Cod + '%'"
      ElseIf cboCondicion.SelectedIndex = 1 Then
        'CONTENGA
        BusquedaSQL = "Select * from " + strVista + " where " + filtro + " LIKE '%' + @Cod + '%'"
      ElseIf cboCondicion.SelectedIndex = 2 Then
        'ES IGUAL
        BusquedaSQL = "Select * from " + strVista + " where " + filtro + " = " + " + @Cod"
      End If
    End If

    Try
      cmd = New SqlCommand(BusquedaSQL, cnx)

      cmd.Parameters.Add("@Cod", SqlDbType.VarChar)
      cmd.Parameters("@Cod").Value = txtFiltro.Text
      Dim da As New SqlDataAdapter(cmd)
      da.Fill(dt)


      cnx.Close()
      RefrescaGrid()
    Catch ex As Exception
      cnx.Close()
      Me.Cursor = Cursors.Default
      MsgBox(ex.Message)
    End Try

  End Sub

  ''' <summary>
  ''' Pages the freshly filled dt in the same way as Refrescada. It then styles each grid column:
  ''' stored widths come from CAT_CLIENTES.ini, where -1 means none is stored. DateTime columns show
  ''' as dd/MMM/yy. String, Boolean, Int32 and Int64 columns are left alone, and any other type,
  ''' such as Decimal or Double, gets #,##0.00 and right alignment, so 1234.5 shows as 1,234.50.
  ''' </summary>
  Sub RefrescaGrid()

    Dim column As String
    Dim Ancho As Integer
    Dim Z As Integer

    txtTotal.Text = dt.Rows.Count
    VistaDefault = txtRegistros.Text
    Dim TT As Double

    If ((dt.Rows.Count) Mod VistaDefault) = 0 Then
      TotalPaginas = dt.Rows.Count / VistaDefault
    Else
      TT = dt.Rows.Count / VistaDefault
      TotalPaginas = TT
    End If

    If (TotalPaginas * VistaDefault) < dt.Rows.Count Then
      TotalPaginas = TotalPaginas + 1
    End If

    cbxPaginas.Items.Clear()
    PFiltro = False
    Dim u As Integer

    For u = 0 To TotalPaginas - 1
      cbxPaginas.Items.Add(u + 1)
    Next
    If cbxPaginas.Items.Count > 0 Then
      cbxPaginas.SelectedIndex = 0
    End If

    PFiltro = True

    ini = 0
    fin = VistaDefault - 1
    paginar()

    BindingSource1.DataSource = dt

    Me.Cursor = Cursors.Default

    Grid.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

    For Z = 0 To Grid.Columns.Count - 1

      column = Grid.Columns(Z).Name
      ' Setting Width fires Grid_ColumnWidthChanged, which writes the same value back to the INI.
      Ancho = Val(ObtenerDatosIni(AppPath() + "\CAT_CLIENTES.ini", "DATOS", column, -1))

      If Ancho <> -1 Then
        Grid.Columns(Z).Width = Ancho
      End If

      If Grid.Columns(Z).ValueType = Type.GetType("System.String") Then

      ElseIf Grid.Columns(Z).ValueType = Type.GetType("System.DateTime") Then
        Grid.Columns(Z).DefaultCellStyle.Format = "dd/MMM/yy"
      ElseIf Grid.Columns(Z).ValueType = Type.GetType("System.Boolean") Then
      ElseIf dt.Columns(Z).DataType = System.Type.GetType("System.Int32") Then

      ElseIf dt.Columns(Z).DataType = Type.GetType("System.Int64") Then

      Else
        Grid.Columns(Z).DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns(Z).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
      End If

    Next

  End Sub

  ''' <summary>
  ''' Public entry for a multi-field search. CLAVE must lie between ClaveIni and ClaveFin, compared
  ''' as text, so "10" sorts before "9". Each other argument adds a clause and a parameter only when
  ''' non-empty. Nombre, Vendedor and Clasificacion match anywhere in the field, while Zona matches
  ''' as a prefix. Paging and column styling then repeat RefrescaGrid, without the header alignment.
  ''' There is no Try, so a query error reaches the caller.
  ''' </summary>
  Public Sub FiltroExterno(ByVal Nombre As String, ByVal ClaveIni As String, ByVal ClaveFin As String, ByVal Vendedor As String, ByVal Clasificacion As String, ByVal Zona As String)
    Me.Cursor = Cursors.WaitCursor
    Grid.VirtualMode = True
    dt = New DataTable

    Dim Ancho As Integer
    Dim BusquedaSQL As String
    Dim cmd As SqlCommand
    Dim cnx As New SqlConnection
    Dim Cn As New clsConexiones.clsConexiones
    Dim column As String
    Dim TT As Double
    Dim u As Integer
    Dim Z As Integer

    If Not Cn.Conexion(cnx) Then
      Me.Cursor = Cursors.Default
      Exit Sub
    End If

    ' Example: Nombre "ANA" and Zona "N" append NOMBRE LIKE '%' + @Nombre + '%' and ZONA LIKE
    ' @Zona + '%' after the BETWEEN.
    BusquedaSQL = "Select * from " + strVista + " WHERE CLAVE BETWEEN @ClaveIni AND @ClaveFin "

    If Len(Nombre) > 0 Then
      BusquedaSQL += " AND NOMBRE LIKE '%' + @Nombre + '%'"
    End If

    If Len(Vendedor) > 0 Then
      BusquedaSQL += " AND VENDEDOR LIKE '%' + @Vendedor + '%'"
    End If

    If Len(Clasificacion) > 0 Then
      BusquedaSQL += " AND CLASIFICACION LIKE '%' + @Clasificacion + '%'"
    End If

    If Len(Zona) > 0 Then
      BusquedaSQL += " AND ZONA LIKE @Zona + '%'"
    End If

    cmd = New SqlCommand(BusquedaSQL, cnx)

    cmd.Parameters.Add("@ClaveIni", SqlDbType.VarChar)
    cmd.Parameters("@ClaveIni").Value = ClaveIni
    cmd.Parameters.Add("@ClaveFin", SqlDbType.VarChar)
    cmd.Parameters("@ClaveFin").Value = ClaveFin

    ' Parameters are added under the same conditions as the clauses above, so each placeholder in
    ' the SQL has a value.
    If Len(Nombre) > 0 Then
      cmd.Parameters.Add("@Nombre", SqlDbType.VarChar)
      cmd.Parameters("@Nombre").Value = Nombre
    End If

    If Len(Vendedor) > 0 Then
      cmd.Parameters.Add("@Vendedor", SqlDbType.VarChar)
      cmd.Parameters("@Vendedor").Value = Vendedor
    End If

    If Len(Clasificacion) > 0 Then
      cmd.Parameters.Add("@Clasificacion", SqlDbType.VarChar)
      cmd.Parameters("@Clasificacion").Value = Clasificacion
    End If

    If Len(Zona) > 0 Then
      cmd.Parameters.Add("@Zona", SqlDbType.VarChar)
      cmd.Parameters("@Zona").Value = Zona
    End If

    Dim da As New SqlDataAdapter(cmd)
    da.Fill(dt)

    txtTotal.Text = dt.Rows.Count
    VistaDefault = txtRegistros.Text

    If ((dt.Rows.Count) Mod VistaDefault) = 0 Then
      TotalPaginas = dt.Rows.Count / VistaDefault
    Else
      TT = dt.Rows.Count / VistaDefault
      TotalPaginas = TT
    End If

    If (TotalPaginas * VistaDefault) < dt.Rows.Count Then
      TotalPaginas = TotalPaginas + 1
    End If

    cbxPaginas.Items.Clear()
    PFiltro = False

    For u = 0 To TotalPaginas - 1
      cbxPaginas.Items.Add(u + 1)
    Next
    If cbxPaginas.Items.Count > 0 Then
      cbxPaginas.SelectedIndex = 0
    End If

    PFiltro = True

    ini = 0
    fin = VistaDefault - 1
    paginar()

    BindingSource1.DataSource = dt

    cnx.Close()

    Me.Cursor = Cursors.Default

    For Z = 0 To Grid.Columns.Count - 1

      column = Grid.Columns(Z).Name
      Ancho = Val(ObtenerDatosIni(AppPath() + "\CAT_CLIENTES.ini", "DATOS", column, -1))

      If Ancho <> -1 Then
        Grid.Columns(Z).Width = Ancho
      End If

      If Grid.Columns(Z).ValueType = Type.GetType("System.String") Then

      ElseIf Grid.Columns(Z).ValueType = Type.GetType("System.DateTime") Then
        Grid.Columns(Z).DefaultCellStyle.Format = "dd/MMM/yy"
      ElseIf Grid.Columns(Z).ValueType = Type.GetType("System.Boolean") Then
      ElseIf dt.Columns(Z).DataType = System.Type.GetType("System.Int32") Then

      ElseIf dt.Columns(Z).DataType = Type.GetType("System.Int64") Then

      Else
        Grid.Columns(Z).DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns(Z).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
      End If

    Next

  End Sub

  ''' <summary>
  ''' Stores every width change under the column's name, whether the user dragged it or RefrescaGrid
  ''' or FiltroExterno set it; those methods read these values on the next load.
  ''' </summary>
  Private Sub Grid_ColumnWidthChanged(sender As System.Object, e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
    EscribirDatosIni(AppPath() + "\CAT_CLIENTES.ini", "DATOS", e.Column.Name, e.Column.Width)
  End Sub

  Private Sub btnRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh.Click
    Refrescada()
  End Sub

  Private Sub cbxPaginas_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbxPaginas.SelectedIndexChanged
    ' Ignores the selections made while Refrescada, RefrescaGrid or FiltroExterno refill the list.
    If PFiltro = False Then Exit Sub
    Me.Cursor = Cursors.WaitCursor
    cambiar_pagina()
    paginar()
    Me.Cursor = Cursors.Default
  End Sub

  Private Sub btnCerrar_Click(sender As System.Object, e As System.EventArgs) Handles btnCerrar.Click
    Me.Close()
  End Sub

  Private Sub Grid_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
    Ver()
  End Sub

  Private Sub txtFiltro_GotFocus(sender As Object, e As System.EventArgs) Handles txtFiltro.GotFocus
    ' The previous color is saved here so LostFocus can restore it; selecting all the text lets
    ' new typing replace the old filter.
    meColor = txtFiltro.BackColor
    txtFiltro.BackColor = Color.FromArgb(153, 179, 204)
    txtFiltro.SelectionStart = 0
    txtFiltro.SelectionLength = txtFiltro.TextLength
    txtFiltro.SelectAll()
  End Sub

  Private Sub txtFiltro_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtFiltro.KeyDown
    ' The Down arrow moves focus from the filter box to the grid instead of moving the caret.
    If e.KeyCode = Keys.Down Then
      e.Handled = True
      Grid.Focus()
    End If
  End Sub

  Private Sub txtFiltro_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtFiltro.KeyPress
    ' Enter runs the same search as the Mostrar button; Handled suppresses the key's default
    ' handling in the text box.
    If e.KeyChar = Chr(13) Then
      e.Handled = True
      btnMostrar.PerformClick()
    End If
  End Sub

  Private Sub txtFiltro_LostFocus(sender As Object, e As System.EventArgs) Handles txtFiltro.LostFocus
    txtFiltro.BackColor = meColor
  End Sub

  Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
    ' Disabling first makes this a one-shot: focus moves to the filter box once for each time the
    ' timer is enabled.
    Timer1.Enabled = False
    txtFiltro.Focus()
  End Sub

  Private Sub Grid_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
    ' Handled keeps Enter from moving to the next row, so Ver opens the row that was selected.
    If e.KeyCode = Keys.Enter Then
      e.Handled = True
      Ver()
    End If

  End Sub

  Private Sub Grid_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

  End Sub

  Private Sub txtFiltro_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtFiltro.TextChanged

  End Sub

  Private Sub txtTotal_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtTotal.TextChanged

  End Sub

  Private Sub Panel1_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

  End Sub

  Private Sub Panel2_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint

  End Sub

  ''' <summary>
  ''' A new column choice takes effect only at the next query, since the search methods read
  ''' cboFiltrarX.Text when they run.
  ''' </summary>
  Private Sub cboFiltrarX_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboFiltrarX.SelectedIndexChanged

  End Sub

  Private Sub gridAux_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridAux.CellContentClick

  End Sub

  Private Sub TreeView1_AfterSelect(sender As System.Object, e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

  End Sub

  Private Sub Panel4_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel4.Paint

  End Sub

  Private Sub SplitContainer1_SplitterMoved(sender As System.Object, e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved

  End Sub

  ''' <summary>
  ''' Edits take effect at the next refill, when txtRegistros is read into VistaDefault; paging
  ''' between pages keeps the old size.
  ''' </summary>
  Private Sub txtRegistros_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtRegistros.TextChanged

  End Sub

  Private Sub Label3_Click(sender As System.Object, e As System.EventArgs) Handles Label3.Click

  End Sub

  Private Sub Label2_Click(sender As System.Object, e As System.EventArgs) Handles Label2.Click

  End Sub

  Private Sub Label1_Click(sender As System.Object, e As System.EventArgs) Handles Label1.Click

  End Sub

  Private Sub Label4_Click(sender As System.Object, e As System.EventArgs) Handles Label4.Click

  End Sub

  ''' <summary>
  ''' The chosen match is read only by btnMostrar_Click; Refrescada always uses the contains form.
  ''' </summary>
  Private Sub cboCondicion_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboCondicion.SelectedIndexChanged

  End Sub

End Class
