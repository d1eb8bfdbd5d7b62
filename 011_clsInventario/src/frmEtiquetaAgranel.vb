' Prints a weight label for a product sold in bulk. The product list is reloaded from INVENTARIO
' on load and at each change of the search text. Aceptar takes the selected row, asks for the
' kilos, fills the template's placeholders and sends the text unchanged to the label printer. Each
' Aceptar prints one label and stores nothing.
Imports System.Data.SqlClient

''' <summary>
''' Label for a product sold in bulk: the products are listed, filtered
''' by what is typed; Aceptar asks the weight and sends the label template EtiquetaGranel.prn, filled with
''' [CODIGO], [DESCRIPCION1], [CANTIDAD], [PRECIO1] and [IMPORTE], to the label printer of Conf.ini.
''' </summary>
Public Class frmEtiquetaAgranel

    Private Sub frmEtiquetaAgranel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Buscar()
    End Sub

    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        Buscar()
    End Sub

    Private Sub Buscar()
        Dim Con As New clsConexiones.clsConexiones
        Dim Cnn As New SqlConnection
        If Not Con.Conexion(Cnn) Then Exit Sub
        ' PRECIO1 is read here so that Aceptar can price the label from the grid row without
        ' another query.
        Dim Cmd As New SqlCommand("SELECT CODIGO, DESCRIPCION, PRECIO1 FROM INVENTARIO WHERE CODIGO LIKE '%' + @Texto + '%' OR DESCRIPCION LIKE '%' + @Texto + '%' ORDER BY DESCRIPCION", Cnn)
        Cmd.Parameters.AddWithValue("@Texto", txtBuscar.Text.Trim())
        Dim Tabla As New DataTable
        Dim Da As New SqlDataAdapter(Cmd)
        Da.Fill(Tabla)
        Cnn.Close()
        Grid.DataSource = Tabla
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        If Grid.CurrentRow Is Nothing Then Exit Sub
        Dim Ruta As String = AppPath() & "\EtiquetaGranel.prn"
        ' Without the template file, the user is told the path where it was expected and no label
        ' is printed.
        If Not System.IO.File.Exists(Ruta) Then
            Mensaje.Mensaje("No se encontro el formato de impresión de etiqueta en la ruta", Ruta, True, False, True)
            Exit Sub
        End If
        ' Val reads only the leading number, so "1.5 kg" gives 1.5. A cancelled box or text such
        ' as "abc" gives 0, and the label is dropped.
        Dim Peso As Double = Val(InputBox("¿Cuántos kilos?"))
        If Peso <= 0 Then Exit Sub
        Dim Precio As Double = CDbl(Grid.CurrentRow.Cells("PRECIO1").Value)
        Dim Salida As String = System.IO.File.ReadAllText(Ruta)
        Salida = Replace(Salida, "[CODIGO]", Grid.CurrentRow.Cells("CODIGO").Value.ToString())
        Salida = Replace(Salida, "[DESCRIPCION1]", Grid.CurrentRow.Cells("DESCRIPCION").Value.ToString())
        Salida = Replace(Salida, "[CANTIDAD]", Format(Peso, "0.000"))
        Salida = Replace(Salida, "[PRECIO1]", Format(Precio, "$#,##0.00"))
        ' The amount is weight times price, e.g. 1.5 kg at 80.00 prints 1.500 and $120.00.
        Salida = Replace(Salida, "[IMPORTE]", Format(Peso * Precio, "$#,##0.00"))
        ' The printer name comes from key IMPRESORAETIQUETAS in section DATOS of Conf.ini, with
        ' the fixed name passed as the last argument as the fallback.
        Dim Impresora As String = ObtenerDatosIni(AppPath() & "\Conf.ini", "DATOS", "IMPRESORAETIQUETAS", "4BARCODE 4B-2054L")
        Dim Printer As New RawPrinterHelper
        ' The printer is opened, the filled template is sent as one string, and then it is closed,
        ' in that order.
        Printer.OpenPrint(Impresora)
        Printer.SendStringToPrinter(Impresora, Salida)
        Printer.ClosePrint()
    End Sub

    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub
End Class
