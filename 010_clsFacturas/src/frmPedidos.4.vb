' Fills the order grid from an outside list of item codes, prints one order on a page, and resets
' the linked flag on an order's lines. LLenaGridWS looks up each code's description, VAT rate and
' unit in INVENTARIO, writes the row through LLenaRenglonReferenciadoWS, then recalculates the
' rows and the totals. The print handler reads the header with its customer, and then the item
' lines, for the serie and folio on the form. It draws them at fixed page positions through
' ImprimeTexto and stores the order's key in ID, which Label11_Click also reads. Each of these
' three routines opens its own connection and closes it when done.
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Partial Public Class frmPedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Alignment choice for ImprimeTexto; only Derecha changes placement, while Izquierda and
    ''' Centro both draw from the top-left point.
    ''' </summary>
    Private Enum sAlineacion
        Izquierda = 1
        Centro = 2
        Derecha = 3
    End Enum

    ''' <summary>
    ''' Expects tabla to carry CODIGO, CANTIDAD and PRECIO in each row, and each code must exist in
    ''' INVENTARIO because Tabla2(0) is read without a check.
    ''' </summary>
    Private Sub LLenaGridWS(ByVal tabla As DataTable)
        Dim RenglonTemp As Integer
        Dim Actualizando As Boolean
        Dim Activo As Integer
        Dim Serie As String
        Dim NumeroFolio As Double
        Dim Cliente As Long
        Dim Nombre As String
        Dim Concepto As String
        Dim Cantidad As Double
        Dim IVA As Double
        Dim Descuento As Double
        Dim PDescuento As Double
        Dim PIVA As Double
        Dim PIEPS As Double
        Dim DESG As Double
        Dim Precio As Double
        Dim Codigo As String
        Dim Linea As String
        Dim Existencia As Double
        Dim Stock As Double
        Dim UMedida As String
        Dim Unidades As Double
        Dim Observaciones As String
        Dim I As Integer
        Dim Renglones As Integer
        Dim CantidadTemp As Double
        Dim PIVATemp As Double
        Dim PIEPSTemp As Double
        Dim PDesctoTemp As Double
        Dim PrecioTemp As Double

        Dim Tabla2 As DataTable
        Dim Reng As Integer
        ' Filling starts at the current last row index. Example: a grid of 3 rows gives
        ' RenglonTemp 2, adding 2 rows makes 5, and the items go into rows 2 and 3.
        RenglonTemp = Grid.Rows.Count - 1
        Grid.Rows.Add(tabla.Rows.Count)
        Dim Conn As New clsConexiones.clsConexiones
        Dim Cmd As New SqlClient.SqlConnection
        Conn.Conexion(Cmd)
        Try
        For I = 0 To tabla.Rows.Count - 1
            ' Single quotes in the code are doubled so the value stays inside the SQL literal, and
            ' appending an empty string turns a null code into text first.
            Tabla2 = Conn.LeerSQL("SELECT DESCRIPCION, P_IVA, UMEDIDA FROM INVENTARIO WHERE CODIGO='" & Replace(tabla(I)("CODIGO") & "", "'", "''") & "'", Cmd)
            Codigo = tabla(I)("CODIGO")
            Cantidad = tabla(I)("CANTIDAD")
            Precio = tabla(I)("PRECIO")
            ' Items from this source carry no discount or IEPS; only the VAT rate comes from
            ' inventory.
            PDesctoTemp = 0
            Concepto = Tabla2(0)("DESCRIPCION")
            PIEPSTemp = 0
            PIVATemp = Tabla2(0)("P_IVA")
            UMedida = Tabla2(0)("UMEDIDA")


            LLenaRenglonReferenciadoWS(RenglonTemp, Cantidad, Codigo, Concepto, UMedida, Precio, PDesctoTemp, PIEPSTemp, PIVATemp, Observaciones)
            RenglonTemp = RenglonTemp + 1

        Next
        Finally
        ' Runs even when a lookup throws, so a code missing from inventory still releases the
        ' connection before the error leaves the method.
        Cmd.Close()
        End Try
        AjustaGrid()
        ' Row 0 is skipped, every other row is recalculated after AjustaGrid even if it was
        ' already computed when filled, and Totales runs only once all rows are done.
        For Reng = 1 To Grid.Rows.Count - 1
            Calculos(Reng)
        Next

        Totales()


    End Sub
    Public Sub LLenaRenglonReferenciadoWS(ByVal Renglon As Integer, ByVal Cantidad As Double, ByVal Codigo As String, ByVal Descripcion As String, _
ByVal Umed As String, ByVal Precio As Double, ByVal PDesc As Double, ByVal PIEPS As Double, _
ByVal PIVA As Double, ByVal Observaciones As String)

        Grid.Item(Grid.Columns("CANTIDAD").Index, Renglon).Value = Cantidad
        Grid.Item(Grid.Columns("UMED").Index, Renglon).Value = Umed
        Grid.Item(Grid.Columns("CODIGO").Index, Renglon).Value = Codigo
        Grid.Item(Grid.Columns("DESCRIPCION").Index, Renglon).Value = Descripcion
        Grid.Item(Grid.Columns("%DESCTO").Index, Renglon).Value = PDesc
        Grid.Item(Grid.Columns("PRECIO").Index, Renglon).Value = Precio
        Grid.Item(Grid.Columns("%IEPS").Index, Renglon).Value = PIEPS
        Grid.Item(Grid.Columns("%IVA").Index, Renglon).Value = PIVA
        Grid.Item(Grid.Columns("TIPO").Index, Renglon).Value = "I"
        Calculos(Renglon)

    End Sub
#Region "IMPRESIÓN"
    ''' <summary>
    ''' Draws one order on a single page: date, customer name and address, one line per item, then
    ''' total and date at the foot. Tabla(0) is read without a check, so a serie and folio that
    ''' match no order throw.
    ''' </summary>
    Private Sub PrintNordavio_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim fuente As New Font("Arial", 8)
        Dim drw As Graphics

        Dim formato As StringFormat
        Dim Lineas As Integer

        Dim top_margin As Double = e.MarginBounds.Top
        Dim y_coor As Double = 0
        Dim NumeroFolio As String
        Dim Cliente As String
        Dim Serie As String
        Dim Monto As String
        Dim Fecha As Date
        Dim y_salto As Double = 12
        Dim SAP As Double
        Dim SAPResul As Double
        Dim Texto As String
        Dim longitudTexto As Integer
        Dim longitudTextoc As Integer
        Dim Cantidad As Double
        Dim Concepto As String
        Dim Precio As Double
        Dim Importe As Double
        Dim Totales As Double
        Dim IVA As Double
        Dim TotalesIVA As Double
        Dim UMedida As String
        Dim cProductos, cImpuestos As New DataTable
        Dim longitudTextoa As Integer
        Dim SQL, DataArea As String
        Dim Texto1, Texto2 As String
        Dim G As Byte
        Dim Gg As Byte
        longitudTexto = 0
        longitudTextoa = 0
        y_salto = 122 - longitudTextoa
        Dim Conn As New clsConexiones.clsConexiones
        Dim Cmd As New SqlClient.SqlConnection
        Dim Tabla, TProductos As New DataTable
        Dim row As DataRow
        Dim Descripcion As String
        Conn.Conexion(Cmd)
        Try
        ' Val turns the folio text into a number, so non-numeric text becomes folio 0.
        SQL = "SELECT     dbo.CLIENTES.*, dbo.PEDIDOS_CAB.* FROM         dbo.PEDIDOS_CAB INNER JOIN  dbo.CLIENTES ON dbo.PEDIDOS_CAB.CLIENTE = dbo.CLIENTES.CLAVE " & _
             " WHERE dbo.PEDIDOS_CAB.SERIE = '" & Replace(txtSerie.Texto, "'", "''") & "' AND dbo.PEDIDOS_CAB.FOLIO = " & Val(txtFolio.Texto)
        Tabla = Conn.LeerSQL(SQL, Cmd)

        ' ID is form state that Label11_Click also uses; printing overwrites it with this order's
        ' key.
        ID = Tabla(0)("ID")
        TProductos = New DataTable
        SQL = "SELECT     dbo.PEDIDOS_PART.*, dbo.INVENTARIO.* FROM  dbo.PEDIDOS_PART INNER JOIN  dbo.INVENTARIO ON dbo.PEDIDOS_PART.CODIGO = dbo.INVENTARIO.CODIGO" & _
             " WHERE dbo.PEDIDOS_PART.IDDOCTO = " & ID

        TProductos = Conn.LeerSQL(SQL, Cmd)
        Finally
        Cmd.Close()
        End Try
        Texto2 = Format(txtFecha.Fecha, "dd/MMM/yy")
        e.Graphics.DrawString(Texto2, fuente, Brushes.Black, 200, 100)
        ImprimeTexto(Tabla(0)("NOMBRE"), 220, 120, sAlineacion.Izquierda, e, 8)
        ImprimeTexto(Tabla(0)("CALLE") & "  " & Tabla(0)("NO_EXT") & "  " & Tabla(0)("NO_INT"), 220, 120 + 20, sAlineacion.Izquierda, e, 8)
        ImprimeTexto(Tabla(0)("LOCALIDAD") & ", " & Tabla(0)("ESTADO"), 220, 120 + 40, sAlineacion.Izquierda, e, 8)
        ' Item lines start at y 200 and move down 16 each, so the third item lands at 200 + 2*16 =
        ' 232; the unit prints at x 175 and the description at x 260.
        y_coor = 80 + 120
        For Each row In TProductos.Rows
            Cantidad = row("CANTIDAD")
            Concepto = Trim(row("DESCRIPCION"))
            Precio = row("PRECIO_LISTA")
            Importe = row("TOTAL")
            UMedida = row("UMEDIDA")

            ImprimeTexto(UMedida, 175, y_coor, sAlineacion.Izquierda, e, 8)
            ImprimeTexto(Concepto, 175 + 26 + 36 + 23, y_coor, sAlineacion.Izquierda, e, 8)
            y_coor = y_coor + 16
        Next

        ' Right alignment uses an 80-wide box starting at x 550, so the total ends at 630; the
        ' date below ends at 150 + 80 = 230.
        ImprimeTexto(Format(Tabla(0)("TOTAL"), "#,##0.00"), 490 + 60, 760, sAlineacion.Derecha, e, 8)

        ImprimeTexto(Format(Tabla(0)("FECHA"), "dd/MMM/yy"), 70 + 10 + 70, 760, sAlineacion.Derecha, e, 8)
    End Sub
    ''' <summary>
    ''' Right alignment draws into a box from X to X+80, one font line high, with Far on both axes
    ''' so the text ends at X+80; other alignments draw from the point X, Y. Font and format are
    ''' made per call and disposed before returning.
    ''' </summary>
    Private Sub ImprimeTexto(ByVal Texto As String, ByVal X As Integer, ByVal Y As Integer, ByVal Alineación As sAlineacion, ByVal e As System.Drawing.Printing.PrintPageEventArgs, Optional ByVal Tamaño As Integer = 8)
        'Herramienta para imprimir textos más simple
        Dim drw As Graphics
        Dim fuente As New Font("Arial", Tamaño)
        Dim format As New StringFormat(StringFormatFlags.NoClip)
        If Alineación = sAlineacion.Derecha Then
            format.Alignment = StringAlignment.Far
            format.LineAlignment = StringAlignment.Far
            e.Graphics.DrawString(Texto, fuente, Brushes.Black, New Rectangle(X, Y, 80, fuente.Height), format)
        Else
            e.Graphics.DrawString(Texto, fuente, Brushes.Black, X, Y)
        End If
        fuente.Dispose()
        format.Dispose()
    End Sub
#End Region

    ''' <summary>
    ''' Asks first with No as the default button, then sets ENLAZADOS to 0 on every line whose
    ''' IDDOCTO equals the order held in ID.
    ''' </summary>
    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click
        Dim Resp As Integer
        Dim Cmd As New SqlClient.SqlConnection
        Dim Conn As New clsConexiones.clsConexiones
        Resp = MsgBox("¿Deseas revivir el pedido?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
        If Resp = MsgBoxResult.No Then Exit Sub
        Conn.Conexion(Cmd)
        Conn.EjecutaSQL("UPDATE PEDIDOS_PART SET ENLAZADOS =0 WHERE IDDOCTO=" & ID, Cmd)
        Cmd.Close()
        MsgBox("Listo")
    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
    End Sub

    Private Sub Label13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label13.Click
    End Sub

    Private Sub Grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellContentClick

    End Sub


    ''' <summary>
    ''' Pairs a key with its description.
    ''' </summary>
    Public Structure Documentos
        Dim Clave As String
        Dim Descripcion As String
    End Structure

End Class
