' Fills and manages the line grid of a purchase form, working with the header fields around it. A
' reference picker loads the pending lines of a chosen purchase order into the grid. Each row is
' written through LLenaRenglonReferenciado, recalculated with Calculos, and summed by Totales. Two
' XML import routines rebind the grid to a new DataTable: one prices a model file's lines from
' INVENTARIO, the other reloads a stored document read-only. Form-level fields carry state between
' handlers: strEnlace, strTipo, Concepto, Renglon/Columna/IniciarEdicion for tmrPosicionar, and
' DesctoAnterior, which the discount box's focus-in must set before its focus-out compares against
' it.
Imports clsConexiones.clsConexiones
Imports System.Data.SqlClient
Imports System.Windows.Forms.SendKeys
Imports clsCompras.modCompras
Imports clsProveedores.clsProveedores
Imports clsAccesos.clsAccesos
Imports clsProcedures.clsProcedures
Imports System
Imports clsLotes
Imports clsCalculos.clsCalculos
Imports clsMinv.clsMinv
Imports clsDocto.clsDocto
Imports LibPrintTicketMatriz.Conversor
Imports LibPrintTicketMatriz.LibPrintTicketMatriz
Imports System.Drawing.Printing
Imports clsConfig
Imports System.Drawing
Imports clsLibroBancos
Imports clsDepositos
Imports clsFiltroVistas
Imports clsReportesCompras.clsCompras
Imports clsSyncRenreRo.clsSyncRenreRo

Partial Public Class frmCompra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter on the reference field goes to the general discount when that box is shown, otherwise
    ''' straight to the supplier reference field.
    ''' </summary>
    Private Sub txtDoctoReferencia_Avanza() Handles txtDoctoReferencia.Avanza
        If txtDescuentoGeneral.Visible = True Then
            txtDescuentoGeneral.Enfoca()
        Else
            txtReferencia.Enfoca()
        End If

    End Sub

    Private Sub txtDoctoReferencia_btnClick() Handles txtDoctoReferencia.btnClick
        ' An empty supplier name means the typed supplier code did not resolve, so orders are not
        ' looked up without a valid supplier.
        If Len(txtNombreProveedor.Texto) = 0 Then
            Mensaje.Mensaje("Debes especificar un Proveedor valido.", "", True, False, True)
            txtProveedor.Focus()
            Exit Sub
        End If

        Dim frmT As New frmReferenciasCompras
        Dim strSerie As String
        Dim strFolio As String
        Dim strDocto As String
        Dim cFunciones As New clsConexiones.clsConexiones
        frmT.Proveedor = txtProveedor.Texto
        frmT.txtNombreProveedor.Texto = txtNombreProveedor.Texto
        ' The picker is modal, and its Documento, Folio, Serie and strEnlace are read only when it
        ' reports Ok.
        frmT.ShowDialog()

        If frmT.Ok = True Then
            strDocto = frmT.Documento
            strFolio = frmT.Folio
            strSerie = frmT.Serie

            ' The link key chosen in the picker is kept in the form field strEnlace so it outlives
            ' this handler.
            strEnlace = frmT.strEnlace

            'Carga Productos de la factura Seleccionada
            Dim dtDatos As DataTable
            Dim cnn2 As New SqlConnection

            ' If no connection can be opened, the handler leaves both the reference text and the
            ' grid untouched.
            If cFunciones.Conexion(cnn2) = False Then Exit Sub

            dtDatos = New DataTable
            txtDoctoReferencia.Texto = strSerie & "-" & strFolio
            ' The document type becomes "O" once it is filled from a purchase order.
            strTipo = "O"

            ' Only order lines not yet fully linked come back (ENLAZADOS < CANTIDAD), and CANTIDAD
            ' is the pending remainder: ordered 10 with 4 linked gives 6. Text values double their
            ' single quotes, but FOLIO is concatenated unquoted and must therefore be numeric.
            dtDatos = cFunciones.LeerSQL("SELECT     dbo.ORDENES_PART.NUM_PARTIDA, dbo.INVENTARIO.UMEDIDA AS [UMED], dbo.ORDENES_PART.CANTIDAD - dbo.ORDENES_PART.ENLAZADOS AS [CANTIDAD], dbo.ORDENES_PART.CODIGO, dbo.INVENTARIO.DESCRIPCION,   dbo.ORDENES_PART.COSTO, dbo.ORDENES_PART.DESCUENTO_PORC AS [%DESCTO], dbo.ORDENES_PART.IVA_PORC AS [%IVA], dbo.ORDENES_PART.IEPS_PORC AS [%IEPS],   dbo.ORDENES_PART.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], dbo.ORDENES_PART.DESCUENTO AS [DESCUENTO], dbo.ORDENES_PART.IVA, dbo.ORDENES_PART.IEPS,   dbo.ORDENES_PART.TOTAL,  dbo.ORDENES_PART.ID as [ID], dbo.ORDENES_PART.ENLAZADOS  FROM  dbo.ORDENES_CAB INNER JOIN  dbo.ORDENES_PART ON dbo.ORDENES_CAB.ID = dbo.ORDENES_PART.IDDOCTO INNER JOIN  dbo.INVENTARIO ON dbo.ORDENES_PART.CODIGO = dbo.INVENTARIO.CODIGO  WHERE dbo.ORDENES_CAB.DOCUMENTO='" & Replace(strDocto, "'", "''") & "' AND dbo.ORDENES_CAB.FOLIO=" & strFolio & " AND dbo.ORDENES_CAB.SERIE='" & Replace(strSerie, "'", "''") & "'  AND dbo.ORDENES_PART.ENLAZADOS<dbo.ORDENES_PART.CANTIDAD", cnn2)
            ' The connection is only needed for this one read, so it is closed before the grid is
            ' filled from the returned table.
            cnn2.Close()

            LLenaGrid(dtDatos)
        End If
    End Sub

    ''' <summary>
    ''' Appends the rows of a query result to the grid rather than replacing it. Each row's ID,
    ''' quantity, code, description, unit, cost and percentages are copied through
    ''' LLenaRenglonReferenciado.
    ''' </summary>
    Private Sub LLenaGrid(ByVal tabla As DataTable)
        Dim rID As Long
        Dim Cantidad, Costo, PDesc As Double
        Dim Codigo, Descripcion, Umed As String
        Dim CONTADOR As Integer
        Dim PIVA, PIEPS As Double
        Dim iInicial, iCont As Integer
        ' iCont is the index of the last row before the add. When the grid shows its new-row
        ' placeholder, that index becomes the first added row: two data rows plus the placeholder
        ' give iCont=2, and new rows take indexes 2 and up.
        iCont = Grid.Rows.Count - 1
        ' For an empty result no rows are added and the loop is skipped, but the recalculation and
        ' Totales still run.
        If tabla.Rows.Count > 0 Then Grid.Rows.Add(tabla.Rows.Count)

        Dim Msgs As String = ""

        'Llena Grid
        For CONTADOR = 0 To tabla.Rows.Count - 1
            ' Values are read by the aliases given in the order query, and each is assigned
            ' directly to a typed variable, so every one of these columns must hold a value.
            rID = tabla(CONTADOR)("ID")
            Codigo = tabla(CONTADOR)("CODIGO")
            Cantidad = tabla(CONTADOR)("CANTIDAD")
            Costo = tabla(CONTADOR)("COSTO")
            PDesc = tabla(CONTADOR)("%DESCTO")
            Descripcion = tabla(CONTADOR)("DESCRIPCION")
            PIEPS = tabla(CONTADOR)("%IEPS")
            PIVA = tabla(CONTADOR)("%IVA")
            Umed = tabla(CONTADOR)("UMED")

            LLenaRenglonReferenciado(rID, iCont, Cantidad, Codigo, Descripcion, Umed, Costo, PDesc, PIEPS, PIVA)

            iCont += 1
        Next

        ' Each filled row was already calculated once while being written. After AjustaGrid, rows
        ' from index 1 to the last are recalculated again before Totales sums the grid.
        AjustaGrid()
        'Hacer cálculos.
        For iInicial = 1 To Grid.Rows.Count - 1
            Calculos(iInicial)
        Next
        Totales()
    End Sub

    ''' <summary>
    ''' Same flow as LLenaGrid, but only ID, CODIGO, CANTIDAD, COSTO and DESCRIPCION are taken from
    ''' the table. Discount, IEPS and IVA rates are forced to 0 and the unit to "TON", so Calculos
    ''' yields untaxed amounts.
    ''' </summary>
    Private Sub LLenaGridAgrosa(ByVal tabla As DataTable)
        Dim rID As Long
        Dim Cantidad, Costo, PDesc As Double
        Dim Codigo, Descripcion, Umed As String
        Dim CONTADOR As Integer
        Dim PIVA, PIEPS As Double
        Dim iInicial, iCont As Integer
        iCont = Grid.Rows.Count - 1
        If tabla.Rows.Count > 0 Then Grid.Rows.Add(tabla.Rows.Count)

        Dim Msgs As String = ""

        'Llena Grid
        For CONTADOR = 0 To tabla.Rows.Count - 1
            rID = tabla(CONTADOR)("ID")
            Codigo = tabla(CONTADOR)("CODIGO")
            Cantidad = tabla(CONTADOR)("CANTIDAD")
            Costo = tabla(CONTADOR)("COSTO")
            PDesc = 0.0
            Descripcion = tabla(CONTADOR)("DESCRIPCION")
            PIEPS = 0.0
            PIVA = 0.0
            Umed = "TON"

            LLenaRenglonReferenciado(rID, iCont, Cantidad, Codigo, Descripcion, Umed, Costo, PDesc, PIEPS, PIVA)

            iCont += 1
        Next
        AjustaGrid()
        'Hacer cálculos.
        For iInicial = 1 To Grid.Rows.Count - 1
            Calculos(iInicial)
        Next
        Totales()
    End Sub

    ''' <summary>
    ''' Writes one grid row by column name, so Renglon must already exist and the named columns must
    ''' be present. The ID column is created on first use so the source order line ID travels with
    ''' the row. Calculos then derives the row's amounts from the values just written.
    ''' </summary>
    Public Sub LLenaRenglonReferenciado(ByVal ID As Long, ByVal Renglon As Integer, ByVal Cantidad As Double, ByVal Codigo As String, ByVal Descripcion As String, ByVal Umed As String, ByVal Costo As Double, ByVal PDesc As Double, ByVal PIEPS As Double, ByVal PIVA As Double)
        If Grid.Columns("ID") Is Nothing Then
            Grid.Columns.Add("ID", "ID")
        End If

        Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = Cantidad
        Grid.Item(Grid.Columns("UMED").Index, Renglon).Value = Umed
        Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = Codigo
        Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = Descripcion
        Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = PDesc
        Grid.Item(Grid.Columns("COSTO").Index, Renglon).Value = Costo
        Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = PIEPS
        Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = PIVA
        Grid.Item(Grid.Columns("ID").Index, Renglon).Value = ID

        Calculos(Renglon)
    End Sub

    Private Sub Grid_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles Grid.ColumnWidthChanged
        ' Every column resize saves that column's width under its name in section DATOS of
        ' COMPRAS.ini in the application folder.
        EscribirDatosIni(AppPath() & "\COMPRAS.ini", "DATOS", e.Column.Name, e.Column.Width)
    End Sub

    Private Sub btnProveedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProveedor.Click
        ' Permission 1212 is checked before anything else, and a refusal ends the handler.
        If Not Acceso.Acceso(1212, True, "") Then Exit Sub

        If Len(txtProveedor.Texto) = 0 Then
            txtProveedor.Enfoca()
            Exit Sub
        End If

        If Len(txtNombreProveedor.Texto) = 0 Then
            Mensaje.Mensaje("No se encuentra registrado el ciente que deseas consultar.", "", True, False, True)
            txtProveedor.Enfoca()
            Exit Sub
        End If

        ' The supplier editor is created late-bound by type name and called without compile-time
        ' checking of EditarProveedor.
        Dim frmT As Object = Tardio("clsProveedores.clsProveedores")
        frmT.EditarProveedor(txtProveedor.Texto, False)
    End Sub

    Private Sub txtFecha_Avanza() Handles txtFecha.Avanza
        ' A Tab keystroke moves focus to the next control in tab order.
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub cboDocumento_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDocumento.SelectedIndexChanged
        ' When the selected document has no Clave, Concepto keeps its previous value, and
        ' CargaComportamiento is still reapplied with it.
        If IsNothing(Doctos(cboDocumento.SelectedIndex).Clave) Then
        Else
            Concepto = Doctos(cboDocumento.SelectedIndex).Clave
        End If

        CargaComportamiento(Concepto)

    End Sub

    Private Sub btnExportar_Click(sender As Object, e As EventArgs) Handles btnExportar.Click
        Dim cExp As New clsExportar
        ' The current document is identified to the exporter by the "COMPRAS" module name plus its
        ' series and folio.
        cExp.Exportar("COMPRAS", txtSerie.Texto, txtFolio.Texto)
        cExp = Nothing
    End Sub

    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
        Dim DirectorioArchivoModelo As String = ""
        Dim Dlg_Abrir As New OpenFileDialog
        Dlg_Abrir.Filter = "Archivos Modelo (*.modcv)|*.modcv"
        Dlg_Abrir.CheckFileExists = True
        Dlg_Abrir.Title = "Selección del archivo a importar"
        Dlg_Abrir.ShowDialog()
        ' A cancelled dialog leaves FileName empty, so nothing is imported.
        If Dlg_Abrir.FileName <> "" Then DirectorioArchivoModelo = Dlg_Abrir.FileName
        If DirectorioArchivoModelo = "" Then
        Else
            Importar2(DirectorioArchivoModelo)
        End If
    End Sub

    ''' <summary>
    ''' Builds priced lines from a model file whose COSTO_PRECIO includes IVA. Codes missing from
    ''' INVENTARIO are skipped without notice. Worked example: COSTO_PRECIO 116 with P_IVA 16 gives
    ''' 100 before IVA, and CANTIDAD 2 gives SUBTOTAL 200, TOTAL 232 and IVA 32. COSTO keeps the
    ''' IVA-included 116, and discount and IEPS amounts stay 0.
    ''' </summary>
    Private Sub Importar2(ByVal Archivo As String)
        Dim dts As New DataSet
        dts.ReadXml(Archivo)
        Dim dtM As DataTable = dts.Tables(0)
        Dim Rn As DataRow
        Dim dtAux As DataTable
        Dim cn As New clsConexiones.clsConexiones
        Dim cnn2 As New SqlConnection
        ' One connection serves every inventory lookup in the loop and is closed only after all
        ' rows are processed.
        cn.Conexion(cnn2)
        Dim SQL As String
        Dim PrecioSinIva As Double
        Dim dt As New DataTable
        With dt
            .Columns.Add("RENGLON")
            .Columns.Add("UMED")
            AgregaColumna(dt, "CANTIDAD", TipoDato.Numerico)
            .Columns.Add("CODIGO")
            .Columns.Add("DESCRIPCION")
            AgregaColumna(dt, "COSTO", TipoDato.Numerico)
            AgregaColumna(dt, "%DESCTO", TipoDato.Numerico)
            AgregaColumna(dt, "%IEPS", TipoDato.Numerico)
            AgregaColumna(dt, "%IVA", TipoDato.Numerico)
            AgregaColumna(dt, "SUBTOTAL", TipoDato.Numerico)
            AgregaColumna(dt, "DESCUENTO", TipoDato.Numerico)
            AgregaColumna(dt, "IEPS", TipoDato.Numerico)
            AgregaColumna(dt, "IVA", TipoDato.Numerico)
            AgregaColumna(dt, "TOTAL", TipoDato.Numerico)
        End With
        For Each dRow In dtM.Rows
            SQL = "SELECT UMEDIDA, P_IVA, P_IEPS, DESCRIPCION FROM INVENTARIO WHERE CODIGO='" & Replace(dRow("CODIGO") & "", "'", "''") & "'"
            dtAux = cn.LeerSQL(SQL, cnn2)
            If dtAux.Rows.Count > 0 Then 'Si se encontró en el inventario..
                Rn = dt.NewRow
                Rn("UMED") = dtAux(0)("UMEDIDA")
                Rn("CANTIDAD") = dRow("CANTIDAD")
                Rn("CODIGO") = dRow("CODIGO")
                Rn("DESCRIPCION") = dtAux(0)("DESCRIPCION")
                Rn("COSTO") = dRow("COSTO_PRECIO")
                PrecioSinIva = dRow("COSTO_PRECIO") / (1 + (dtAux(0)("P_IVA") / 100))
                Rn("%DESCTO") = 0
                Rn("%IEPS") = dtAux(0)("P_IEPS")
                Rn("%IVA") = dtAux(0)("P_IVA")
                Rn("SUBTOTAL") = dRow("CANTIDAD") * PrecioSinIva
                Rn("DESCUENTO") = 0
                Rn("IEPS") = 0
                Rn("TOTAL") = dRow("CANTIDAD") * dRow("COSTO_PRECIO")
                Rn("IVA") = Rn("TOTAL") - Rn("SUBTOTAL")
                dt.Rows.Add(Rn)
            End If
        Next
        cnn2.Close()
        ' Clearing the data source and columns before rebinding replaces every existing row and
        ' column with the imported table. The grid is then locked to programmatic edits with no
        ' user adds or deletes.
        With Grid
            .DataSource = Nothing
            .Columns.Clear()
            Editar = True
            .DataSource = dt
            .Refresh()
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With
        Totales()
    End Sub

    ''' <summary>
    ''' Reloads a whole stored document: header fields come from the first row of the XML's first
    ''' table and lines from its second table. Amounts are copied as stored, without Calculos, into
    ''' untyped columns, and most header inputs are disabled.
    ''' </summary>
    Private Sub Importar(ByVal Archivo As String)
        btnExcel.Visible = False
        CancelButton = btnCerrar

        txtFolio.Enabled = False
        txtTotal.Enabled = False

        Dim dts As New DataSet
        dts.ReadXml(Archivo)
        Dim dtE As DataTable = dts.Tables(0)
        Dim dtD As DataTable = dts.Tables(1)
        Dim Rn As DataRow

        Dim Prd As DataRow

        ' Only the first header row is used, and any further rows in that table are ignored.
        Rn = dtE(0)
        ID = Rn("ID")
        strTipo = Rn("TIPO")
        txtFecha.Fecha = Rn("FECHA")
        txtFecha.Enabled = False
        txtProveedor.Texto = Rn("PROVEEDOR")
        txtProveedor.Enabled = False

        Dim cProd As New clsProcedures.clsProcedures
        ' The file holds only the supplier code, so the display name is fetched from the supplier
        ' records.
        Prd = cProd.BuscaProveedor(txtProveedor.Texto, "NOMBRE", "", "", "", "")
        txtNombreProveedor.Texto = Prd("NOMBRE")
        cProd = Nothing

        Abonos = Rn("ABONOS")
        txtFechaVencimiento.Fecha = Rn("FECHAV")
        txtFechaVencimiento.Enabled = False
        txtDiasCredito.Visible = False
        lblDiasCredito.Visible = False
        txtUsuario.Texto = Rn("USUARIO")
        txtFolio.Texto = Rn("FOLIO")
        txtTotal.Valor = Rn("TOTAL")
        txtObservaciones.Text = Rn("OBSERVACIONES")
        txtObservaciones.Enabled = False
        txtUsuario.Texto = Rn("USUARIO")
        txtReferencia.Enabled = False
        txtReferencia.Texto = Rn("REFERENCIA_PROV")

        Dim dt As New DataTable
        With dt
            .Columns.Add("RENGLON")
            .Columns.Add("UMED")
            .Columns.Add("CANTIDAD")
            .Columns.Add("CODIGO")
            .Columns.Add("DESCRIPCION")
            .Columns.Add("COSTO")
            .Columns.Add("%DESCTO")
            .Columns.Add("%IEPS")
            .Columns.Add("%IVA")
            .Columns.Add("SUBTOTAL")
            .Columns.Add("DESCUENTO")
            .Columns.Add("IEPS")
            .Columns.Add("IVA")
            .Columns.Add("TOTAL")
        End With
        For Each Rn In dtD.Rows
            Prd = dt.NewRow
            Prd("UMED") = Rn("UMEDIDA")
            Prd("CANTIDAD") = Rn("CANTIDAD")
            Prd("CODIGO") = Rn("CODIGO")
            Prd("DESCRIPCION") = Rn("DESCRIPCION")
            Prd("COSTO") = Rn("COSTO")
            Prd("%DESCTO") = Rn("DESCUENTO_PORC")
            Prd("%IEPS") = Rn("IEPS_PORC")
            Prd("%IVA") = Rn("IVA_PORC")
            Prd("SUBTOTAL") = Rn("SUBTOTAL_ANTES_DESC")
            Prd("DESCUENTO") = Rn("DESCUENTO")
            Prd("IEPS") = Rn("IEPS")
            Prd("IVA") = Rn("IVA")
            Prd("TOTAL") = Rn("TOTAL")
            dt.Rows.Add(Prd)
        Next
        With Grid
            .DataSource = Nothing
            .Columns.Clear()
            .DataSource = dt
            .Refresh()
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With

        ' Whether the cancel button shows depends on the form's Cancelar setting.
        btnCancelar.Visible = Cancelar

        With Grid
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
        End With

        Mensaje.Mensaje("Documento modelo cargado con éxito.", "", True, False, True)
    End Sub

    Private Sub btnExcek_Click(sender As Object, e As EventArgs) Handles btnExcel.Click
        Dim f As Object = Tardio("clsProcesosAlmacen.frmImportarExcel")
        ' The enum value is resolved by name through TardioEnum, because the importer's type is
        ' only known at run time.
        f.TipoDocto = TardioEnum("clsProcesosAlmacen.frmImportarExcel+famCompras", "Compras")
        f.ShowDialog() : f = Nothing
    End Sub

    Private Sub cboElaboracion_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboElaboracion.SelectedIndexChanged
        ' Only option index 1 shows the reference picker. Any other choice hides it and clears its
        ' text so no stale reference remains.
        If cboElaboracion.SelectedIndex = 1 Then
            txtDoctoReferencia.Visible = True
            lblReferencia.Visible = True
        Else
            txtDoctoReferencia.Visible = False
            txtDoctoReferencia.Texto = ""
            lblReferencia.Visible = False
        End If
    End Sub

    Private Sub btnHistory_Click(sender As Object, e As EventArgs) Handles btnHistory.Click
        Dim f As New clsCxP.clsCxP
        ' The movement history is looked up by "series-folio", the same format written into the
        ' reference field, together with the supplier code.
        f.DetalleMovimientos(txtSerie.Texto & "-" & txtFolio.Texto, txtProveedor.Texto)
        f = Nothing
    End Sub

    Private Sub tmrInicio_Tick(sender As Object, e As EventArgs) Handles tmrInicio.Tick
        ' The timer is one-shot: it disables itself on its first tick and then puts focus on the
        ' date.
        tmrInicio.Enabled = False
        txtFecha.Enfoca()
    End Sub

    Private Sub txtDiasCredito_Load(sender As Object, e As EventArgs) Handles txtDiasCredito.Load

    End Sub

    Private Sub txtDoctoReferencia_Load(sender As Object, e As EventArgs) Handles txtDoctoReferencia.Load

    End Sub

    Private Sub txtFechaVencimiento_Load(sender As Object, e As EventArgs) Handles txtFechaVencimiento.Load

    End Sub

    Private Sub txtProveedor_Load(sender As Object, e As EventArgs) Handles txtProveedor.Load

    End Sub

    Private Sub Grid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub

    Private Sub lblAfectoCxP_Click(sender As Object, e As EventArgs) Handles lblAfectoCxP.Click

    End Sub

    Private Sub txtReferencia_Avanza() Handles txtReferencia.Avanza
        ' The target cell (row 0, CANTIDAD column) and the edit flag are stored in form fields
        ' before tmrPosicionar is enabled.
        Renglon = 0
        Columna = Grid.Columns("CANTIDAD").Index
        Grid.Focus()
        IniciarEdicion = True
        tmrPosicionar.Enabled = True
    End Sub

    Private Sub txtDescuentoGeneral_txtGotFocus() Handles txtDescuentoGeneral.txtGotFocus
        ' The value on entry is recorded so the lost-focus handler can tell whether it changed.
        DesctoAnterior = txtDescuentoGeneral.Valor
    End Sub

    Private Sub txtDescuentoGeneral_txtLostFocus() Handles txtDescuentoGeneral.txtLostFocus
        ' Costs are reapplied only when the general discount differs from its value on entry, so
        ' tabbing through unchanged triggers no recalculation.
        If txtDescuentoGeneral.Valor <> DesctoAnterior Then
            CambiaCostos(True)
        End If
    End Sub

End Class
