' Fills the remission grid from a table of referenced lines. LLenaGrid adds all needed rows in one
' call, then passes each table row's values to LLenaRenglonReferenciado, which writes them into
' cells found by column name and runs Calculos on that row. After writing, LLenaGrid adjusts the
' grid, runs Calculos again and updates the totals. Three small structures group price, tax and
' document values.
Imports clsConexiones.Conexiones
Imports clsClientes.Clientes
Partial Public Class frmRemisionesTapas
    Inherits System.Windows.Forms.Form

    Private Sub LLenaGrid(ByVal tabla As DataTable, ByVal Ref As String)
        With tabla

            Dim ID As Long, Codigo As String, Cantidad As Double, Precio As Double, PrecioLista As Double
            Dim PDesc As Double, Descripcion As String, PIEPS As Double, PIVA As Double, Tipo As String
            ' Writing starts at the first row the Add makes (the grid keeps no new row). With 5
            ' existing rows and 3 table lines, lines go to rows 5, 6 and 7.
            Dim iRow As Integer = Grid.Rows.Count
            Dim Umed As String
            ' Rows.Add(count) rejects a count below one, so an empty table adds no rows and the
            ' loop writes nothing.
            If tabla.Rows.Count > 0 Then Grid.Rows.Add(tabla.Rows.Count)

            For I = 0 To tabla.Rows.Count - 1
                ' Each field is converted implicitly from the row's Object value, so a DBNull in
                ' any of these columns throws during conversion.
                ID = .Rows(I).Item("ID")
                Codigo = .Rows(I).Item("CODIGO")
                Cantidad = .Rows(I).Item("CANTIDAD")
                Precio = .Rows(I).Item("PRECIO")
                PDesc = .Rows(I).Item("%DESCTO")
                Descripcion = .Rows(I).Item("DESCRIPCION")
                PIEPS = .Rows(I).Item("%IEPS")
                PIVA = .Rows(I).Item("%IVA")
                Umed = .Rows(I).Item("UMED")
                Tipo = .Rows(I).Item("TIPO_PROCTO")

                LLenaRenglonReferenciado(Ref, ID, iRow, Cantidad, Codigo, Descripcion, Umed, Precio, PrecioLista, PDesc, PIEPS, PIVA, Tipo)
                iRow += 1
            Next
            AjustaGrid()

            ' Runs Calculos again on rows 1 through the last after AjustaGrid; the written rows
            ' were already calculated once, one by one, by LLenaRenglonReferenciado.
            For I = 1 To Grid.Rows.Count - 1
                Calculos(I, True)
            Next
            Totales()

        End With
    End Sub



    ''' <summary>
    ''' The row Renglon must already exist, and every column named below must be present; a missing
    ''' name makes Columns(name) return Nothing, so reading its Index throws.
    ''' </summary>
    Public Sub LLenaRenglonReferenciado(ByVal Ref As String, ByVal ID As Long, ByVal Renglon As Integer, ByVal Cantidad As Double, ByVal Codigo As String, ByVal Descripcion As String, ByVal Umed As String, ByVal Precio As Double, ByVal PrecioLista As Double, ByVal PDesc As Double, ByVal PIEPS As Double, ByVal PIVA As Double, ByVal Tipo As String)
        ' ID and REF are added only on the first call, so later rows reuse the same two columns.
        If Grid.Columns("ID") Is Nothing Then
            Grid.CancelEdit() ' Mono gives the new row still being edited no cell of a column added now
            Grid.Columns.Add("ID", "ID")
            Grid.Columns.Add("REF", "REF")
        End If
        Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = Cantidad
        Grid.Item(Grid.Columns("UMED").Index, Renglon).Value = Umed
        Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = Codigo
        Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = Descripcion
        Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = PDesc
        Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = Precio
        Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = PIEPS
        Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = PIVA
        Grid.Item(Grid.Columns("ID").Index, Renglon).Value = ID
        Grid.Item(Grid.Columns("REF").Index, Renglon).Value = Ref
        Grid.Item(Grid.Columns("TIPO").Index, Renglon).Value = Tipo
        Calculos(Renglon, True)

    End Sub

    ''' <summary>
    ''' Holds one price with its IEPS and IVA values.
    ''' </summary>
    Private Structure DetalleImpuestos
        Public Precio As Double
        Public IEPS As Double
        Public IVA As Double
    End Structure

    Public Structure Documentos
        Public Clave As String
        Public Descripcion As String
    End Structure

    ''' <summary>
    ''' Holds one filled line's code, price, quantity, percentages and description.
    ''' </summary>
    Private Structure RenglonLLeno
        Public Codigo As String
        Public Precio As Double
        Public Cantidad As Double
        Public PDescto As Double
        Public PIVA As Double
        Public PIEPS As Double
        Public Descripcion As String
    End Structure

End Class
