' Builds the purchase form's line-item grid and then tunes it from INI settings. ColumnasGrid
' clears Grid and adds every column in a fixed order, with two extra discount columns only when
' VariosDescuentos is set. It then sets default widths and row colors and calls AjustaGrid.
' AjustaGrid replaces widths with values stored in COMPRAS.ini under each column's name, gives all
' money columns one numeric format chosen by the DECIMALES key in Conf.ini, and shows or hides
' columns according to the discount flags. AjustaGrid looks columns up by name, so it can only run
' once ColumnasGrid has created them.
Imports System.Data.SqlClient
Imports clsConexiones.clsConexion
Imports clsConexiones.strConexion
Imports clsCompras.clsConsulta
Imports clsCompras.FuncionesBD
Imports System.Data.OleDb

Partial Public Class frmCompra
    Inherits System.Windows.Forms.Form
#Region "Declaraciones"

#End Region
    ''' <summary>
    ''' Rebuilds the column set from scratch, so calling it again discards whatever columns the grid
    ''' had before.
    ''' </summary>
    Private Sub ColumnasGrid()
        With Me.Grid
            .Columns.Clear()
            .Columns.Add("RENGLON", "RENGLON")
            .Columns.Add("UMED", "UMED")

            'CANTIDAD
            Dim columna0 As New DataGridViewTextBoxColumn
            columna0.DefaultCellStyle.Format = "N2"
            columna0.DefaultCellStyle.NullValue = "0.00"
            columna0.HeaderText = "CANTIDAD"
            columna0.Name = "CANTIDAD"
            columna0.ValueType = System.Type.GetType("System.String")
            .Columns.Add(columna0)

            .Columns.Add("CODIGO", "CODIGO")
            .Columns.Add("DESCRIPCION", "DESCRIPCION")

            Dim columna1 As New DataGridViewTextBoxColumn
            ' This three-decimal format is temporary, because AjustaGrid later overwrites COSTO's
            ' format with the one derived from Conf.ini.
            columna1.DefaultCellStyle.Format = "#,##0.000"
            columna1.DefaultCellStyle.NullValue = "0.00"
            columna1.HeaderText = "COSTO"
            columna1.Name = "COSTO"
            columna1.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(columna1)

            Dim columna6 As New DataGridViewTextBoxColumn
            columna6.DefaultCellStyle.NullValue = "0"
            columna6.HeaderText = "%DESCTO"
            columna6.Name = "%DESCTO"
            columna6.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(columna6)
            ' With several discounts enabled, %DESCTO2 and %DESCTO3 are inserted right after
            ' %DESCTO, which shifts every later column's index by two. Refer to columns by name,
            ' not by position.
            If VariosDescuentos Then
                Dim columna10 As New DataGridViewTextBoxColumn
                columna10.DefaultCellStyle.NullValue = "0"
                columna10.HeaderText = "%DESCTO2"
                columna10.Name = "%DESCTO2"
                columna10.ValueType = System.Type.GetType("System.Double")
                .Columns.Add(columna10)

                Dim columna11 As New DataGridViewTextBoxColumn
                columna11.DefaultCellStyle.NullValue = "0"
                columna11.HeaderText = "%DESCTO3"
                columna11.Name = "%DESCTO3"
                columna11.ValueType = System.Type.GetType("System.Double")
                .Columns.Add(columna11)
            End If
            'IVA
            Dim columna7 As New DataGridViewTextBoxColumn
            columna7.DefaultCellStyle.NullValue = "0"
            columna7.HeaderText = "%IVA"
            columna7.Name = "%IVA"
            columna7.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(columna7)

            'IEPS
            Dim columna8 As New DataGridViewTextBoxColumn
            columna8.DefaultCellStyle.NullValue = "0"
            columna8.HeaderText = "%IEPS"
            columna8.Name = "%IEPS"
            columna8.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(columna8)

            Dim columna9 As New DataGridViewTextBoxColumn
            columna9.DefaultCellStyle.Format = "N2"
            columna9.DefaultCellStyle.NullValue = "0.00"
            columna9.HeaderText = "SUBTOTAL"
            columna9.Name = "SUBTOTAL"
            columna9.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(columna9)

            Dim columna3 As New DataGridViewTextBoxColumn
            columna3.DefaultCellStyle.Format = "N2"
            columna3.DefaultCellStyle.NullValue = "0.00"
            columna3.HeaderText = "DESCUENTO"
            columna3.Name = "DESCUENTO"
            columna3.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(columna3)


            Dim columna4 As New DataGridViewTextBoxColumn
            columna4.DefaultCellStyle.Format = "N2"
            columna4.DefaultCellStyle.NullValue = "0.00"
            columna4.HeaderText = "IEPS"
            columna4.Name = "IEPS"
            columna4.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(columna4)

            Dim columna5 As New DataGridViewTextBoxColumn
            columna5.DefaultCellStyle.Format = "N2"
            columna5.DefaultCellStyle.NullValue = "0.00"
            columna5.HeaderText = "IVA"
            columna5.Name = "IVA"
            columna5.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(columna5)

            Dim columna2 As New DataGridViewTextBoxColumn
            columna2.DefaultCellStyle.Format = "N2"
            columna2.DefaultCellStyle.NullValue = "0.00"
            columna2.HeaderText = "TOTAL"
            columna2.Name = "TOTAL"
            columna2.ValueType = System.Type.GetType("System.Double")
            .Columns.Add(columna2)

            ' These widths are only defaults, since AjustaGrid runs afterwards and can override
            ' any of them from COMPRAS.ini.
            .Columns("RENGLON").Width = 20
            .Columns("UMED").Width = 35
            .Columns("%DESCTO").Width = 35
            .Columns("%IVA").Width = 35
            .Columns("%IEPS").Width = 35
            .RowsDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue


            ' Must come after all Columns.Add calls, because AjustaGrid indexes columns such as
            ' COSTO, IVA and TOTAL by name.
            AjustaGrid()

            ' Programmatic mode stops a header click from sorting on its own; rows are reordered
            ' only when code calls Sort.
            For Each columnx As DataGridViewColumn In .Columns
                columnx.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
        End With
    End Sub

    Private Sub AjustaGrid()
        Dim ancho As Integer
        Dim DecimalesM As Integer
        Dim FormatoM As String

        For x As Integer = 0 To Grid.Columns.Count - 1
            Dim NomCol As String
            NomCol = Grid.Columns.Item(x).Name
            ' The INI key is the column's Name in section DATOS, with "-1" as the default when the
            ' key is absent. For example, CODIGO=80 makes that column 80 wide, while a missing key
            ' returns -1 and keeps the width set in ColumnasGrid.
            ancho = Val(ObtenerDatosIni(AppPath() & "\COMPRAS.ini", "DATOS", NomCol, "-1"))
            If ancho <> -1 Then Grid.Columns.Item(x).Width = ancho
        Next

        ' Only 2, 3 or 4 decimals are recognised, and any other value falls back to two. For
        ' example, DECIMALES=3 gives "#,##0.000", so 1234.5 shows as 1,234.500, while DECIMALES=5
        ' shows it as 1,234.50.
        DecimalesM = Val(ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "DECIMALES", 2))
        If DecimalesM = 2 Then
            FormatoM = "#,##0.00"
        ElseIf DecimalesM = 3 Then
            FormatoM = "#,##0.000"
        ElseIf DecimalesM = 4 Then
            FormatoM = "#,##0.0000"
        Else
            FormatoM = "#,##0.00"
        End If

        With Me.Grid
            ' These formats replace the ones ColumnasGrid assigned, so COSTO, SUBTOTAL, DESCUENTO,
            ' IEPS, IVA and TOTAL all share the same decimal count.
            .Columns("COSTO").DefaultCellStyle.Format = FormatoM
            .Columns("COSTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("SUBTOTAL").DefaultCellStyle.Format = FormatoM
            .Columns("SUBTOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("DESCUENTO").DefaultCellStyle.Format = FormatoM
            .Columns("DESCUENTO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("IVA").DefaultCellStyle.Format = FormatoM
            .Columns("IVA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("IEPS").DefaultCellStyle.Format = FormatoM
            .Columns("IEPS").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns("TOTAL").DefaultCellStyle.Format = FormatoM
            .Columns("TOTAL").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' The DESCUENTO amount column is hidden whenever either discount-capture flag is on,
            ' and shown only when both are off.
            If CapturarDesctoCabeza Or CapturarDesctoPartidas Then
                .Columns("DESCUENTO").Visible = False
            Else
                .Columns("DESCUENTO").Visible = True
            End If
            ' The IVA and IEPS amount columns are always hidden here, although they still exist
            ' and can hold values. The %IVA and %IEPS rate columns stay visible.
            .Columns("IVA").Visible = False 'Imp_Calcular_Columnas_En_Tiempo
            .Columns("IEPS").Visible = False 'Imp_Calcular_Columnas_En_Tiempo
            'Si se capturan varios descto.
            If VariosDescuentos Then
                ' The existence check covers %DESCTO2 only, and relies on ColumnasGrid always
                ' adding %DESCTO3 together with it.
                If ExisteColumna("%DESCTO2") Then
                    .Columns("%DESCTO2").Visible = True
                    .Columns("%DESCTO3").Visible = True
                End If
            End If

        End With
    End Sub
#Region "Variables Globales"

#End Region
End Class
