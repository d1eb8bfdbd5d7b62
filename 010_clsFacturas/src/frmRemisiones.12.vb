Imports System.Data.SqlClient

''' <summary>
''' The window handlers of the delivery note form: opening a new note, the end of a line's edit (product
''' look-up and amounts), moving the cursor, numbering lines, closing and starting anew, as the invoice and
''' 2020 delivery note forms do them; ColumnasGrid is the invoice form's, without its second and third line
''' discounts.
''' </summary>
Partial Public Class frmRemisiones

    Private Sub ColumnasGrid()
        Dim textCellStyle As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyle1 As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyle2 As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyle3 As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyle4 As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyle5 As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyle6 As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyle7 As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyle8 As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyle9 As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyleOBS As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyleCP As DataGridViewTextBoxColumn = Nothing
        Dim textCellStyleCUANTOS As DataGridViewTextBoxColumn = Nothing
        Dim textCellStylePP As DataGridViewTextBoxColumn = Nothing

        Dim dc As DataGridViewColumn

        With Grid
            ' Clearing first lets this method rebuild the columns without duplicating them.
            .Columns.Clear()
            .Columns.Add("RENGLON", "RENGLON")

            textCellStyle = New DataGridViewTextBoxColumn()
            ' NullValue is what an empty cell displays. ValueType Double makes edits parse as
            ' numbers, so these columns need numeric input.
            textCellStyle.DefaultCellStyle.NullValue = "0"
            textCellStyle.HeaderText = "CANTIDAD"
            textCellStyle.Name = "CANTIDAD"
            textCellStyle.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle)

            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")
            .Columns.Add("UMED", "UMED")

            textCellStyle7 = New DataGridViewTextBoxColumn()
            textCellStyle7.DefaultCellStyle.NullValue = "0.00"
            textCellStyle7.HeaderText = "PRECIO"
            textCellStyle7.Name = "PRECIO"
            textCellStyle7.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle7)

            textCellStyle1 = New DataGridViewTextBoxColumn()
            textCellStyle1.DefaultCellStyle.NullValue = "0"
            textCellStyle1.HeaderText = "%DESCTO"
            textCellStyle1.Name = "%DESCTO"
            textCellStyle1.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle1)



            textCellStyle6 = New DataGridViewTextBoxColumn()
            textCellStyle6.DefaultCellStyle.NullValue = "0.00"
            textCellStyle6.HeaderText = "PREC_DESC"
            textCellStyle6.Name = "PREC_DESC"
            textCellStyle6.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle6)

            textCellStyle3 = New DataGridViewTextBoxColumn()
            textCellStyle3.DefaultCellStyle.NullValue = "0"
            textCellStyle3.HeaderText = "%IVA"
            textCellStyle3.Name = "%IVA"
            textCellStyle3.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle3)

            textCellStyle2 = New DataGridViewTextBoxColumn()
            textCellStyle2.DefaultCellStyle.NullValue = "0"
            textCellStyle2.HeaderText = "%IEPS"
            textCellStyle2.Name = "%IEPS"
            textCellStyle2.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle2)

            textCellStyle8 = New DataGridViewTextBoxColumn()
            textCellStyle8.DefaultCellStyle.Format = "N2"
            textCellStyle8.DefaultCellStyle.NullValue = "0.00"
            textCellStyle8.HeaderText = "SUBTOTAL"
            textCellStyle8.Name = "SUBTOTAL"
            textCellStyle8.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle8)


            textCellStyle4 = New DataGridViewTextBoxColumn()
            textCellStyle4.DefaultCellStyle.Format = "N2"
            textCellStyle4.DefaultCellStyle.NullValue = "0.00"
            textCellStyle4.HeaderText = "DESCUENTO"
            textCellStyle4.Name = "DESCUENTO"
            textCellStyle4.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle4)

            textCellStyle9 = New DataGridViewTextBoxColumn()
            textCellStyle9.DefaultCellStyle.Format = "N2"
            textCellStyle9.DefaultCellStyle.NullValue = "0.00"
            textCellStyle9.HeaderText = "SUB_DESC"
            textCellStyle9.Name = "SUB_DESC"
            textCellStyle9.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle9)

            textCellStyle5 = New DataGridViewTextBoxColumn()
            textCellStyle5.DefaultCellStyle.Format = "N2"
            textCellStyle5.DefaultCellStyle.NullValue = "0.00"
            textCellStyle5.HeaderText = "IEPS"
            textCellStyle5.Name = "IEPS"
            textCellStyle5.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle5)

            textCellStyle3 = New DataGridViewTextBoxColumn()
            textCellStyle3.DefaultCellStyle.Format = "N2"
            textCellStyle3.DefaultCellStyle.NullValue = "0.00"
            textCellStyle3.HeaderText = "IVA"
            textCellStyle3.Name = "IVA"
            textCellStyle3.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle3)

            textCellStyle1 = New DataGridViewTextBoxColumn()
            textCellStyle1.DefaultCellStyle.Format = "N2"
            textCellStyle1.DefaultCellStyle.NullValue = "0.00"
            textCellStyle1.HeaderText = "TOTAL"
            textCellStyle1.Name = "TOTAL"
            textCellStyle1.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyle1)

            .Columns.Add("TIPO", "TIPO")

            textCellStyleOBS = New DataGridViewTextBoxColumn()
            textCellStyleOBS.DefaultCellStyle.NullValue = ""
            textCellStyleOBS.Name = "POLITICA"
            textCellStyleOBS.HeaderText = "POLITICA"
            .Columns.Add(textCellStyleOBS)

            textCellStyleCP = New DataGridViewTextBoxColumn()
            textCellStyleCP.DefaultCellStyle.Format = "N2"
            textCellStyleCP.DefaultCellStyle.NullValue = "0.00"
            textCellStyleCP.HeaderText = "CP"
            textCellStyleCP.Name = "CP"
            textCellStyleCP.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyleCP)

            textCellStyleCUANTOS = New DataGridViewTextBoxColumn()
            textCellStyleCUANTOS.DefaultCellStyle.Format = "N2"
            textCellStyleCUANTOS.DefaultCellStyle.NullValue = "0.00"
            textCellStyleCUANTOS.HeaderText = "CUANTOS"
            textCellStyleCUANTOS.Name = "CUANTOS"
            textCellStyleCUANTOS.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStyleCUANTOS)

            textCellStylePP = New DataGridViewTextBoxColumn()
            textCellStylePP.DefaultCellStyle.Format = "N2"
            textCellStylePP.DefaultCellStyle.NullValue = "0.00"
            textCellStylePP.HeaderText = "PP"
            textCellStylePP.Name = "PP"
            textCellStylePP.ValueType = Type.GetType("System.Double")
            .Columns.Add(textCellStylePP)

            .Columns("RENGLON").Width = 20
            .Columns("UMED").Width = 35
            .Columns("%DESCTO").Width = 35
            .Columns("%IVA").Width = 35
            .Columns("%IEPS").Width = 35

            ' ABAJO is a hidden working column and is added after the widths are set.
            .Columns.Add("ABAJO", "ABAJO")
            .Columns("ABAJO").Visible = False

            AjustaGrid()

            ' Programmatic sort mode stops a header click from reordering the rows, so RENGLON
            ' order is kept unless code sorts the grid.
            For Each dc In .Columns
                dc.SortMode = DataGridViewColumnSortMode.Programmatic
            Next

        End With
    End Sub

    Private Sub frmRemisiones_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        NoCortar = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "NOCORTAR", False))
        VenderAbajo = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "ABAJO", False))
        Paper = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "PAPER", False))
        FormaPago = CBool(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "FORMAPAGOFACT", False))
        txtUsuario.Texto = GlobalUsuario

        With cboPrecio.Items
            .Add("PRECIO1")
            .Add("PRECIO2")
            .Add("PRECIO3")
            .Add("PRECIO4")
            .Add("PRECIO5")
            .Add("PRECIO6")
            .Add("PRECIO7")
            .Add("PRECIO8")
        End With
        cboElaboracion.SelectedIndex = 0

        ReDim PromoCabeza(0)
        ReDim PromoPart(0)
        ReDim PromoDescto(0)
        ReDim PromoPrecio(0)
        ReDim PromoKitt(0)

        If Not Editar Then
            ColumnasGrid()
            ColumnasGridDescuento()
            cboPrecio.SelectedIndex = 0
            txtFecha.Fecha = DameFecha()
            Columna = Grid.Columns("CANTIDAD").Index
            Renglon = 0
            PV = True
            CargarConf()
            tmrPosicionar.Enabled = True
        End If
    End Sub

    Private Sub Grid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellEndEdit
        Try
            If Grid.Columns(e.ColumnIndex).Name = "CANTIDAD" Then
                Calculos(e.RowIndex)
                Totales()
                Renglon = e.RowIndex
                Columna = Grid.Columns("CODIGO").Index
                tmrPosicionar.Enabled = True
            ElseIf Grid.Columns(e.ColumnIndex).Name = "CODIGO" Then
                If Len(CStr(Grid(e.ColumnIndex, e.RowIndex).Value)) = 0 Then Exit Sub
                Grid(e.ColumnIndex, e.RowIndex).Value = CStr(Grid(e.ColumnIndex, e.RowIndex).Value).ToUpper
                If Grid(Grid.Columns("CANTIDAD").Index, e.RowIndex).Value Is Nothing Then Grid(Grid.Columns("CANTIDAD").Index, e.RowIndex).Value = 1
                ' The product is looked up as the invoice form does: description, taxes, unit, type and the
                ' price of the chosen list.
                Dim Conex As New clsConexiones.clsConexiones
                Dim Conexion As New SqlConnection
                If Conex.Conexion(Conexion) = False Then Exit Sub
                Dim reg As DataRow = Conex.BuscaCodigo(CStr(Grid(e.ColumnIndex, e.RowIndex).Value), "CODIGO, DESCRIPCION, P_IVA, P_IEPS, UMEDIDA, TIPO, " & cboPrecio.Text, Conexion)
                Conexion.Close()
                If reg(0) Is DBNull.Value Then
                    Mensaje.Mensaje("Código desconocido", "", True, False, True)
                    Grid(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = ""
                    Exit Sub
                End If
                Grid(Grid.Columns("DESCRIPCION").Index, e.RowIndex).Value = reg("DESCRIPCION")
                Grid(Grid.Columns("%IVA").Index, e.RowIndex).Value = reg("P_IVA")
                Grid(Grid.Columns("%IEPS").Index, e.RowIndex).Value = reg("P_IEPS")
                Grid(Grid.Columns("UMED").Index, e.RowIndex).Value = reg("UMEDIDA").ToString
                Grid(Grid.Columns("TIPO").Index, e.RowIndex).Value = reg("TIPO")
                Grid(Grid.Columns("PRECIO").Index, e.RowIndex).Value = CDbl(reg(cboPrecio.Text))
                Calculos(e.RowIndex)
                Totales()
                Renglon = e.RowIndex + 1
                Columna = Grid.Columns("CANTIDAD").Index
                tmrPosicionar.Enabled = True
            ElseIf Grid.Columns(e.ColumnIndex).Name = "PRECIO" Or Grid.Columns(e.ColumnIndex).Name = "%DESCTO" Then
                Calculos(e.RowIndex)
                Totales()
            End If
        Catch ex As Exception
            Mensaje.Mensaje(ex.Message, "", True, False, True)
        End Try
    End Sub

    Private Sub tmrPosicionar_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrPosicionar.Tick
        tmrPosicionar.Enabled = False
        If Renglon < Grid.Rows.Count And Columna < Grid.Columns.Count Then
            Grid.CurrentCell = Grid(Columna, Renglon)
        End If
        Grid.Focus()
    End Sub

    Private Sub Grid_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles Grid.RowsAdded
        ' Column 0 holds the 1-based line number.
        For Numero As Integer = 0 To Grid.Rows.Count - 1
            Grid.Item(0, Numero).Value = Numero + 1
        Next
    End Sub

    Private Sub Grid_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles Grid.DataError
        e.ThrowException = False
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNuevo.Click
        Dim Nueva As New frmRemisiones
        Nueva.Show()
        Me.Close()
    End Sub

    ''' <summary>Prints the saved delivery note on its format (frmRuta) through the print library.</summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ImprimeDocumento(frmRuta.tipoDocumento.Remisiones, "REMISIONES", txtSerie.Texto, txtFolio.Texto, "Impresión de Remisión")
    End Sub

End Class
