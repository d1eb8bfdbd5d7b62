' Handles secondary events of the inventory item form: a running kardex balance, lookup dialogs,
' reloading pick lists from the database, the combo-product layout toggle and the price
' calculator. Price data flows from cboClasPrecios, whose selection fills the percentages txtUtil1
' to txtUtil8, into btnCalcular_Click, which applies them to the chosen cost base to fill
' txtPrecio1 to txtPrecio8 and then calls UtilReal to show each price's real margin. The
' PIVOTE_IMPUESTOS and SINIVA settings in Conf.ini decide whether the pivot cost carries taxes,
' and the txtCtoPivote focus handlers convert between the taxed and untaxed forms. Stock movements
' and adjustments go through a late-bound object from Tardio and reload the form through
' CargarValores when they return True.
Imports System.Data
Imports System.Data.SqlClient
Imports clsConexiones.clsConexiones
Imports clsProveedores.clsProveedores
Imports clsProcesosInventario.clsProcesosInventario

Partial Public Class frmInventarioComanda
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Shows the stock balance at the entered row by summing CANTIDAD from the first row through that
  ''' row inclusive. Null cells are skipped and Val converts the rest, so quantities 10, -3 and 5
  ''' give 12 when row 2 is entered.
  ''' </summary>
  Private Sub gridKardex_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridKardex.RowEnter
    Dim lCantidad As Double
    Dim lFila As Integer
    Dim lTope As Integer
    Dim I As Integer

    lFila = e.RowIndex
    lTope = 0
    For I = lTope To lFila
      If gridKardex(gridKardex.Columns("CANTIDAD").Index, I).Value Is DBNull.Value Then
      Else
        lCantidad = lCantidad + Val(gridKardex(gridKardex.Columns("CANTIDAD").Index, I).Value)

      End If
    Next
    txtExistenciaKardex.Texto = lCantidad

  End Sub

  Private Sub txtCodigo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigo.Load

  End Sub

  ''' <summary>
  ''' lForma is typed Object, so Mostrar, OK and Clave are resolved at run time. The key is copied
  ''' only when OK is True, and focus returns to the supplier box either way.
  ''' </summary>
  Private Sub txtProveedor_btnClick() Handles txtProveedor.btnClick
    Dim lForma As Object = Tardio("clsProveedores.clsProveedores")

    With lForma
      .Mostrar()

      If .OK = True Then
        txtProveedor.Texto = .Clave
      End If
    End With
    lForma = Nothing
    txtProveedor.Enfoca()
  End Sub

  Private Sub txtProveedor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProveedor.Load

  End Sub

  ''' <summary>
  ''' Rebuilds the policy list from POLITICAS. The current text is captured before the rebuild
  ''' because each SelectedIndex = 0 below replaces the combo's text with the first item; the
  ''' captured text is then passed to BuscaEnCombo. If the connection fails the list is left
  ''' untouched.
  ''' </summary>
  Private Sub btnRefreshPoli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshPoli.Click

    Dim lcn As New SqlConnection
    Dim lConetion As New clsConexiones.clsConexiones
    Dim lComand As SqlCommand
    Dim lrd As SqlDataReader
    Dim lP As String
    Dim lq As String

    If lConetion.Conexion(lcn) = False Then
      MsgBox("No se pudo establecer conexión")
      Exit Sub
    End If
    lConetion = Nothing
    lq = "SELECT CLAVE FROM POLITICAS ORDER BY CLAVE"

    lComand = New SqlCommand(lq, lcn)
    lrd = lComand.ExecuteReader
    lP = cboPolitica.Text
    cboPolitica.Items.Clear()
    Do While lrd.Read
      ' Null keys are skipped, and an empty result leaves the combo with no items.
      If lrd.Item(0) Is DBNull.Value Then
      Else
        cboPolitica.Items.Add(lrd.Item(0))
        cboPolitica.SelectedIndex = 0
      End If
    Loop

    BuscaEnCombo(cboPolitica, lP)
    lrd.Close()
    lcn.Close()
  End Sub

  Private Sub btnAyuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAyuda.Click
    Call AyudaF1("http://ayuda.example/2013/10/campos-del-catalogo-de-inventario.html")
  End Sub

  ''' <summary>
  ''' Checking switches the item to combo mode: the general and cost groups are hidden and GridCombo
  ''' takes their place, sized to the price group. The unit is fixed at index 10, only the sale unit
  ''' stays checked, and taxes and all eight prices are forced to zero and disabled. Unchecking
  ''' shows the groups again, re-enables the unit and tax controls, checks chkBase and resets the
  ''' unit to index 0.
  ''' </summary>
  Private Sub chkCombo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCombo.CheckedChanged


    If chkCombo.Checked = True Then
      groupGenerales.Visible = False
      groupCostos.Visible = False
      lblPromocion.Visible = False
      cboPolitica.Visible = False
      btnRefreshPoli.Visible = False

      GridCombo.Top = groupGenerales.Top
      GridCombo.Height = groupPrecios.Height
      GridCombo.Visible = True
      cboUmedida.SelectedIndex = 10
      cboUmedida.Enabled = False
      chkBase.Enabled = False
      chkBase.Checked = False
      chkUCompra.Enabled = False
      chkUCompra.Checked = False
      chkUVenta.Enabled = False
      chkUVenta.Checked = True
      lblIVA.Enabled = False
      txtIVA.Enabled = False
      txtIVA.Valor = 0
      lblIEPS.Enabled = False
      txtIEPS.Enabled = False
      txtIEPS.Valor = 0
      txtPrecio1.Enabled = False
      txtPrecio1.Valor = 0
      txtPrecio2.Enabled = False
      txtPrecio2.Valor = 0
      txtPrecio3.Enabled = False
      txtPrecio3.Valor = 0
      txtPrecio4.Enabled = False
      txtPrecio4.Valor = 0
      txtPrecio5.Enabled = False
      txtPrecio5.Valor = 0
      txtPrecio6.Enabled = False
      txtPrecio6.Valor = 0
      txtPrecio7.Enabled = False
      txtPrecio7.Valor = 0
      txtPrecio8.Enabled = False
      txtPrecio8.Valor = 0
    Else
      GridCombo.Visible = False
      groupGenerales.Visible = True
      groupCostos.Visible = True
      lblPromocion.Visible = True
      cboPolitica.Visible = True
      btnRefreshPoli.Visible = True

      chkBase.Enabled = True
      chkBase.Checked = True
      chkUCompra.Enabled = True
      chkUCompra.Enabled = True
      chkUVenta.Enabled = True
      lblIVA.Enabled = True
      txtIVA.Enabled = True
      lblIEPS.Enabled = True
      txtIEPS.Enabled = True
      cboUmedida.SelectedIndex = 0
      cboUmedida.Enabled = True

    End If
  End Sub

  ''' <summary>
  ''' Same pattern as btnRefreshPoli_Click, but the list is the distinct non-null locations already
  ''' used in INVENTARIO, so a new location appears only after an item that uses it is saved.
  ''' </summary>
  Private Sub btnRefreschUbicacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreschUbicacion.Click

    Dim lcn As New SqlConnection
    Dim lConetion As New clsConexiones.clsConexiones
    Dim lComand As SqlCommand
    Dim lrd As SqlDataReader
    Dim lP As String
    Dim lq As String

    If lConetion.Conexion(lcn) = False Then
      MsgBox("No se pudo establecer conexión")
      Exit Sub
    End If
    lConetion = Nothing
    lq = "SELECT DISTINCT(UBICACION) FROM INVENTARIO ORDER BY UBICACION"

    lComand = New SqlCommand(lq, lcn)
    lrd = lComand.ExecuteReader
    lP = cboUbicacion.Text
    cboUbicacion.Items.Clear()
    Do While lrd.Read
      If lrd.Item(0) Is DBNull.Value Then
      Else
        cboUbicacion.Items.Add(lrd.Item(0))
        cboUbicacion.SelectedIndex = 0
      End If
    Loop

    BuscaEnCombo(cboUbicacion, lP)
    lrd.Close()
    lcn.Close()
  End Sub

  ''' <summary>
  ''' Same pattern as btnRefreshPoli_Click, using the distinct non-null classifications already
  ''' stored in INVENTARIO.
  ''' </summary>
  Private Sub btnRefreshClasificacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshClasificacion.Click
    Dim lcn As New SqlConnection
    Dim lConetion As New clsConexiones.clsConexiones
    Dim lComand As SqlCommand
    Dim lrd As SqlDataReader
    Dim lP As String
    Dim lq As String

    If lConetion.Conexion(lcn) = False Then
      MsgBox("No se pudo establecer conexión")
      Exit Sub
    End If
    lConetion = Nothing
    lq = "SELECT DISTINCT(CLASIFICACION) FROM INVENTARIO ORDER BY CLASIFICACION"

    lComand = New SqlCommand(lq, lcn)
    lrd = lComand.ExecuteReader
    lP = cboClasificacion.Text
    cboClasificacion.Items.Clear()
    Do While lrd.Read
      If lrd.Item(0) Is DBNull.Value Then
      Else
        cboClasificacion.Items.Add(lrd.Item(0))
        cboClasificacion.SelectedIndex = 0
      End If
    Loop

    BuscaEnCombo(cboClasificacion, lP)
    lrd.Close()
    lcn.Close()

  End Sub

  ''' <summary>
  ''' Loads the pricing schemes from ESQ_UTILIDADES, running the same query as btnClasPrecios_Click.
  ''' </summary>
  Private Sub CargaEsquemas()
    Dim lcn As New SqlConnection
    Dim lConetion As New clsConexiones.clsConexiones
    Dim lComand As SqlCommand
    Dim lrd As SqlDataReader
    Dim lP As String
    Dim lq As String

    If lConetion.Conexion(lcn) = False Then
      MsgBox("No se pudo establecer conexión")
      Exit Sub
    End If
    lConetion = Nothing
    lq = "SELECT ESQUEMA FROM ESQ_UTILIDADES ORDER BY ESQUEMA"

    lComand = New SqlCommand(lq, lcn)
    lrd = lComand.ExecuteReader
    lP = cboClasPrecios.Text
    cboClasPrecios.Items.Clear()
    Do While lrd.Read
      If lrd.Item(0) Is DBNull.Value Then
      Else
        cboClasPrecios.Items.Add(lrd.Item(0))
        ' Moving the selection from -1 to 0 on the first item raises
        ' cboClasPrecios_SelectedIndexChanged, which fills the utility boxes for that scheme;
        ' later assignments leave the index at 0 and raise nothing.
        cboClasPrecios.SelectedIndex = 0
      End If
    Loop

    BuscaEnCombo(cboClasPrecios, lP)
    lrd.Close()
    lcn.Close()
  End Sub

  ''' <summary>
  ''' Reloads the scheme list after schemes are edited, keeping the previous text through
  ''' BuscaEnCombo as in CargaEsquemas.
  ''' </summary>
  Private Sub btnClasPrecios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClasPrecios.Click
    Dim lcn As New SqlConnection
    Dim lConetion As New clsConexiones.clsConexiones
    Dim lComand As SqlCommand
    Dim lrd As SqlDataReader
    Dim lP As String
    Dim lq As String

    If lConetion.Conexion(lcn) = False Then
      MsgBox("No se pudo establecer conexión")
      Exit Sub
    End If
    lConetion = Nothing
    lq = "SELECT ESQUEMA FROM ESQ_UTILIDADES ORDER BY ESQUEMA"

    lComand = New SqlCommand(lq, lcn)
    lrd = lComand.ExecuteReader
    lP = cboClasPrecios.Text
    cboClasPrecios.Items.Clear()
    Do While lrd.Read
      If lrd.Item(0) Is DBNull.Value Then
      Else
        cboClasPrecios.Items.Add(lrd.Item(0))
        cboClasPrecios.SelectedIndex = 0
      End If
    Loop

    BuscaEnCombo(cboClasPrecios, lP)
    lrd.Close()
    lcn.Close()
  End Sub

  ''' <summary>
  ''' Existence is visible only for stocked items. The adjustment and entry/exit buttons follow the
  ''' check only while Editar is True; otherwise their state is left as it was.
  ''' </summary>
  Private Sub chkInventariable_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInventariable.CheckedChanged
    If chkInventariable.Checked = True Then
      lblExistencia.Visible = True
      txtExistencia.Visible = True
      If Editar = True Then
        cmdAjuste.Enabled = True
        cmdEntSal.Enabled = True

      End If
    Else
      lblExistencia.Visible = False
      txtExistencia.Visible = False
      If Editar = True Then
        cmdAjuste.Enabled = False
        cmdEntSal.Enabled = False
      End If

    End If
  End Sub

  ''' <summary>
  ''' Looks up the selected scheme by name, with single quotes doubled for the SQL literal, and
  ''' copies PRECIO1 to PRECIO8 of the first matching row into the utility percentages. With no
  ''' match all eight become 0, which btnCalcular_Click later treats as -100.
  ''' </summary>
  Private Sub cboClasPrecios_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboClasPrecios.SelectedIndexChanged
    Dim Conn As New clsConexiones.clsConexiones
    Dim DT As New DataTable
    Dim DR As DataRow
    Dim cn As SqlConnection

    cn = New SqlConnection
    Conn.Conexion(cn)
    DT = Conn.LeerSQL("Select * FROM ESQ_UTILIDADES WHERE ESQUEMA ='" & Replace(cboClasPrecios.Text, "'", "''") & "'", cn)
    cn.Close()


    If DT.Rows.Count > 0 Then
      DR = DT.Rows(0)
      txtUtil1.Valor = DR("PRECIO1")
      txtUtil2.Valor = DR("PRECIO2")
      txtUtil3.Valor = DR("PRECIO3")
      txtUtil4.Valor = DR("PRECIO4")
      txtUtil5.Valor = DR("PRECIO5")
      txtUtil6.Valor = DR("PRECIO6")
      txtUtil7.Valor = DR("PRECIO7")
      txtUtil8.Valor = DR("PRECIO8")
    Else
      txtUtil1.Valor = 0
      txtUtil2.Valor = 0
      txtUtil3.Valor = 0
      txtUtil4.Valor = 0
      txtUtil5.Valor = 0
      txtUtil6.Valor = 0
      txtUtil7.Valor = 0
      txtUtil8.Valor = 0
    End If
  End Sub

  ''' <summary>
  ''' Computes each checked price as base times (1 + utility / 100), rounded to the DECIMALES
  ''' setting, which defaults to 1. With base 10.37 and utility 25 the price is 12.9625, shown as
  ''' 13.0. Unchecked prices keep their current value.
  ''' </summary>
  Private Sub btnCalcular_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCalcular.Click
    Dim lDecimales As Integer
    Dim lBase, lIEPS, lIVA As Double
    Dim lUtil1, lUtil2, lUtil3 As Double
    Dim lUtil4, lUtil5, lUtil6 As Double
    Dim lUtil7, lUtil8 As Double
    Dim lGartevik As Boolean
    Dim lDalvenia As Boolean
    Dim lSinIVA As Boolean
    lDecimales = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 1)

    lUtil1 = txtUtil1.Valor
    lUtil2 = txtUtil2.Valor
    lUtil3 = txtUtil3.Valor
    lUtil4 = txtUtil4.Valor
    lUtil5 = txtUtil5.Valor
    lUtil6 = txtUtil6.Valor
    lUtil7 = txtUtil7.Valor
    lUtil8 = txtUtil8.Valor
    ' A zero utility becomes -100, so its price works out to base times 0, that is 0, rather than
    ' the bare cost.
    If lUtil1 = 0 Then lUtil1 = -100
    If lUtil2 = 0 Then lUtil2 = -100
    If lUtil3 = 0 Then lUtil3 = -100
    If lUtil4 = 0 Then lUtil4 = -100
    If lUtil5 = 0 Then lUtil5 = -100
    If lUtil6 = 0 Then lUtil6 = -100
    If lUtil7 = 0 Then lUtil7 = -100
    If lUtil8 = 0 Then lUtil8 = -100

    lIVA = 0
    lIEPS = 0

    lIEPS = txtIEPS.Valor
    lIVA = txtIVA.Valor

    ' The base is the average, last or pivot cost, by whichever option is checked. If none is
    ' checked it stays 0 and every computed price is 0.
    If radCtoPromedio.Checked = True Then
      lBase = txtCtoProm.Valor
      lBase = lBase
    ElseIf radUltCto.Checked = True Then
      lBase = txtUltCto.Valor
      lBase = lBase
    ElseIf radCtoPivote.Checked = True Then
      lBase = txtCtoPivote.Valor
      ' With PIVOTE_IMPUESTOS on and SINIVA off, taxes are compounded onto the pivot cost before
      ' markup: 100 with IEPS 8 and IVA 16 becomes 100 × 1.08 × 1.16 = 125.28. UtilReal repeats
      ' this exact rule, so the two must change together.
      lDalvenia = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PIVOTE_IMPUESTOS", False)
      If lDalvenia = True Then
        lSinIVA = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINIVA", False)
        If lSinIVA = False Then
          lBase = lBase * (1 + lIEPS / 100) * (1 + lIVA / 100)
        End If
      End If
    End If

    If chkUtil1.Checked = True Then
      txtPrecio1.Valor = Math.Round(lBase * (1 + lUtil1 / 100), lDecimales)
    End If

    If chkUtil2.Checked = True Then
      txtPrecio2.Valor = Math.Round(lBase * (1 + lUtil2 / 100), lDecimales)
    End If

    If chkUtil3.Checked = True Then
      txtPrecio3.Valor = Math.Round(lBase * (1 + lUtil3 / 100), lDecimales)
    End If

    If chkUtil4.Checked = True Then
      txtPrecio4.Valor = Math.Round(lBase * (1 + lUtil4 / 100), lDecimales)
    End If

    If chkUtil5.Checked = True Then
      txtPrecio5.Valor = Math.Round(lBase * (1 + lUtil5 / 100), lDecimales)
    End If

    If chkUtil6.Checked = True Then
      txtPrecio6.Valor = Math.Round(lBase * (1 + lUtil6 / 100), lDecimales)
    End If

    If chkUtil7.Checked = True Then
      txtPrecio7.Valor = Math.Round(lBase * (1 + lUtil7 / 100), lDecimales)
    End If

    If chkUtil8.Checked = True Then
      txtPrecio8.Valor = Math.Round(lBase * (1 + lUtil8 / 100), lDecimales)
    End If

    ' When PRECIO1_PROMEDIO is set, price 1 is overwritten with the average cost whatever the
    ' base, check box or utility.
    lGartevik = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PRECIO1_PROMEDIO", False)
    If lGartevik = True Then
      txtPrecio1.Valor = txtCtoProm.Valor
    End If

    ' Margins are recomputed from the final prices, including the price 1 override.
    UtilReal()
  End Sub

  ''' <summary>
  ''' Shows the margin of each price as a share of the price, not of the cost: price 65 over base 50
  ''' gives (15 / 65) × 100 = 23.08, not the 30 percent markup. The base is derived exactly as in
  ''' btnCalcular_Click.
  ''' </summary>
  Private Sub UtilReal()
    Dim lDiferencia As Double
    Dim lBase, lIEPS, lIVA As Double

    lIVA = 0
    lIEPS = 0

    lIEPS = txtIEPS.Valor
    lIVA = txtIVA.Valor

    If radCtoPromedio.Checked = True Then
      lBase = txtCtoProm.Valor
      lBase = lBase
    ElseIf radUltCto.Checked = True Then
      lBase = txtUltCto.Valor
      lBase = lBase
    ElseIf radCtoPivote.Checked = True Then
      lBase = txtCtoPivote.Valor
      Dim lDalvenia As Boolean
      Dim lSinIVA As Boolean

      lDalvenia = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PIVOTE_IMPUESTOS", False)
      If lDalvenia = True Then
        lSinIVA = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINIVA", False)
        If lSinIVA = False Then
          lBase = lBase * (1 + lIEPS / 100) * (1 + lIVA / 100)
        End If
      End If
    End If

    ' Prices of zero or below show "0", which also avoids dividing by zero.
    If txtPrecio1.Valor > 0 Then
      lDiferencia = (txtPrecio1.Valor - lBase)
      lblReal1.Text = Math.Round((lDiferencia / txtPrecio1.Valor) * 100, 2)
    Else
      lblReal1.Text = "0"
    End If

    If txtPrecio2.Valor > 0 Then
      lDiferencia = (txtPrecio2.Valor - lBase)
      lblReal2.Text = Math.Round((lDiferencia / txtPrecio2.Valor) * 100, 2)
    Else
      lblReal2.Text = "0"
    End If
    If txtPrecio3.Valor > 0 Then
      lDiferencia = (txtPrecio3.Valor - lBase)
      lblReal3.Text = Math.Round((lDiferencia / txtPrecio3.Valor) * 100, 2)
    Else
      lblReal3.Text = "0"
    End If
    If txtPrecio4.Valor > 0 Then
      lDiferencia = (txtPrecio4.Valor - lBase)
      lblReal4.Text = Math.Round((lDiferencia / txtPrecio4.Valor) * 100, 2)
    Else
      lblReal4.Text = "0"
    End If
    If txtPrecio5.Valor > 0 Then
      lDiferencia = (txtPrecio5.Valor - lBase)
      lblReal5.Text = Math.Round((lDiferencia / txtPrecio5.Valor) * 100, 2)
    Else
      lblReal5.Text = "0"
    End If
    If txtPrecio6.Valor > 0 Then
      lDiferencia = (txtPrecio6.Valor - lBase)
      lblReal6.Text = Math.Round((lDiferencia / txtPrecio6.Valor) * 100, 2)
    Else
      lblReal6.Text = "0"
    End If
    If txtPrecio7.Valor > 0 Then
      lDiferencia = (txtPrecio7.Valor - lBase)
      lblReal7.Text = Math.Round((lDiferencia / txtPrecio7.Valor) * 100, 2)
    Else
      lblReal7.Text = "0"
    End If
    If txtPrecio8.Valor > 0 Then
      lDiferencia = (txtPrecio8.Valor - lBase)
      lblReal8.Text = Math.Round((lDiferencia / txtPrecio8.Valor) * 100, 2)
    Else
      lblReal8.Text = "0"
    End If

  End Sub

  Private Sub txtCtoPivote_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCtoPivote.Load

  End Sub

  ''' <summary>
  ''' With PIVOTE_IMPUESTOS and SINIVA both on, the pivot cost is held with taxes but edited without
  ''' them: on entry both taxes are divided out, so 125.28 with IEPS 8 and IVA 16 shows as 100.
  ''' txtCtoPivote_txtLostFocus adds them back, so changing either tax while this box has focus
  ''' changes the stored value.
  ''' </summary>
  Private Sub txtCtoPivote_txtGotFocus() Handles txtCtoPivote.txtGotFocus
    Dim lDalvenia As Boolean
    Dim lSinIVA As Boolean

    lDalvenia = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PIVOTE_IMPUESTOS", False)
    lSinIVA = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINIVA", False)

    If lDalvenia = False Then
      Exit Sub
    Else
      If lSinIVA = True Then
        txtCtoPivote.Valor = txtCtoPivote.Valor / (1 + txtIEPS.Valor / 100) / (1 + txtIVA.Valor / 100)
      End If

    End If

  End Sub

  ''' <summary>
  ''' Reverses the division done on focus, then copies the result to txtCtoPivote2. The copy happens
  ''' whenever PIVOTE_IMPUESTOS is on, even when SINIVA is off and no conversion was done.
  ''' </summary>
  Private Sub txtCtoPivote_txtLostFocus() Handles txtCtoPivote.txtLostFocus
    Dim lDalvenia As Boolean
    Dim lSinIVA As Boolean

    lDalvenia = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PIVOTE_IMPUESTOS", False)
    If lDalvenia = False Then
      Exit Sub
    Else
      lSinIVA = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "SINIVA", False)
      If lSinIVA = True Then
        txtCtoPivote.Valor = txtCtoPivote.Valor * (1 + txtIEPS.Valor / 100) * (1 + txtIVA.Valor / 100)
      End If
      txtCtoPivote2.Valor = txtCtoPivote.Valor
    End If
  End Sub

  ''' <summary>
  ''' Records a stock entry or exit through the late-bound EntradaSalida. The cost passed is the
  ''' average cost when gloPromedio is True, otherwise the pivot cost, and the form reloads only
  ''' when the call returns True.
  ''' </summary>
  Private Sub cmdEntSal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEntSal.Click
    Dim lForma As Object = Tardio("clsProcesosInventario.clsProcesosInventario")

    Dim lRes As Boolean
    If gloPromedio = True Then
      lRes = lForma.EntradaSalida(txtCodigo.Texto, txtDescripcion.Texto, txtCtoProm.Valor)
    Else
      lRes = lForma.EntradaSalida(txtCodigo.Texto, txtDescripcion.Texto, txtCtoPivote.Valor)
    End If
    If lRes = True Then
      CargarValores()
    End If
  End Sub

  Private Sub gridAlternos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gridAlternos.KeyDown
    Dim lAlterno As String

    ' F8 deletes the current alternate code, matched on both the item code and the alternate code
    ' with single quotes doubled. Nothing happens unless the grid holds more than one row.
    If e.KeyCode = Keys.F8 Then
      Try

        If gridAlternos.Rows.Count > 1 Then
          lAlterno = gridAlternos(gridAlternos.Columns("CODALTERNO").Index, gridAlternos.CurrentRow.Index).Value
          Dim Conn As New clsConexiones.clsConexiones
          Dim cn As SqlConnection
          cn = New SqlConnection

          Conn.Conexion(cn)
          Conn.EjecutaSQL("DELETE FROM ALTERNOS WHERE CODIGO='" & Replace(txtCodigo.Texto, "'", "''") & "' AND CODALTERNO='" & Replace(lAlterno, "'", "''") & "'", cn)
          cn.Close()

          ' The grid row is removed only after the DELETE call returns. Any exception ends the
          ' handler with a message.
          gridAlternos.Rows.Remove(gridAlternos.CurrentRow)
        End If
      Catch ex As Exception
        MsgBox(ex.Message)
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Acts only when the text is exactly 10 characters long. A backspace (Chr(8)) exits with the key
  ''' left unhandled.
  ''' </summary>
  Private Sub cboLinea_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboLinea.KeyPress
    If Len(cboLinea.Text) = 10 Then
      Select Case e.KeyChar
        Case Chr(8)
          e.Handled = False
          Exit Sub
        Case Else
      End Select
      e.Handled = True
      e.KeyChar = ""
      e.Handled = False
    End If
  End Sub

  ''' <summary>
  ''' Same handling as cboLinea_KeyPress, applied to the brand combo.
  ''' </summary>
  Private Sub cboMarca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboMarca.KeyPress
    If Len(cboMarca.Text) = 10 Then
      Select Case e.KeyChar
        Case Chr(8)
          e.Handled = False
          Exit Sub
        Case Else
      End Select
      e.Handled = True
      e.KeyChar = ""
      e.Handled = False
    End If
  End Sub

  ''' <summary>
  ''' Same handling as cboLinea_KeyPress, applied to the location combo.
  ''' </summary>
  Private Sub cboUbicacion_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboUbicacion.KeyPress
    If Len(cboUbicacion.Text) = 10 Then
      Select Case e.KeyChar
        Case Chr(8)
          e.Handled = False
          Exit Sub
        Case Else
      End Select
      e.Handled = True
      e.KeyChar = ""
      e.Handled = False
    End If

  End Sub

  ''' <summary>
  ''' The schemes window opens modeless, so Show returns at once and cboClasPrecios is not reloaded
  ''' here; btnClasPrecios_Click refreshes the list.
  ''' </summary>
  Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
    Dim frm As New frmVerEsquemas
    With frm

      .Show()
    End With
  End Sub

  ''' <summary>
  ''' Mirrors cmdEntSal_Click but calls the late-bound Ajuste, using the same cost choice by
  ''' gloPromedio and the same reload only when the call returns True.
  ''' </summary>
  Private Sub cmdAjuste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAjuste.Click
    Dim lForma As Object = Tardio("clsProcesosInventario.clsProcesosInventario")

    Dim lRes As Boolean
    If gloPromedio = True Then
      lRes = lForma.Ajuste(txtCodigo.Texto, txtDescripcion.Texto, txtCtoProm.Valor)

    Else
      lRes = lForma.Ajuste(txtCodigo.Texto, txtDescripcion.Texto, txtCtoPivote.Valor)
    End If

    If lRes = True Then
      CargarValores()
    End If
  End Sub

End Class
