''' <summary>
''' Shows a stock grid for one product, with a row per color and a column per size, and returns the
''' chosen size and color. Load reads all colors and sizes, builds the columns and rows, then fills
''' each cell with its stock from DETALLE_TALLAS_COLORES. Pressing Enter in the grid or clicking
''' Accept runs Regresa. Regresa sets StrTallaColor and closes the form only when the current cell
''' holds nonzero stock. Callers set Codigo and Descripcion before showing the form and read
''' StrTallaColor after it closes.
''' </summary>
Public Class frmSeleccionTallayColor
    Public Codigo As String
    Public Descripcion As String
    Private Talla As String
    Private Color As String
    Public StrTallaColor As String

    Private Sub frmSeleccionTallayColor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblCodigo.Text = Codigo
        lblDescripcion.Text = Descripcion

        Dim Con As New SqlClient.SqlConnection
        Dim clsCon As New clsConexiones.clsConexiones
        Dim Color(), Tallas() As DataRow
        Dim dtColor, dtTalla, dtst As New DataTable
        Dim Renglon As DataRow
        Dim InicioGrid As Integer
        Dim Cont As Integer
        Dim IColumn As Integer
        Dim Query As String

        '**********************************************
        'Aqui inicia el código para llenar los Colores
        '**********************************************
        clsCon.Conexion(Con)

        Query = "Select COLOR, DESCRIPCION from Colores order by color"
        dtColor = clsCon.LeerSQL(Query, Con)

        Query = "Select TALLA, DESCRIPCION from TALLAS order by TALLA"
        dtTalla = clsCon.LeerSQL(Query, Con)

        Con.Close()

        'Agregar columna con CLAVE DE COLOR y DESCRIPCION DE COLOR
        grid.Columns.Add("CLAVECOLOR", "CLAVECOLOR")
        grid.Columns.Add("COLOR", "COLOR")
        grid.Columns("CLAVECOLOR").Visible = False

        'Llenar el Grid con las TALLA de ropa
        Cont = 0
        For Each Renglon In dtTalla.Rows
            ' Each size key is used as both the column name and the header, so later code reads
            ' the size back from the column name.
            grid.Columns.Add(Renglon(0), Renglon(0))
            InicioGrid = grid.Columns.Count - 1

            grid.Columns(InicioGrid).Width = 50
        Next

        'Llenar el grid de COLORES
        Cont = 0
        For Each Renglon In dtColor.Rows
            grid.Rows.Add()
            ' Column 0 is hidden but keeps the color key, which the stock queries and the returned
            ' value use.
            grid.Item(0, Cont).Value = Renglon(0) 'Clave del color
            grid.Item(1, Cont).Value = Renglon(1) 'Descripcion del Color
            Cont = Cont + 1
        Next

        grid.Columns(0).Frozen = True


        'Meter las existencias para TALLA y COLOR
        Dim dtExist As New DataTable
        Dim StrTalla As String
        Dim StrColor As String
        Dim IRen As Integer
        Dim ICol As Integer

        ' One parameterized query runs per cell. Fill opens the closed connection and closes it
        ' again, so Con needs no explicit Open here.
        For IRen = 0 To grid.Rows.Count - 1
            For ICol = 1 To grid.Columns.Count - 1
                StrTalla = grid.Columns(ICol).Name
                StrColor = grid.Item(0, IRen).Value
                Dim cmdExist As New SqlClient.SqlCommand("SELECT EXISTENCIA FROM DETALLE_TALLAS_COLORES WHERE CODIGO=@Codigo AND TALLA=@Talla AND COLOR=@Color", Con)
                cmdExist.Parameters.AddWithValue("@Codigo", If(Codigo, ""))
                cmdExist.Parameters.AddWithValue("@Talla", If(StrTalla, ""))
                cmdExist.Parameters.AddWithValue("@Color", If(StrColor, ""))
                dtExist = New DataTable
                Using daExist As New SqlClient.SqlDataAdapter(cmdExist)
                    daExist.Fill(dtExist)
                End Using
                ' A cell with no matching stock row stays empty.
                If dtExist.Rows.Count > 0 Then
                    grid.Item(ICol, IRen).Value = dtExist(0)(0)
                End If
            Next
        Next
        Con.Close()

    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' When nothing is selected the form closes, but Regresa still runs and exits at its own
        ' guard.
        If grid.CurrentRow Is Nothing OrElse grid.CurrentRow.Index = (-1) Then
            Me.Close()
        End If

        Regresa()

    End Sub

    Private Sub Regresa()
        If grid.CurrentRow Is Nothing OrElse grid.CurrentRow.Index < 0 Then
            Exit Sub
        End If
        Talla = grid.Columns(grid.CurrentCellAddress.X).Name
        Color = grid.Item(0, grid.CurrentRow.Index).Value

        ' Val turns an empty cell into 0, so a cell without stock leaves StrTallaColor unset and
        ' keeps the form open.
        If Val(grid.Item(grid.CurrentCellAddress.X, grid.CurrentRow.Index).Value) = 0 Then
            Exit Sub
        End If

        ' Size and color are joined with no separator, so size "M" and color "01" give "M01".
        StrTallaColor = Talla & Color
        Me.Close()
    End Sub

    Private Sub grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grid.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Marking the key handled stops the grid's default Enter move to the next row, so the
            ' current row is still the chosen one.
            e.Handled = True

            Regresa()

        End If
    End Sub
End Class
