' Loads a saved sale from the CABEZAS, CLIENTES, PARTIDAS and INVENTARIO tables into this
' point-of-sale form. CargarNota reads the header row for the current ID, sets the status labels
' and totals, and selects the sale type. It then fills the grid through LLenaGrid, which writes
' each line with LLenaRenglonReferenciado and then recalculates the rows and totals. CongelaNotas
' sets the eight sale-type buttons from access checks and keeps their states in B1 to B8. Two
' small helpers return the program folder and a price with IVA taken out.
Imports System.Drawing.Printing
Imports System.Threading
Partial Public Class frmPOS
    Inherits System.Windows.Forms.Form

    Private Sub CargarNota()
        Me.CancelButton = Me.btnCancelar
        Me.btnImprimir.Visible = False
        Dim Notas As New clsNotas
        Dim ntabla As DataTable = New DataTable
        ' Expects the header query to return a row for ID, and only its first row is used as
        ' Registro.
        ntabla = Notas.LeerSQL("SELECT * FROM CABEZAS WHERE ID=" & ID)
        Dim Registro As DataRow
        Registro = ntabla(0)
        txtFecha.Fecha = Registro("FECHA")
        txtFolio.Texto = Registro("FOLIO")
        ' Status "A" changes nothing. "C" also disables btnCancelar. "M" clears any rows already
        ' in the grid before the lines are loaded below.
        Select Case Registro("STATUS")
            Case "A"
            Case "C"
                Me.lblStatus.Visible = True
                Me.lblStatus.Text = "DOCUMENTO CANCELADO"
                Me.btnCancelar.Enabled = False
            Case "P"
                Me.lblStatus.Visible = True
                Me.lblStatus.Text = "DOCUMENTO PAGADO"
                Me.lblStatus.BackColor = Color.AliceBlue

            Case "M"
                Me.lblAbierta.Visible = True
                Me.Grid.Rows.Clear()
        End Select
        Me.txtSubtotal.Valor = Registro("SUBTOTAL_ANTES_DESC")
        Me.txtDescuento.Valor = Registro("DESCUENTO_MONTO")
        Me.txtIVA.Valor = Registro("IVA")
        Me.txtIEPS.Valor = Registro("IEPS")
        Me.txtTotal.Valor = Registro("TOTAL")
        Me.lblTotal.Text = Format(Registro("TOTAL"), "#,##0.00")
        ' The sale type is matched against the captions of the eight sale buttons, and CambiaNota
        ' gets the position of the first match. If no caption matches, no call is made.
        If Me.btnVenta1.Text = Registro("TIPO") Then
            CambiaNota(1)
        ElseIf Me.btnVenta2.Text = Registro("TIPO") Then
            CambiaNota(2)
        ElseIf Me.btnVenta3.Text = Registro("TIPO") Then
            CambiaNota(3)
        ElseIf Me.btnVenta4.Text = Registro("TIPO") Then
            CambiaNota(4)
        ElseIf Me.btnVenta5.Text = Registro("TIPO") Then
            CambiaNota(5)
        ElseIf Me.btnVenta6.Text = Registro("TIPO") Then
            CambiaNota(6)
        ElseIf Me.btnVenta7.Text = Registro("TIPO") Then
            CambiaNota(7)
        ElseIf Me.btnVenta8.Text = Registro("TIPO") Then
            CambiaNota(8)
        End If
        ID = Registro("ID")
        Me.txtCliente.Texto = Registro("CLIENTE")
        Me.txtCliente.Enabled = False
        ' Single quotes in the client key are doubled so the key stays one SQL string literal. The
        ' name is set only when a client row is found.
        ntabla = Notas.LeerSQL("SELECT NOMBRE FROM CLIENTES WHERE CLAVE='" & Replace(CStr(Registro("CLIENTE")), "'", "''") & "'")
        If ntabla.Rows.Count > 0 Then Me.txtNombreCliente.Texto = ntabla(0)(0)
        ' The aliases match the grid column names that LLenaGrid reads, such as UMED, PRECIO and
        ' %DESCTO, and ORDER BY PARTIDAS.ID keeps the lines in the order they were saved.
        ntabla = Notas.LeerSQL("SELECT PARTIDAS.NUM_PARTIDA AS RENGLON, INVENTARIO.UMEDIDA AS [UMED], PARTIDAS.CANTIDAD, PARTIDAS.CODIGO, INVENTARIO.DESCRIPCION,   " & _
                               "PARTIDAS.PRECIO_LISTA AS [PRECIO], PARTIDAS.DESCUENTO_PORC AS [%DESCTO], PARTIDAS.IVA_PORC AS [%IVA], PARTIDAS.IEPS_PORC AS [%IEPS],   " & _
                               "PARTIDAS.SUBTOTAL_ANTES_DESC AS [SUBTOTAL], PARTIDAS.DESCUENTO AS [DESCUENTO], PARTIDAS.SUBTOTAL_DESP_DESC AS [SUB_DESC], PARTIDAS.IVA, PARTIDAS.IEPS,   " & _
                               "PARTIDAS.TOTAL, PARTIDAS.TIPO_PROCTO AS [TIPO] " & _
                               "FROM PARTIDAS INNER JOIN  INVENTARIO ON PARTIDAS.CODIGO = INVENTARIO.CODIGO  " & _
                               "WHERE PARTIDAS.IDVENTA = " & ID & " ORDER BY PARTIDAS.ID")
        LLenaGrid(ntabla)
        AjustaGrid()
        ' Columna and Renglon are set to the CANTIDAD cell of the last grid row before
        ' tmrPosicionar is enabled.
        Columna = Me.Grid.Columns("CANTIDAD").Index
        Renglon = Me.Grid.Rows.Count - 1
        Me.tmrPosicionar.Enabled = True
    End Sub

    Private Sub LLenaGrid(ByVal tabla As DataTable)
        Dim cantidad As Double
        Dim codigo As String
        Dim descripcion As String
        Dim i As Integer
        Dim btn As Integer
        Dim pdescto As Double
        Dim pieps As Double
        Dim piva As Double
        Dim precio As Double
        Dim nRenglon As Integer
        Dim umed As String
        Dim TIPO As String
        ' Writing starts at the index Rows.Count - 1, taken before the new rows are added, and
        ' moves down one row for each table row.
        nRenglon = Me.Grid.Rows.Count - 1
        Me.Grid.Rows.Add(tabla.Rows.Count)
        Dim total As String = ""

        For btn = 0 To tabla.Rows.Count - 1
            codigo = tabla(btn)("CODIGO")
            cantidad = tabla(btn)("CANTIDAD")
            precio = tabla(btn)("PRECIO")
            pdescto = tabla(btn)("%DESCTO")
            descripcion = tabla(btn)("DESCRIPCION")
            pieps = tabla(btn)("%IEPS")
            piva = tabla(btn)("%IVA")
            umed = tabla(btn)("UMED")
            TIPO = tabla(btn)("TIPO")
            LLenaRenglonReferenciado(TIPO, nRenglon, cantidad, codigo, descripcion, umed, precio, pdescto, pieps, piva)
            nRenglon += 1
        Next

        AjustaGrid()

        ' Every row is recalculated after AjustaGrid, and Totales runs once at the end so the
        ' totals include all loaded lines.
        For i = 1 To Me.Grid.Rows.Count - 1
            Calculos(i)
        Next
        Totales()
    End Sub

    ''' <summary>
    ''' Writes one line's values into the cells of row Renglon, found by column name, then calls
    ''' Calculos so the row's computed amounts reflect these inputs.
    ''' </summary>
    Public Sub LLenaRenglonReferenciado(ByVal Tipo As String, ByVal Renglon As Integer, ByVal Cantidad As Double, ByVal Codigo As String, ByVal Descripcion As String, ByVal Umed As String, ByVal Precio As Double, ByVal PDesc As Double, ByVal PIEPS As Double, ByVal PIVA As Double)
        Me.Grid(Me.Grid.Columns("TIPO").Index, Renglon).Value = Tipo
        Me.Grid(Me.Grid.Columns("CANTIDAD").Index, Renglon).Value = Cantidad
        Me.Grid(Me.Grid.Columns("UMED").Index, Renglon).Value = Umed
        Me.Grid(Me.Grid.Columns("CODIGO").Index, Renglon).Value = Codigo
        Me.Grid(Me.Grid.Columns("DESCRIPCION").Index, Renglon).Value = Descripcion
        Me.Grid(Me.Grid.Columns("%DESCTO").Index, Renglon).Value = PDesc
        Me.Grid(Me.Grid.Columns("PRECIO").Index, Renglon).Value = Precio
        Me.Grid(Me.Grid.Columns("%IEPS").Index, Renglon).Value = PIEPS
        Me.Grid(Me.Grid.Columns("%IVA").Index, Renglon).Value = PIVA
        Calculos(Renglon)
    End Sub

    Private Sub CongelaNotas()
        ' Each sale button is enabled only if Acceso grants its own code, 666 to 673 in button
        ' order. B1 to B8 keep a copy of the resulting states.
        Me.btnVenta1.Enabled = modPOS.Acceso.Acceso(666, False, "")
        Me.btnVenta2.Enabled = modPOS.Acceso.Acceso(667, False, "")
        Me.btnVenta3.Enabled = modPOS.Acceso.Acceso(668, False, "")
        Me.btnVenta4.Enabled = modPOS.Acceso.Acceso(669, False, "")
        Me.btnVenta5.Enabled = modPOS.Acceso.Acceso(670, False, "")
        Me.btnVenta6.Enabled = modPOS.Acceso.Acceso(671, False, "")
        Me.btnVenta7.Enabled = modPOS.Acceso.Acceso(672, False, "")
        Me.btnVenta8.Enabled = modPOS.Acceso.Acceso(673, False, "")
        B1 = Me.btnVenta1.Enabled
        B2 = Me.btnVenta2.Enabled
        B3 = Me.btnVenta3.Enabled
        B4 = Me.btnVenta4.Enabled
        B5 = Me.btnVenta5.Enabled
        B6 = Me.btnVenta6.Enabled
        B7 = Me.btnVenta7.Enabled
        B8 = Me.btnVenta8.Enabled
    End Sub

    ''' <summary>
    ''' Returns the folder that holds the running assembly, without a trailing file name.
    ''' </summary>
    Public Function AppPath() As String
        Dim Ruta As String = System.Reflection.Assembly.GetExecutingAssembly().Location
        Return System.IO.Path.GetDirectoryName(Ruta)
    End Function

    ''' <summary>
    ''' Divides the price by 1 plus the IVA rate. For example, a price of 116 with an IVA of 16
    ''' gives 116 / 1.16 = 100.
    ''' </summary>
    Private Function PrecioSINIVA(ByVal Precio As Double, ByVal IEPS As Double, ByVal IVA As Double) As Double
        Return Precio / (1 + IVA / 100)
    End Function
End Class
