' Load lists the stock of Codigo by size and colour in the grid, and btnEtiquetas_Click turns each
' grid row into one label text per unit of EXISTENCIA in Etiquetas. Printing then takes texts off
' the front of that list until it is empty. The caller must set Codigo and Precio before the form
' loads, because Load and PrintPage read them.
Imports System.Data.SqlClient
Imports System.Drawing.Printing

''' <summary>
''' Prints one label per unit in stock of each size and colour of a product: the key
''' Codigo/Talla/Color and the price.
''' </summary>
Public Class frmImprimeTallayColor
    Public Codigo As String
    Public Precio As Double
    ''' <summary>
    ''' Pending label texts, shared by the button and the print events. Each PrintPage call removes
    ''' the texts it draws, so the list is empty after a full print.
    ''' </summary>
    Private Etiquetas As New List(Of String)

    Private Sub frmImprimeTallayColor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblCodigo.Text = Codigo
        Dim cnn As New SqlConnection
        Dim cls As New clsConexiones.clsConexiones
        ' When no connection is obtained the grid stays empty, so the button later builds no
        ' labels and nothing prints.
        If Not cls.Conexion(cnn) Then Exit Sub
        Dim cmd As New SqlCommand("SELECT TALLA, COLOR, EXISTENCIA FROM DETALLE_TALLAS_COLORES WHERE CODIGO = @CODIGO ORDER BY TALLA, COLOR", cnn)
        cmd.Parameters.AddWithValue("@CODIGO", Codigo)
        Dim dt As New DataTable
        dt.Load(cmd.ExecuteReader())
        cnn.Close()
        grid.DataSource = dt
    End Sub

    Private Sub btnEtiquetas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEtiquetas.Click
        Etiquetas.Clear()
        For i As Integer = 0 To grid.Rows.Count - 1
            ' Val reads the stock as a number and CInt rounds it. A stock of 3 adds three
            ' identical texts, while zero or a negative stock runs the loop no times and adds
            ' none.
            For n As Integer = 1 To CInt(Val(grid.Item(grid.Columns("EXISTENCIA").Index, i).Value))
                Etiquetas.Add(Codigo & "/" & grid.Item(grid.Columns("TALLA").Index, i).Value & "/" & grid.Item(grid.Columns("COLOR").Index, i).Value)
            Next
        Next
        ' When every row had zero stock, the print dialog is not shown at all.
        If Etiquetas.Count = 0 Then Exit Sub
        Dim Dialogo As New PrintDialog
        Dialogo.Document = PrintDocument1
        If Dialogo.ShowDialog() = DialogResult.OK Then PrintDocument1.Print()
    End Sub

    ''' <summary>
    ''' Four labels a page, 150 points apart, until the list is used up.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim Grande As New Font("Microsoft Fast Draft", 24)
        Dim Chica As New Font("Microsoft Fast Draft", 14)
        For Slot As Integer = 0 To 3
            If Etiquetas.Count = 0 Then Exit For
            ' Slot 0 to 3 puts the key at y = 20, 170, 320 and 470, and the price 40 points lower
            ' with the larger font.
            e.Graphics.DrawString(Etiquetas(0), Chica, Brushes.Black, 200, 20 + Slot * 150)
            e.Graphics.DrawString(Format(Precio, "#,##0.00"), Grande, Brushes.Black, 200, 60 + Slot * 150)
            Etiquetas.RemoveAt(0)
        Next
        ' Seven labels print as four on the first page and three on the second, because
        ' HasMorePages stays True while texts remain.
        e.HasMorePages = Etiquetas.Count > 0
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
