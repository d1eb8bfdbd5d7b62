' Shows the ABONOS_DET rows of one payment record, selected by ID, in a grid and prints them as a
' paged report. Load builds the columns and fills the grid from the database. The print button
' copies the grid into the Imp array and resets the paging fields. PrintPage then draws one page
' per call from those shared fields until every row is out. ID must be set before the form loads,
' and StrFecha before printing, since both are read only at those points.
Option Strict Off
Public Class frmVerDetalle
    ''' <summary>
    ''' Value matched against IDABONO in the Load query, so it must be assigned before the form is
    ''' shown.
    ''' </summary>
    Public ID As Long
    ''' <summary>
    ''' Text printed after the "Fecha de asignación" caption at the top of every page.
    ''' </summary>
    Public StrFecha As String

    ''' <summary>
    ''' Snapshot of one grid row, taken so that printing reads fixed values instead of live grid
    ''' cells.
    ''' </summary>
    Private Structure Renglon
        Dim Nombre As String
        Dim Fecha As Date
        Dim Ref As String
        Dim Cargo As Double
        Dim Saldo As Double
        Dim Abono1 As Double
        Dim Abono2 As Double
        Dim ABono3 As Double
        Dim SaldoFinal As Double
    End Structure
    ''' <summary>
    ''' Filled by btnImprimir_Click with one entry per grid row, in grid order, and read by
    ''' PrintPage by row index.
    ''' </summary>
    Private Imp() As Renglon
    ''' <summary>
    ''' Index of the first row the next PrintPage call must draw; set to the row after the one that
    ''' ended a full page.
    ''' </summary>
    Dim ContadorI As Integer
    ''' <summary>
    ''' Running sum of Saldo across all pages, reset only when a print job starts, so the figure on
    ''' the last page covers the whole report.
    ''' </summary>
    Dim SuperTotal As Double = 0
    Dim Pagina As Integer = 1

    Private Enum sAlineacion
        Izquierda = 1
        Centro = 2
        Derecha = 3
    End Enum

    Private Sub frmVerDetalle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        Grid.Columns.Add("ID", "ID")
        Grid.Columns.Add("CLIENTE", "CLIENTE")
        Grid.Columns.Add("CLAVE", "CLAVE")

        Dim Columna As New DataGridViewTextBoxColumn
        ' A Date value type lets the cell format below and column sorting treat FECHA as a date
        ' rather than as text.
        Columna.ValueType = GetType(Date)
        Columna.HeaderText = "FECHA"
        Columna.Name = "FECHA"
        Grid.Columns.Add(Columna)

        Grid.Columns.Add("REF", "REF")

        Dim Columna5 As New DataGridViewTextBoxColumn
        Columna5.HeaderText = "CARGO"
        Columna5.Name = "CARGO"
        Grid.Columns.Add(Columna5)

        Dim Columna1 As New DataGridViewTextBoxColumn
        ' NullValue is the text shown for an empty cell; it does not change the stored value.
        Columna1.DefaultCellStyle.NullValue = "0"
        Columna1.HeaderText = "ABONO"

        Columna1.Name = "ABONO1"
        Grid.Columns.Add(Columna1)

        Dim Columna2 As New DataGridViewTextBoxColumn
        Columna2.DefaultCellStyle.NullValue = "0"
        Columna2.HeaderText = "ABONO"
        Columna2.Name = "ABONO2"
        Grid.Columns.Add(Columna2)

        Dim Columna3 As New DataGridViewTextBoxColumn
        Columna3.DefaultCellStyle.NullValue = "0"
        Columna3.HeaderText = "ABONO"
        Columna3.Name = "ABONO3"
        Grid.Columns.Add(Columna3)

        Dim Columna4 As New DataGridViewTextBoxColumn
        Columna4.HeaderText = "SALDO"
        Columna4.Name = "SALDO"
        Grid.Columns.Add(Columna4)

        Dim Columnad As New DataGridViewTextBoxColumn
        Columnad.DefaultCellStyle.NullValue = "0"
        Columnad.HeaderText = "ABONO"
        Columnad.Name = "ABONO"
        Grid.Columns.Add(Columnad)

        Grid.Columns("ABONO1").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("ABONO1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ABONO2").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("ABONO2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ABONO3").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("ABONO3").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("SALDO").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("SALDO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("ABONO").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("ABONO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Grid.Columns("CARGO").DefaultCellStyle.Format = "#,##0.00"
        Grid.Columns("CARGO").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


        Grid.Columns("FECHA").DefaultCellStyle.Format = "dd/MMM/yy"
        Grid.Columns("FECHA").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Dim Conx As New clsConexiones.clsConexiones
        Dim cnbase As New SqlClient.SqlConnection

        Conx.Conexion(cnbase)
        Dim Dt As New DataTable
        ' ID is joined directly into the SQL text; an ID of 15 gives "...WHERE IDABONO=15".
        Dt = Conx.LeerSQL("SELECT * FROM ABONOS_DET WHERE IDABONO=" & ID, cnbase)
        cnbase.Close()

        For Each Row As DataRow In Dt.Rows
            ' Each row is added empty and then filled by column name, using the index of the last
            ' row in the grid.
            Grid.Rows.Add()
            Dim Cont As Integer = Grid.Rows.Count - 1
            Grid.Item("ID", Cont).Value = Row.Item("ID")
            Grid.Item("CLIENTE", Cont).Value = Row.Item("CLIENTE")
            Grid.Item("CLAVE", Cont).Value = Row.Item("CLAVE")
            Grid.Item("FECHA", Cont).Value = Row.Item("FECHA")
            Grid.Item("REF", Cont).Value = Row.Item("REF")
            Grid.Item("CARGO", Cont).Value = Row.Item("CARGO")
            Grid.Item("ABONO1", Cont).Value = Row.Item("ABONO1")
            Grid.Item("ABONO2", Cont).Value = Row.Item("ABONO2")
            Grid.Item("ABONO3", Cont).Value = Row.Item("ABONO3")
            Grid.Item("SALDO", Cont).Value = Row.Item("SALDO")
            Grid.Item("ABONO", Cont).Value = Row.Item("ABONO")
        Next
        For Each ColumnaGrid As DataGridViewColumn In Grid.Columns
            ' Programmatic mode stops the grid from sorting itself when a header is clicked.
            ColumnaGrid.SortMode = DataGridViewColumnSortMode.Programmatic
        Next

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ' The array grows by one with each row, and ReDim Preserve keeps the entries already
        ' copied; database nulls become an empty string, zero or the default Date.
        For Contador As Integer = 0 To Me.Grid.Rows.Count - 1
            ReDim Preserve Imp(Contador)
            Imp(Contador).Nombre = If(IsDBNull(Me.Grid.Item("CLIENTE", Contador).Value), "", Me.Grid.Item("CLIENTE", Contador).Value)
            Imp(Contador).Fecha = If(IsDBNull(Me.Grid.Item("FECHA", Contador).Value), Nothing, Me.Grid.Item("FECHA", Contador).Value)
            Imp(Contador).Ref = If(IsDBNull(Me.Grid.Item("REF", Contador).Value), "", Me.Grid.Item("REF", Contador).Value)

            Imp(Contador).Cargo = If(IsDBNull(Me.Grid.Item("CARGO", Contador).Value), 0, Me.Grid.Item("CARGO", Contador).Value)
            Imp(Contador).Abono1 = If(IsDBNull(Me.Grid.Item("ABONO1", Contador).Value), 0, Me.Grid.Item("ABONO1", Contador).Value)
            Imp(Contador).Abono2 = If(IsDBNull(Me.Grid.Item("ABONO2", Contador).Value), 0, Me.Grid.Item("ABONO2", Contador).Value)
            Imp(Contador).ABono3 = If(IsDBNull(Me.Grid.Item("ABONO3", Contador).Value), 0, Me.Grid.Item("ABONO3", Contador).Value)
            Imp(Contador).Saldo = If(IsDBNull(Me.Grid.Item("SALDO", Contador).Value), 0, Me.Grid.Item("SALDO", Contador).Value)

        Next
        ' The paging fields are reset before Print because the document raises PrintPage again for
        ' each page, and each call resumes from these values.
        Pagina = 1
        ContadorI = 0
        SuperTotal = 0
        PrintNordavio.Print()


    End Sub

    Private Sub PrintNordavio_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintNordavio.PrintPage
        Dim Fuente As New Font("Arial", 8)
        Dim i As Integer
        Dim NombreCliente As String

        Dim Renglones As Double = e.MarginBounds.Top
        Dim SubTotal As Double = 0
        Dim Width As Integer = 100
        Dim Y As Integer = 60
        ImprimeTexto("Fecha de asignación: " & StrFecha, 100, 30, sAlineacion.Izquierda, e)

        ImprimeTexto("Fecha", 100, Y, sAlineacion.Izquierda, e)
        ImprimeTexto("Referencia", 200, Y, sAlineacion.Izquierda, e)
        ImprimeTexto("Cargo", 300, Y, sAlineacion.Derecha, e)
        ImprimeTexto("Abono1", 400, Y, sAlineacion.Derecha, e)
        ImprimeTexto("Abono2", 500, Y, sAlineacion.Derecha, e)
        ImprimeTexto("Abono3", 600, Y, sAlineacion.Derecha, e)
        ImprimeTexto("Saldo", 700, Y, sAlineacion.Derecha, e)


        ' Pages after the first start their rows 20 units lower.
        If Pagina > 1 Then
            Y += 20
        End If


        For i = ContadorI To Me.Grid.Rows.Count - 1
            ' A row with a client name gets a name line, with 20 units of space before and after
            ' it, ahead of its figures.
            If Imp(i).Nombre <> "" Then
                Y += 20
                ImprimeTexto(Imp(i).Nombre, 100, Y, sAlineacion.Izquierda, e)
                Y += 20
            End If

            ImprimeTexto(Format(Imp(i).Fecha, "dd/MMM/yy"), 100, Y, sAlineacion.Izquierda, e)
            ImprimeTexto(Imp(i).Ref, 200, Y, sAlineacion.Izquierda, e)

            ' Zero amounts are left blank instead of printed as 0.00.
            If Imp(i).Cargo <> 0 Then
                ImprimeTexto(Format(Imp(i).Cargo, "#,##0.00"), 300, Y, sAlineacion.Derecha, e)
            End If

            If Imp(i).Abono1 <> 0 Then
                ImprimeTexto(Format(Imp(i).Abono1, "#,##0.00"), 400, Y, sAlineacion.Derecha, e)
            End If

            If Imp(i).Abono2 <> 0 Then
                ImprimeTexto(Format(Imp(i).Abono2, "#,##0.00"), 500, Y, sAlineacion.Derecha, e)
            End If

            If Imp(i).ABono3 <> 0 Then
                ImprimeTexto(Format(Imp(i).ABono3, "#,##0.00"), 600, Y, sAlineacion.Derecha, e)
            End If
            If Imp(i).Saldo <> 0 Then
                ImprimeTexto(Format(Imp(i).Saldo, "#,##0.00"), 700, Y, sAlineacion.Derecha, e)
            End If
            ' The balance is added before the page-full check, so the row that ends a page is
            ' counted once, and the next page starts after it.
            SuperTotal += Imp(i).Saldo

            Y += 20

            ' When Y reaches 1100 the page ends; on a later page, rows without names start at Y=80
            ' and step 20, so after 51 rows Y=80+51*20=1100.
            If Y >= 1100 Then
                ImprimeTexto("Pagina " & Pagina, 640, 1100, sAlineacion.Derecha, e)
                ContadorI = i + 1
                Pagina += 1
                ' HasMorePages makes the print document call this handler again, and ContadorI
                ' resumes the loop from the next row.
                e.HasMorePages = True

                Return
            Else
                ' The separator is drawn 5 units above the next row's position, under the row just
                ' printed.
                e.Graphics.DrawLine(Pens.Black, 100, Y - 5, 800, Y - 5)
            End If


        Next

        ' The grand total is drawn at the Y reached after the last row, in the Saldo column, at
        ' size 10.
        ImprimeTexto(Format(SuperTotal, "#,##0.00"), 700, Y, sAlineacion.Derecha, e, 10)
        ImprimeTexto("Pagina " & Pagina, 640, 1100, sAlineacion.Derecha, e)

    End Sub

    ''' <summary>
    ''' Positions text for the report; Izquierda and Centro both draw from the point (X, Y), and
    ''' only Derecha aligns differently.
    ''' </summary>
    Private Sub ImprimeTexto(ByVal Texto As String, ByVal X As Integer, ByVal Y As Integer, ByVal Alineación As sAlineacion, ByVal e As System.Drawing.Printing.PrintPageEventArgs, Optional ByVal Tamaño As Integer = 8)
        Dim Fuente As New Font("Arial", Tamaño)
        Dim sf As New StringFormat(StringFormatFlags.NoClip)
        If Alineación = sAlineacion.Derecha Then
            ' Far alignment places the text against the right and bottom edges of an 80-wide box
            ' starting at X, so "Cargo" at X=300 ends at 380. With NoClip, longer text spills to
            ' the left of the box instead of being cut.
            sf.Alignment = StringAlignment.Far
            sf.LineAlignment = StringAlignment.Far
            e.Graphics.DrawString(Texto, Fuente, System.Drawing.Brushes.Black, _
             New Rectangle(X, Y, 80, Fuente.Height), sf)
        Else
            e.Graphics.DrawString(Texto, Fuente, System.Drawing.Brushes.Black, X, Y)
        End If
        ' A new font and format are created on every call, so both are disposed here.
        Fuente.Dispose() : sf.Dispose()
    End Sub
End Class
