' Turns the sale grid's rows into line amounts and sale totals. Variables reads one row's
' quantity, price, discount, tax rates, code and description, writing 0 or an empty string back
' into empty cells. Calculos passes those values to clsCalculos to fill the row's PRECIO_NETO and
' TOTAL cells and, unless told otherwise, then calls Totales. Totales runs the partida and kit
' policy routines, sums subtotal, discount, IVA, IEPS, total and quantity over rows whose TOTAL is
' not DBNull, applies the optional Conf.ini rounding and fills the summary controls. SoloTotales
' recomputes only the total and quantity sums, without policies or rounding.
Imports clsMensaje
Imports clsProcedures


Partial Public Class frmPOS2024
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A Nothing or DBNull cell is rewritten in the grid itself (0 for numeric columns, "" for
    ''' CODIGO and DESCRIPCION), so later direct reads of these cells find a value. Numeric cells go
    ''' through Val, so text is read only up to its first non-numeric character: "12abc" gives 12
    ''' and "abc" gives 0.
    ''' </summary>
    Private Function Variables(ByVal Renglon As Integer) As RenglonLLeno
        Dim Cantidad, PDescto, Precio, PIVA, PIEPS As Double
        Dim Codigo, Descripcion As String
        Dim RenglonLLenoVariables As RenglonLLeno

        If Me.Grid.Item(Me.Grid.Columns("CANTIDAD").Index, Renglon).Value Is Nothing Then
            Me.Grid.Item(Me.Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            Cantidad = 0
        ElseIf Me.Grid.Item(Me.Grid.Columns("CANTIDAD").Index, Renglon).Value Is System.DBNull.Value Then
            Me.Grid.Item(Me.Grid.Columns("CANTIDAD").Index, Renglon).Value = 0
            Cantidad = 0
        Else
            Cantidad = Val(Me.Grid.Item(Me.Grid.Columns("CANTIDAD").Index, Renglon).Value)

        End If


        If Me.Grid.Item(Me.Grid.Columns("PRECIO").Index, Renglon).Value Is Nothing Then
            Me.Grid.Item(Me.Grid.Columns("PRECIO").Index, Renglon).Value = 0
            Precio = 0
        ElseIf Me.Grid.Item(Me.Grid.Columns("PRECIO").Index, Renglon).Value Is System.DBNull.Value Then
            Me.Grid.Item(Me.Grid.Columns("PRECIO").Index, Renglon).Value = 0
            Precio = 0
        Else
            Precio = Val(Me.Grid.Item(Me.Grid.Columns("PRECIO").Index, Renglon).Value)

        End If


        If Me.Grid.Item(Me.Grid.Columns("%DESCTO").Index, Renglon).Value Is Nothing Then
            Me.Grid.Item(Me.Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            PDescto = 0
        ElseIf Me.Grid.Item(Me.Grid.Columns("%DESCTO").Index, Renglon).Value Is System.DBNull.Value Then
            Me.Grid.Item(Me.Grid.Columns("%DESCTO").Index, Renglon).Value = 0
            PDescto = 0
        Else
            PDescto = Val(Me.Grid.Item(Me.Grid.Columns("%DESCTO").Index, Renglon).Value)

        End If


        If Me.Grid.Item(Me.Grid.Columns("CODIGO").Index, Renglon).Value Is Nothing Then
            Me.Grid.Item(Me.Grid.Columns("CODIGO").Index, Renglon).Value = ""
            Codigo = ""
        ElseIf Me.Grid.Item(Me.Grid.Columns("CODIGO").Index, Renglon).Value Is System.DBNull.Value Then
            Me.Grid.Item(Me.Grid.Columns("CODIGO").Index, Renglon).Value = ""
            Codigo = ""
        Else
            ' CODIGO and DESCRIPCION are taken without Val, so a text code keeps its leading zeros
            ' and letters.
            Codigo = Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value
        End If


        If Me.Grid.Item(Me.Grid.Columns("DESCRIPCION").Index, Renglon).Value Is Nothing Then
            Me.Grid.Item(Me.Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Descripcion = ""
        ElseIf Me.Grid.Item(Me.Grid.Columns("DESCRIPCION").Index, Renglon).Value Is System.DBNull.Value Then
            Me.Grid.Item(Me.Grid.Columns("DESCRIPCION").Index, Renglon).Value = ""
            Descripcion = ""
        Else
            Descripcion = Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value
        End If

        If Me.Grid.Item(Me.Grid.Columns("%IVA").Index, Renglon).Value Is Nothing Then
            Me.Grid.Item(Me.Grid.Columns("%IVA").Index, Renglon).Value = 0
            PIVA = 0
        ElseIf Me.Grid.Item(Me.Grid.Columns("%IVA").Index, Renglon).Value Is System.DBNull.Value Then
            Me.Grid.Item(Me.Grid.Columns("%IVA").Index, Renglon).Value = 0
            PIVA = 0
        Else
            PIVA = Val(Me.Grid.Item(Me.Grid.Columns("%IVA").Index, Renglon).Value)

        End If


        If Me.Grid.Item(Me.Grid.Columns("%IEPS").Index, Renglon).Value Is Nothing Then
            Me.Grid.Item(Me.Grid.Columns("%IEPS").Index, Renglon).Value = 0
            PIEPS = 0
        ElseIf Me.Grid.Item(Me.Grid.Columns("%IEPS").Index, Renglon).Value Is System.DBNull.Value Then
            Me.Grid.Item(Me.Grid.Columns("%IEPS").Index, Renglon).Value = 0
            PIEPS = 0
        Else
            PIEPS = Val(Me.Grid.Item(Me.Grid.Columns("%IEPS").Index, Renglon).Value)
        End If

        RenglonLLenoVariables.Cantidad = Cantidad
        RenglonLLenoVariables.Codigo = Codigo
        RenglonLLenoVariables.PDescto = PDescto
        RenglonLLenoVariables.Precio = Precio
        RenglonLLenoVariables.PIEPS = PIEPS
        RenglonLLenoVariables.PIVA = PIVA

        RenglonLLenoVariables.Descripcion = Descripcion

        Variables = RenglonLLenoVariables

    End Function


    ''' <summary>
    ''' Totalizar False skips the summary refresh, which lets a caller update several rows and total
    ''' once afterwards.
    ''' </summary>
    Private Sub Calculos(ByVal Renglon As Integer, Optional ByVal Totalizar As Boolean = True)
        Dim Codigo As String
        Dim Cantidad, Precio, PDescto, PIVA, PIEPS As Double

        With Variables(Renglon)
            Codigo = .Codigo
            Precio = .Precio
            Cantidad = .Cantidad
            PDescto = .PDescto
            PIVA = .PIVA
            PIEPS = .PIEPS
        End With

        Dim Calculo As New clsCalculos.clsCalculos
        Dim Calc As clsCalculos.clsCalculos.Resultado
        Dim Costo As Double

        Calculo.Precio = Precio
        Calculo.Cantidad = Cantidad
        Calculo.PDesc = PDescto
        ' Rates reach the calculator with their decimals, so 16.5 stays 16.5.
        Calculo.IVA = PIVA
        Calculo.IEPS = PIEPS

        Calc = Calculo.CalculosPOS

        ' PRECIO_NETO is the discounted unit price, without quantity or taxes: price 200 with 15
        ' %DESCTO gives 85 / 100 * 200 = 170.00. TOTAL instead comes from CalculosPOS.
        Costo = (100 - PDescto) / 100 * Precio
        Costo = Math.Round(Costo, 2)
        Grid.Item(Grid.Columns("PRECIO_NETO").Index, Renglon).Value = Math.Round(Costo, 2)
        Grid.Item(Grid.Columns("TOTAL").Index, Renglon).Value = Calc.Total

        If Totalizar Then
            Totales()
        End If
    End Sub

    Private Sub SoloTotales()
        Dim Cant As Double
        Dim IVA As Double
        Dim IEPS As Double
        Dim Descto As Double
        Dim Total, SubTotal As Double
        For i As Integer = 0 To Grid.Rows.Count - 1
            ' Rows whose TOTAL is DBNull add nothing to either sum.
            If Not Grid.Item(Grid.Columns("TOTAL").Index, i).Value Is System.DBNull.Value Then
                Total += Val(Grid.Item(Grid.Columns("TOTAL").Index, i).Value)
                Cant += Val(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value)
            End If
        Next i

        txtSubtotal.Valor = SubTotal
        txtDescuento.Valor = Descto
        txtIVA.Valor = IVA
        txtIEPS.Valor = IEPS
        txtTotal.Valor = Total
        ' txtTotal receives the unrounded sum, and only the label shows the two-decimal value.
        Total = Math.Round(Total, 2)

        lblTotal.Text = Format(Total, "#,##0.00")


        ' Partidas is one less than the grid's RowCount.
        txtPartidas.Texto = CStr(Grid.RowCount - 1)
        txtArticulos.Texto = Cant.ToString

    End Sub

    ''' <summary>
    ''' CodigoMeter is cleared and both policy routines run before any sum is taken, so the sums
    ''' reflect whatever those routines leave in the grid.
    ''' </summary>
    Private Sub Totales()
        Dim IVA As Double
        Dim IEPS As Double
        Dim Descto As Double
        Dim Total, SubTotal As Double
        Dim Cant As Double

        Dim DI As DetalleImpuestos
        Dim X As DetalleImpuestos


        CodigoMeter = ""
        PoliticasPartidas()
        PoliticasKitts()


        SubTotal = 0
        IEPS = 0
        Descto = 0
        IVA = 0
        Total = 0

        For i As Integer = 0 To Grid.Rows.Count - 1
            If Not Grid.Item(Grid.Columns("TOTAL").Index, i).Value Is System.DBNull.Value Then
                ' DI is PrecioSINImp of the row's gross amount (price times quantity), and X is
                ' the same call on only the discounted share, e.g. one tenth of the gross for 10
                ' %DESCTO. Subtracting X's taxes leaves IVA and IEPS net of discount, and Descto
                ' collects X's Precio.
                DI = PrecioSINImp(Grid.Item("PRECIO", i).Value * Grid.Item("CANTIDAD", i).Value, Grid.Item("%IEPS", i).Value, Grid.Item("%IVA", i).Value)
                SubTotal = SubTotal + DI.Precio

                X = PrecioSINImp(Grid.Item("PRECIO", i).Value * Grid.Item("CANTIDAD", i).Value * (Grid.Item("%DESCTO", i).Value / 100), Grid.Item("%IEPS", i).Value, Grid.Item("%IVA", i).Value)

                Descto += X.Precio
                IVA = IVA + DI.IVA - X.IVA
                IEPS = (IEPS + DI.IEPS) - X.IEPS
                ' Total adds the rows' TOTAL cells as clsCalculos left them, not SubTotal minus
                ' Descto plus taxes.
                Total += Val(Grid.Item(Grid.Columns("TOTAL").Index, i).Value)
                Cant += Val(Grid.Item(Grid.Columns("CANTIDAD").Index, i).Value)
            End If
        Next i

        ' False is passed as the default for both keys. If both are set, REDONDEO50 wins because
        ' REDONDEO100 is only tested in the ElseIf.
        Dim Redondeo50 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "REDONDEO50", False)
        Dim Redondeo100 As Boolean = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "REDONDEO100", False)

        If Redondeo50 Then
            Dim sT3 As Double
            Dim sT4 As Double

            ' sT4 is the tenths digit of Total rounded to one decimal. Rounding the Mod result
            ' again clears binary noise such as 0.2999 so the equality tests against 0.1 to 0.9
            ' can match.
            sT3 = Math.Round(Total, 1)
            sT4 = Math.Round((sT3) Mod 1, 1)

            ' Rounds to the nearest half: .1 and .2 drop to the integer, .3, .4, .6 and .7 become
            ' .5, .8 and .9 go up. For example 123.27 gives sT3 123.3 and sT4 0.3, so the total
            ' becomes 123.5. A tenth of 0 or .5 keeps sT3. A negative Total yields a negative
            ' fraction that matches no branch, so it also keeps sT3.
            If sT4 = 0.1 Or sT4 = 0.2 Then
                Total = Int(Total)
            ElseIf sT4 = 0.3 Or sT4 = 0.4 Or sT4 = 0.6 Or sT4 = 0.7 Then
                Total = Int(Total) + 0.5
            ElseIf sT4 = 0.8 Or sT4 = 0.9 Then
                Total = Int(Total) + 1
            Else
                Total = sT3
            End If
        ElseIf Redondeo100 Then
            Dim sT3 As Double
            Dim sT4 As Double

            sT3 = Math.Round(Total, 1)
            sT4 = Math.Round((sT3) Mod 1, 1)

            ' Rounds up to the next half: 87.12 becomes 87.5 and 87.63 becomes 88. But 87.04 first
            ' rounds to 87.0, so sT4 is 0 and the total goes down to 87.0.
            If sT4 = 0.1 Or sT4 = 0.2 Or sT4 = 0.3 Or sT4 = 0.4 Then
                Total = Int(Total) + 0.5
            ElseIf sT4 = 0.6 Or sT4 = 0.7 Or sT4 = 0.8 Or sT4 = 0.9 Then
                Total = Int(Total) + 1
            Else
                Total = sT3
            End If
        End If

        txtSubtotal.Valor = SubTotal
        txtDescuento.Valor = Descto
        txtIVA.Valor = IVA
        txtIEPS.Valor = IEPS
        ' txtTotal gets the total after the optional half-step rounding. The label then shows it
        ' with thousands grouping and two decimals, e.g. 1234.5 as 1,234.50 under a culture using
        ' comma grouping.
        txtTotal.Valor = Total

        Total = Math.Round(Total, 2)

        lblTotal.Text = Format(Total, "#,##0.00")


        txtPartidas.Texto = CStr(Grid.RowCount - 1)
        txtArticulos.Texto = Cant.ToString

    End Sub
End Class
