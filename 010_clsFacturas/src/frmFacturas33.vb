' Drives the line-item grid of the invoice form: it decides which cells may enter edit mode,
' filters keystrokes in the editing text box, opens lookups from F2 and F4, and recomputes each
' row's amounts and the invoice totals. Grid_EditingControlShowing runs whenever a cell starts
' editing and attaches validar_Keypress and the cellTextBox key handler to the grid's editing
' control, so those handlers only act after it. Row amounts flow from Calculos or Calculos33 into
' the computed grid columns, then Totales sums them with the gridDescuento rows and applies
' retentions. When VenderAbajo is set, Totales also has RevisaPrecios flag rows sold below cost.
' Form-level fields such as Columna, Renglon, IniciarEdicion, ColorBase and the price-list fields
' carry positions and flags between handlers and timers.
Imports Newtonsoft.Json
Imports System.Math
Imports System.Data.SqlClient

Imports clsConexiones.clsConexiones
Imports ReportesImpresiones.Imprimir

Partial Public Class frmFacturas
  Inherits System.Windows.Forms.Form

#Region "CELLS"

  ''' <summary>
  ''' Refuses edit mode unless the column is open and the line is complete enough. Every branch only
  ''' sets e.Cancel to True and never back to False, so a refusal from the column gate at the top
  ''' still stands even when the row checks below would pass.
  ''' </summary>
  Private Sub Grid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Grid.CellBeginEdit
    Dim dblCantidad As Double, strCodigo As String
    Dim intCantidad As Integer, intCodigo As Integer
    Dim intDescripcion As Integer
    Dim intPrecio As Integer, intDescto As Integer
    Dim strDescripcion As String
    Dim strColumna As String

    '*** VAlidar datos a capturar previamente
    '*** REGLAS: 
    '*** 1. CANTIDAD DEBE DE SER MAYOR QUE 0
    '*** 2. Si la descripción está vacía, Capturará la CANTIDAD, CODIGO
    '*** 3. Si la descripción está vacía, Capturará el PRECIO, %DESCTO
    '*** 4. APARTIR DE QUE TECLEE LLAVE = 1, Coloca la leyenda

    With Grid
      strColumna = Grid.Columns(e.ColumnIndex).Name

      ' CANTIDAD and CODIGO always pass this first gate. The discount columns need
      ' CapturarDesctoPartidas, PRECIO needs MODIFICAR_PRECIOS and UMED always passes. An empty
      ' branch means the column is allowed, and every other column is refused.
      If strColumna <> "CANTIDAD" And strColumna <> "CODIGO" Then
        If CapturarDesctoPartidas And (strColumna = "%DESCTO" Or strColumna = "%DESCTO2" Or strColumna = "%DESCTO3") Then
        ElseIf MODIFICAR_PRECIOS And strColumna = "PRECIO" Then
        ElseIf strColumna = "UMED" Then
          'Quiere cambiar la UNIDAD MEDIDA
        Else
          e.Cancel = True
        End If
      End If


      ' Columns are located by name on each call, so each of these names must exist in the grid or
      ' the .Index access fails.
      intCantidad = Grid.Columns("CANTIDAD").Index
      intCodigo = Grid.Columns("CODIGO").Index
      intDescripcion = Grid.Columns("DESCRIPCION").Index
      intPrecio = Grid.Columns("PRECIO").Index
      intDescto = Grid.Columns("%DESCTO").Index

      ' Rows after the first are partly checked against the row above, which row 0 doesn't have;
      ' row 0 is handled in the Else branch. The current-row values read here are overwritten in
      ' the CANTIDAD branch, which uses the previous row instead.
      If e.RowIndex > 0 Then
        If Grid(intCantidad, e.RowIndex).Value Is DBNull.Value Or Grid(intCantidad, e.RowIndex).Value Is Nothing Then
          dblCantidad = 0
        Else
          dblCantidad = CDbl(Grid(intCantidad, e.RowIndex).Value)
        End If

        If Grid(intCodigo, e.RowIndex).Value Is DBNull.Value Or Grid(intCodigo, e.RowIndex).Value Is Nothing Then
          strCodigo = ""
        Else
          strCodigo = Grid(intCodigo, e.RowIndex).Value
        End If

        If Grid(intDescripcion, e.RowIndex).Value Is DBNull.Value Or Grid(intDescripcion, e.RowIndex).Value Is Nothing Then
          strDescripcion = ""
        Else
          strDescripcion = Grid(intDescripcion, e.RowIndex).Value
        End If

        If strColumna = "CANTIDAD" Then
          '*** Si cantidad es 0
          If Grid(intCantidad, e.RowIndex - 1).Value Is DBNull.Value Or Grid(intCantidad, e.RowIndex - 1).Value Is Nothing Then
            dblCantidad = 0
          Else
            dblCantidad = CDbl(Grid(intCantidad, e.RowIndex - 1).Value)
          End If

          If Grid(intCodigo, e.RowIndex - 1).Value Is DBNull.Value Or Grid(intCodigo, e.RowIndex - 1).Value Is Nothing Then
            strCodigo = ""
          Else
            strCodigo = Grid(intCodigo, e.RowIndex - 1).Value
          End If

          If Grid(intDescripcion, e.RowIndex - 1).Value Is DBNull.Value Or Grid(intDescripcion, e.RowIndex - 1).Value Is Nothing Then
            strDescripcion = ""
          Else
            strDescripcion = Grid(intDescripcion, e.RowIndex - 1).Value
          End If

          ' A new quantity can only be typed once the row above has a non-zero quantity and a
          ' description. For example, with row 3 still empty, starting to edit CANTIDAD on row 4
          ' is refused, which keeps lines filled in order.
          If dblCantidad = 0 Then
            e.Cancel = True
          ElseIf strDescripcion = "" Then
            e.Cancel = True
          End If


        ElseIf strColumna = "CODIGO" Then
          ' Editing CODIGO needs a quantity on this row and a description on the row above, so the
          ' quantity must be entered before the code.
          If Grid(intCantidad, e.RowIndex).Value Is DBNull.Value Or Grid(intCantidad, e.RowIndex).Value Is Nothing Then
            dblCantidad = 0
          Else
            dblCantidad = CDbl(Grid(intCantidad, e.RowIndex).Value)
          End If

          If Grid(intDescripcion, e.RowIndex - 1).Value Is DBNull.Value Or Grid(intDescripcion, e.RowIndex - 1).Value Is Nothing Then
            strDescripcion = ""
          Else
            strDescripcion = Grid(intDescripcion, e.RowIndex - 1).Value
          End If

          If strDescripcion = "" Or dblCantidad = 0 Then
            e.Cancel = True
          End If


        ElseIf strColumna = "PRECIO" Or strColumna = "%DESCTO" Then
          ' PRECIO and %DESCTO need this row itself to have a quantity and a description, that is,
          ' a product already placed on the line. %DESCTO2, %DESCTO3 and UMED get no row check at
          ' all.
          If Grid(intCantidad, e.RowIndex).Value Is DBNull.Value Or Grid(intCantidad, e.RowIndex).Value Is Nothing Then
            dblCantidad = 0
          Else
            dblCantidad = CDbl(Grid(intCantidad, e.RowIndex).Value)
          End If

          If Grid(intDescripcion, e.RowIndex).Value Is DBNull.Value Or Grid(intDescripcion, e.RowIndex).Value Is Nothing Then
            strDescripcion = ""
          Else
            strDescripcion = Grid(intDescripcion, e.RowIndex).Value
          End If

          If strDescripcion = "" Or dblCantidad = 0 Then
            e.Cancel = True
          End If
        End If

      Else
        '*** PRIMER LINEA

        If strColumna = "CODIGO" Then
          ' On the first line CANTIDAD gets no extra check, so the first quantity can always be
          ' typed. A Nothing value passes IsDBNull and CDbl(Nothing) gives 0, so an unset quantity
          ' also cancels CODIGO.
          dblCantidad = If(IsDBNull(Grid(intCantidad, e.RowIndex).Value), 0, CDbl(Grid(intCantidad, e.RowIndex).Value))
          strCodigo = Convert.ToString(Grid(intCodigo, e.RowIndex).Value)
          strDescripcion = Convert.ToString(Grid(intDescripcion, e.RowIndex).Value)

          If dblCantidad = 0 Then
            e.Cancel = True
          End If

        ElseIf strColumna = "PRECIO" Or strColumna = "%DESCTO" Then
          If Grid(intCantidad, e.RowIndex).Value Is DBNull.Value Or Grid(intCantidad, e.RowIndex).Value Is Nothing Then
            dblCantidad = 0
          Else
            dblCantidad = CDbl(Grid(intCantidad, e.RowIndex).Value)
          End If

          If Grid(intCodigo, e.RowIndex).Value Is DBNull.Value Or Grid(intCodigo, e.RowIndex).Value Is Nothing Then
            strCodigo = ""
          Else
            strCodigo = Grid(intCodigo, e.RowIndex).Value
          End If


          If Grid(intDescripcion, e.RowIndex).Value Is DBNull.Value Or Grid(intDescripcion, e.RowIndex).Value Is Nothing Then
            strDescripcion = ""
          Else
            strDescripcion = Grid(intDescripcion, e.RowIndex).Value
          End If

          If dblCantidad = 0 Or strDescripcion = "" Then
            e.Cancel = True
          End If
        End If
      End If
    End With
  End Sub

  ''' <summary>
  ''' Opens the inventory picker, created late-bound by name through Tardio and seeded with the
  ''' typed text, and returns the chosen code. It returns an empty string when the current cell
  ''' isn't in CODIGO or when the picker ends with .OK false.
  ''' </summary>
  Private Function HelpInventario(ByVal Buscar As String) As String

    HelpInventario = ""

    '*** CODIGO DE INVENTARIO
    If Grid.Columns("CODIGO").Index = Grid.CurrentCell.ColumnIndex Then
      With Tardio("clsInventario.clsInventario")
        .Mostrar(Buscar)
        If .OK Then
          HelpInventario = .Codigo
        End If
      End With

      Return HelpInventario

    End If
  End Function

  '*** Validar CODIGO 2DO
  Private Sub cellTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cellTextBox.KeyDown
    ' F2 in CODIGO swaps the typed text for the picker's result. F4 in PRECIO, only when
    ' MODIFICAR_PRECIOS is on, hands off to the price-list step through the timers.
    Dim intColumnaActual As Integer, strCadena As String

    If e.KeyCode = Keys.F2 Then
      '*** CODIGO DE INVENTARIO
      If Columna = Grid.Columns("CODIGO").Index Then
        ' Both the field Columna and the current cell must be on CODIGO for a code to come back.
        ' Cancelling the picker returns an empty string, so the text typed before F2 is cleared
        ' rather than kept.
        strCadena = cellTextBox.Text
        cellTextBox.Text = HelpInventario(strCadena)
        Exit Sub
      End If
    ElseIf e.KeyCode = Keys.F4 Then
      '*** Modificación de precios 
      If MODIFICAR_PRECIOS Then
        '*** Columna del precio
        If Grid.Columns("PRECIO").Index = Grid.CurrentCell.ColumnIndex Then
          '*** Obtener el código y la descripciíón para esa línea
          strCodigoPrecios = Grid(Grid.Columns("CODIGO").Index, Grid.CurrentRow.Index).Value
          strDescripcionPrecios = Grid(Grid.Columns("DESCRIPCION").Index, Grid.CurrentRow.Index).Value

          ' The row's code and description stay in form fields for the price-list step. A line
          ' with no description has no product, so F4 does nothing there.
          If strDescripcionPrecios = "" Then
            Exit Sub
          End If

          '*** Inicializar Fase #7: Ver lista de precios para un solo articulo
          Grid.Enabled = False
          ' The grid is disabled and the repositioning timer stopped so that neither can move the
          ' current cell while tmrPosicionarPrecios runs the price-list step on its tick.
          tmrPosicionar.Enabled = False
          tmrPosicionarPrecios.Enabled = True
        End If
      End If
    End If
  End Sub

#End Region

  ''' <summary>
  ''' Runs each time a cell enters edit mode. The grid reuses its editing control, so the KeyPress
  ''' handler is removed before it is added. Without the RemoveHandler, each edit would add another
  ''' subscription and validar_Keypress would run several times per key.
  ''' </summary>
  Private Sub Grid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Grid.EditingControlShowing
    Dim TB As TextBox
    'Creamos el evento KeyPress, por cada celda que inicie un Evento de Edición
    TB = CType(e.Control, TextBox)
    RemoveHandler TB.KeyPress, AddressOf validar_Keypress
    AddHandler TB.KeyPress, AddressOf validar_Keypress

    ' cellTextBox is the field whose KeyDown event cellTextBox_KeyDown handles. Reassigning it
    ' here moves F2/F4 handling to the control now being edited.
    cellTextBox = TryCast(e.Control, DataGridViewTextBoxEditingControl)

    With DirectCast(e.Control, TextBox)
      With e.CellStyle
        ' Because the font is Static, it is created once and reused on later edits. Its family
        ' comes from the cell style seen on the first edit.
        Static Negrita As New Font(.Font.FontFamily, 10, FontStyle.Bold)
        .Font = Negrita
        .BackColor = Color.Red
        .ForeColor = Color.White
      End With
    End With

  End Sub

  ''' <summary>
  ''' Filters characters by the column being edited. CANTIDAD, %DESCTO and PRECIO accept only
  ''' digits, backspace and one decimal point, and PRECIO accepts nothing when PrecioPos is False.
  ''' Other columns are not filtered. The local Columna hides the form field of the same name.
  ''' </summary>
  Private Sub validar_Keypress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
    Dim Columna As Integer

    '*** Definir Columna que estoy editando
    Columna = Grid.CurrentCell.ColumnIndex

    '*** Si estoy editanto los PRECIOS, Verfica si tiene ACCESO a modificar
    If Columna = Grid.Columns("CANTIDAD").Index Then
      Dim aChar As Char = e.KeyChar
      Dim Tex As TextBox = sender
      ' And binds tighter than Or, so the test reads: a digit, or backspace, or a dot when the
      ' text has none yet. Typing '.' into '12.5' is rejected, and into '125' it is accepted.
      ' Minus signs and commas are always rejected.
      If Char.IsNumber(aChar) Or aChar = ChrW(Keys.Back) Or aChar = "." And Not Tex.Text.Contains(".") Then
        e.Handled = False
      Else
        e.Handled = True
      End If

    ElseIf Columna = Grid.Columns("PRECIO").Index Then
      If PrecioPos = False Then
        e.Handled = True
      Else
        Dim aChar As Char = e.KeyChar
        Dim TeX As TextBox = sender
        If Char.IsNumber(aChar) Or aChar = ChrW(Keys.Back) Or aChar = "." And Not TeX.Text.Contains(".") Then
          e.Handled = False
        Else
          e.Handled = True
        End If
      End If

    ElseIf Columna = Grid.Columns("%DESCTO").Index Then

      Dim aChar As Char = e.KeyChar
      Dim TeX As TextBox = sender
      If Char.IsNumber(aChar) Or aChar = ChrW(Keys.Back) Or aChar = "." And Not TeX.Text.Contains(".") Then
        e.Handled = False
      Else
        e.Handled = True
      End If

    End If
  End Sub

  ''' <summary>
  ''' Moves the current cell once to the form's Renglon and Columna. Running from a timer tick makes
  ''' the move happen after the grid event that scheduled it has finished, and disabling the timer
  ''' first keeps it from firing again.
  ''' </summary>
  Private Sub tmrPosicionar_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrPosicionar.Tick

    tmrPosicionar.Enabled = False
    ' When Renglon is past the last row, nothing moves and IniciarEdicion stays set for a later
    ' tick.
    If Grid.Rows.Count - 1 < Renglon Then
      Exit Sub
    End If
    Grid.CurrentCell = Grid(Columna, Renglon)

    ' BeginEdit(True) selects the cell's whole content. Clearing the flag afterwards means a later
    ' tick only moves the cell, without editing.
    If IniciarEdicion Then
      Grid.BeginEdit(True)
    End If
    IniciarEdicion = False
  End Sub

#Region "PROCEDIMIENTOS Y FUNCIONES"

  ''' <summary>
  ''' Recalculates one row. It reads price, quantity, discounts and tax rates from the grid with
  ''' DBNull as 0, lets clsCalculos compute the amounts, writes them into the computed columns and
  ''' refreshes the totals. %DESCTO2 and %DESCTO3 are read only when VariosDescuentos is on;
  ''' otherwise PDesc2 and PDesc3 keep whatever value clsCalculos gives them.
  ''' </summary>
  Private Sub Calculos(ByVal Renglon As Integer)
    'Calculos
    Dim Calculo As New clsCalculos.clsCalculos()
    Dim strMsg As String

    'Obtener valores de partida
    'Precio
    If Grid(Grid.Columns("PRECIO").Index, Renglon).Value Is DBNull.Value Then
      Calculo.Precio = 0
    Else
      Calculo.Precio = CDbl(Grid(Grid.Columns("PRECIO").Index, Renglon).Value)
    End If

    'Cantidad
    If Grid(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
      Calculo.Cantidad = 0
    Else
      Calculo.Cantidad = CDbl(Grid(Grid.Columns("CANTIDAD").Index, Renglon).Value)
    End If

    'Descuento
    If Grid(Grid.Columns("%DESCTO").Index, Renglon).Value Is DBNull.Value Then
      Calculo.PDesc = 0
    Else
      Calculo.PDesc = CDbl(Grid(Grid.Columns("%DESCTO").Index, Renglon).Value)
    End If

    'Descuento2
    If VariosDescuentos Then
      If Grid(Grid.Columns("%DESCTO2").Index, Renglon).Value Is DBNull.Value Then
        Calculo.PDesc2 = 0
      Else
        Calculo.PDesc2 = CDbl(Grid(Grid.Columns("%DESCTO2").Index, Renglon).Value)
      End If

      'Descuento3
      If Grid(Grid.Columns("%DESCTO3").Index, Renglon).Value Is DBNull.Value Then
        Calculo.PDesc3 = 0
      Else
        Calculo.PDesc3 = CDbl(Grid(Grid.Columns("%DESCTO3").Index, Renglon).Value)
      End If
    End If

    'IVA
    If Grid(Grid.Columns("%IVA").Index, Renglon).Value Is DBNull.Value Then
      Calculo.IVA = 0
    Else
      Calculo.IVA = CDbl(Grid(Grid.Columns("%IVA").Index, Renglon).Value)
    End If

    'IEPS
    If Grid(Grid.Columns("%IEPS").Index, Renglon).Value Is DBNull.Value Then
      Calculo.IEPS = 0
    Else
      Calculo.IEPS = CDbl(Grid(Grid.Columns("%IEPS").Index, Renglon).Value)
    End If

    '*** Esta cambiado porque ahora el precio se mantiene sin impuestos
    If chkIVA.Visible = False Then
      ' With chkIVA hidden, the entered PRECIO is treated as including IEPS and IVA and is reduced
      ' before the calculation, so in that case clsCalculos works from a pre-tax price.
      Calculo.Precio = PrecioMENOSIVA(Calculo.Precio, Calculo.IEPS, Calculo.IVA)
    End If

    Dim Resultado As clsCalculos.clsCalculos.Resultado = Calculo.Calculos()
    With Resultado
      'Resulados
      .PrecioConDesc = PrecioMASIVA(.PrecioConDesc, Calculo.IEPS, Calculo.IVA)

      ' PrecioConDesc was grossed up with the same rates just above, so PREC_DESC holds the
      ' discounted price with taxes whether or not the reduction before the calculation ran.
      Grid(Grid.Columns("PREC_DESC").Index, Renglon).Value = .PrecioConDesc
      Grid(Grid.Columns("SUBTOTAL").Index, Renglon).Value = .Subtotal
      Grid(Grid.Columns("DESCUENTO").Index, Renglon).Value = .Descuentos
      Grid(Grid.Columns("SUB_DESC").Index, Renglon).Value = .SubtotalDesc
      Grid(Grid.Columns("IVA").Index, Renglon).Value = .IVA
      Grid(Grid.Columns("IEPS").Index, Renglon).Value = .IEPS
      Grid(Grid.Columns("TOTAL").Index, Renglon).Value = .Total
    End With

    'TOTALES
    Totales()
  End Sub

  ''' <summary>
  ''' Performs the same steps as Calculos, line for line, on the given row. An edit to one of them
  ''' doesn't carry over to the other.
  ''' </summary>
  Private Sub Calculos33(ByVal Renglon As Integer)
    'Calculos
    Dim Calculo As New clsCalculos.clsCalculos()
    Dim strMsg As String

    'Obtener valores de partida
    'Precio
    If Grid(Grid.Columns("PRECIO").Index, Renglon).Value Is DBNull.Value Then
      Calculo.Precio = 0
    Else
      Calculo.Precio = CDbl(Grid(Grid.Columns("PRECIO").Index, Renglon).Value)
    End If

    'Cantidad
    If Grid(Grid.Columns("CANTIDAD").Index, Renglon).Value Is DBNull.Value Then
      Calculo.Cantidad = 0
    Else
      Calculo.Cantidad = CDbl(Grid(Grid.Columns("CANTIDAD").Index, Renglon).Value)
    End If

    'Descuento
    If Grid(Grid.Columns("%DESCTO").Index, Renglon).Value Is DBNull.Value Then
      Calculo.PDesc = 0
    Else
      Calculo.PDesc = CDbl(Grid(Grid.Columns("%DESCTO").Index, Renglon).Value)
    End If

    'Descuento2
    If VariosDescuentos Then
      If Grid(Grid.Columns("%DESCTO2").Index, Renglon).Value Is DBNull.Value Then
        Calculo.PDesc2 = 0
      Else
        Calculo.PDesc2 = CDbl(Grid(Grid.Columns("%DESCTO2").Index, Renglon).Value)
      End If

      'Descuento3
      If Grid(Grid.Columns("%DESCTO3").Index, Renglon).Value Is DBNull.Value Then
        Calculo.PDesc3 = 0
      Else
        Calculo.PDesc3 = CDbl(Grid(Grid.Columns("%DESCTO3").Index, Renglon).Value)
      End If
    End If

    'IVA
    If Grid(Grid.Columns("%IVA").Index, Renglon).Value Is DBNull.Value Then
      Calculo.IVA = 0
    Else
      Calculo.IVA = CDbl(Grid(Grid.Columns("%IVA").Index, Renglon).Value)
    End If

    'IEPS
    If Grid(Grid.Columns("%IEPS").Index, Renglon).Value Is DBNull.Value Then
      Calculo.IEPS = 0
    Else
      Calculo.IEPS = CDbl(Grid(Grid.Columns("%IEPS").Index, Renglon).Value)
    End If

    '*** Esta cambiado porque ahora el precio se mantiene sin impuestos
    If chkIVA.Visible = False Then
      Calculo.Precio = PrecioMENOSIVA(Calculo.Precio, Calculo.IEPS, Calculo.IVA)
    End If

    Dim Resultado As clsCalculos.clsCalculos.Resultado = Calculo.Calculos()
    With Resultado
      'Resulados
      .PrecioConDesc = PrecioMASIVA(.PrecioConDesc, Calculo.IEPS, Calculo.IVA)

      Grid(Grid.Columns("PREC_DESC").Index, Renglon).Value = .PrecioConDesc
      Grid(Grid.Columns("SUBTOTAL").Index, Renglon).Value = .Subtotal
      Grid(Grid.Columns("DESCUENTO").Index, Renglon).Value = .Descuentos
      Grid(Grid.Columns("SUB_DESC").Index, Renglon).Value = .SubtotalDesc
      Grid(Grid.Columns("IVA").Index, Renglon).Value = .IVA
      Grid(Grid.Columns("IEPS").Index, Renglon).Value = .IEPS
      Grid(Grid.Columns("TOTAL").Index, Renglon).Value = .Total
    End With

    'TOTALES
    Totales()
  End Sub

  ''' <summary>
  ''' Rebuilds the invoice footer from the grids. PoliticasPartidas and PoliticasKitts run first so
  ''' that the per-row amounts summed below are current. Cells holding DBNull are skipped, and Val
  ''' reads a leading number from each other value, so text without one counts as 0.
  ''' </summary>
  Private Sub Totales()
    Dim I As Integer
    Dim Subtotal As Double
    Dim IVA As Double
    Dim IEPS As Double
    Dim Descuento As Double
    Dim Total As Double

    '*** Actualización de importes de impuestos
    PoliticasPartidas()
    PoliticasKitts()

    '*** Ciclar las partidas

    'Grid Normal
    For I = 0 To Grid.Rows.Count - 1
      If Grid(Grid.Columns("SUBTOTAL").Index, I).Value IsNot DBNull.Value Then
        Subtotal = Subtotal + Val(Grid(Grid.Columns("SUBTOTAL").Index, I).Value)
      End If
      If Grid(Grid.Columns("IVA").Index, I).Value IsNot DBNull.Value Then
        IVA = IVA + Val(Grid(Grid.Columns("IVA").Index, I).Value)
      End If
      If Grid(Grid.Columns("IEPS").Index, I).Value IsNot DBNull.Value Then
        IEPS = IEPS + Val(Grid(Grid.Columns("IEPS").Index, I).Value)
      End If
      If Grid(Grid.Columns("DESCUENTO").Index, I).Value IsNot DBNull.Value Then
        Descuento = Descuento + Val(Grid(Grid.Columns("DESCUENTO").Index, I).Value)
      End If
      If Grid(Grid.Columns("TOTAL").Index, I).Value IsNot DBNull.Value Then
        Total = Total + Val(Grid(Grid.Columns("TOTAL").Index, I).Value)
      End If
    Next

    'Descuento Gloable
    For I = 0 To gridDescuento.Rows.Count - 1
      ' Global-discount rows feed the same five sums as the line items, with no sign change
      ' applied here.
      If gridDescuento(gridDescuento.Columns("SUBTOTAL").Index, I).Value IsNot DBNull.Value Then
        Subtotal = Subtotal + Val(gridDescuento(gridDescuento.Columns("SUBTOTAL").Index, I).Value)
      End If
      If gridDescuento(gridDescuento.Columns("IVA").Index, I).Value IsNot DBNull.Value Then
        IVA = IVA + Val(gridDescuento(gridDescuento.Columns("IVA").Index, I).Value)
      End If
      If gridDescuento(gridDescuento.Columns("IEPS").Index, I).Value IsNot DBNull.Value Then
        IEPS = IEPS + Val(gridDescuento(gridDescuento.Columns("IEPS").Index, I).Value)
      End If
      If gridDescuento(gridDescuento.Columns("DESCUENTO").Index, I).Value IsNot DBNull.Value Then
        Descuento = Descuento + Val(gridDescuento(gridDescuento.Columns("DESCUENTO").Index, I).Value)
      End If
      If gridDescuento(gridDescuento.Columns("TOTAL").Index, I).Value IsNot DBNull.Value Then
        Total = Total + Val(gridDescuento(gridDescuento.Columns("TOTAL").Index, I).Value)
      End If
    Next

    'Asignar totales
    txtSubTotal.Valor = Subtotal
    txtDescuento.Valor = Descuento
    txtIVA.Valor = IVA
    txtIEPS.Valor = IEPS
    txtTotal.Valor = Total

    Dim dblPRetISR As Double = txtPRetISR.Valor
    Dim dblPRetIVA As Double = txtPRetIVA.Valor
    ' Retentions are percentages of the subtotal after discounts, rounded to 4 decimals. For
    ' example, Subtotal 1000, Descuento 100 and a 10% ISR rate give 90.
    Dim dblRetISR As Double = Math.Round(((Subtotal - Descuento) * dblPRetISR) / 100, 4)
    Dim dblRetIVA As Double = Math.Round(((Subtotal - Descuento) * dblPRetIVA) / 100, 4)
    txtRetencionISR.Valor = dblRetISR
    txtRetencionIVA.Valor = dblRetIVA

    ' Replaces the TOTAL-column sum assigned above. For example: 1000 - 100 + IVA 144 + IEPS 0 -
    ' ISR retained 90 - IVA retained 0 = 954.
    txtTotal.Valor = (Subtotal - Descuento) + IVA + IEPS - dblRetISR - dblRetIVA

    ' Totales runs on every recalculation, which is why RevisaPrecios marks rows: the mark lets
    ' each loss warning appear only once.
    If VenderAbajo = True Then
      RevisaPrecios()
    End If
  End Sub

  ''' <summary>
  ''' Compares each filled line's discounted price with the product cost from the database. A losing
  ''' line is flagged in the ABAJO column, its row is colored light red and a message box is shown.
  ''' One connection serves the whole loop and is closed in Finally even when a lookup throws.
  ''' </summary>
  Private Sub RevisaPrecios()
    '*** Se debe de revisar que los precios no implique pérdida
    '*** Si pierden, se mostrará leyendo ADVERTENCIA partida #, código, Precio de Venta, Costo
    Dim Conn As New clsConexiones.clsConexiones, cn As New SqlConnection
    Dim strSQL As String, strCodigo As String
    Dim i As Integer, dblPrecio As Double, dblCosto As Double, strMsg As String
    Dim j As Integer, k As Integer

    Conn.Conexion(cn)
    Try

    'Se revisan a detalle los que no tienen abajo
    For i = 0 To Grid.Rows.Count - 1
      '*** Código y descripción no esta vacios
      With Grid.Columns
        ' Only lines with both a code and a description are checked, so empty rows are skipped.
        If Convert.ToString(Grid(.Item("CODIGO").Index, i).Value) <> "" And Convert.ToString(Grid(.Item("DESCRIPCION").Index, i).Value) <> "" Then

          strCodigo = Grid(.Item("CODIGO").Index, i).Value
          dblPrecio = Grid(.Item("PREC_DESC").Index, i).Value
          ' The cost is fetched for each row over the single open connection cn.
          dblCosto = Conn.SoloDameCosto(strCodigo, cn)
          strMsg = "El Costo NETO del producto " & Me.Grid(.Item("DESCRIPCION").Index, i).Value & " [" & dblCosto & "] es mayor que el precio de venta NETO [" & dblPrecio & "]" & vbNewLine & "¿Deseas continuar con la venta?"

          '*** Si imprime impuestos, quitar impuestos 
          If Me.chkIVA.Visible = True Then
            ' When chkIVA is shown, the cost and the price are first reduced with the row's own
            ' %IEPS and %IVA and the message is reworded.
            dblCosto = PrecioMENOSIVA(dblCosto, Me.Grid(.Item("%IEPS").Index, i).Value, Me.Grid(.Item("%IVA").Index, i).Value)
            dblPrecio = PrecioMENOSIVA(dblPrecio, Me.Grid(.Item("%IEPS").Index, i).Value, Me.Grid(.Item("%IVA").Index, i).Value)
            strMsg = "El Costo del producto " & Me.Grid(.Item("DESCRIPCION").Index, i).Value & " [" & dblCosto & "] es mayor que el precio de venta [" & dblPrecio & "]" & vbNewLine & "[ANTES DE IMPUESTOS] ¿Deseas continuar con la venta?"
          End If

          ' dblPrecio starts from PREC_DESC, which Calculos always grosses up with PrecioMASIVA.
          If dblCosto > dblPrecio Then
            ' A row already marked '*' is left alone, so its message isn't shown again on later
            ' recalculations. A cost equal to the price counts as no loss.
            If Convert.ToString(Me.Grid(.Item("ABAJO").Index, i).Value) = "" Then
              '**Pone el carácter * y colorea la línea de ROJO CLARO
              Me.Grid(.Item("ABAJO").Index, i).Value = "*"
              ' The row's current background is saved in the single form field ColorBase before
              ' recoloring. The restore below uses that one value for whichever row it resets.
              Me.ColorBase = Me.Grid.Rows(i).DefaultCellStyle.BackColor
              Me.Grid.Rows(i).DefaultCellStyle.BackColor = modFacturas.ConvertToRbg("#ff8566")

              'Mostrar mensaje de ADVERTENCIA
              MsgBox(strMsg, vbInformation)
            End If
          Else
            ' A line not at a loss is unmarked and painted with ColorBase, and this also happens
            ' to rows that were never marked.
            Me.Grid(.Item("ABAJO").Index, i).Value = ""
            Me.Grid.Rows(i).DefaultCellStyle.BackColor = Me.ColorBase
          End If
        End If
      End With
    Next

    Finally
      cn.Close()
    End Try

  End Sub

#End Region

End Class
